''' <summary>Barcode drawing for the code-width preview and the Code 128 encoding.</summary>
Module ModBarDraw
    ''' <summary>Code 128 values of the current value: start, data and check character, without the stop.</summary>
    Public barCodeValues As New List(Of Integer)
    ''' <summary>The last bitmap of DrawBars2, one pixel a printer dot; barimagecalc scales it for the preview.</summary>
    Public barImage As Bitmap
    Private barImageSym As KnownSymbologies

    ''' <summary>Code 128 element widths in modules (bar, space, …) of the values 0 to 106 (106 = stop).</summary>
    Private ReadOnly Code128Patterns As String() = {
        "212222", "222122", "222221", "121223", "121322", "131222", "122213", "122312", "132212", "221213",
        "221312", "231212", "112232", "122132", "122231", "113222", "123122", "123221", "223211", "221132",
        "221231", "213212", "223112", "312131", "311222", "321122", "321221", "312212", "322112", "322211",
        "212123", "212321", "232121", "111323", "131123", "131321", "112313", "132113", "132311", "211313",
        "231113", "231311", "112133", "112331", "132131", "113123", "113321", "133121", "313121", "211331",
        "231131", "213113", "213311", "213131", "311123", "311321", "331121", "312113", "312311", "332111",
        "314111", "221411", "431111", "111224", "111422", "121124", "121421", "141122", "141221", "112214",
        "112412", "122114", "122411", "142112", "142211", "241211", "221114", "413111", "241112", "134111",
        "111242", "121142", "121241", "114212", "124112", "124211", "411212", "421112", "421211", "212141",
        "214121", "412121", "111143", "111341", "131141", "114113", "114311", "411113", "411311", "113141",
        "114131", "311141", "411131", "211412", "211214", "211232", "2331112"}
    ''' <summary>ITF digits 0 to 9: five elements, n narrow and w wide.</summary>
    Private ReadOnly ITFPatterns As String() = {"nnwwn", "wnnnw", "nwnnw", "wwnnn", "nnwnw", "wnwnn", "nwwnn", "nnnww", "wnnwn", "nwnwn"}
    Private Const Code39Chars As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. *$/+%"
    ''' <summary>Code 39 characters in the order of Code39Chars: nine elements, bar first.</summary>
    Private ReadOnly Code39Patterns As String() = {
        "nnnwwnwnn", "wnnwnnnnw", "nnwwnnnnw", "wnwwnnnnn", "nnnwwnnnw", "wnnwwnnnn", "nnwwwnnnn", "nnnwnnwnw", "wnnwnnwnn", "nnwwnnwnn",
        "wnnnnwnnw", "nnwnnwnnw", "wnwnnwnnn", "nnnnwwnnw", "wnnnwwnnn", "nnwnwwnnn", "nnnnnwwnw", "wnnnnwwnn", "nnwnnwwnn", "nnnnwwwnn",
        "wnnnnnnww", "nnwnnnnww", "wnwnnnnwn", "nnnnwnnww", "wnnnwnnwn", "nnwnwnnwn", "nnnnnnwww", "wnnnnnwwn", "nnwnnnwwn", "nnnnwnwwn",
        "wwnnnnnnw", "nwwnnnnnw", "wwwnnnnnn", "nwnnwnnnw", "wwnnwnnnn", "nwwnwnnnn", "nwnnnnwnw", "wwnnnnwnn", "nwwnnnwnn", "nwnnwnwnn",
        "nwnwnwnnn", "nwnwnnnwn", "nwnnnwnwn", "nnnwnwnwn"}
    ''' <summary>EAN digits 0 to 9 in set A (odd parity), space first; set B is read backwards, set C is set A bar first.</summary>
    Private ReadOnly EANPatterns As String() = {"3211", "2221", "2122", "1411", "1132", "1231", "1114", "1312", "1213", "3112"}
    ''' <summary>Sets A or B of the six left digits, chosen by the first digit.</summary>
    Private ReadOnly EANParity As String() = {"AAAAAA", "AABABB", "AABBAB", "AABBBA", "ABAABB", "ABBAAB", "ABBBAA", "ABABAB", "ABABBA", "ABBABA"}

    ''' <summary>
    ''' Code values of value: start character, code set changes and the check character. Digits go
    ''' in set C when four or more follow each other (or the value is two digits); control
    ''' characters in set A, all else in set B, a single character of the other set with SHIFT.
    ''' </summary>
    Public Function Code128Encode(value As String) As List(Of Integer)
        Dim values As New List(Of Integer)
        Dim codeset As Char
        Dim i As Integer = 0
        If DigitRun(value, 0) >= 4 OrElse (value.Length = 2 AndAlso DigitRun(value, 0) = 2) Then
            codeset = "C"c
            values.Add(105)
        ElseIf NextSpecial(value, 0) = "A"c Then
            codeset = "A"c
            values.Add(103)
        Else
            codeset = "B"c
            values.Add(104)
        End If
        While i < value.Length
            Dim c As Integer = AscW(value(i))
            If codeset = "C"c Then
                If DigitRun(value, i) >= 2 Then
                    values.Add(CInt(value.Substring(i, 2)))
                    i += 2
                Else
                    codeset = If(NextSpecial(value, i) = "A"c, "A"c, "B"c)
                    values.Add(If(codeset = "A"c, 101, 100))
                End If
            ElseIf DigitRun(value, i) >= 4 Then
                ' An odd run keeps its first digit in this set.
                If DigitRun(value, i) Mod 2 = 1 Then
                    values.Add(c - 32)
                    i += 1
                End If
                codeset = "C"c
                values.Add(99)
            ElseIf codeset = "B"c AndAlso c < 32 Then
                If NextSpecial(value, i + 1) = "B"c Then
                    values.Add(98)
                    values.Add(c + 64)
                    i += 1
                Else
                    codeset = "A"c
                    values.Add(101)
                End If
            ElseIf codeset = "A"c AndAlso c >= 96 Then
                If NextSpecial(value, i + 1) = "A"c Then
                    values.Add(98)
                    values.Add(c - 32)
                    i += 1
                Else
                    codeset = "B"c
                    values.Add(100)
                End If
            Else
                values.Add(If(c < 32, c + 64, c - 32))
                i += 1
            End If
        End While
        Dim check As Integer = values(0)
        For k As Integer = 1 To values.Count - 1
            check += k * values(k)
        Next
        values.Add(check Mod 103)
        Return values
    End Function
    ''' <summary>Count of digits from position start on.</summary>
    Private Function DigitRun(value As String, start As Integer) As Integer
        Dim n As Integer = 0
        While start + n < value.Length AndAlso Char.IsDigit(value(start + n))
            n += 1
        End While
        Return n
    End Function
    ''' <summary>"A" when a control character comes first from start on, "B" when a lower-case one does, else " ".</summary>
    Private Function NextSpecial(value As String, start As Integer) As Char
        For i As Integer = start To value.Length - 1
            If AscW(value(i)) < 32 Then Return "A"c
            If AscW(value(i)) >= 96 Then Return "B"c
        Next
        Return " "c
    End Function
    ''' <summary>
    ''' Names of the code values as the grid shows them: the functions by name, data by their
    ''' character in the code set in force (control characters as ^@ … ^_), the last value, the
    ''' check character, by its number.
    ''' </summary>
    Public Function Code128CodeChars(values As List(Of Integer)) As List(Of String)
        Dim names As New List(Of String)
        Dim codeset As Char = "B"c
        Dim shifted As Boolean = False
        For k As Integer = 0 To values.Count - 1
            Dim v As Integer = values(k)
            Dim inset As Char = codeset
            If shifted Then inset = If(codeset = "A"c, "B"c, "A"c)
            shifted = False
            If k = values.Count - 1 AndAlso k > 0 Then
                names.Add(v.ToString("#0"))
            ElseIf v >= 103 Then
                codeset = ChrW(AscW("A"c) + v - 103)
                names.Add("Start " & codeset)
            ElseIf v = 102 Then
                names.Add("FNC1")
            ElseIf inset = "C"c Then
                If v < 100 Then
                    names.Add(v.ToString("00"))
                Else
                    codeset = If(v = 100, "B"c, "A"c)
                    names.Add("Code " & codeset)
                End If
            ElseIf v = 96 OrElse v = 97 Then
                names.Add(If(v = 96, "FNC3", "FNC2"))
            ElseIf v = 98 Then
                shifted = True
                names.Add("SHIFT")
            ElseIf v = 99 Then
                codeset = "C"c
                names.Add("Code C")
            ElseIf (v = 100 AndAlso inset = "A"c) OrElse (v = 101 AndAlso inset = "B"c) Then
                codeset = If(v = 100, "B"c, "A"c)
                names.Add("Code " & codeset)
            ElseIf v >= 100 Then
                names.Add("FNC4")
            ElseIf inset = "A"c AndAlso v >= 64 Then
                names.Add("^" & ChrW(v))
            Else
                names.Add(ChrW(v + 32).ToString)
            End If
        Next
        Return names
    End Function

    ''' <summary>
    ''' Element widths of the symbol in modules, bar first, without quiet zones; for ITF and Code 39
    ''' a wide element is ratio modules. Nothing when value can't be encoded.
    ''' </summary>
    Private Function BarModules(sym As KnownSymbologies, value As String, ratio As Double) As List(Of Double)
        Dim pattern As New Text.StringBuilder
        Select Case sym
            Case KnownSymbologies.ITF
                If value.Length Mod 2 <> 0 OrElse Not Symbologies.ITF.ValidChars(value) Then Return Nothing
                pattern.Append("nnnn")
                ' Each pair: the first digit in the bars, the second in the spaces between them.
                For i As Integer = 0 To value.Length - 1 Step 2
                    Dim bars As String = ITFPatterns(AscW(value(i)) - 48)
                    Dim spaces As String = ITFPatterns(AscW(value(i + 1)) - 48)
                    For k As Integer = 0 To 4
                        pattern.Append(bars(k)).Append(spaces(k))
                    Next
                Next
                pattern.Append("wnn")
            Case KnownSymbologies.Code39
                If Not (value.Length > 1 AndAlso value.StartsWith("*") AndAlso value.EndsWith("*")) Then value = "*" & value & "*"
                For i As Integer = 0 To value.Length - 1
                    Dim n As Integer = Code39Chars.IndexOf(value(i))
                    If n < 0 Then Return Nothing
                    ' A narrow gap between the characters.
                    If i > 0 Then pattern.Append("n")
                    pattern.Append(Code39Patterns(n))
                Next
            Case KnownSymbologies.EAN13
                If value.Length <> 13 OrElse Not Symbologies.EAN13.ValidChars(value) Then Return Nothing
                Dim parity As String = EANParity(AscW(value(0)) - 48)
                pattern.Append("111")
                For i As Integer = 1 To 12
                    Dim digit As String = EANPatterns(AscW(value(i)) - 48)
                    If i <= 6 AndAlso parity(i - 1) = "B"c Then digit = StrReverse(digit)
                    pattern.Append(digit)
                    If i = 6 Then pattern.Append("11111")
                Next
                pattern.Append("111")
            Case KnownSymbologies.Code128
                If value.Length = 0 OrElse Not Symbologies.Code128.ValidChars(value) Then Return Nothing
                For Each v As Integer In Code128Encode(value)
                    pattern.Append(Code128Patterns(v))
                Next
                pattern.Append(Code128Patterns(106))
            Case Else
                Return Nothing
        End Select
        Dim modules As New List(Of Double)
        For Each c As Char In pattern.ToString
            modules.Add(If(c = "n"c, 1.0, If(c = "w"c, ratio, AscW(c) - 48)))
        Next
        Return modules
    End Function

    ''' <summary>
    ''' Draws the barcode of value with its quiet zones as a printer at dpi prints it: one pixel a
    ''' dot, each element rounded to whole dots (xmodul in mm, ratio for the wide elements of ITF and
    ''' Code 39). The height follows aspect (width / height). Nothing when value can't be encoded.
    ''' </summary>
    Public Function DrawBars2(sym As KnownSymbologies, value As String, dpi As Integer, xmodul As Double, ratio As Double, aspect As Double) As Bitmap
        If barImage IsNot Nothing Then barImage.Dispose()
        barImage = Nothing
        Dim modules As List(Of Double) = BarModules(sym, value, ratio)
        If modules Is Nothing Then Return Nothing
        Dim dots As Double = xmodul * dpi / 25.4
        Dim quietLeft As Integer = CInt(Math.Round(If(sym = KnownSymbologies.EAN13, 11, 10) * dots))
        Dim quietRight As Integer = CInt(Math.Round(If(sym = KnownSymbologies.EAN13, 7, 10) * dots))
        Dim widths As New List(Of Integer)
        For Each m As Double In modules
            widths.Add(CInt(Math.Max(1, Math.Round(m * dots))))
        Next
        Dim width As Integer = quietLeft + widths.Sum() + quietRight
        ' At high dpi the height is held down to about 4 million pixels.
        Dim height As Integer = CInt(Math.Max(1, Math.Min(width / aspect, 4000000.0 / width)))
        Dim bmp As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            Dim x As Integer = quietLeft
            For i As Integer = 0 To widths.Count - 1
                If i Mod 2 = 0 Then g.FillRectangle(Brushes.Black, x, 0, widths(i), height)
                x += widths(i)
            Next
        End Using
        barImage = bmp
        barImageSym = sym
        Return bmp
    End Function
    ''' <summary>
    ''' The preview of width × height: the last barcode DrawBars2 drew for sym, stretched to fill it,
    ''' or a white image when there is none.
    ''' </summary>
    Public Function barimagecalc(sym As KnownSymbologies, width As Integer, height As Integer) As Image
        Dim img As New Bitmap(Math.Max(1, width), Math.Max(1, height))
        Using g As Graphics = Graphics.FromImage(img)
            g.Clear(Color.White)
            If barImage IsNot Nothing AndAlso barImageSym = sym Then
                ' Enlarged bars keep sharp edges; reduced ones are averaged so thin bars stay visible.
                g.InterpolationMode = If(img.Width >= barImage.Width, Drawing2D.InterpolationMode.NearestNeighbor, Drawing2D.InterpolationMode.HighQualityBilinear)
                g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
                g.DrawImage(barImage, 0, 0, img.Width, img.Height)
            End If
        End Using
        Return img
    End Function
End Module
