Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

''' <summary>
''' Analyses view: the chosen parameters of the reports a search found, one column each, with a
''' legend, and the analysis PDF. The choice (parameters, grades, 1D/2D) is shown while
''' AnalysisConfig is set; SetParams hands it to the globals the search reads.
''' </summary>
Public Class FormAnalysis
    Public datavalid As Boolean = False
    ''' <summary>Analysis PDF of the last search with rows; empty when the data were too few.</summary>
    Public PDFReport As String = ""

    ''' <summary>A column of the list and the PDF: a dtReports column, its caption and print width in mm.</summary>
    Private Class AnalysisColumn
        Public Name As String
        Public Caption As String
        Public Width As Double
        ''' <summary>Index in ReportParams, or -1 for the report's own columns.</summary>
        Public Param As Integer = -1
        ''' <summary>Cells are coloured by the grade of their value.</summary>
        Public Graded As Boolean
    End Class

    Public Sub New()
        InitializeComponent()
        BackColor = myColor.PanelBackColor
        ForeColor = myColor.PanelForeColor
        PanelConfig.BackColor = myColor.PanelBackColor
        clbParams.BackColor = myColor.PanelBackColor
        clbParams.ForeColor = myColor.PanelForeColor
        For i As Integer = 0 To ReportParamCount - 1
            clbParams.Items.Add(ReportParams(i).Caption)
        Next
        lvLegend.Columns.Add("", 70)
        lvLegend.Columns.Add("", 240)
        ' Until a grade is chosen, the grades A to F are analysed.
        With AnalysisAnsi
            If Not (.A Or .B Or .C Or .D Or .F Or .NR) Then
                .A = True
                .B = True
                .C = True
                .D = True
                .F = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Each time the view is shown its choice is read from the globals, so the choice that
    ''' Process menu 6 (FormProcess.SetAnalysis) made is what the following search hands on.
    ''' </summary>
    Private Sub FormAnalysis_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        For i As Integer = 0 To ReportParamCount - 1
            clbParams.SetItemChecked(i, ReportParams(i).selected)
        Next
        cbA.Checked = AnalysisAnsi.A
        cbB.Checked = AnalysisAnsi.B
        cbC.Checked = AnalysisAnsi.C
        cbD.Checked = AnalysisAnsi.D
        cbF.Checked = AnalysisAnsi.F
        cbNR.Checked = AnalysisAnsi.NR
        cb1D.Checked = Show1D
        cb2D.Checked = Show2D
        Redraw()
    End Sub

    ''' <summary>Shows or hides the choice by AnalysisConfig (menu 1).</summary>
    Public Sub Redraw()
        PanelConfig.Visible = AnalysisConfig
    End Sub

    ''' <summary>Hands the choice on to ReportParams().selected, AnalysisAnsi, Show1D and Show2D.</summary>
    Public Sub SetParams()
        For i As Integer = 0 To ReportParamCount - 1
            ReportParams(i).selected = clbParams.GetItemChecked(i)
        Next
        AnalysisAnsi.A = cbA.Checked
        AnalysisAnsi.B = cbB.Checked
        AnalysisAnsi.C = cbC.Checked
        AnalysisAnsi.D = cbD.Checked
        AnalysisAnsi.F = cbF.Checked
        AnalysisAnsi.NR = cbNR.Checked
        Show1D = cb1D.Checked
        Show2D = cb2D.Checked
    End Sub

    ''' <summary>
    ''' The columns of the list and the PDF: reference, report id, local time and overall grade as
    ''' menus 3 to 6 choose, then each chosen parameter that the search added to dtReports.
    ''' </summary>
    Private Function ShownColumns() As List(Of AnalysisColumn)
        Dim cols As New List(Of AnalysisColumn)
        If frmStartup.vReference Then cols.Add(New AnalysisColumn With {.Name = "Referenz", .Caption = My.Resources.TooltipResource.AnalyseMenu3, .Width = 30})
        If frmStartup.vReportId Then cols.Add(New AnalysisColumn With {.Name = "ID", .Caption = My.Resources.TooltipResource.AnalyseMenu4, .Width = 15})
        If frmStartup.LclTime Then cols.Add(New AnalysisColumn With {.Name = "LclTime", .Caption = My.Resources.TooltipResource.AnalyseMenu5, .Width = 35})
        If frmStartup.OverallGrade Then cols.Add(New AnalysisColumn With {.Name = "OverallGrade", .Caption = My.Resources.TooltipResource.AnalyseMenu6, .Width = 25, .Graded = True})
        For i As Integer = 0 To ReportParamCount - 1
            If ReportParams(i).selected AndAlso dtReports.Columns.Contains(ReportParams(i).ShortName) Then
                cols.Add(New AnalysisColumn With {.Name = ReportParams(i).ShortName, .Caption = ReportParams(i).ShortName,
                                                  .Width = ReportParams(i).Width, .Param = i, .Graded = ReportParams(i).ANSI})
            End If
        Next
        Return cols
    End Function

    Private Function CellText(row As DataRow, col As AnalysisColumn) As String
        If IsDBNull(row(col.Name)) Then Return ""
        If col.Name = "LclTime" Then Return CDate(row(col.Name)).ToString("g", gci)
        Return row(col.Name).ToString
    End Function

    ''' <summary>Grade of a graded cell by the report's ISO version; Nothing for an empty or ungraded one.</summary>
    Private Function CellGrade(row As DataRow, col As AnalysisColumn) As AnsiGrade?
        Dim txt As String = CellText(row, col)
        If Not col.Graded OrElse txt = "" Then Return Nothing
        Return GetMeasureGrad(txt, isoversion(row("Version")))
    End Function

    ''' <summary>Lists dtReports with the shown columns; graded cells take their grade's colour.</summary>
    Public Sub ListReports()
        lvReports.BeginUpdate()
        lvReports.Items.Clear()
        lvReports.Columns.Clear()
        If datavalid Then
            Dim cols As List(Of AnalysisColumn) = ShownColumns()
            For Each col As AnalysisColumn In cols
                lvReports.Columns.Add(col.Caption, CInt(col.Width * 4))
            Next
            For Each row As DataRow In dtReports.Rows
                Dim item As New ListViewItem With {.UseItemStyleForSubItems = False}
                For c As Integer = 0 To cols.Count - 1
                    If c = 0 Then
                        item.Text = CellText(row, cols(c))
                    Else
                        item.SubItems.Add(CellText(row, cols(c)))
                    End If
                    Dim g As AnsiGrade? = CellGrade(row, cols(c))
                    If g.HasValue Then
                        item.SubItems(c).BackColor = CenAnsi.GradeColor(g.Value)
                        item.SubItems(c).ForeColor = Color.White
                    End If
                Next
                If cols.Count > 0 Then lvReports.Items.Add(item)
            Next
        End If
        lvReports.EndUpdate()
    End Sub

    ''' <summary>Lists the chosen parameters with their long names, then the grade colours.</summary>
    Public Sub ListLegend()
        lvLegend.Items.Clear()
        For i As Integer = 0 To ReportParamCount - 1
            If ReportParams(i).selected Then
                lvLegend.Items.Add(New ListViewItem({ReportParams(i).ShortName, ReportParams(i).LongName}))
            End If
        Next
        For Each g As AnsiGrade In LegendGrades
            Dim item As New ListViewItem(GradeLegend(g))
            item.BackColor = CenAnsi.GradeColor(g)
            item.ForeColor = Color.White
            lvLegend.Items.Add(item)
        Next
    End Sub

    Private ReadOnly LegendGrades As AnsiGrade() = {AnsiGrade.A, AnsiGrade.B, AnsiGrade.C, AnsiGrade.D, AnsiGrade.F, AnsiGrade.NR}

    ''' <summary>A grade's letter and its range of values, as the legends show it.</summary>
    Private Function GradeLegend(g As AnsiGrade) As String()
        If g = AnsiGrade.NR Then Return {"NR", ""}
        Return {GradeString(g), GradeMin(g).ToString("0.0", gci) & " - " & GradeMax(g).ToString("0.0", gci)}
    End Function

    ''' <summary>
    ''' Writes the analysis PDF of dtReports into the reports folder: an overview per parameter,
    ''' the reports with the shown columns and the legend. Returns its path, or "" when no chosen
    ''' parameter holds a value, which is too little data for an analysis.
    ''' </summary>
    Public Function Print() As String
        Dim cols As List(Of AnalysisColumn) = ShownColumns()
        Dim params As List(Of AnalysisColumn) = cols.Where(Function(c) c.Param >= 0).ToList
        If Not dtReports.Rows.Cast(Of DataRow).Any(Function(r) params.Any(Function(p) CellText(r, p) <> "")) Then Return ""

        Dim basename As String = "Analysis" & Now.ToString("yyyyMMdd") & "_" & Now.ToString("HHmmss")
        Dim filename As String = Path.Combine(strReportPath, basename & ".pdf")
        Dim n As Integer = 1
        While File.Exists(filename)
            filename = Path.Combine(strReportPath, basename & "_" & n.ToString & ".pdf")
            n += 1
        End While

        document = New PdfDocument
        document.Info.Title = My.Resources.AnalysisReport
        pen = New XPen(XColors.Black, 0.3)
        gfx = Nothing
        PdfNewPage()

        ' Overview: per parameter the number of values, the grade counts of graded parameters and
        ' the lowest, mean and highest leading number of numeric ones.
        PdfTitle(My.Resources.AnalysisOverview)
        Dim heads As String() = {"", "n", "A", "B", "C", "D", "F", "NR", "Min", "Mean", "Max"}
        Dim widths As Double() = {170, 35, 35, 35, 35, 35, 35, 35, 50, 50, 50}
        PdfRow(heads, widths, Nothing, True)
        For Each p As AnalysisColumn In params
            Dim cells(10) As String
            Dim colours(10) As XColor?
            Dim counts(6) As Integer
            Dim numbers As New List(Of Double)
            Dim count As Integer = 0
            For Each row As DataRow In dtReports.Rows
                Dim txt As String = CellText(row, p)
                If txt = "" Then Continue For
                count += 1
                Dim g As AnsiGrade? = CellGrade(row, p)
                If g.HasValue Then counts(g.Value) += 1
                Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(txt, "^\s*-?\d+([.,]\d+)?")
                If m.Success Then numbers.Add(Double.Parse(m.Value.Trim.Replace(",", "."), Globalization.CultureInfo.InvariantCulture))
            Next
            cells(0) = ReportParams(p.Param).LongName
            cells(1) = count.ToString
            If p.Graded Then
                For g As Integer = AnsiGrade.A To AnsiGrade.NR
                    cells(1 + g) = counts(g).ToString
                    colours(1 + g) = XColor.FromArgb(CenAnsi.GradeColor(g).ToArgb)
                Next
            End If
            If ReportParams(p.Param).ValueTyp = ParamValueTyp.Number AndAlso numbers.Count > 0 Then
                cells(8) = numbers.Min.ToString("0.##", gci)
                cells(9) = numbers.Average.ToString("0.##", gci)
                cells(10) = numbers.Max.ToString("0.##", gci)
            End If
            If YPos + LineHeight + 3 > FooterTop Then PdfNewPage()
            PdfRow(cells, widths, colours, False)
        Next

        ' The reports, as listed; the widths shrink to the page when the columns are wider.
        YPos += LineHeight
        PdfTitle(My.Resources.Measurements)
        Dim total As Double = cols.Sum(Function(c) c.Width * 2.83333)
        Dim scale As Double = Math.Min(1, (page.Width.Point - BorderLeft - BorderRight) / total)
        Dim colwidths As Double() = cols.Select(Function(c) c.Width * 2.83333 * scale).ToArray
        PdfRow(cols.Select(Function(c) c.Caption).ToArray, colwidths, Nothing, True)
        For Each row As DataRow In dtReports.Rows
            If YPos + LineHeight + 3 > FooterTop Then
                PdfNewPage()
                PdfRow(cols.Select(Function(c) c.Caption).ToArray, colwidths, Nothing, True)
            End If
            PdfRow(cols.Select(Function(c) CellText(row, c)).ToArray, colwidths,
                   cols.Select(Function(c) CellGrade(row, c)).Select(Function(g) If(g.HasValue, XColor.FromArgb(CenAnsi.GradeColor(g.Value).ToArgb), CType(Nothing, XColor?))).ToArray, False)
        Next

        ' Legend: the colour scale, the grades with their colours and the parameters' long names.
        Dim img As XImage = ToXImage(My.Resources.Skala_Farbe)
        Dim imgheight As Double = 150 * img.PixelHeight / img.PixelWidth
        If YPos + LineHeight + 18 + imgheight + 4 + 6 * (LineHeight + 3) > FooterTop Then PdfNewPage() Else YPos += LineHeight
        PdfTitle(My.Resources.Legend)
        gfx.DrawImage(img, BorderLeft, YPos, 150, imgheight)
        YPos += imgheight + 4
        For Each g As AnsiGrade In LegendGrades
            PdfRow(GradeLegend(g), {35, 100}, {XColor.FromArgb(CenAnsi.GradeColor(g).ToArgb), Nothing}, False)
        Next
        YPos += 4
        For Each p As AnalysisColumn In params
            If YPos + LineHeight + 3 > FooterTop Then PdfNewPage()
            PdfRow({p.Caption, ReportParams(p.Param).LongName}, {70, 250}, Nothing, False)
        Next

        ' PrintCounter draws on every page, which needs the last page's graphics closed.
        gfx.Dispose()
        PrintCounter()
        document.Save(filename)
        Return filename
    End Function

    ''' <summary>Adds a landscape page with the title, the demo mark, the period found, the user and the date.</summary>
    Private Sub PdfNewPage()
        If gfx IsNot Nothing Then gfx.Dispose()
        page = document.AddPage()
        page.Size = PageSize
        page.Orientation = PdfSharp.PageOrientation.Landscape
        gfx = XGraphics.FromPdfPage(page)
        FooterTop = page.Height.Point - BorderBottom
        YPos = BorderTop - 20
        If bDemo Then gfx.DrawString(My.Resources.DemoText, fontHeaderBold, XBrushes.Black, New XRect(BorderLeft, YPos, 200, 20), XStringFormats.TopLeft)
        gfx.DrawString(My.Resources.AnalysisReport, fontHeaderBold, XBrushes.Black, New XRect(0, YPos, page.Width.Point, 20), XStringFormats.TopCenter)
        YPos += 24
        gfx.DrawString(ReportMinDate.ToString("d", gci) & " - " & ReportMaxDate.ToString("d", gci), fontDetail, XBrushes.Black, New XRect(BorderLeft, YPos, 300, LineHeight), XStringFormats.TopLeft)
        gfx.DrawString(CStr(dtusers.Select("ID=" & userid.ToString)(0)("Name")) & "   " & Now.ToString("g", gci), fontDetail, XBrushes.Black,
                       New XRect(BorderLeft, YPos, page.Width.Point - BorderLeft - BorderRight, LineHeight), XStringFormats.TopRight)
        YPos += 2 * LineHeight
    End Sub

    Private Sub PdfTitle(txt As String)
        gfx.DrawString(txt, fontHeader2bold, XBrushes.Black, New XRect(BorderLeft, YPos, 400, 16), XStringFormats.TopLeft)
        YPos += 18
    End Sub

    ''' <summary>One table row from BorderLeft: cells framed, filled with their colour if given.</summary>
    Private Sub PdfRow(cells As String(), widths As Double(), colours As XColor?(), bold As Boolean)
        Dim x As Double = BorderLeft
        Dim h As Double = LineHeight + 3
        For c As Integer = 0 To cells.Length - 1
            If colours IsNot Nothing AndAlso colours(c).HasValue Then gfx.DrawRectangle(New XSolidBrush(colours(c).Value), x, YPos, widths(c), h)
            gfx.DrawRectangle(pen, x, YPos, widths(c), h)
            gfx.DrawString(If(cells(c), ""), If(bold, fontDetailbold, fontDetail), XBrushes.Black, New XRect(x + 2, YPos + 1.5, widths(c) - 4, LineHeight), XStringFormats.TopLeft)
            x += widths(c)
        Next
        YPos += h
    End Sub

    ''' <summary>Opens the analysis PDF in the viewer, or tells that there was too little data for one.</summary>
    Public Sub AnalyseShow(file As String)
        If file = "" Then
            MsgBox(My.Resources.NoAnalysisCreate, MsgBoxStyle.Exclamation, My.Resources.NoAnalysisTitle)
            Exit Sub
        End If
        OpenDocument(file)
    End Sub
End Class
