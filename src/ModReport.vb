Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Pdf

''' <summary>The details of one measurement report as the Reports view shows them, and its PDF.</summary>
Module ModReport
    ''' <summary>One parameter row of a report; Grade holds only where Graded.</summary>
    Public Structure ReportLine
        Public Name As String
        Public Caption As String
        Public Value As String
        Public Graded As Boolean
        Public Grade As AnsiGrade
    End Structure

    ''' <summary>
    ''' The parameter rows of dtReportdata without the table rows of category 9, captioned as
    ''' ReportParams names them. Parameters marked ANSI are graded by the report's ISO version.
    ''' </summary>
    Public Function ReportLines(version As Integer) As List(Of ReportLine)
        Dim lines As New List(Of ReportLine)
        For Each row As DataRow In dtReportdata.Rows
            If row("Category") >= 9 Then Continue For
            Dim line As New ReportLine With {.Name = row("ParameterName").ToString, .Caption = row("ParameterName").ToString, .Value = row("ParameterValue").ToString}
            ' A data name such as "L1 (left of L finder)" is the parameter L1.
            Dim i As Integer = ReportParamIndex(line.Name)
            If i < 0 AndAlso line.Name.IndexOf(" (") > 0 Then i = ReportParamIndex(line.Name.Substring(0, line.Name.IndexOf(" (")))
            If i >= 0 Then
                line.Name = ReportParams(i).Name
                line.Caption = ReportParams(i).Caption
                line.Graded = ReportParams(i).ANSI AndAlso line.Value.Length > 0
                If line.Graded Then line.Grade = GetMeasureGrad(line.Value, version)
            End If
            lines.Add(line)
        Next
        Return lines
    End Function

    ''' <summary>The hints for the graded parameters below grade A that have a hint text.</summary>
    Public Function ReportHints(lines As List(Of ReportLine)) As List(Of Hint)
        Dim hints As New List(Of Hint)
        For Each line As ReportLine In lines
            If Not line.Graded OrElse line.Grade = AnsiGrade.A OrElse line.Grade = AnsiGrade.NR Then Continue For
            Dim text As String = LoadHintText(line.Name)
            If text.Length > 0 Then hints.Add(New Hint(line.Name, text, line.Caption, line.Grade, LoadHintText2(line.Name)))
        Next
        Return hints
    End Function

    ''' <summary>Plain text of an RTF text as the comments and product texts are stored.</summary>
    Public Function RtfPlain(rtf As String) As String
        If Not rtf.StartsWith("{\rtf") Then Return rtf
        Using box As New RichTextBox
            box.Rtf = rtf
            Return box.Text
        End Using
    End Function

    ''' <summary>
    ''' Writes the PDF of one report and returns its file. Without DeviceID and ReportID it is the
    ''' selected report (ReportDeviceID, ReportID), saved in the reports folder as prefix plus date
    ''' and time and opened in the PDF viewer. With them it is the automatic export of a synchronised
    ''' report, saved in the exports folder as prefix_DeviceID_ReportID.pdf. Returns "" when the
    ''' report is not in the database or no free file name is left.
    ''' </summary>
    Public Function SaveReport(prefix As String, Optional DeviceID As Integer = -1, Optional ReportID As Integer = -1) As String
        Dim export As Boolean = DeviceID >= 0
        If Not export Then
            DeviceID = ReportDeviceID
            ReportID = modGlobal.ReportID
        End If
        Dim report As New DataTable
        Using conn As IDbConnection = SQLConn(DBMS.None, "")
            conn.Open()
            Dim cmd As IDbCommand = conn.CreateCommand
            cmd.CommandText = "SELECT re.LclTime, re.Reference, re.OverallGrade, re.DecodedText, ver.ParameterValue AS Version FROM Reports AS re " &
                "LEFT JOIN ReportData AS ver ON ver.DeviceID = re.DeviceID AND ver.ReportID = re.ReportID AND ver.ParameterName = 'Software product and version' " &
                "WHERE re.DeviceID = @dev AND re.ReportID = @rep"
            For Each p As KeyValuePair(Of String, Integer) In {New KeyValuePair(Of String, Integer)("@dev", DeviceID), New KeyValuePair(Of String, Integer)("@rep", ReportID)}
                Dim param As IDbDataParameter = cmd.CreateParameter
                param.ParameterName = p.Key
                param.Value = p.Value
                cmd.Parameters.Add(param)
            Next
            report.Load(cmd.ExecuteReader)
        End Using
        If report.Rows.Count = 0 Then Return ""

        ' The name as the other PDF jobs make it: prefix, date, time and on a clash _1 to _8.
        Dim filename As String
        If export Then
            filename = Path.Combine(strExportPath, prefix & "_" & DeviceID.ToString & "_" & ReportID.ToString & ".pdf")
        Else
            Dim nameBase As String = prefix & Now.ToString("yyyyMMdd") & "_" & Now.ToString("HHmmss")
            Dim n As Integer = 1
            filename = Path.Combine(strReportPath, nameBase & ".pdf")
            While File.Exists(filename)
                If n > 8 Then
                    MsgBox(My.Resources.NoReportCreate, MsgBoxStyle.Critical, My.Resources.NoReportTitle)
                    Return ""
                End If
                filename = Path.Combine(strReportPath, nameBase & "_" & n.ToString & ".pdf")
                n += 1
            End While
        End If

        LoadReportData(DeviceID, ReportID)
        Generate(filename, DeviceID, ReportID, report.Rows(0))
        If Not export Then OpenDocument(filename)
        Return filename
    End Function

    ''' <summary>Header, device, parameter table, image, table, hints, comment and footer of the report.</summary>
    Private Sub Generate(filename As String, DeviceID As Integer, ReportID As Integer, report As DataRow)
        Dim dev As DataRow = GetDeviceRow(DeviceID)
        Dim axicon As Boolean = dev IsNot Nothing AndAlso dev("manid") = Manufacturer.Axicon
        Dim version As Integer = isoversion(report("Version"))
        Dim lines As List(Of ReportLine) = ReportLines(version)
        Dim width As Double

        gfx = Nothing
        document = New PdfDocument
        document.Info.Title = My.Resources.mainTitle
        pen = New XPen(XColors.Black, 0.3)
        LineHeight = 11.33332
        NewPage(axicon)
        width = page.Width.Point - BorderLeft - BorderRight

        ' Header: logos, demo mark, title and norm.
        Dim img As XImage = ToXImage(My.Resources.LogoCQMAS_Flat)
        gfx.DrawImage(img, BorderLeft, 45.33328, 70, 70 * img.PixelHeight / img.PixelWidth)
        img = ToXImage(AppLogoPrint)
        gfx.DrawImage(img, page.Width.Point - 90.66656 - BorderRight, 28.3333, 90.66656, 90.66656 * img.PixelHeight / img.PixelWidth)
        If bDemo Then gfx.DrawString(My.Resources.DemoText, fontHeaderBold, XBrushes.Black, New XRect(BorderLeft + 75, 43.633282, 175, 30), XStringFormats.TopLeft)
        gfx.DrawString(If(axicon, My.Resources.ReportAxiconTitle, My.Resources.ReportLVSTitle), fontHeaderBold, XBrushes.Black, New XRect(BorderLeft, 42.49995, width, 20), XStringFormats.TopCenter)
        gfx.DrawString(My.Resources.ReportAppNorm, fontHeader2, XBrushes.Black, New XRect(BorderLeft, 62, width, 16), XStringFormats.TopCenter)

        ' Device and report, in two columns.
        Dim grade As AnsiGrade = GetMeasureGrad(report("OverallGrade").ToString, version)
        Dim fields As String(,) = {
            {My.Resources.ReportDeviceDescription, If(dev Is Nothing, "", dev("name").ToString), My.Resources.ReportID, ReportID.ToString},
            {My.Resources.ReportDeviceTyp, If(dev Is Nothing, "", dev("devseries").ToString), My.Resources.ReportDate, CDate(report("LclTime")).ToString("g", gci)},
            {My.Resources.ReportSerial, If(dev Is Nothing, "", dev("serial").ToString), My.Resources.LVReportRef, report("Reference").ToString},
            {My.Resources.ReportLastCal, If(dev Is Nothing OrElse IsDBNull(dev("lastcal")), "", CDate(dev("lastcal")).ToString("d", gci)), My.Resources.ReportContent, report("DecodedText").ToString},
            {My.Resources.ReportSoftwareVersion, If(dev Is Nothing, "", dev("software").ToString), ReportParams(0).Caption, OverallAnsiText(report("OverallGrade").ToString, CenAnsi.GradeString(grade))}}
        YPos = 110
        For r As Integer = 0 To fields.GetUpperBound(0)
            For c As Integer = 0 To 1
                XPos = BorderLeft + c * width / 2
                gfx.DrawString(fields(r, 2 * c), fontDetailbold, XBrushes.Black, New XRect(XPos, YPos, 105, LineHeight), XStringFormats.TopLeft)
                gfx.DrawString(fields(r, 2 * c + 1), fontDetail, XBrushes.Black, New XRect(XPos + 108, YPos, width / 2 - 110, LineHeight), XStringFormats.TopLeft)
            Next
            YPos += LineHeight + 2
        Next
        YPos += 8

        ' The image sits right of the parameter table.
        Dim tableTop As Double = YPos
        Dim tableWidth As Double = width - 160
        Dim scan As Image = LoadReportImage(DeviceID, ReportID)
        If scan Is Nothing Then scan = My.Resources.no_image
        img = ToXImage(scan)
        Dim imgHeight As Double = Math.Min(150 * img.PixelHeight / img.PixelWidth, 200)
        gfx.DrawImage(img, BorderLeft + width - 150, tableTop, imgHeight * img.PixelWidth / img.PixelHeight, imgHeight)

        gfx.DrawRectangle(XBrushes.Black, BorderLeft, YPos, tableWidth, LineHeight + 2.83333)
        gfx.DrawString(My.Resources.Description, fontCaption, XBrushes.White, New XRect(BorderLeft + 2.83333, YPos, 150, LineHeight), XStringFormats.TopLeft)
        gfx.DrawString(My.Resources.Value, fontCaption, XBrushes.White, New XRect(BorderLeft + 150, YPos, 150, LineHeight), XStringFormats.TopLeft)
        gfx.DrawString(My.Resources.LVReportGrade, fontCaption, XBrushes.White, New XRect(BorderLeft + tableWidth - 40, YPos, 40, LineHeight), XStringFormats.TopLeft)
        YPos += LineHeight + 2.83333
        For Each line As ReportLine In lines
            If YPos + LineHeight > FooterTop - 5 Then NewPage(axicon)
            gfx.DrawLine(New XPen(XColors.LightGray, 0.3), BorderLeft, YPos, BorderLeft + tableWidth, YPos)
            gfx.DrawString(line.Caption, fontDetail, XBrushes.Black, New XRect(BorderLeft + 2.83333, YPos, 145, LineHeight), XStringFormats.TopLeft)
            gfx.DrawString(line.Value, fontDetail, XBrushes.Black, New XRect(BorderLeft + 150, YPos, tableWidth - 195, LineHeight), XStringFormats.TopLeft)
            If line.Graded Then
                Dim c As Color = CenAnsi.GradeColor(line.Grade)
                gfx.DrawRectangle(New XSolidBrush(XColor.FromArgb(c.ToArgb)), BorderLeft + tableWidth - 40, YPos + 1, 38, LineHeight - 1)
                gfx.DrawString(CenAnsi.GradeString(line.Grade), fontDetailbold, XBrushes.White, New XRect(BorderLeft + tableWidth - 40, YPos, 38, LineHeight), XStringFormats.TopCenter)
            End If
            YPos += LineHeight
        Next
        YPos = Math.Max(YPos, tableTop + imgHeight) + LineHeight

        ' The report's own table (category 9): Rows and Cols, then a Text and a Color per cell.
        Dim cols As Integer = 0
        Integer.TryParse(GetReportRowValue("Cols"), cols)
        Dim cells As List(Of Integer) = GetReportRows("Text")
        If cols > 0 AndAlso cells.Count > 0 Then
            Heading(My.Resources.ReportGS1Table, axicon)
            For i As Integer = 0 To cells.Count - 1
                If i Mod cols = 0 AndAlso i > 0 Then YPos += LineHeight
                If YPos + LineHeight > FooterTop - 5 Then NewPage(axicon)
                gfx.DrawString(dtReportdata.Rows(cells(i))("ParameterValue").ToString, If(i < cols, fontDetailbold, fontDetail), XBrushes.Black, New XRect(BorderLeft + (i Mod cols) * width / cols, YPos, width / cols, LineHeight), XStringFormats.TopLeft)
            Next
            YPos += 2 * LineHeight
        End If

        Dim hints As List(Of Hint) = ReportHints(lines)
        If hints.Count > 0 Then Heading(My.Resources.ReportHint, axicon)
        For Each h As Hint In hints
            Paragraph(h.ToolTip & " (" & CenAnsi.GradeString(h.Grade) & "): " & h.Text & If(h.RtfText.Length > 0, Environment.NewLine & h.RtfText, ""), axicon)
        Next

        Dim comment As String = RtfPlain(LoadCommentText(DeviceID, ReportID))
        If comment.Trim.Length > 0 Then
            Heading(My.Resources.Comment, axicon)
            Paragraph(comment, axicon)
        End If

        gfx.Dispose()
        PrintCounter()
        document.Save(filename)
    End Sub

    ''' <summary>A new page with its footer line, the preparer and the legal text; YPos at its top.</summary>
    Private Sub NewPage(axicon As Boolean)
        If gfx IsNot Nothing Then gfx.Dispose()
        page = document.AddPage()
        page.Size = PageSize
        gfx = XGraphics.FromPdfPage(page)
        FooterTop = page.Height.Point - BorderBottom
        gfx.DrawLine(pen, BorderLeft, FooterTop, page.Width.Point - BorderRight, FooterTop)
        Dim user As DataRow() = dtusers.Select("ID=" & userid.ToString)
        gfx.DrawString(My.Resources.ReportPreparedBy & " " & If(user.Length > 0, user(0)("Name").ToString, ""), fontsmall, XBrushes.Black, New XRect(BorderLeft, FooterTop + 2.83333, 200, LineHeight), XStringFormats.TopLeft)
        gfx.DrawString(If(axicon, My.Resources.ReportAxiconFooterLegal, My.Resources.ReportLVSFooterLegal), fontsmall, XBrushes.Black, New XRect(page.Width.Point - BorderRight - 200, FooterTop + 2.83333, 200, LineHeight), XStringFormats.TopRight)
        YPos = BorderTop
    End Sub

    Private Sub Heading(text As String, axicon As Boolean)
        If YPos + 3 * LineHeight > FooterTop - 5 Then NewPage(axicon)
        gfx.DrawString(text, fontHeader2bold, XBrushes.Black, New XRect(BorderLeft, YPos, page.Width.Point - BorderLeft - BorderRight, 16), XStringFormats.TopLeft)
        YPos += 18
    End Sub

    ''' <summary>Text wrapped over the printable width, on a new page when it does not fit.</summary>
    Private Sub Paragraph(text As String, axicon As Boolean)
        Dim width As Double = page.Width.Point - BorderLeft - BorderRight
        Dim count As Integer = 0
        For Each part As String In text.Split(ControlChars.Lf)
            count += 1 + SplitTxt(part, fontDetail, width)
        Next
        If YPos + count * LineHeight > FooterTop - 5 Then NewPage(axicon)
        Dim layout As New XTextFormatter(gfx)
        layout.DrawString(text.Replace(ControlChars.Cr, ""), fontDetail, XBrushes.Black, New XRect(BorderLeft, YPos, width, count * LineHeight))
        YPos += count * LineHeight + 4
    End Sub
End Module
