Imports PdfSharp.Drawing
Imports PdfSharp.Charting

''' <summary>
''' The verify part of the process report. It draws what the verify view of FormProcess shows: the
''' reference, the period, the verifier, quality and count, the grade table and chart, and the most
''' failing parameters. ModValidateReport draws the validate part into the same document.
''' </summary>
Module ModProcessReport
    Private FormData As FormProcess

    Private mygfx As XGraphics

    ''' <summary>
    ''' Draws the parts every page shares: both logos, the title, the user and date line, and the
    ''' footer. YPos is left below the rule under the user and date line.
    ''' </summary>
    Private Sub PdfNewPage()
        ' Logo, with its aspect ratio kept at a width of 70 points.
        Dim pdfimage As XImage = ToXImage(My.Resources.LogoCQMAS_Flat)
        mygfx.DrawImage(pdfimage, BorderLeft, 45.33328, 70, 70 * pdfimage.PixelHeight / pdfimage.PixelWidth)

        If bDemo Then mygfx.DrawString(My.Resources.DemoText, ModPdf.fontHeaderBold, XBrushes.Black, New XRect(BorderLeft + 75, 43.633282, BorderLeft + 175, 30), XStringFormats.TopLeft)

        ' Customer logo, 3.2 cm wide at 16.9 cm from the left edge.
        pdfimage = ToXImage(AppLogoPrint)
        mygfx.DrawImage(pdfimage, 16.9 * 28.3333, 1 * 28.3333, 3.2 * 28.3333, 3.2 * 28.3333 * pdfimage.PixelHeight / pdfimage.PixelWidth)

        YPos = 2.5 * 28.3333
        mygfx.DrawString(My.Resources.ProcessReport, ModPdf.fontHeaderBold, XBrushes.Black, New XRect(BorderLeft, YPos, 15 * 28.3333, 1 * 28.3333), XStringFormats.TopLeft)
        YPos += 0.7 * 28.3333

        ' User on the left, date right-aligned at the right border.
        Dim t As String = "CQmas " & My.Resources.LangUser
        mygfx.DrawString(t, ModPdf.fontDetailbold, XBrushes.Black, New XRect(BorderLeft, YPos, 4 * 28.3333, LineHeight), XStringFormats.TopLeft)
        Dim w As Double = mygfx.MeasureString(t, ModPdf.fontDetailbold).Width
        mygfx.DrawString(ModSQL.dtusers.Select("ID=" & userid.ToString)(0)("Name"), ModPdf.fontDetail, XBrushes.Black, New XRect(BorderLeft + w + 0.5 * 28.3333, YPos, 4 * 28.3333, LineHeight), XStringFormats.TopLeft)
        mygfx.DrawString("CQmas " & My.Resources.LangDate, ModPdf.fontDetailbold, XBrushes.Black, New XRect(14.2 * 28.3333, YPos, 4 * 28.3333, LineHeight), XStringFormats.TopLeft)
        mygfx.DrawString(Now.ToString("g", gci), ModPdf.fontDetail, XBrushes.Black, New XRect(page.Width.Point - BorderRight - 5.5 * 28.3333, YPos, 5.5 * 28.3333, LineHeight), XStringFormats.TopRight)

        YPos += LineHeight + 0.2 * 28.3333
        mygfx.DrawLine(pen, New XPoint(BorderLeft, YPos), New XPoint(page.Width.Point - BorderRight, YPos))

        ' Footer rule and credit line at FooterTop; PrintCounter adds the page number below.
        mygfx.DrawLine(pen, New XPoint(BorderLeft, FooterTop), New XPoint(page.Width.Point - BorderRight, FooterTop))
        w = mygfx.MeasureString(My.Resources.ReportPoweredBy, ModPdf.fontDetail).Width + 0.1 * 28.3333
        mygfx.DrawString(My.Resources.ReportPoweredBy, ModPdf.fontDetail, XBrushes.Black, New XRect(BorderLeft, FooterTop, w, 28.3333), XStringFormats.TopLeft)
        mygfx.DrawString("JALRITIA IDENT", ModPdf.fontDetailbold, XBrushes.Black, New XRect(BorderLeft + w, FooterTop, 5 * 28.3333, 28.3333), XStringFormats.TopLeft)
    End Sub

    ''' <summary>
    ''' Adds a portrait page to the shared document; the previous page's graphics is disposed.
    ''' </summary>
    Private Sub PageAdd()
        page = document.AddPage
        page.Size = PageSize
        page.Orientation = PdfSharp.PageOrientation.Portrait
        If mygfx IsNot Nothing Then mygfx.Dispose()
        mygfx = XGraphics.FromPdfPage(page)
    End Sub

    ''' <summary>
    ''' Draws the verify part on a new page of ModPdf.document; the failing parameters continue on
    ''' further pages when they do not fit. Positions are centimetres times 28.3333.
    ''' </summary>
    Public Sub Generate(form As FormProcess)
        FormData = form
        LineHeight = 11.899986
        pen = New XPen(XColor.FromArgb(0, 0, 0), 0.3)
        PageAdd()
        ' After PageAdd, which sets page, and before PdfNewPage, which draws the footer.
        FooterTop = page.Height.Point - BorderBottom
        PdfNewPage()
        PrintHeader()

        PrintTitle(FormData.lblGradesTitle.Text, 6.1 * 28.3333)
        PrintGrades(10.7 * 28.3333, 7.3 * 28.3333)
        PrintChart()

        PrintTitle(FormData.lblErrorsTitle.Text, 12.6 * 28.3333)
        PrintErrors(13.6 * 28.3333)

        mygfx.Dispose()
        mygfx = Nothing
    End Sub

    ''' <summary>Reference and period on the left, verifier, quality and count on the right.</summary>
    Private Sub PrintHeader()
        PrintCaption(FormData.lblHeaderRef.Text, FormData.lblHeaderRefVal.Text, BorderLeft, 3.9 * 28.3333)
        PrintCaption(FormData.lblVerifyMeasure1.Text, FormData.lblVerifyMeasure1Val.Text, BorderLeft, 4.6 * 28.3333)
        PrintCaption(FormData.lblVerifyMeasure2.Text, FormData.lblVerifyMeasure2Val.Text, BorderLeft, 5.3 * 28.3333)

        mygfx.DrawString(FormData.cbDevVerify.Text, ModPdf.fontHeader2, XBrushes.Black, New XRect(14.2 * 28.3333, 3.9 * 28.3333, 7 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)
        mygfx.DrawString(FormData.lblQualityTitle.Text, ModPdf.fontHeader2, XBrushes.Black, New XRect(10.5 * 28.3333, 4.6 * 28.3333, 6 * 28.3333, 0.7 * 28.3333), XStringFormats.TopRight)
        mygfx.DrawString(FormData.lblVerifyQuality.Text, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(16.5 * 28.3333, 4.6 * 28.3333, 3 * 28.3333, 0.7 * 28.3333), XStringFormats.TopCenter)
        mygfx.DrawString(FormData.lblCountTitle.Text, ModPdf.fontHeader2, XBrushes.Black, New XRect(10.5 * 28.3333, 5.3 * 28.3333, 6 * 28.3333, 0.7 * 28.3333), XStringFormats.TopRight)
        mygfx.DrawString(FormData.lblVerifyCount.Text, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(16.5 * 28.3333, 5.3 * 28.3333, 3 * 28.3333, 0.7 * 28.3333), XStringFormats.TopCenter)
    End Sub

    ''' <summary>A caption right-aligned in a 4 cm box, its value 0.5 cm after it.</summary>
    Private Sub PrintCaption(caption As String, value As String, x As Double, y As Double)
        mygfx.DrawString(caption, ModPdf.fontHeader2, XBrushes.Black, New XRect(x, y, 4 * 28.3333, 0.7 * 28.3333), XStringFormats.TopRight)
        mygfx.DrawString(value, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(x + 4.5 * 28.3333, y, 8 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)
    End Sub

    ''' <summary>A grey bar across the page with the title centred in it.</summary>
    Private Sub PrintTitle(title As String, y As Double)
        mygfx.DrawRectangle(XBrushes.LightGray, BorderLeft, y, page.Width.Point - 2 * BorderLeft, 0.7 * 28.3333)
        mygfx.DrawString(title, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(BorderLeft, y + 0.03 * 28.3333, page.Width.Point - 2 * BorderLeft, 0.7 * 28.3333), XStringFormats.TopCenter)
    End Sub

    ''' <summary>
    ''' One row of the grade table: class centred in 2 cm, colon at 1 cm, count right-aligned up to
    ''' 3.5 cm, unit from 3.7 cm and share right-aligned up to 8.8 cm.
    ''' </summary>
    Private Sub PrintGradeText(t1 As String, t2 As String, t3 As String, t4 As String, x As Double, y As Double)
        mygfx.DrawString(t1, ModPdf.fontHeader2, XBrushes.Black, New XRect(x, y, 2 * 28.3333, 0.5 * 28.3333), XStringFormats.TopCenter)
        mygfx.DrawString(":", ModPdf.fontHeader2, XBrushes.Black, New XRect(x + 1 * 28.3333, y, 0.5 * 28.3333, 0.5 * 28.3333), XStringFormats.TopCenter)
        mygfx.DrawString(t2, ModPdf.fontHeader2, XBrushes.Black, New XRect(x + 1.5 * 28.3333, y, 2 * 28.3333, 0.5 * 28.3333), XStringFormats.TopRight)
        mygfx.DrawString(t3, ModPdf.fontHeader2, XBrushes.Black, New XRect(x + 3.7 * 28.3333, y, 4.5 * 28.3333, 0.5 * 28.3333), XStringFormats.TopLeft)
        mygfx.DrawString(t4, ModPdf.fontHeader2, XBrushes.Black, New XRect(x + 5.8 * 28.3333, y, 3 * 28.3333, 0.5 * 28.3333), XStringFormats.TopRight)
    End Sub

    ''' <summary>
    ''' The grade tiles as a table: classes 4 to 0, no-reads and measurement errors with their count
    ''' and share, then the count of graded codes. Rows are 0.6 cm apart, the total 0.8 cm below.
    ''' </summary>
    Private Sub PrintGrades(x As Double, y As Double)
        Dim tiles As GradePanel() = {FormData.GradePanelA, FormData.GradePanelB, FormData.GradePanelC, FormData.GradePanelD, FormData.GradePanelF, FormData.GradePanelNR, FormData.GradePanelMF}
        Dim names As String() = {"4", "3", "2", "1", "0", "NR", My.Resources.MeasurementErrorShort}
        For i As Integer = 0 To tiles.Length - 1
            PrintGradeText(names(i), tiles(i).lblCount.Text, My.Resources.Measurements, tiles(i).lblPercent.Text, x, y + i * 0.6 * 28.3333)
        Next
        PrintGradeText("Total", FormData.lblVerifyCount.Text, My.Resources.Measurements, "", x, y + (tiles.Length * 0.6 + 0.2) * 28.3333)
    End Sub

    Private Sub PrintChart()
        ' The frame spans 7 to 12 cm, below the grey bar of the grades.
        Dim cf As New ChartFrame With {.Location = New XPoint(2 * 28.3333, 7 * 28.3333), .Size = New XSize(8.5 * 28.3333, 5 * 28.3333)}
        cf.Add(BarChart())
        cf.DrawChart(mygfx)
    End Sub

    ''' <summary>One series per grade A, B, C, D, F and NR, so every column gets its own colour.</summary>
    Private Function BarChart() As Chart
        Dim bar As New Chart(ChartType.Column2D)
        Dim grades As AnsiGrade() = {AnsiGrade.A, AnsiGrade.B, AnsiGrade.C, AnsiGrade.D, AnsiGrade.F, AnsiGrade.NR}
        Dim names As String() = {"A", "B", "C", "D", "F", "NR"}
        Dim colors As Color() = {ColorA, ColorB, ColorC, ColorD, ColorF, ColorE}
        For i As Integer = 0 To grades.Length - 1
            Dim barSeries As Series = bar.SeriesCollection.AddSeries()
            barSeries.Name = names(i)
            barSeries.Add(New Double() {VerifyGrades(grades(i))})
            barSeries.FillFormat.Color = XColor.FromArgb(colors(i).ToArgb)
            barSeries.DataLabel.Font.Color = XColors.Black
            barSeries.DataLabel.Position = DataLabelPosition.OutsideEnd
        Next

        bar.XAxis.MajorTickMark = TickMarkType.None
        ' White 1-point tick labels hide the category names.
        bar.XAxis.TickLabels.Font.Color = XColors.White
        bar.XAxis.TickLabels.Font.Size = 1
        bar.YAxis.TickLabels.Format = "#0"
        bar.YAxis.TickLabels.Font.Color = XColors.DimGray
        bar.YAxis.MajorTickMark = TickMarkType.Outside
        bar.YAxis.LineFormat.Color = XColors.White
        bar.YAxis.HasMajorGridlines = True
        bar.YAxis.MajorGridlines.LineFormat.Color = XColors.DimGray
        bar.PlotArea.LineFormat.Visible = False
        bar.DataLabel.Type = DataLabelType.Value
        bar.DataLabel.Position = DataLabelPosition.InsideEnd
        Return bar
    End Function

    ''' <summary>
    ''' The list of PanelErrors: each failing parameter of pflist with its count and its share of
    ''' the graded codes, then no-reads and measurement errors. A row that would reach the footer
    ''' goes to a new page.
    ''' </summary>
    Private Sub PrintErrors(y As Double)
        Dim rowh As Double = 0.6 * 28.3333
        Dim tot As Integer = VerifyGrades(AnsiGrade.A) + VerifyGrades(AnsiGrade.B) + VerifyGrades(AnsiGrade.C) + VerifyGrades(AnsiGrade.D) + VerifyGrades(AnsiGrade.F)
        Dim rows As New List(Of Tuple(Of String, Integer))
        If tot > 0 Then
            For Each item As FormProcess.paramidx In FormData.pflist
                If item.Count > 0 Then rows.Add(Tuple.Create(ReportParams(item.param).Caption, item.Count))
            Next
        End If
        rows.Add(Tuple.Create(My.Resources.NoRead, VerifyGrades(AnsiGrade.NR)))
        rows.Add(Tuple.Create(My.Resources.MeasurementError, CenAnsi.MeasureErrorCount))

        For Each r In rows
            If y + rowh > FooterTop Then
                PageAdd()
                PdfNewPage()
                y = YPos + 0.5 * 28.3333
            End If
            mygfx.DrawString(r.Item1, ModPdf.fontHeader2, XBrushes.Black, New XRect(BorderLeft + 0.5 * 28.3333, y, 11 * 28.3333, rowh), XStringFormats.TopLeft)
            mygfx.DrawString(r.Item2.ToString, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(12 * 28.3333, y, 2.5 * 28.3333, rowh), XStringFormats.TopRight)
            If tot > 0 Then
                mygfx.DrawString((r.Item2 / tot).ToString("P1"), ModPdf.fontHeader2, XBrushes.Black, New XRect(15 * 28.3333, y, page.Width.Point - BorderRight - 15 * 28.3333, rowh), XStringFormats.TopRight)
            End If
            mygfx.DrawLine(New XPen(XColors.LightGray, 0.3), BorderLeft, y + rowh - 2, page.Width.Point - BorderRight, y + rowh - 2)
            y += rowh
        Next
    End Sub
End Module
