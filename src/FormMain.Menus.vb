' Handles the main form's menus, buttons, search, export, closing and tool box, deciding what each
' control does from the current ViewState. A search disables the search button and starts
' BackgroundWorker1; DoWork loads data for the current view, and RunWorkerCompleted fills the
' view, closes the wait dialog and turns the search button back on. The Analyses and Reports
' searches show a modal wait dialog, and the completion handler closes it by setting its
' DialogResult. The tool box keeps the code width, GS1 and product check boxes exclusive, and
' ToolBoxChange shows the child form that matches CodeWidthState and the checked box.
Imports System.Text

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter
    Private Sub lblMenu_Click(sender As Object, e As EventArgs) Handles lblMenu1.Click, lblMenu2.Click, lblMenu3.Click, lblMenu4.Click, lblMenu5.Click, lblMenu6.Click
        ' The last character of the label's name picks the menu item, so lblMenu3 gives "3"; the
        ' same number means a different action in each view.
        Dim submenu As String = CType(sender, Label).Name
        submenu = submenu.Substring(submenu.Length - 1, 1)
        ' A disabled menu label ignores clicks.
        If Not CType(sender, Label).Enabled Then
            Exit Sub
        End If
        Select Case ViewState
            Case MainFormView.Analyses
                Select Case submenu
                    Case "1"
                        ' The choice is shown or hidden at once; menu 2 acts at the next search,
                        ' menus 3 to 6 show or hide their column at once.
                        AnalysisConfig = Not AnalysisConfig
                        SetLabelCheckBox(lblMenu1, AnalysisConfig)
                        MdiAnalysis.Redraw()
                    Case "2"
                        MeasureError = Not MeasureError
                        SetLabelCheckBox(lblMenu2, MeasureError)
                    Case "3"
                        vReference = Not vReference
                        SetLabelCheckBox(lblMenu3, vReference)
                        MdiAnalysis.ListReports()
                    Case "4"
                        vReportId = Not vReportId
                        SetLabelCheckBox(lblMenu4, vReportId)
                        MdiAnalysis.ListReports()
                    Case "5"
                        LclTime = Not LclTime
                        SetLabelCheckBox(lblMenu5, LclTime)
                        MdiAnalysis.ListReports()
                    Case "6"
                        OverallGrade = Not OverallGrade
                        SetLabelCheckBox(lblMenu6, OverallGrade)
                        MdiAnalysis.ListReports()
                End Select
            Case MainFormView.Devices
                ' In the Devices view the menus run actions (audit and calibration saves over the
                ' date range, device sync) instead of toggling a flag.
                Select Case submenu
                    Case "1"
                        MdiDevices.SaveAudit("Audit", DateFrom, DateTo)
                    Case "2"
                        MdiDevices.SaveCalibration("Calibration", DateFrom, DateTo)
                    Case "5"
                        SyncDevices()
                    Case "6"
                End Select
            Case MainFormView.Chart
                Select Case submenu
                    ' Menus 1 to 4 act as one radio group: each sets its own trend range and
                    ' clears the other three. LblBtn1 is then clicked again to rebuild the chart
                    ' with the new range.
                    Case "1"
                        trendall = True
                        SetLabelCheckBox(lblMenu1, trendall)
                        trend1 = False
                        SetLabelCheckBox(lblMenu2, trend1)
                        trend30 = False
                        SetLabelCheckBox(lblMenu3, trend30)
                        trend365 = False
                        SetLabelCheckBox(lblMenu4, trend365)
                        LblBtn_Click(LblBtn1, System.EventArgs.Empty)
                        ChartChanged = True
                    Case "2"
                        trendall = False
                        SetLabelCheckBox(lblMenu1, trendall)
                        trend1 = True
                        SetLabelCheckBox(lblMenu2, trend1)
                        trend30 = False
                        SetLabelCheckBox(lblMenu3, trend30)
                        trend365 = False
                        SetLabelCheckBox(lblMenu4, trend365)
                        LblBtn_Click(LblBtn1, System.EventArgs.Empty)
                        ChartChanged = True
                    Case "3"
                        trendall = False
                        SetLabelCheckBox(lblMenu1, trendall)
                        trend1 = False
                        SetLabelCheckBox(lblMenu2, trend1)
                        trend30 = True
                        SetLabelCheckBox(lblMenu3, trend30)
                        trend365 = False
                        SetLabelCheckBox(lblMenu4, trend365)
                        LblBtn_Click(LblBtn1, System.EventArgs.Empty)
                        ChartChanged = True
                    Case "4"
                        trendall = False
                        SetLabelCheckBox(lblMenu1, trendall)
                        trend1 = False
                        SetLabelCheckBox(lblMenu2, trend1)
                        trend30 = False
                        SetLabelCheckBox(lblMenu3, trend30)
                        trend365 = True
                        SetLabelCheckBox(lblMenu4, trend365)
                        LblBtn_Click(LblBtn1, System.EventArgs.Empty)
                        ChartChanged = True
                    Case "5"
                        ' Menu 5 is a separate toggle and does not touch the range group.
                        trendNR = Not trendNR
                        SetLabelCheckBox(lblMenu5, trendNR)
                        LblBtn_Click(LblBtn1, System.EventArgs.Empty)
                        ChartChanged = True
                    Case "6"
                        ' Full screen is turned on here; clicking the header calls
                        ' FullScreenToggle(False) to leave it.
                        FullScreenToggle(True)
                        LblBtn_Click(LblBtn1, System.EventArgs.Empty)
                End Select
            Case MainFormView.Process
                Select Case submenu
                    Case "1"
                        ' The chart is cleared and redrawn first; new verify data is only searched
                        ' for when the view was turned on.
                        MdiProcess.ViewVerify = Not MdiProcess.ViewVerify
                        SetLabelCheckBox(lblMenu1, MdiProcess.ViewVerify)
                        MdiProcess.ChartClear()
                        MdiProcess.redraw()
                        If MdiProcess.ViewVerify Then
                            btnSearch_Click(Nothing, EventArgs.Empty)
                        End If
                    Case "2"
                        ' Turning validation off stops its timer; turning it on redraws it through
                        ' ProcessValidateRedraw.
                        MdiProcess.ViewValidate = Not MdiProcess.ViewValidate
                        SetLabelCheckBox(lblMenu2, MdiProcess.ViewValidate)
                        MdiProcess.redraw()
                        If MdiProcess.ViewValidate Then
                            ProcessValidateRedraw()
                        Else
                            MdiProcess.TimerValidate.Stop()
                        End If
                    Case "6"
                        ' SetAnalysis runs first, then LbLBtn3 switches the view, and the search
                        ' is clicked so the new view gets its data at once.
                        MdiProcess.SetAnalysis()
                        LblBtn_Click(LbLBtn3, System.EventArgs.Empty)
                        btnSearch.Select()
                        btnSearch.PerformClick()
                End Select
            Case MainFormView.Reports
                ' Any Reports menu click clears the filter flag and starts a new search, even for
                ' a number that matches no case.
                ReportFilter.Filtered = False
                Select Case submenu
                    Case "1"
                        ReportAnsi.NR = Not ReportAnsi.NR
                        SetLabelCheckBox(lblMenu1, ReportAnsi.NR)
                    Case "2"
                        MeasureError = Not MeasureError
                        SetLabelCheckBox(lblMenu2, MeasureError)
                    Case "3"
                        ReportShowGrades = Not ReportShowGrades
                        SetLabelCheckBox(lblMenu3, ReportShowGrades)
                    Case 4
                        ReportsReload = Not ReportsReload
                        SetLabelCheckBox(lblMenu4, ReportsReload)
                    Case 5
                        ReportsProducts = Not ReportsProducts
                        SetLabelCheckBox(lblMenu5, ReportsProducts)
                End Select
                btnSearch_Click(Nothing, EventArgs.Empty)
        End Select
    End Sub
    Public Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Select Case ViewState
            Case MainFormView.Analyses
                ' Analyses shows the PDF report that RunWorkerCompleted stored from
                ' MdiAnalysis.Print.
                MdiAnalysis.AnalyseShow(MdiAnalysis.PDFReport)
            Case MainFormView.Process
                Cursor = Cursors.WaitCursor
                MdiProcess.SaveReport("Process")
                Cursor = Cursors.Default
            Case MainFormView.Reports
                ' In Reports a report must be selected in the list before anything is saved.
                If Not MdiReports.ListViewReport.SelectedItems.Count > 0 Then Exit Sub
                Dim aFilename As String
                Cursor = Cursors.WaitCursor
                aFilename = SaveReport("Report")
                Cursor = Cursors.Default
                ' The shown report is loaded again after the save.
                LoadReportData(ReportDeviceID, ReportID)
        End Select
    End Sub
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        ' Export works only in the Analyses view; every other view returns at once.
        Select Case ViewState
            Case MainFormView.Analyses
            Case Else
                Exit Sub
        End Select
        ' The file name is the Analysis resource text, then the date as yyyyMMdd and the time as
        ' HHmmss, with a .csv extension.
        Dim exportFile As String = My.Resources.Analysis & "_" & Now.ToString("yyyyMMdd") & "_" & Now.ToString("HHmmss") & ".csv"
        Using aOptionDialog As New FormOptionDialog(My.Resources.AnalysisExport & Environment.NewLine & exportFile,
                                                    My.Resources.Analysis,
                                                    MessageBoxButtons.YesNo,
                                                    AnalysisEncoding)
            If aOptionDialog.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                ' The chosen encoding is kept in AnalysisEncoding, which is passed to the dialog
                ' again, so the next export starts with the same choice.
                AnalysisEncoding = aOptionDialog.OptionSelected
                Dim aEncoding As Encoding
                Select Case AnalysisEncoding
                    ' Encoding.UTF8 writes a byte order mark and UTF8Encoding(False) does not,
                    ' which is how the two UTF-8 options differ. An unknown option falls back to
                    ' UTF-8 with a mark.
                    Case TextEncoding.UTF8BOM
                        aEncoding = Encoding.UTF8
                    Case TextEncoding.UTF8
                        aEncoding = New System.Text.UTF8Encoding(False)
                    Case TextEncoding.Unicode
                        aEncoding = Encoding.Unicode
                    Case TextEncoding.ISOLatin1
                        aEncoding = Encoding.GetEncoding("iso-8859-1")
                    Case TextEncoding.ASCII
                        aEncoding = Encoding.ASCII
                    Case Else
                        aEncoding = Encoding.UTF8
                End Select
                ExportReports(exportFile, aEncoding)
            End If
        End Using
    End Sub
    Private Sub ToolStripProgressBar1_Paint(sender As Object, e As PaintEventArgs) Handles ToolStripProgressBar1.Paint
        ' Draws a fixed wait text in dark green over the progress bar at (10, 0).
        Using waitFont As New Font("Segoe UI", 12, FontStyle.Regular)
            TextRenderer.DrawText(e.Graphics, "I have to wait ...", waitFont, New Point(10, 0), Color.DarkGreen)
        End Using
    End Sub
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        ' A message whose number lies in 256 to 265 or 512 to 526 sets IdleTime to now. Returning
        ' False lets every message go on to its normal handler.
        If (256 <= m.Msg And m.Msg <= 265) Or (512 <= m.Msg And m.Msg <= 526) Then
            IdleTime = Now
        End If
        Return False
    End Function
    Public Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' The button stays disabled until the run reaches RunWorkerCompleted, which re-enables
        ' it; a search that does not start leaves it enabled unless a run is still busy.
        btnSearch.Enabled = False
        Cursor = Cursors.WaitCursor
        ' Analyses reads its parameters on the UI thread before the worker starts.
        If ViewState = MainFormView.Analyses Then
            MdiAnalysis.SetParams()
        End If
        ' A search runs only when AllowReportUpdate is set and the worker is not already running.
        If AllowReportUpdate And Not Me.BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
            Select Case ViewState
                Case MainFormView.Analyses, MainFormView.Reports
                    ' The wait dialog is created after the worker starts, which is why the
                    ' completion handler may have to wait for it. It stays up while the worker
                    ' runs; RunWorkerCompleted closes it.
                    WaitDialog = New FormWaitDialog()
                    WaitDialog.lblMessage.Text = My.Resources.WaitDataText
                    ' DoEvents may let a short load finish first. The IsBusy check then keeps a
                    ' modal dialog from opening when no completion is left to close it.
                    Application.DoEvents()
                    If BackgroundWorker1.IsBusy Then WaitDialog.ShowDialog(Me)
                ' The Process view shows no wait dialog.
                Case MainFormView.Process
            End Select
        Else
            ' When no run starts the button goes back on, unless a run is still busy and will turn
            ' it on when it completes.
            btnSearch.Enabled = Not BackgroundWorker1.IsBusy
        End If
        Cursor = Cursors.Default
    End Sub
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Both views are marked invalid before loading, and only a completion with rows sets them
        ' valid again.
        MdiReports.datavalid = False
        MdiAnalysis.datavalid = False
        ' Runs on the worker thread; each view calls its own loader with the current date range
        ' and filter.
        Select Case ViewState
            Case MainFormView.Analyses
                LoadPDFReport(DateFrom, DateTo, AnalysisAnsi, True, ReportFilter)
            Case MainFormView.Reports
                LoadReports(DateFrom, DateTo, ReportAnsi, ReportShowGrades, ReportFilter)
            Case MainFormView.Process
                MdiProcess.ReadVerifyReports(ProcessFilter, MdiProcess.DeviceVerify, MdiProcess.dtVerify)
                MdiProcess.GetReportParamFails()
        End Select
    End Sub
    Private Sub backgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
    End Sub
    Private Sub backgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Dim waitcount As Integer
        ' The status text is cleared first and is only set again when a load returns no rows.
        ToolStripStatusLabel1.Text = ""
        If e.Cancelled Then
            ' Polls for the wait dialog up to 11 times at 100 ms, about 1.1 seconds, then goes on.
            ' If the dialog is still Nothing, nothing is closed.
            waitcount = 0
            While WaitDialog Is Nothing
                Threading.Thread.Sleep(100)
                waitcount += 1
                If waitcount > 10 Then
                    Exit While
                End If
            End While
            If WaitDialog IsNot Nothing Then
                ' Setting DialogResult on the modal dialog closes it, so ShowDialog returns in
                ' btnSearch_Click and the cursor is reset.
                WaitDialog.DialogResult = Windows.Forms.DialogResult.OK
            End If
        ElseIf Not (e.Error Is Nothing) Then
            waitcount = 0
            While WaitDialog Is Nothing
                Threading.Thread.Sleep(100)
                waitcount += 1
                If waitcount > 10 Then
                    Exit While
                End If
            End While
            If WaitDialog IsNot Nothing Then
                ' This closes the wait dialog the same way after the load threw.
                WaitDialog.DialogResult = Windows.Forms.DialogResult.OK
            End If
            ' The worker's exception message is shown after the dialog is closed.
            MsgBox(e.Error.Message, MsgBoxStyle.Critical, My.Resources.mainTitle)
        Else
            ' On success there is no wait; a dialog that exists is closed right away.
            If WaitDialog IsNot Nothing Then WaitDialog.DialogResult = Windows.Forms.DialogResult.OK
            Select Case ViewState
                Case MainFormView.Reports
                    ' Print is only offered when the load returned rows.
                    If dtReports.Rows.Count > 0 Then
                        MdiReports.datavalid = True
                        btnPrint.Enabled = True
                    Else
                        btnPrint.Enabled = False
                    End If
                    If dtReports.Rows.Count > 0 Then
                        ' The sort field names come from columns 0, 1, 2, 3, 6 and 9 of dtReports,
                        ' so a result with rows must have at least ten columns.
                        ReportsOrderField(0) = dtReports.Columns(0).ColumnName
                        ReportsOrderField(1) = dtReports.Columns(1).ColumnName
                        ReportsOrderField(2) = dtReports.Columns(2).ColumnName
                        ReportsOrderField(3) = dtReports.Columns(3).ColumnName
                        ReportsOrderField(6) = dtReports.Columns(6).ColumnName
                        ReportsOrderField(9) = dtReports.Columns(9).ColumnName
                    End If
                    ' After a filtered load, the date pickers and device labels are set to the
                    ' loaded reports' date span and device set, so the controls show what was
                    ' loaded.
                    If ReportFilter.Filtered = True Then
                        dtpFrom.Value = ReportMinDate
                        dtpTo.Value = ReportMaxDate
                        For Each deviceLabel As Label In devicelabels
                            If ReportDevices.Contains(deviceLabel.Tag) Then
                                SetDeviceActive(deviceLabel.Tag, True)
                            Else
                                SetDeviceActive(deviceLabel.Tag, False)
                            End If
                        Next
                        UpdateDeviceLabels()
                    End If
                    ' The form is cleared before the list is filled again, so no rows from the
                    ' last search stay in it.
                    MdiReports.ClearForm()
                    MdiReports.ListReports()
                    If dtReports.Rows.Count <= 0 Then ToolStripStatusLabel1.Text = My.Resources.NoMeasurementsFound
                Case MainFormView.Analyses
                    ' Export, like Print, needs rows. The PDF report is built here so that Print
                    ' can show it without loading again.
                    If dtReports.Rows.Count > 0 Then
                        MdiAnalysis.datavalid = True
                        btnPrint.Enabled = True
                        btnExport.Enabled = True
                        MdiAnalysis.PDFReport = MdiAnalysis.Print
                    Else
                        btnPrint.Enabled = False
                        btnExport.Enabled = False
                    End If
                    ' This branch is chosen by AnalysisFilter but uses the report dates and
                    ' ReportDevices from the load.
                    If AnalysisFilter.Filtered = True Then
                        dtpFrom.Value = ReportMinDate
                        dtpTo.Value = ReportMaxDate
                        dtpFrom.Value = ReportMinDate
                        dtpTo.Value = ReportMaxDate
                        For Each deviceLabel As Label In devicelabels
                            If ReportDevices.Contains(deviceLabel.Tag) Then
                                SetDeviceActive(deviceLabel.Tag, True)
                            Else
                                SetDeviceActive(deviceLabel.Tag, False)
                            End If
                        Next
                        UpdateDeviceLabels()
                    End If
                    MdiAnalysis.ListReports()
                    MdiAnalysis.ListLegend()
                    If dtReports.Rows.Count <= 0 Then ToolStripStatusLabel1.Text = My.Resources.NoMeasurementsFound
                Case MainFormView.Process
                    ' Recalc runs before the filter sync, on the data ReadVerifyReports loaded.
                    MdiProcess.Recalc()
                    ' Print writes the shown Process views, so it is open once a search has run.
                    btnPrint.Enabled = True
                    If ProcessFilter.Filtered = True Then
                        ' Process takes its dates from ProcessFilter itself and its devices from
                        ' ProcessDevices.
                        dtpFrom.Value = ProcessFilter.DateFrom
                        dtpTo.Value = ProcessFilter.DateTo
                        For Each deviceLabel As Label In devicelabels
                            If ProcessDevices.Contains(deviceLabel.Tag) Then
                                SetDeviceActive(deviceLabel.Tag, True)
                            Else
                                SetDeviceActive(deviceLabel.Tag, False)
                            End If
                        Next
                        UpdateDeviceLabels()
                    End If
            End Select
        End If
        ' Runs after every outcome, success, error or cancel, so the search button never stays off
        ' after a run. Clearing ReportFilter.Filtered makes a filtered load sync the controls only
        ' once.
        btnSearch.Enabled = True
        ReportFilter.Filtered = False
    End Sub
    Private Sub PanelHeader_Click(sender As Object, e As MouseEventArgs) Handles lblAppLogo.Click, lblDemo.Click, lblFormCaption.Click, lblFSDate.Click, PictureBox1.Click, PanelHeaderCenter.Click
        ' A header click does nothing unless full screen is on; otherwise it leaves full screen
        ' and rebuilds the chart.
        If Not fullscreen Then Exit Sub
        FullScreenToggle(False)
        LblBtn_Click(LblBtn1, EventArgs.Empty)
    End Sub
    Private Sub FormMain_FormClosing(sender As Object, e As FormClosingEventArgs)
        ' During a restart the close is not confirmed; otherwise a No answer cancels it.
        If Not AppRestart Then
            Using aFormOKDialog As New FormOKDialog(My.Resources.ProgramClose & "?", My.Resources.ProgramClose, MessageBoxButtons.YesNo)
                If aFormOKDialog.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
            End Using
        End If
        ' A cancelled close returns before any cleanup, so the license and the session stay in
        ' place.
        If e.Cancel Then
            Exit Sub
        End If
        ' The license is freed only when one is held, and the logout entry and settings are
        ' written only for a logged-in user.
        If License.licensed Then
            FreeLicense(modGlobal.license)
            FreeConsole()
        End If
        If logined Then
            LogAdd("User", "Logout")
            SaveSettings()
        End If
    End Sub
    Sub SubMenuLoad(submenu As Integer)
        ' The text box is cleared first, so zero or several matching rows, or a null text, leave
        ' it empty.
        MdiGS1.RichTextBox1.Clear()
        Dim DTGS1SubMenu As DataTable = LoadXPSRtf(1, 1, 1, 2, submenu)
        If DTGS1SubMenu.Rows.Count = 1 Then
            If Not Convert.IsDBNull(DTGS1SubMenu.Rows(0).Item("xpstext")) Then
                ' The stored text is set as RTF, so it must be valid RTF markup.
                MdiGS1.RichTextBox1.Rtf = CType(DTGS1SubMenu.Rows(0).Item("xpstext"), String)
            End If
        End If
    End Sub
    Private Sub cbGS1SubMenu_Click(sender As Object, e As EventArgs)
        Dim submenu As CheckBox = DirectCast(sender, CheckBox)
        ' The sub-menu buttons act as a radio group keyed by Tag: only the clicked one is checked,
        ' and its content is loaded.
        For Each item As CheckBox In Gs1SubMenu
            If submenu.Tag = item.Tag Then
                item.Checked = True
                SubMenuLoad(submenu.Tag)
            Else
                item.Checked = False
            End If
        Next
    End Sub
    Sub GS1SubMenuCreate()
        ' Old buttons are removed from the panel and disposed before the list is cleared, so
        ' creating the menu again neither duplicates nor keeps old controls.
        For Each item As CheckBox In Gs1SubMenu
            PanelLeftContentToolBox.Controls.Remove(item)
            item.Dispose()
        Next
        Gs1SubMenu.Clear()
        Dim DTGs1SubMenu As DataTable = LoadXPS(1, 1, 1, 2)
        ' One button-style check box is made per loaded row, sized and aligned like cbITF. Its
        ' text comes from xpsitemname and its Tag from xpssubitem, which SubMenuLoad receives.
        For Each row In DTGs1SubMenu.Rows
            Dim btxItem As New CheckBox
            btxItem.Appearance = Appearance.Button
            ' AutoCheck is off so that only cbGS1SubMenu_Click sets the checked state.
            btxItem.AutoCheck = False
            btxItem.Font = Font10
            btxItem.Left = cbITF.Left
            btxItem.Width = cbITF.Width
            btxItem.Height = cbITF.Height
            btxItem.Text = row("xpsitemname")
            btxItem.Tag = row("xpssubitem")
            ' New buttons start hidden; GS1SubMenuVisible shows them.
            btxItem.Visible = False
            CheckboxFlat(btxItem)
            AddHandler btxItem.Click, AddressOf cbGS1SubMenu_Click
            AddHandler btxItem.CheckedChanged, AddressOf checkbox_CheckedChanged
            PanelLeftContentToolBox.Controls.Add(btxItem)
            Gs1SubMenu.Add(btxItem)
        Next
    End Sub
    Private Sub checkbox_CheckedChanged(sender As Object, e As EventArgs) Handles cbCodebreite.CheckedChanged, cbCode128.CheckedChanged,
        cbEAN13.CheckedChanged, cbITF.CheckedChanged, cbCode39.CheckedChanged,
        cbGS1.CheckedChanged, cbProduct.CheckedChanged
        ' The text colour shows whether the box is checked; the new sub-menu buttons are wired to
        ' this handler too.
        If DirectCast(sender, CheckBox).Checked Then
            DirectCast(sender, CheckBox).ForeColor = LabelSelectForeColor
        Else
            DirectCast(sender, CheckBox).ForeColor = LabelNoSelectForeColor
        End If
    End Sub
    Private Sub cbCodebreite_Click(sender As Object, e As EventArgs) Handles cbCodebreite.Click
        ' Selecting code width unchecks GS1 and product, shows the tool box and hides the GS1
        ' sub-menu.
        cbGS1.Checked = False
        cbProduct.Checked = False
        cbCodebreite.Checked = True
        ToolBoxState = ToolBoxView.CodeWidth
        ToolBoxVisible(True)
        GS1SubMenuVisible(False)
        ToolBoxChange()
    End Sub
    Private Sub cbITF_Click(sender As Object, e As EventArgs) Handles cbITF.Click
        ' Each of the four symbology handlers checks its own box, clears the other three and
        ' stores the matching CodeWidthState; ToolBoxChange then sets the boxes again from that
        ' state.
        cbITF.Checked = True
        cbEAN13.Checked = False
        cbCode39.Checked = False
        cbCode128.Checked = False
        CodeWidthState = CodeWidthView.ITF
        ToolBoxChange()
    End Sub
    Private Sub cbEAN13_Click(sender As Object, e As EventArgs) Handles cbEAN13.Click
        cbITF.Checked = False
        cbEAN13.Checked = True
        cbCode39.Checked = False
        cbCode128.Checked = False
        CodeWidthState = CodeWidthView.EAN13
        ToolBoxChange()
    End Sub
    Private Sub cbCode39_Click(sender As Object, e As EventArgs) Handles cbCode39.Click
        cbITF.Checked = False
        cbEAN13.Checked = False
        cbCode39.Checked = True
        cbCode128.Checked = False
        CodeWidthState = CodeWidthView.Code39
        ToolBoxChange()
    End Sub
    Private Sub cbCode128_Click(sender As Object, e As EventArgs) Handles cbCode128.Click
        cbITF.Checked = False
        cbEAN13.Checked = False
        cbCode39.Checked = False
        cbCode128.Checked = True
        CodeWidthState = CodeWidthView.Code128
        ToolBoxChange()
    End Sub
    Private Sub cbToolBox_Click(sender As Object, e As EventArgs) Handles cbGS1.Click, cbProduct.Click
        Dim item As CheckBox = DirectCast(sender, CheckBox)
        ' A box that is not yet checked becomes the only checked one among code width, GS1 and
        ' product, and ToolBoxState takes the view value held in its Tag.
        If Not item.Checked Then
            cbCodebreite.Checked = False
            cbGS1.Checked = False
            cbProduct.Checked = False
            item.Checked = True
            ToolBoxState = CInt(item.Tag)
            ' The code width tool box is hidden for both GS1 and product; only GS1 shows its
            ' sub-menu.
            ToolBoxVisible(False)
            If item.Tag = ToolBoxView.GS1 Then
                GS1SubMenuVisible(True)
            Else
                GS1SubMenuVisible(False)
            End If
            ToolBoxChange()
        Else
            ' Clicking the box that is already checked only refreshes the sub-menu and the view.
            If item.Tag = ToolBoxView.GS1 Then
                GS1SubMenuVisible(True)
            Else
                GS1SubMenuVisible(False)
            End If
            ToolBoxChange()
        End If
    End Sub
    Sub ToolBoxChange()
        ' The four symbology boxes are always set from CodeWidthState, so exactly the matching one
        ' ends up checked.
        cbITF.Checked = If(CodeWidthState = CodeWidthView.ITF, True, False)
        cbEAN13.Checked = If(CodeWidthState = CodeWidthView.EAN13, True, False)
        cbCode39.Checked = If(CodeWidthState = CodeWidthView.Code39, True, False)
        cbCode128.Checked = If(CodeWidthState = CodeWidthView.Code128, True, False)
        ' While CodeWidthState is still 0 no symbology is chosen, so the code width form is not
        ' shown.
        If cbCodebreite.Checked And CodeWidthState <> 0 Then
            MdiGS1.Hide()
            MdiCodeWidth.CodeWidthState = CodeWidthState
            ShowCodeWidth()
        End If
        If cbGS1.Checked Then
            MdiCodeWidth.Hide()
            ShowGS1()
        End If
        ' Product uses the same ShowGS1 path as GS1, with the code width form hidden first.
        If cbProduct.Checked Then
            MdiCodeWidth.Hide()
            ShowGS1()
        End If
    End Sub
    Public Sub RedrawClient(State As Boolean)
        ' [ON] is a local True, so State True sends wParam 1 and turns redrawing of the MDI client
        ' back on, while False sends 0 and stops it.
        Dim [ON] As Boolean = True
        Select Case State
            Case [ON]
                SendMessage(mdiClientControl.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
            Case Else
                SendMessage(mdiClientControl.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        End Select
    End Sub
End Class
