''' <summary>
''' Reads a device's scan text file, turns its sample data into a profile plot, and marks the bars
''' whose peak falls below the GT threshold. ReadScan parses "aip=" threshold values, "bip=" bar
''' records and a block of four-digit hex samples that starts at the "anp=" line, storing them in
''' module-level fields. It then calls DrawScan, which creates the shared bitmap and Graphics and
''' draws the curve and the RMin, RMax and GT lines. DrawBars must run after DrawScan because it
''' reuses that bitmap to fill the bottom strip. The bitmap ReadScan returns is the one both drawing
''' routines work on, or Nothing if any step throws.
''' </summary>
Module ModAxiconScan
    Dim ScanImage As Bitmap
    Dim ScanGraphics As Graphics
    Dim numlines, numbars As Integer
    Dim blackPen As New Pen(Color.Black, 1)
    Dim points(2200) As Integer
    Dim barheight = 60
    Dim drawlines As Boolean = False
    Dim lines() As String
    Dim bars(2000) As AxiconBar
    Dim ADMin As Integer = 0
    Dim ADMax As Integer = 65280
    Dim RMin, RMax, GT As Integer
    Public Function ReadScan(DeviceId As Integer, OrgFile As String) As Image
        Dim img As Image = Nothing
        ' Only the file name of OrgFile is kept; the folder comes from the device's ScanPath
        ' column.
        Dim file As String = IO.Path.Combine(GetDeviceRow(DeviceId)("ScanPath"), IO.Path.GetFileName(OrgFile))
        Dim i, cutline As Integer
        If IO.File.Exists(file) Then
            ' Reset so that thresholds and bars from an earlier scan do not carry into this one.
            RMin = 0
            RMax = 0
            GT = 0
            numbars = 0
            Try
                lines = IO.File.ReadAllLines(file)
                i = 0
                Do While i < lines.Count
                    If lines(i).Length > 4 Then
                        If lines(i).Substring(0, 4) = "anp=" Then
                            cutline = i
                        End If
                        If lines(i).Substring(0, 4) = "aip=" Then
                            ' Fields 0 and 1 give RMin and RMax, and field 4 up to its first space
                            ' gives GT; with six or fewer fields all three stay zero.
                            Dim t As String() = lines(i).Substring(4).Split(",")
                            If t.Length > 5 Then
                                RMin = Convert.ToInt32(t(0))
                                RMax = Convert.ToInt32(t(1))
                                GT = Convert.ToInt32(t(4).Split(" ")(0))
                            End If
                        End If
                        If lines(i).Substring(0, 4) = "bip=" Then
                            ' The whole line is split, so field 0 still starts with "bip=", which
                            ' Substring(4) strips off; a line needs exactly five fields to become
                            ' a bar.
                            Dim t As String() = lines(i).Split(",")
                            If t.Length = 5 Then
                                bars(numbars) = New AxiconBar With {
                                    .Position = t(0).Substring(4),
                                    .Width = Convert.ToDouble(t(1), System.Globalization.CultureInfo.InvariantCulture),
                                    .Peak = t(2),
                                    .Worst = t(3),
                                    .Nonuniformity = t(4).Split(" ")(0)}
                                numbars = numbars + 1
                            End If
                        End If
                    End If
                    i = i + 1
                Loop
                If cutline < lines.Count Then
                    ' The text before the colon holds the sample count as its second
                    ' space-separated word, e.g. "anp= 1500" gives 1500; the text after the colon
                    ' replaces the line so the hex loop reads it as data.
                    Dim t As String() = lines(cutline).Split(":")
                    lines(cutline) = t(1)
                    numlines = Convert.ToInt32(t(0).Split(" ")(1))
                    For i = 0 To 1999 : points(i) = 0 : Next
                End If
                i = cutline
                Dim j As Integer = 0
                Dim tokens() As String
                Do While i < lines.Count
                    If lines(i).Length > 3 Then
                        ' A fourth character of "=" marks the next three-letter key line, which
                        ' ends the sample block.
                        If lines(i).Substring(3, 1) = "=" Then Exit Do
                        tokens = lines(i).Split(" ")
                        For Each u As String In tokens
                            ' Only four-character tokens count as hex samples, e.g. "FF00" gives
                            ' 65280, the same as ADMax.
                            If u.Length = 4 Then
                                points(j) = Convert.ToInt32(u, 16)
                                j = j + 1
                            End If
                        Next
                    End If
                    i = i + 1
                Loop
                DrawScan()
                img = ScanImage
                DrawBars()
                ' The tick count makes each file name unique; the path is relative, so files land
                ' in the current working folder.
                If ScanImageSave Then ScanImage.Save("axi" & Now.Ticks.ToString & ".png", System.Drawing.Imaging.ImageFormat.Png)
            Catch ex As Exception
                img = Nothing
            End Try
        End If
        Return img
    End Function
    Sub DrawScan()
        Dim height As Integer = barheight
        Dim imgheight As Integer = ADMax / 100 + barheight
        If RMax = ADMax Then imgheight = imgheight + 30
        ' Only RMax decides the plot height, e.g. RMax 50000 gives 500 + 30 + 60 = 590 px.
        imgheight = RMax / 100 + 30 + barheight
        ' With RMin at zero, 30 px more are added and the baseline moves up by the same amount,
        ' leaving room for the RMin label.
        If RMin = 0 Then
            imgheight = imgheight + 30
            height = height + 30
        End If
        ScanImage = New Bitmap(numlines, imgheight)
        ScanGraphics = Graphics.FromImage(ScanImage)
        ScanGraphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        ScanGraphics.Clear(Color.White)
        Dim pt1, pt2 As System.Drawing.Point
        Dim S1 As SizeF
        Dim str As String
        ' Each sample i goes in pixel column i at 1 px per 100 counts above the baseline, so 20000
        ' sits 200 px up; the image is numlines wide.
        pt2 = New System.Drawing.Point(0, imgheight - height)
        For i As Integer = 0 To numlines - 1
            pt1 = pt2
            pt2 = New System.Drawing.Point(i, CInt(imgheight - height - points(i) / 100))
            ScanGraphics.DrawLine(blackPen, pt1, pt2)
        Next
        pt1 = New System.Drawing.Point(0, 0)
        pt2 = New System.Drawing.Point(numlines - 1, 0)

        'RMin Line
        pt1.Y = imgheight - height - RMin / 100
        pt2.Y = pt1.Y
        ScanGraphics.DrawLine(Pens.Blue, pt1, pt2)

        'RMin Label
        pt1.Y = pt1.Y
        pt1.X = pt1.X
        pt2.Y = pt1.Y
        ' Shown as a share of ADMax, e.g. 13056 gives "20%".
        str = "RMin " & (RMin / ADMax * 100).ToString("#0") & "%"
        S1 = ScanGraphics.MeasureString(str, myColor.Font10)
        ScanGraphics.DrawString(str, myColor.Font10, Brushes.Black, pt1.X + 10, pt1.Y)
        ' This text height is used below to raise the RMax label above its line.
        S1 = ScanGraphics.MeasureString("RMin", myColor.Font10)

        'RMax line
        pt1.Y = imgheight - height - RMax / 100
        pt2.Y = pt1.Y
        ScanGraphics.DrawLine(Pens.Blue, pt1, pt2)

        'RMax label
        pt1.Y = pt1.Y - S1.Height
        pt1.X = pt1.X
        pt2.Y = pt1.Y
        str = "RMax " & (RMax / ADMax * 100).ToString("#0") & "%"
        S1 = ScanGraphics.MeasureString(str, myColor.Font10)
        ScanGraphics.DrawString(str, myColor.Font10, Brushes.Black, pt1.X + 10, pt1.Y)
        S1 = ScanGraphics.MeasureString("GT", myColor.Font10)

        ' GT line
        pt1.Y = imgheight - height - GT / 100
        pt1.X = pt1.X
        pt2.Y = pt1.Y
        ScanGraphics.DrawLine(Pens.Red, pt1, pt2)
        'GT label
        str = "GT " & GetReportRowValue("GT", 0)
        S1 = ScanGraphics.MeasureString(str, myColor.Font10)
        ' The white box behind the text keeps the curve from running through the label; the text
        ' comes from the report value, not the parsed GT.
        ScanGraphics.FillRectangle(Brushes.White, pt1.X + 10, pt1.Y + 1, S1.Width, S1.Height)
        ScanGraphics.DrawString(str, myColor.Font10, Brushes.Black, pt1.X + 10, pt1.Y)

    End Sub
    Sub DrawBars()
        Dim bar As Integer
        Dim InBar As Boolean
        Dim rect As New Rectangle
        Dim DashValues As Single() = {3, 2, 1, 2}
        Dim barPn As New Pen(Color.Gray, 1)
        barPn.DashPattern = DashValues

        ' The Graphics from DrawScan is replaced by a new one on the same bitmap.
        ScanGraphics.Dispose()
        ScanGraphics = Graphics.FromImage(ScanImage)

        rect.X = 0
        ' Bars take the bottom barheight pixels, with 5 px left clear above and below.
        rect.Y = ScanImage.Height - barheight + 5
        rect.Width = 0
        rect.Height = barheight - 10
        Dim x As Double = 0
        ' Bar i starts at the summed widths of bars 0 to i-1, e.g. widths 10 and 12 put bar 2 at x
        ' = 22; bar 0 is never filled.
        For i As Integer = 1 To numbars - 1
            x = x + bars(i - 1).Width
            rect.X = x
            If bars(i).Peak < GT Then
                rect.Width = bars(i).Width
                ScanGraphics.FillRectangle(Brushes.Black, rect)
            End If
        Next
        ' Only the Graphics is released; the bitmap stays with the caller.
        ScanGraphics.Dispose()
        barPn.Dispose()
    End Sub
End Module
