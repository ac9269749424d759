''' <summary>
''' Chart view: the grade distribution A, B, C, D, F (and NR with menu 5) of the reports of the
''' selected devices in the period of menus 1 to 4 (all, today, 30 days, 365 days), counted by
''' GradeReports into CenAnsi.GradeCount. The main window's timer redraws it every 5 seconds.
''' </summary>
Public Class FormChart

    ''' <summary>
    ''' Reloads the counts of the chosen period and redraws the columns and the caption. With no
    ''' period menu chosen the chart shows all reports.
    ''' </summary>
    Public Sub Redraw()
        ' A new filter has no reference, so the report SQL keeps to the period and the devices.
        ' Its default dates cover all reports.
        Dim filter As New FilterSet
        Dim period As String
        If trend1 Or trend30 Or trend365 Then filter.DateTo = Today.AddDays(1).AddSeconds(-1)
        ' The last 30 days are today and the 29 days before it.
        If trend1 Then
            filter.DateFrom = Today
            period = My.Resources.Today
        ElseIf trend30 Then
            filter.DateFrom = Today.AddDays(-29)
            period = DaysText(30)
        ElseIf trend365 Then
            filter.DateFrom = Today.AddDays(-364)
            period = DaysText(365)
        Else
            period = ""
        End If

        ' LoadReports fills dtReports, which the Reports and Analyses views list and export, so
        ' their table is put back.
        Dim keep As DataTable = dtReports
        Dim grades As New AnsiSet With {.A = True, .B = True, .C = True, .D = True, .F = True, .NR = trendNR}
        If LoadReports(filter.DateFrom, filter.DateTo, grades, True, filter) > 0 AndAlso period = "" Then
            period = DaysText((Today - ReportMinDate.Date).Days + 1)
        End If
        dtReports = keep

        lblCaption.Text = My.Resources.CaptionChart & If(period = "", "", " - " & period)

        Dim points As DataVisualization.Charting.DataPointCollection
        If Chart1.Series.Count = 0 Then Chart1.Series.Add("Grading")
        points = Chart1.Series(0).Points
        points.Clear()
        ChartColumn(points, AnsiGrade.A, myColor.ColorA)
        ChartColumn(points, AnsiGrade.B, myColor.ColorB)
        ChartColumn(points, AnsiGrade.C, myColor.ColorC)
        ChartColumn(points, AnsiGrade.D, myColor.ColorD)
        ChartColumn(points, AnsiGrade.F, myColor.ColorF)
        If trendNR Then ChartColumn(points, AnsiGrade.NR, myColor.ColorE)
    End Sub

    ''' <summary>One column: the grade's count, its letter (NR for NR) and its colour.</summary>
    Private Sub ChartColumn(points As DataVisualization.Charting.DataPointCollection, grade As AnsiGrade, gradeColor As Color)
        points.Add(New DataVisualization.Charting.DataPoint With {
            .YValues = New Double() {CenAnsi.GradeCount(grade)},
            .AxisLabel = If(grade = AnsiGrade.NR, "NR", CenAnsi.GradeString(grade)),
            .Color = gradeColor,
            .IsValueShownAsLabel = True,
            .LabelForeColor = Color.Black})
    End Sub

    ''' <summary>For example 1 Day, 30 Days.</summary>
    Private Function DaysText(days As Integer) As String
        Return days.ToString & " " & If(days = 1, My.Resources.Day, My.Resources.Days)
    End Function
End Class
