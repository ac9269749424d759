''' <summary>
''' Reports view: the reports of the last search (dtReports), the grade tiles that choose the grades
''' shown, and the selected report's parameters, image, hints, product text, comment and
''' measurement-error flag. It must be shown as an MDI child.
''' </summary>
Public Class FormReport
    Public datavalid As Boolean = False
    ''' <summary>The report whose comment RichTextBox1 holds; -1 while none is shown.</summary>
    Private CommentDeviceID As Integer = -1, CommentReportID As Integer = -1
    ''' <summary>The list column last clicked for sorting, its order in ReportsOrder; -1 keeps the search's order.</summary>
    Private OrderColumn As Integer = -1

    Private Sub FormReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = myColor.PanelBackColor
        PanelDetail.BackColor = myColor.PanelBackColor
        PanelDetail.ForeColor = myColor.PanelForeColor
        PanelGrades.BackColor = myColor.gray240
        ' Tile A is labelled class 4, counting down to tile F as class 0, and the NR tile carries
        ' its own short text instead of a class number.
        GradePanelA.lblClass.Text = My.Resources.LangClass & " 4"
        GradePanelB.lblClass.Text = My.Resources.LangClass & " 3"
        GradePanelC.lblClass.Text = My.Resources.LangClass & " 2"
        GradePanelD.lblClass.Text = My.Resources.LangClass & " 1"
        GradePanelF.lblClass.Text = My.Resources.LangClass & " 0"
        GradePanelNR.lblClass.Text = My.Resources.NoReadShort
        cbMeasureError.Text = My.Resources.MeasurementError
        lblHints.Text = My.Resources.Hints
        lblComment.Text = My.Resources.Comment
        ' ShowReport fills the third column only for graded lines, so rows for ungraded parameters
        ' leave it blank.
        ListViewParams.Columns.Add(My.Resources.Description, 200)
        ListViewParams.Columns.Add(My.Resources.Value, 220)
        ListViewParams.Columns.Add(My.Resources.LVReportGrade, 60)
        ' All grades are shown until the user deselects a tile.
        ReportAnsi.A = True
        ReportAnsi.B = True
        ReportAnsi.C = True
        ReportAnsi.D = True
        ' ReportAnsi.NR is not set here, so the NR tile keeps whatever state ReportAnsi already
        ' holds.
        ReportAnsi.F = True
        ShowGradeTiles()
        ClearForm()
    End Sub

    ''' <summary>Tiles of the chosen grades take their grade colour, the others grey; each shows its count.</summary>
    Private Sub ShowGradeTiles()
        ' The two arrays are parallel: index i belongs to grade i+1 in both AnsiGrade and
        ' GradeCount. The total sums every entry of GradeCount, including any at index 0, which
        ' has no tile.
        Dim chosen As Boolean() = {ReportAnsi.A, ReportAnsi.B, ReportAnsi.C, ReportAnsi.D, ReportAnsi.F, ReportAnsi.NR}
        Dim tiles As GradePanel() = {GradePanelA, GradePanelB, GradePanelC, GradePanelD, GradePanelF, GradePanelNR}
        Dim total As Integer = CenAnsi.GradeCount.Sum
        For i As Integer = 0 To 5
            tiles(i).Selected = chosen(i)
            tiles(i).BackColor = If(chosen(i), CenAnsi.GradeColor(CType(i + 1, AnsiGrade)), myColor.db_midgray)
            tiles(i).ForeColor = Color.White
            tiles(i).lblCount.Text = CenAnsi.GradeCount(i + 1).ToString
            ' Example: a count of 3 out of a total of 12 gives 0.25, shown as 25.0 % in the
            ' current culture's percent format. With a total of 0, the integer division would give
            ' NaN, so the text is left empty.
            tiles(i).lblPercent.Text = If(total > 0, (CenAnsi.GradeCount(i + 1) / total).ToString("P1"), "")
        Next
    End Sub

    ''' <summary>A click on a grade tile adds that grade to the search or takes it out, then searches again.</summary>
    Private Sub GradePanel_Click(sender As Object, e As EventArgs) Handles GradePanelA.Click, GradePanelB.Click, GradePanelC.Click, GradePanelD.Click, GradePanelF.Click
        ' Only tiles A to F are handled, so clicking the NR tile never changes ReportAnsi.NR. Each
        ' sender matches at most one of these tests.
        If sender Is GradePanelA Then ReportAnsi.A = Not ReportAnsi.A
        If sender Is GradePanelB Then ReportAnsi.B = Not ReportAnsi.B
        If sender Is GradePanelC Then ReportAnsi.C = Not ReportAnsi.C
        If sender Is GradePanelD Then ReportAnsi.D = Not ReportAnsi.D
        If sender Is GradePanelF Then ReportAnsi.F = Not ReportAnsi.F
        ShowGradeTiles()
        ' The tiles are recoloured before the search starts, so they show the new choice at once.
        frmStartup.btnSearch_Click(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Empties the details of the selected report.</summary>
    Public Sub ClearForm()
        ' A value of -1 makes RichTextBox1_Leave exit without saving. The comment box and
        ' cbMeasureError stay disabled until ShowReport enables them.
        CommentDeviceID = -1
        CommentReportID = -1
        lblReportTitle.Text = ""
        lblGrade.Text = ""
        lblGrade.BackColor = myColor.db_darkgray
        PictureBox1.Image = Nothing
        ListViewParams.Items.Clear()
        rtbHints.Clear()
        rtbProduct.Clear()
        rtbProduct.Visible = ReportsProducts
        RichTextBox1.Clear()
        RichTextBox1.Enabled = False
        cbMeasureError.Checked = False
        cbMeasureError.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills ListViewReport with dtReports, one column per dtReports column in GetReportSQL's order,
    ''' in the order chosen by a column click, and selects again the report that the auto-reload
    ''' remembered.
    ''' </summary>
    Public Sub ListReports()
        ' The headers and widths are parallel, 12 entries each, in the same order as the subitems
        ' added below. A column's index is also its index into ReportsOrderField and ReportsOrder.
        Dim headers As String() = {My.Resources.ReportDeviceDescription, My.Resources.ReportID, My.Resources.LVReportRef, My.Resources.LVReportTyp,
            ReportParams(0).Caption, My.Resources.ReportContent, My.Resources.ReportDate, ReportParams(2).Caption,
            My.Resources.MeasurementErrorShort, My.Resources.LVReportGrade, My.Resources.ReportSoftwareVersion, My.Resources.Comment}
        Dim widths As Integer() = {120, 60, 140, 100, 120, 160, 130, 120, 40, 50, 120, 70}
        Dim order As String = ""
        Dim byDate As Boolean = False
        ShowGradeTiles()
        ListViewReport.BeginUpdate()
        ' The sorter is removed before filling, so items keep the view's order as they are added.
        ' A date sorter is set again only after the list is complete.
        ListViewReport.ListViewItemSorter = Nothing
        ListViewReport.Items.Clear()
        ' Columns are created only on the first call; later calls keep them, along with any widths
        ' the user changed.
        If ListViewReport.Columns.Count = 0 Then
            For i As Integer = 0 To headers.Length - 1
                ListViewReport.Columns.Add(headers(i), widths(i))
            Next
        End If
        ' Dates are sorted as list text by ListViewColumnDateSorter, the other columns through the
        ' table's view.
        If OrderColumn >= 0 AndAlso dtReports IsNot Nothing AndAlso dtReports.Columns.Contains(ReportsOrderField(OrderColumn)) Then
            ' For a DateTime field, order stays empty, so the view keeps the search's row order
            ' and the date sorter reorders the list. Otherwise a field F sorted descending gives
            ' the view sort "F DESC".
            byDate = dtReports.Columns(ReportsOrderField(OrderColumn)).DataType Is GetType(DateTime)
            If Not byDate Then order = ReportsOrderField(OrderColumn) & If(ReportsOrder(OrderColumn) = SqlClient.SortOrder.Descending, " DESC", " ASC")
        End If
        If dtReports IsNot Nothing Then
            ' An empty string clears any earlier view sort and restores the table's own row order.
            dtReports.DefaultView.Sort = order
            For Each rv As DataRowView In dtReports.DefaultView
                Dim row As DataRow = rv.Row
                ' When no device row is found, the device ID itself is shown in the first column.
                Dim dev As DataRow = GetDeviceRow(row("DeviceID"))
                Dim g As AnsiGrade = GetMeasureGrad(row("OverallGrade").ToString, isoversion(row("Version")))
                Dim item As New ListViewItem(If(dev Is Nothing, row("DeviceID").ToString, dev("name").ToString))
                ' This must be False, or the grade subitem's own colours below would be ignored.
                item.UseItemStyleForSubItems = False
                item.SubItems.Add(row("ID").ToString)
                item.SubItems.Add(row("Referenz").ToString)
                item.SubItems.Add(row("TYP").ToString)
                item.SubItems.Add(row("OverallGrade").ToString)
                item.SubItems.Add(row("DecodedText").ToString)
                ' LclTime must hold a date here. The "G" format follows the current culture.
                item.SubItems.Add(CDate(row("LclTime")).ToString("G"))
                item.SubItems.Add(row("Referenz2").ToString)
                item.SubItems.Add(If(row("MeasureError") = 1, "X", ""))
                ' The cell colour comes from the grade parsed from OverallGrade for the report's
                ' version, not from the Grade text shown in the cell.
                item.SubItems.Add(row("Grade").ToString.Trim, Color.White, CenAnsi.GradeColor(g), ListViewReport.Font)
                item.SubItems.Add(row("Version").ToString)
                item.SubItems.Add(If(row("CommentText").ToString.Length > 0, "X", ""))
                ' The DataRow in Tag is what SelectedIndexChanged passes to ShowReport, and what
                ' the reselection loop below reads.
                item.Tag = row
                ListViewReport.Items.Add(item)
            Next
        End If
        If byDate Then
            ' Assigning the sorter sorts the list at once. The stored SqlClient order is mapped
            ' onto the WinForms SortOrder the sorter expects.
            ListViewReport.ListViewItemSorter = New ListViewColumnDateSorter With {.SortColumn = OrderColumn, .Order = If(ReportsOrder(OrderColumn) = SqlClient.SortOrder.Descending, SortOrder.Descending, SortOrder.Ascending)}
        End If
        ListViewReport.EndUpdate()
        ' The report that was selected when the auto-reload started is selected again.
        For Each item As ListViewItem In ListViewReport.Items
            Dim row As DataRow = item.Tag
            ' Selecting the item raises SelectedIndexChanged, which reloads the details through
            ' ShowReport. If nothing matches, no item is selected.
            If row("DeviceID") = ReportsTimeDeviceId AndAlso row("ID") = ReportsTimeId Then
                item.Selected = True
                item.EnsureVisible()
            End If
        Next
        ' Both values are reset, so only the first listing after they are set reselects a report.
        ReportsTimeDeviceId = 0
        ReportsTimeId = 0
    End Sub

    ''' <summary>A click on a sortable column header sorts by it, first ascending, then turning the order over.</summary>
    Private Sub ListViewReport_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListViewReport.ColumnClick
        ' A column with an empty field name is not sortable, and its clicks are ignored.
        If String.IsNullOrEmpty(ReportsOrderField(e.Column)) Then Exit Sub
        ' Example: the first click on column 3 sorts ascending, a second click on it sorts
        ' descending, and a third sorts ascending again. Switching to another column always starts
        ' ascending, whatever order was stored for it.
        If e.Column = OrderColumn AndAlso ReportsOrder(e.Column) = SqlClient.SortOrder.Ascending Then
            ReportsOrder(e.Column) = SqlClient.SortOrder.Descending
        Else
            ReportsOrder(e.Column) = SqlClient.SortOrder.Ascending
        End If
        OrderColumn = e.Column
        ListReports()
    End Sub

    Private Sub ListViewReport_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewReport.SelectedIndexChanged
        ' Deselecting also raises this event, with nothing selected; the details shown so far are
        ' kept.
        If ListViewReport.SelectedItems.Count = 0 Then Exit Sub
        ShowReport(ListViewReport.SelectedItems(0).Tag)
    End Sub

    ''' <summary>Makes row the selected report and shows its details.</summary>
    Private Sub ShowReport(row As DataRow)
        ' These shared values are overwritten by every selection, and cbMeasureError_Click later
        ' writes to the report they name.
        ReportDeviceID = row("DeviceID")
        ReportID = row("ID")
        ReportIDReference = row("Referenz").ToString
        ReportMeasureError = (row("MeasureError") = 1)
        ReportVersion = isoversion(row("Version"))
        LoadReportData(ReportDeviceID, ReportID)

        Dim dev As DataRow = GetDeviceRow(ReportDeviceID)
        Dim g As AnsiGrade = GetMeasureGrad(row("OverallGrade").ToString, ReportVersion)
        lblReportTitle.Text = If(dev Is Nothing, "", dev("name").ToString & "  ") & ReportID.ToString & "  " & ReportIDReference
        lblGrade.Text = OverallAnsiText(row("OverallGrade").ToString, CenAnsi.GradeString(g))
        lblGrade.BackColor = CenAnsi.GradeColor(g)

        ListViewParams.BeginUpdate()
        ListViewParams.Items.Clear()
        Dim lines As List(Of ReportLine) = ReportLines(ReportVersion)
        For Each line As ReportLine In lines
            Dim item As New ListViewItem(line.Caption)
            item.UseItemStyleForSubItems = False
            item.SubItems.Add(line.Value)
            ' Only graded lines get the coloured grade cell in the third column.
            If line.Graded Then
                item.SubItems.Add(CenAnsi.GradeString(line.Grade), Color.White, CenAnsi.GradeColor(line.Grade), ListViewParams.Font)
            End If
            ListViewParams.Items.Add(item)
        Next
        ListViewParams.EndUpdate()

        rtbHints.Clear()
        For Each h As Hint In ReportHints(lines)
            rtbHints.AppendText(h.ToolTip & " (" & CenAnsi.GradeString(h.Grade) & "): " & h.Text & Environment.NewLine)
            If h.RtfText.Length > 0 Then rtbHints.AppendText(h.RtfText & Environment.NewLine)
        Next

        PictureBox1.Image = LoadReportImage(ReportDeviceID, ReportID)
        ' When no image is loaded, the no_image resource is shown instead.
        If PictureBox1.Image Is Nothing Then PictureBox1.Image = My.Resources.no_image

        rtbProduct.Visible = ReportsProducts
        rtbProduct.Clear()
        If ReportsProducts Then
            Dim product As String = LoadProductText(row("DecodedText").ToString)
            If product.Length > 0 Then rtbProduct.Rtf = product
        End If

        ' The comment target is set before the text is loaded, so the Leave handler saves to this
        ' report. Clearing Modified afterwards means only the user's own edits count as changes.
        CommentDeviceID = ReportDeviceID
        CommentReportID = ReportID
        RichTextBox1.Clear()
        Dim comment As String = LoadCommentText(ReportDeviceID, ReportID)
        If comment.Length > 0 Then RichTextBox1.Rtf = comment
        RichTextBox1.Modified = False
        RichTextBox1.Enabled = True

        ' Setting Checked in code does not raise Click, so showing the flag does not write it
        ' back.
        cbMeasureError.Checked = ReportMeasureError
        cbMeasureError.Enabled = True
    End Sub

    ''' <summary>
    ''' Leaving the comment saves it when it was changed. An emptied comment is deleted after the
    ''' user confirms; otherwise the stored one comes back.
    ''' </summary>
    Private Sub RichTextBox1_Leave(sender As Object, e As EventArgs) Handles RichTextBox1.Leave
        ' The handler exits when nothing was edited, or when no report is shown (IDs still -1 from
        ' ClearForm).
        If Not RichTextBox1.Modified OrElse CommentReportID < 0 Then Exit Sub
        ' Text made only of whitespace counts as empty. A non-empty comment is saved as RTF, so
        ' its formatting is kept.
        If RichTextBox1.Text.Trim.Length > 0 Then
            SaveCommentText(CommentDeviceID, CommentReportID, RichTextBox1.Rtf)
        Else
            Dim stored As String = LoadCommentText(CommentDeviceID, CommentReportID)
            ' When the box was emptied and nothing is stored, nothing is deleted and nothing is
            ' saved.
            If stored.Length > 0 Then
                Using dlg As New FormOKDialog(My.Resources.CommentDelete, My.Resources.Comment, MessageBoxButtons.YesNo)
                    If dlg.ShowDialog(Me) = DialogResult.Yes Then
                        DeleteCommentText(CommentDeviceID, CommentReportID)
                    Else
                        RichTextBox1.Rtf = stored
                    End If
                End Using
            End If
        End If
        ' Clearing Modified stops a later leave without new edits from saving again or asking
        ' again.
        RichTextBox1.Modified = False
    End Sub

    Private Sub cbMeasureError_Click(sender As Object, e As EventArgs) Handles cbMeasureError.Click
        ' Click runs after a user click has already toggled Checked, so Checked holds the new
        ' value here.
        ReportMeasureError = cbMeasureError.Checked
        SetMeasureError(ReportDeviceID, ReportID, cbMeasureError.Checked)
    End Sub
End Class
