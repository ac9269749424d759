Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

''' <summary>The calibration history of a device as PDF, in the layout of the audit report.</summary>
Module ModCalibrationReport

    ''' <summary>
    ''' devid, df and dt are module-level copies of Generate's arguments, so that PdfNewPage, which
    ''' takes no parameters, can print the device name and the period. They keep the values of the
    ''' last call.
    ''' </summary>
    Private devid As Integer
    Dim df, dt As Date
    ' Left edge of each list column, in points from BorderLeft: date, operator, serial number,
    ' decodability, contrast, modulation, Rmax, field of view.
    Private ReadOnly ColumnLeft As Double() = {0, 85, 170, 250, 300, 350, 400, 450}

    ''' <summary>
    ''' Entry point. Lists the device's CalibrationHistory rows whose LclTime lies in the period
    ''' DateFrom..DateTo (both bounds inclusive), oldest first.
    ''' </summary>
    Public Sub Generate(ByVal filename As String, DeviceID As Integer, DateFrom As Date, DateTo As Date)

        devid = DeviceID
        df = DateFrom
        dt = DateTo

        ' Each call starts a new document in ModPdf's shared state. The order below matters:
        ' PageAdd needs document, and FooterTop needs the page that PageAdd creates.
        document = New PdfDocument()
        document.Info.Title = My.Resources.mainTitle

        ' LineHeight and pen are shared ModPdf fields that other reports also set, so they are
        ' reset on every call.
        LineHeight = 11.33332
        pen = New XPen(XColor.FromArgb(0, 0, 0), 0.3)
        ' The new document has no pages yet, so PageAdd does not dispose a gfx left over from an
        ' earlier report.
        PageAdd()
        ' The footer rule is drawn at FooterTop. PrintDataRow starts a new page once a row would
        ' begin within one LineHeight of it.
        FooterTop = page.Height.Point - BorderBottom

        ' The full header is drawn only on the first page, as in the audit report.
        PdfNewPage()
        ' This must follow PdfNewPage, because the caption bar is drawn at the YPos that
        ' PdfNewPage leaves below the user and date line.
        PrintListHeader()
        PrintFooter()
        ' PrintData adds pages as rows overflow, so afterwards gfx belongs to the last page.
        PrintData(DeviceID, DateFrom, DateTo)
        ' The last page's graphics are released before PrintCounter opens its own append graphics
        ' on every page, this one included.
        gfx.Dispose()

        ' Runs after every row is printed, so each page shows the final total.
        PrintCounter()

        ' With an empty user password, readers open the file without a prompt. The permissions
        ' allow printing, form filling and content extraction, but not modifying, assembling or
        ' annotating.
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

    End Sub

    ''' <summary>Logos, title, device with period, user and date. YPos ends where the list starts.</summary>
    Private Sub PdfNewPage()

        Dim img As XImage = ToXImage(My.Resources.LogoCQMAS_Flat)
        ' The height follows the image's pixel ratio, so the logo keeps its shape at 70 points
        ' wide. For example, 200×100 pixels gives 35 points high.
        gfx.DrawImage(img, BorderLeft, 45.33328, 70, 70 * img.PixelHeight / img.PixelWidth)

        If bDemo = True Then
            gfx.DrawString(My.Resources.DemoText, fontHeaderBold, XBrushes.Black, New XRect(BorderLeft + 75, 43.633282, BorderLeft + 175, 30), XStringFormats.TopLeft)
        End If

        img = ToXImage(AppLogoPrint)
        ' The x position puts the logo's right edge exactly on the right border.
        gfx.DrawImage(img, page.Width.Point - 90.66656 - BorderRight, 28.3333, 90.66656, 90.66656 * img.PixelHeight / img.PixelWidth)

        YPos = 42.49995
        Dim txt As String = My.Resources.CalibrationReport
        Dim cwidth As Double = gfx.MeasureString(txt, fontHeaderBold).Width
        ' The title is centred on the printable width. For example, with a 600-point page: (600 −
        ' 56.6666 − 42.5) / 2 = 250.4167, plus 56.6666 gives 307.0833; a 100-point title then
        ' starts at 257.0833.
        Dim CenterPos As Double = BorderLeft + (page.Width.Point - BorderLeft - BorderRight) / 2 - cwidth / 2
        gfx.DrawString(txt, fontHeaderBold, XBrushes.Black, New XRect(CenterPos, YPos, 424.9995, 28.3333), XStringFormats.TopLeft)

        ' device
        YPos = 70.83325
        gfx.DrawString(My.Resources.ReportDeviceDescription, fontDetailbold, XBrushes.Black, New XRect(BorderLeft, YPos, 113.3332, LineHeight), XStringFormats.TopLeft)
        txt = CStr(GetDeviceRow(devid)("Name"))
        ' The name is measured in the bold font but drawn in the regular one. That width decides
        ' where the period starts: BorderLeft + width + 113.3332.
        cwidth = gfx.MeasureString(txt, fontDetailbold).Width
        gfx.DrawString(txt, fontDetail, XBrushes.Black, New XRect(BorderLeft + 99.16655, YPos, cwidth, LineHeight), XStringFormats.TopLeft)
        gfx.DrawString(df.ToShortDateString & " - " & dt.ToShortDateString, fontDetail, XBrushes.Black, New XRect(BorderLeft + cwidth + 113.3332, YPos, 283.333, LineHeight), XStringFormats.TopLeft)

        YPos += 19.83331

        ' user/date
        gfx.DrawString("CQmas " & My.Resources.LangUser, fontDetailbold, XBrushes.Black, New XRect(BorderLeft, YPos, 113.3332, LineHeight), XStringFormats.TopLeft)
        ' The user's name is read from the first dtusers row whose ID equals userid. If no row
        ' matches, the empty array makes the (0) index throw.
        gfx.DrawString(CStr(dtusers.Select("ID=" & userid.ToString)(0)("Name")), fontDetail, XBrushes.Black, New XRect(BorderLeft + 99.16655, YPos, 113.3332, LineHeight), XStringFormats.TopLeft)
        gfx.DrawString("CQmas " & My.Resources.LangDate, fontDetailbold, XBrushes.Black, New XRect(402.33286, YPos, 113.3332, LineHeight), XStringFormats.TopLeft)
        txt = Now.ToString("g", gci)
        cwidth = gfx.MeasureString(txt, fontDetail).Width
        ' The date is right-aligned by hand: its box starts at the right border minus the measured
        ' text width.
        gfx.DrawString(txt, fontDetail, XBrushes.Black, New XRect(page.Width.Point - BorderRight - cwidth, YPos, 155.83315, LineHeight), XStringFormats.TopLeft)

        ' YPos ends a small gap below this line, which is where PrintListHeader draws the caption
        ' bar.
        YPos += LineHeight + 5.66666

    End Sub

    ''' <summary>Starts a page; the previous page's graphics are closed first.</summary>
    Private Sub PageAdd()
        ' On the first page there is no gfx to release. On later pages, the previous page's
        ' graphics is disposed before gfx is replaced.
        If document.PageCount > 0 Then gfx.Dispose()
        page = document.AddPage()
        page.Size = PageSize
        page.Orientation = PdfSharp.PageOrientation.Portrait
        gfx = XGraphics.FromPdfPage(page)
    End Sub

    Private Sub PrintFooter()
        ' The credit text is drawn at the left border, and the bold name follows right after it.
        ' Each width is padded by 2.83333 points.
        Dim x As Double = BorderLeft, y As Double = FooterTop
        Dim w As Double

        gfx.DrawLine(pen, New XPoint(BorderLeft, y), New XPoint(page.Width.Point - BorderRight, y))
        y += 2.83333
        w = gfx.MeasureString(My.Resources.ReportPoweredBy, fontDetail).Width + 2.83333
        gfx.DrawString(My.Resources.ReportPoweredBy, fontDetail, XBrushes.Black, New XRect(x, y, w, 28.3333), XStringFormats.TopLeft)
        x += w
        w = gfx.MeasureString("JALRITIA IDENT", fontDetailbold).Width + 2.83333
        gfx.DrawString("JALRITIA IDENT", fontDetailbold, XBrushes.Black, New XRect(x, y, w, 28.3333), XStringFormats.TopLeft)
    End Sub

    Private Sub PrintListHeader()
        ' The black bar and the YPos advance below use the same height, LineHeight + 2.83333, so
        ' the first data row starts right under the bar.
        gfx.DrawRectangle(XBrushes.Black, BorderLeft, YPos, page.Width.Point - BorderLeft - BorderRight, LineHeight + 2.83333)
        ' The eight captions line up with the eight ColumnLeft entries, in the same order as the
        ' SELECT columns.
        PrintColumns({My.Resources.LangDate, My.Resources.LangUser, My.Resources.ReportSerial, "Decodability", "Contrast", "Modulation", "Rmax", "Field of view"}, fontCaption, XBrushes.White)
        YPos += LineHeight + 2.83333
    End Sub

    ''' <summary>One text per column, each clipped to its column's width.</summary>
    Private Sub PrintColumns(texts As String(), font As XFont, brush As XBrush)
        Dim right As Double
        For i As Integer = 0 To texts.Length - 1
            ' Each column ends where the next one begins; the last column ends at the printable
            ' width. For example, the serial column spans 170 to 250, giving a 78-point clip, with
            ' the text starting 2.83333 points inside.
            right = If(i < ColumnLeft.Length - 1, ColumnLeft(i + 1), page.Width.Point - BorderLeft - BorderRight)
            ' IntersectClip narrows whatever clip is already in force. Save and Restore reset it
            ' for each column; without them, every later column would be clipped inside the
            ' earlier ones and vanish.
            gfx.Save()
            gfx.IntersectClip(New XRect(BorderLeft + ColumnLeft(i), YPos, right - ColumnLeft(i) - 2, LineHeight + 2))
            gfx.DrawString(texts(i), font, brush, New XRect(BorderLeft + ColumnLeft(i) + 2.83333, YPos, right - ColumnLeft(i), LineHeight), XStringFormats.TopLeft)
            gfx.Restore()
        Next
    End Sub

    ''' <summary>A row that would reach the footer line goes to a new page with the captions repeated.</summary>
    Private Sub PrintDataRow(texts As String())
        ' A row is drawn on the current page only while YPos < FooterTop − LineHeight, so its
        ' bottom stays above the footer rule. A continuation page starts at BorderTop and repeats
        ' the caption bar and footer, but not the logo header.
        If YPos >= FooterTop - LineHeight Then
            PageAdd()
            YPos = BorderTop
            PrintListHeader()
            PrintFooter()
        End If
        ' The light grey rule is drawn at the top of each row, after any page break, so the first
        ' row of a page has one too.
        gfx.DrawLine(New XPen(XColor.FromKnownColor(XKnownColor.LightGray), 0.3), New XPoint(BorderLeft, YPos), New XPoint(page.Width.Point - BorderRight, YPos))
        PrintColumns(texts, fontsmall, XBrushes.Black)
        YPos += LineHeight
    End Sub

    Private Sub PrintData(DeviceID As Integer, DateFrom As Date, DateTo As Date)
        ' The values go in as parameters through the provider-neutral IDbCommand interface. Both
        ' date bounds are compared inclusively.
        Using conn As IDbConnection = SQLConn(DBMS.None, "")
            conn.Open()
            Dim cmd As IDbCommand = conn.CreateCommand
            ' ORDER BY LclTime gives the oldest-first order, because rows are printed exactly as
            ' the reader returns them.
            cmd.CommandText = "SELECT LclTime, OperatorName, SerialNumber, Decodability, Contrast, Modulation, Rmax, FieldOfView " &
                              "FROM CalibrationHistory WHERE DeviceID = @dev AND LclTime >= @from AND LclTime <= @to ORDER BY LclTime"
            Dim add = Sub(name As String, value As Object)
                          Dim prm As IDbDataParameter = cmd.CreateParameter
                          prm.ParameterName = name
                          prm.Value = value
                          cmd.Parameters.Add(prm)
                      End Sub
            add("@dev", DeviceID)
            add("@from", DateFrom)
            add("@to", DateTo)

            Using sdr As IDataReader = cmd.ExecuteReader
                While sdr.Read
                    ' The time uses the "g" format of the current culture, while the header date
                    ' uses gci. The other columns are printed with ToString, so a NULL value
                    ' prints as an empty cell.
                    PrintDataRow({Convert.ToDateTime(sdr("LclTime")).ToString("g"), sdr("OperatorName").ToString, sdr("SerialNumber").ToString,
                                  sdr("Decodability").ToString, sdr("Contrast").ToString, sdr("Modulation").ToString, sdr("Rmax").ToString,
                                  sdr("FieldOfView").ToString})
                End While
            End Using
        End Using
    End Sub

End Module
