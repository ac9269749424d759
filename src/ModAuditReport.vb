' Builds a permission-restricted PDF audit report listing one device's audit-trail entries between
' two dates. Generate stores the device and date range in module fields, adds the first page and
' draws its title block through PdfNewPage. PrintData then reads the matching rows and passes each
' one to PrintDataRow, which opens a new page with the column header and footer repeated whenever
' the row would not fit. Each page's XGraphics is kept in gfxs, so PrintCounter can stamp "page
' n/total" on every page once the final count is known. Only after that are the security settings
' applied and the file saved.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.Content
Imports MySqlConnector

Module ModAuditReport

    Dim Headertext As String
    Dim lh As Integer = 12
    Dim pg As Integer = 1
    ''' <summary>
    ''' Y coordinate of the footer rule. It is computed once, from the first page's height, and is
    ''' used both as the page-break limit and as the position of the page numbers.
    ''' </summary>
    Dim FooterTop As Integer
    Dim mygfx As XGraphics
    ''' <summary>
    ''' Holds one XGraphics per page, in page order, so that every page can still be drawn on after
    ''' later pages have been added.
    ''' </summary>
    Dim gfxs As New List(Of XGraphics)
    ''' <summary>
    ''' The device and date range are copied here because PdfNewPage reads them for the title block
    ''' instead of receiving them as arguments.
    ''' </summary>
    Private devid As Integer
    Dim df, dt As Date
    Public Sub Generate(ByVal filename As String, DeviceID As Integer, DateFrom As Date, DateTo As Date)

        devid = DeviceID
        df = DateFrom
        dt = DateTo

        ' New PDF Document
        document = New PdfDocument()
        document.Info.Title = My.Resources.mainTitle

        PageAdd()

        LineHeight = 11.33332
        pen = New XPen(XColor.FromArgb(0, 0, 0), 0.3)

        ' This must come after PageAdd, because it needs an existing page to read the height from.
        FooterTop = page.Height.Point - BorderBottom

        PdfNewPage(page, mygfx)
        PrintData(DeviceID, DateFrom, DateTo)

        ' Page numbers are drawn last because the total page count is only known once every row
        ' has been printed.
        PrintCounter()

        With document.SecuritySettings
            .UserPassword = ""
            .OwnerPassword = "OWNER_PASSWORD"

            .PermitAnnotations = False
            .PermitAssembleDocument = False
            .PermitExtractContent = True
            .PermitFormsFill = True
            .PermitFullQualityPrint = True
            .PermitModifyDocument = False
            .PermitPrint = True
        End With
        document.Save(filename)
        ' Clearing the list means a later call to Generate starts numbering from an empty list
        ' rather than stamping pages of the previous report.
        gfxs.Clear()

    End Sub
    ''' <summary>
    ''' Draws the title block on the first page only. Later pages get just the column header and
    ''' footer. It leaves YPos below the block, where PrintData starts the list.
    ''' </summary>
    Private Function PdfNewPage(ByRef page As PdfPage, ByRef gfx As XGraphics)

        Dim brush As New XSolidBrush(XColors.Black)

        ' Print LOGO
        Dim img As XImage = ToXImage(My.Resources.LogoCQMAS_Flat)
        ' The logo is drawn 70 points wide, with its height scaled by the image's pixel aspect
        ' ratio.
        gfx.DrawImage(img, BorderLeft, 45.33328,
                      70, 70 * img.PixelHeight / img.PixelWidth)
        img.Dispose()

        If bDemo = True Then
            gfx.DrawString(My.Resources.DemoText, fontHeaderBold, XBrushes.Black, New XRect(BorderLeft + 75, 43.633282, BorderLeft + 175, 30), XStringFormats.TopLeft)
        End If

        'AppLogo 
        Dim logo As System.Drawing.Image = AppLogoPrint
        img = ToXImage(logo)
        gfx.DrawImage(img, page.Width.Point - 90.66656 - BorderRight, 28.3333, 90.66656, 90.66656 * img.PixelHeight / img.PixelWidth)
        img.Dispose()

        YPos = 42.49995
        Dim txt As String = My.Resources.AuditReport
        Dim cwidth As Double = gfx.MeasureString(txt, fontHeaderBold).Width
        Dim CenterPos As Double
        ' Centres the title within the space between the borders. For example, with 40-point
        ' borders on a 595-point page and a 100-point-wide title, it starts at 40 + 257.5 - 50 =
        ' 247.5.
        CenterPos = BorderLeft + (page.Width.Point - BorderLeft - BorderRight) / 2 - cwidth / 2
        gfx.DrawString(txt, fontHeaderBold, XBrushes.Black, New XRect(CenterPos, YPos, 424.9995, 28.3333), XStringFormats.TopLeft)

        ' device
        YPos = 70.83325
        gfx.DrawString(My.Resources.ReportDeviceDescription, fontDetailbold, XBrushes.Black, New XRect(BorderLeft, YPos, 113.3332, LineHeight), XStringFormats.TopLeft)
        txt = CStr(GetDeviceRow(devid)("Name"))
        ' The width is measured in the bold font, but the name is drawn in the regular font. The
        ' date range that follows is offset by this measured width.
        cwidth = gfx.MeasureString(txt, fontDetailbold).Width
        gfx.DrawString(txt, fontDetail, XBrushes.Black, New XRect(BorderLeft + 99.16655, YPos, cwidth, LineHeight), XStringFormats.TopLeft)
        gfx.DrawString(df.ToShortDateString & " - " & dt.ToShortDateString, fontDetail, XBrushes.Black, New XRect(BorderLeft + cwidth + 113.3332, YPos, 283.333, LineHeight), XStringFormats.TopLeft)

        YPos += 19.83331

        ' user/date
        XPos = BorderLeft
        txt = "CQmas " & My.Resources.LangUser
        gfx.DrawString(txt, fontDetailbold, XBrushes.Black, New XRect(BorderLeft, YPos, 113.3332, LineHeight), XStringFormats.TopLeft)
        ' Looks up the current user's name in dtusers. Indexing (0) throws if no row matches
        ' userid.
        gfx.DrawString(CStr(dtusers.Select("ID=" & userid.ToString)(0)("Name")), fontDetail, XBrushes.Black, New XRect(BorderLeft + 99.16655, YPos, 113.3332, LineHeight), XStringFormats.TopLeft)
        XPos = BorderLeft

        XPos = 402.33286000000004
        gfx.DrawString("CQmas " & My.Resources.LangDate, fontDetailbold, XBrushes.Black, New XRect(XPos, YPos, 113.3332, LineHeight), XStringFormats.TopLeft)
        txt = Now.ToString("g", gci)
        cwidth = gfx.MeasureString(txt, fontDetail).Width
        ' Right-aligns the timestamp by starting it at the right border minus its measured width.
        gfx.DrawString(txt, fontDetail, XBrushes.Black, New XRect(page.Width.Point - BorderRight - cwidth, YPos, 155.83315000000002, LineHeight), XStringFormats.TopLeft)

        YPos += LineHeight + 5.66666

        Return 0

    End Function
    ''' <summary>
    ''' Appends a page and makes its graphics current in both mygfx and the shared gfx. Other
    ''' methods draw through either variable, so both must point at the new page.
    ''' </summary>
    Private Sub PageAdd()

        page = document.AddPage()
        page.Size = PageSize
        page.Orientation = PageOrientation.Portrait
        gfxs.Add(XGraphics.FromPdfPage(page))
        mygfx = gfxs(gfxs.Count - 1)

        gfx = mygfx

    End Sub
    ''' <summary>
    ''' Draws the footer rule at FooterTop, then the "powered by" text and a bold brand string side
    ''' by side. Each piece is placed after the previous one's measured width plus about 2.8 points
    ''' of padding.
    ''' </summary>
    Private Sub PrintFooter()
        Dim x As Double, y As Double
        Dim w As Double

        y = FooterTop
        gfx.DrawLine(pen, New XPoint(BorderLeft, y), New XPoint(page.Width.Point - BorderRight, y))
        y += 2.83333
        x = BorderLeft
        w = gfx.MeasureString(My.Resources.ReportPoweredBy, fontDetail).Width + 2.83333
        gfx.DrawString(My.Resources.ReportPoweredBy, fontDetail, XBrushes.Black, New XRect(x, y, w, 28.3333), XStringFormats.TopLeft)
        x += w
        w = gfx.MeasureString("JALRITIA IDENT", fontDetailbold).Width + 2.83333
        gfx.DrawString("JALRITIA IDENT", fontDetailbold, XBrushes.Black, New XRect(x, y, w, 28.3333), XStringFormats.TopLeft)
    End Sub
    Private Sub PrintCounter()
        For i As Integer = 0 To gfxs.Count - 1
            gfxs(i).DrawString(My.Resources.page & " " & (i + 1).ToString & "/" & document.PageCount.ToString, fontDetail, XBrushes.Black, New XRect(0, FooterTop + 2.83333, page.Width.Point, BorderBottom - 2), XStringFormats.TopCenter)
        Next
    End Sub
    ''' <summary>
    ''' Draws a black bar with white column captions and advances YPos past it. Its caption offsets
    ''' (90.67 and 181.33) differ from the row columns (85 and 155.83).
    ''' </summary>
    Private Sub PrintListHeader()
        mygfx.DrawRectangle(XBrushes.Black, BorderLeft, YPos, page.Width.Point - BorderLeft - BorderRight, LineHeight + 2.83333)
        mygfx.DrawString(My.Resources.LangDate, fontCaption, XBrushes.White, New XRect(BorderLeft + 2.83333, YPos, 90.66656, LineHeight), XStringFormats.TopLeft)
        mygfx.DrawString(My.Resources.LangUser, fontCaption, XBrushes.White, New XRect(BorderLeft + 90.66656, YPos, 90.66656, LineHeight), XStringFormats.TopLeft)
        mygfx.DrawString(My.Resources.LangMessage, fontCaption, XBrushes.White, New XRect(BorderLeft + 181.33312, YPos, page.Width.Point - BorderLeft - BorderRight - 181.33312, LineHeight), XStringFormats.TopLeft)
        YPos += LineHeight + 2.83333
    End Sub
    Private Sub PrintDataRow(Val1 As String, Val2 As String, Val3 As String)

        Dim cwidth As Integer
        Dim lcnt As Integer = 1
        Dim txt As String = ""
        Dim i, j As Integer

        Dim posBrText As New List(Of Integer)

        ' Collects the positions of every "<br>" marker, matched case-insensitively.
        j = Val3.ToLower.IndexOf("<br>")
        While j > -1
            posBrText.Add(j)
            j = Val3.ToLower.IndexOf("<br>", j + 1)
        End While
        If posBrText.Count > 0 Then
            If posBrText(0) > 0 Then
                txt = Val3.Substring(0, posBrText(0))
            Else
                txt = " "
            End If
            ' Each segment is copied starting at its own marker, so the markers stay in the text.
            ' A space is inserted before the next marker when the preceding character is not a
            ' space. For example, "ab<br>cd<br>ef" becomes "ab<br>cd <br>ef".
            For i = 1 To posBrText.Count - 1
                txt = txt & Val3.Substring(posBrText(i - 1), posBrText(i) - posBrText(i - 1))
                If Val3.Substring(posBrText(i) - 1, 1) <> " " Then
                    txt = txt & " "
                End If
            Next
            txt = txt & Val3.Substring(posBrText(posBrText.Count - 1), Val3.Length - posBrText(posBrText.Count - 1))
        Else
            txt = Val3
        End If

        cwidth = SplitTxt(txt, fontsmall, page.Width.Point - BorderLeft - BorderRight - 155.83315000000002)
        If cwidth > 0 Then
            ' Estimates about 95 characters per line. Convert.ToInt32 rounds halves to even, so
            ' 150 characters give 2.08, which becomes 2 lines, and 95 characters give 1.5, which
            ' also becomes 2.
            lcnt = Convert.ToInt32((txt.Length / 95) + 0.5)
        End If
        ' Breaks the page when the row's estimated height would reach the footer. Once 999 pages
        ' exist, remaining rows are returned without being drawn.
        If YPos >= FooterTop - (lcnt * LineHeight) Then
            If document.PageCount >= 999 Then
                Exit Sub
            End If
            PageAdd()
            YPos = BorderTop
            XPos = BorderLeft
            PrintListHeader()
            PrintFooter()
        End If

        gfx.DrawLine(New XPen(XColor.FromKnownColor(XKnownColor.LightGray), 0.3), New XPoint(BorderLeft, YPos), New XPoint(page.Width.Point - BorderRight, YPos))
        mygfx.DrawString(Val1, fontsmall, XBrushes.Black, New XRect(XPos, YPos, 84.9999, LineHeight), XStringFormats.TopLeft)
        mygfx.DrawString(Val2, fontsmall, XBrushes.Black, New XRect(XPos + 84.9999, YPos, 70.83325, LineHeight), XStringFormats.TopLeft)
        ' A positive SplitTxt result selects the wrapping XTextFormatter with a box lcnt lines
        ' tall. Otherwise the text is drawn on a single line.
        If cwidth > 0 Then
            Dim layout As XTextFormatter = New XTextFormatter(gfx)
            layout.DrawString(txt, fontsmall, XBrushes.Black, New XRect(XPos + 155.83315000000002, YPos, page.Width.Point - 155.83315000000002 - BorderLeft - BorderRight, lcnt * LineHeight))
        Else
            gfx.DrawString(txt, fontsmall, XBrushes.Black, New XRect(XPos + 155.83315000000002, YPos, page.Width.Point - 155.83315000000002 - BorderLeft - BorderRight, LineHeight), XStringFormats.TopLeft)
        End If
        YPos += (lcnt * LineHeight)

    End Sub
    Private Function PrintData(DeviceID As Integer, DateFrom As Date, DateTo As Date) As Integer

        XPos = BorderLeft
        PrintListHeader()
        PrintFooter()

        ' Both date bounds are inclusive and formatted with the invariant culture, so the query
        ' text does not depend on the machine's locale. Rows arrive ordered by local time.
        Dim Cmd As String = "SELECT LclTime, GmtTime, OperatorID, Message "
        Cmd = Cmd & "FROM AuditTrail "
        Cmd = Cmd & "WHERE DeviceID = " & DeviceID.ToString & " "
        Cmd = Cmd & "AND LclTime >= '" & DateFrom.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' "
        Cmd = Cmd & "AND LclTime <= '" & DateTo.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' "
        Cmd = Cmd & "ORDER BY LclTime"

        Using conn As IDbConnection = SQLConn(DBMS.None, "")
            conn.Open()

            Dim sqlcmd As IDbCommand = conn.CreateCommand
            sqlcmd.CommandText = Cmd

            Dim sdr As IDataReader = sqlcmd.ExecuteReader

            While sdr.Read

                ' "<br>&nbsp;" sequences are removed before PrintDataRow looks for single "<br>"
                ' markers.
                PrintDataRow(Convert.ToDateTime(sdr("LclTime")).ToString("g"), sdr("OperatorID").ToString, Replace(sdr("Message").ToString, "<br>&nbsp;", ""))

            End While

            sdr.Close()

        End Using
        Return 0

    End Function

End Module
