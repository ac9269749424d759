' Runs the main window. A header button picks one of several views, each an MDI child form shown
' borderless over the client area. This form keeps the shared left panel of device labels and the
' reference, second reference and code-value search boxes. Leaving a search box copies its text
' into globals and, through SetFilterSet, into the current view's filter set; SetFormFilter copies
' a filter set back into the boxes and date pickers when a view is chosen. Timer1's tick drives
' the clock, idle exit, sync and connection scans, and the automatic chart, process and report
' reloads. FormMain_Load must run first, because it creates the label lists, hint labels and child
' forms that every other handler uses.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

    ''' <summary>
    ''' Name labels, one per device row whose typ is 1, each with the device Id in Tag; the list is
    ''' created in FormMain_Load and filled by CreateDeviceLabels.
    ''' </summary>
    Dim devicelabels As List(Of Label)
    ''' <summary>
    ''' Square badge labels showing the device Id, one beside each name label and with the same Tag;
    ''' these are coloured by the dbactive status rather than by the active flag.
    ''' </summary>
    Dim deviceIDLabels As List(Of Label)
    Public MdiDevices As FormDevice
    Public MdiReports As FormReport
    Public MdiProcess As FormProcess
    Public MdiAnalysis As FormAnalysis
    Public MdiGS1 As FormGS1
    Public MdiCodeWidth As FormCodeWidth
    Public MdiChart As FormChart
    Public WaitDialog As FormWaitDialog
    Private mdiClientControl As MdiClient
    ''' <summary>
    ''' Analyses view options; menu entries 3 to 6 show them as checked or unchecked.
    ''' </summary>
    Public vReference, vReportId, LclTime, OverallGrade As Boolean
    Private ChartChanged As Boolean
    Private DateFrom As DateTime
    Private DateTo As DateTime

    ''' <summary>
    ''' Mirrors the state last passed to FullScreenToggle.
    ''' </summary>
    Dim fullscreen As Boolean
    ''' <summary>
    ''' Grey hint labels laid inside an empty search box; each is created once in FormMain_Load and
    ''' moved in or out by TbBgAdd and TbBgRemove.
    ''' </summary>
    Dim refpb As Label
    Dim ref2pb As Label
    Dim codepb As Label

    ''' <summary>
    ''' The hint covers the centre of the box, so a click on it must hand the focus to the box; the
    ''' box's Enter handler then removes the hint.
    ''' </summary>
    Private Sub ref2pb_Click(sender As Object, e As EventArgs)
        tbReference2.Select()
    End Sub
    Private Sub codepb_Click(sender As Object, e As EventArgs)
        tbCodeValue.Select()
    End Sub

    ''' <summary>
    ''' Rebuilds both label lists from ModSQL.dtDevices. The row height is 30, or 25 below a window
    ''' height of 850, or 20 below 750. At Height 800, lheight is 25 and the row pitch is 28, so the
    ''' third shown device gets Top 5 + 28 * 2 = 61.
    ''' </summary>
    Sub CreateDeviceLabels()
        Dim lbl As Label

        Dim lheight As Integer = 30
        If Me.Height < 850 Then lheight = 25
        If Me.Height < 750 Then lheight = 20

        ' Detaching the handler before removal means a discarded label no longer calls
        ' DeviceLabels_Click.
        For Each lbl In devicelabels
            RemoveHandler lbl.Click, AddressOf DeviceLabels_Click
            PanelLeftContentDevices.Controls.Remove(lbl)
        Next
        devicelabels.Clear()

        For Each lbl In deviceIDLabels
            PanelLeftContentDevices.Controls.Remove(lbl)
        Next
        deviceIDLabels.Clear()

        Dim cnt As Integer = ModSQL.dtDevices.Rows.Count

        ' The height counts every row of dtDevices, including those without a label, so skipped
        ' rows leave empty space. With 4 rows and lheight 25 it is 5 + 4 * 28 + 3 = 120.
        PanelLeftContentDevices.Height = 5 + (cnt * (lheight + 3)) + 3

        Dim i As Integer = 0

        ' Only typ 1 rows get labels, and i counts only those rows, so the shown devices stack
        ' without gaps.
        For Each dr In ModSQL.dtDevices.Rows
            If dr("typ") = 1 Then
                lbl = New Label
                devicelabels.Add(lbl)
                PanelLeftContentDevices.Controls.Add(lbl)

                ' The badge spans from 10 to 10 + lheight, so starting the name at lheight + 13
                ' leaves a 3 pixel gap between them.
                lbl.Left = lheight + 13
                lbl.Top = 5 + ((lheight + 3) * i)
                lbl.Width = 217
                lbl.Height = lheight
                lbl.Font = myColor.Font12
                lbl.TextAlign = ContentAlignment.MiddleCenter
                ' Tag is how the click and update handlers find the device row again.
                lbl.Tag = dr("Id")
                lbl.Text = dr("name")
                lbl.ForeColor = Color.White
                If dr("active") = 1 Then
                    lbl.ForeColor = myColor.LabelSelectForeColor
                    lbl.BackColor = myColor.LabelSelectBackColor
                Else
                    lbl.ForeColor = myColor.LabelNoSelectForeColor
                    lbl.BackColor = myColor.LabelNoSelectBackColor
                End If

                AddHandler lbl.Click, AddressOf DeviceLabels_Click

                lbl = New Label
                deviceIDLabels.Add(lbl)
                PanelLeftContentDevices.Controls.Add(lbl)
                lbl.BringToFront()

                lbl.Left = 10
                lbl.Top = 5 + ((lheight + 3) * i)
                lbl.Width = lheight
                lbl.Height = lheight

                lbl.Font = myColor.Font12
                lbl.TextAlign = ContentAlignment.MiddleCenter
                lbl.Tag = dr("Id")
                lbl.Text = dr("Id").ToString
                lbl.ForeColor = Color.White
                lbl.BackColor = Color.Transparent
                ' The highlighted colours are used only when both dbactive and active are 1, as
                ' in UpdateDeviceLabels.
                If dr("dbactive") = 1 And dr("active") = 1 Then
                    lbl.ForeColor = GetDeviceForeColor(Dbdevactive.Active, True)
                    lbl.BackColor = GetDeviceBackColor(Dbdevactive.Active, True)
                Else
                    lbl.ForeColor = GetDeviceForeColor(dr("dbactive"), False)
                    lbl.BackColor = GetDeviceBackColor(dr("dbactive"), False)
                End If

                i = i + 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recolours the existing labels without rebuilding them; it runs on every timer tick and after
    ''' each click. A label no longer in the panel, or one whose row GetDeviceRow does not return,
    ''' keeps its colours.
    ''' </summary>
    Sub UpdateDeviceLabels()
        For Each lbl In devicelabels
            If PanelLeftContentDevices.Controls.Contains(lbl) Then
                Dim dr As DataRow = ModSQL.GetDeviceRow(lbl.Tag)
                If Not IsNothing(dr) Then
                    If dr("active") = 1 Then
                        lbl.ForeColor = myColor.LabelSelectForeColor
                        lbl.BackColor = myColor.LabelSelectBackColor
                    Else
                        lbl.ForeColor = myColor.LabelNoSelectForeColor
                        lbl.BackColor = myColor.LabelNoSelectBackColor
                    End If
                End If
            End If
        Next
        For Each lbl In deviceIDLabels
            If PanelLeftContentDevices.Controls.Contains(lbl) Then
                Dim dr As DataRow = ModSQL.GetDeviceRow(lbl.Tag)
                If Not IsNothing(dr) Then
                    ' A DBNull dbactive shows the Inactive colours with the highlight flag set.
                    If dr("dbactive") IsNot DBNull.Value Then
                        Dim status As Integer = dr("dbactive")
                        ' The highlight flag follows active, so a row with an Active dbactive and
                        ' active 0 shows the unhighlighted Active colours.
                        lbl.ForeColor = GetDeviceForeColor(status, dr("active") = 1)
                        lbl.BackColor = GetDeviceBackColor(status, dr("active") = 1)
                    Else
                        lbl.ForeColor = GetDeviceForeColor(Dbdevactive.Inactive, True)
                        lbl.BackColor = GetDeviceBackColor(Dbdevactive.Inactive, True)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The order matters: the flag is flipped in the database first, then the device view and the
    ''' labels read it, then the device list of the current mode (process or report) is rebuilt.
    ''' Both Filtered flags are then reset, because the device selection they were built on has
    ''' changed.
    ''' </summary>
    Private Sub DeviceLabels_Click(sender As Object, e As EventArgs)
        ' Only name labels get this handler, so sender is always one of devicelabels.
        Dim lbl As Label = sender
        ChangeDeviceStatus(lbl.Tag)
        MdiDevices.UpdateDevice(lbl.Tag)
        UpdateDeviceLabels()
        If ViewState = MainFormView.Process Then
            ModSQL.UpdateDeviceList(ModSQL.ProcessDevices)
        Else
            ModSQL.UpdateDeviceList(ModSQL.ReportDevices)
        End If
        ReportFilter.Filtered = False
        AnalysisFilter.Filtered = False
    End Sub

    ''' <summary>
    ''' Toggles the active flag: a value of 0 becomes active, and any other value becomes inactive.
    ''' Every row with this id is toggled, so duplicate ids would each flip.
    ''' </summary>
    Sub ChangeDeviceStatus(id As Integer)
        For Each dr In ModSQL.dtDevices.Rows
            If dr("id") = id Then
                If dr("active") = 0 Then
                    ModSQL.SetDeviceActive(id, True)
                Else
                    ModSQL.SetDeviceActive(id, False)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes exactly the listed ids active and every other labelled device inactive; devices
    ''' without a label (typ not 1) keep their flag.
    ''' </summary>
    Sub SetDevicesActive(Devices As List(Of Integer))
        For Each lbl In devicelabels
            If Devices.Contains(lbl.Tag) Then
                ModSQL.SetDeviceActive(lbl.Tag, True)
            Else
                ModSQL.SetDeviceActive(lbl.Tag, False)
            End If
        Next
        UpdateDeviceLabels()
    End Sub

    ''' <summary>
    ''' DoEvents lets the maximised layout be processed before the first view opens. LblBtn7 maps to
    ''' the Toolbox view in LblBtn_Click.
    ''' </summary>
    Private Sub FormMain_Shown(sender As Object, e As EventArgs)
        Me.Location = New Point(0, 0)
        WindowState = FormWindowState.Maximized
        Application.DoEvents()
        LblBtn_Click(LblBtn7, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Keeps the children sized to the client area on every resize.
    ''' </summary>
    Private Sub FormMain_Resize(sender As Object, e As EventArgs)
        MdiChildResize()
    End Sub

    Private Sub FormMain_ResizeBegin(sender As Object, e As EventArgs)
    End Sub

    Private Sub FormMain_ResizeEnd(sender As Object, e As EventArgs)
    End Sub

    Private Sub FormMain_SizeChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim timePart As Integer
        timePart = Now.Second Mod 5
        ' Date and time are formatted with gci and copied to the full-screen clock labels.
        lblDate.Text = Now.ToString("d", gci)
        lblFSDate.Text = lblDate.Text
        lblTime.Text = Now.ToString("t", gci)
        lblFSTime.Text = lblTime.Text

        ' An IdleTimeout of 0 turns the idle exit off. With 600, the program exits on the first
        ' tick more than 600 seconds after IdleTime.
        If CInt(DateDiff(DateInterval.Second, IdleTime, Now)) > IdleTimeout And IdleTimeout > 0 Then
            Application.Exit()
        End If

        ' Syncing runs only in these four views. A SyncTimeout of 0 turns it off, and SyncTime
        ' restarts the wait after each sync.
        Select Case ViewState
            Case MainFormView.Process, MainFormView.Devices, MainFormView.Reports, MainFormView.Analyses
                If SyncTimeout > 0 AndAlso CInt(DateDiff(DateInterval.Second, SyncTime, Now)) > SyncTimeout Then
                    ModSync.SyncDevices()
                    SyncTime = Now
                End If
            Case Else
        End Select

        ' The connection scan runs in every view. It has no zero check, so a ConnTimeout of 0
        ' scans whenever more than one second has passed since ConnTime.
        If CInt(DateDiff(DateInterval.Second, ConnTime, Now)) > ConnTimeout Then
            MdiDevices.ScanDevices()
            ConnTime = Now
        End If

        If ViewState = MainFormView.Chart Then
            ' The chart is re-shown and redrawn through the Chart button handler on ticks that
            ' land on a second divisible by 5, such as :00, :05 and :10.
            If Now.Second Mod 5 = 0 Then
                LblBtn_Click(LblBtn1, EventArgs.Empty)
            End If
        End If

        If ViewState = MainFormView.Process Then
            ' ProcessTime restarts each period even when the verify view is off, so the search
            ' runs only on period ends that find ViewVerify set.
            If DateDiff(DateInterval.Second, ProcessTime, Now) >= ProcessTimeout Then
                ProcessTime = Now
                If MdiProcess.ViewVerify Then
                    btnSearch_Click(Nothing, EventArgs.Empty)
                End If
            End If
        End If

        If ViewState = MainFormView.Reports Then
            ' The reload needs the reload option set and a positive ReportsTimeout, and it is held
            ' back while RichTextBox1 has the focus.
            If MdiReports.ActiveControl IsNot MdiReports.RichTextBox1 AndAlso ReportsReload And ReportsTimeout > 0 Then
                If DateDiff(DateInterval.Second, ReportsTime, Now) >= ReportsTimeout Then
                    ReportsTime = Now
                    ReportsTimeDeviceId = ReportDeviceID
                    ReportsTimeId = ReportID
                    btnSearch_Click(Nothing, EventArgs.Empty)
                End If
            End If
        End If
        ' Recolouring every tick lets status changes from scans and syncs show on the labels.
        UpdateDeviceLabels()
    End Sub

    ''' <summary>
    ''' DateFrom is midnight of the chosen day. Reports and Analyses share ReportFilter, and Users,
    ''' Devices, Settings and Toolbox share DeviceFilter; the Chart view updates no filter.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles dtpFrom.ValueChanged
        DateFrom = dtpFrom.Value.Date
        Select Case ViewState
            Case MainFormView.Reports
                ReportFilter.DateFrom = DateFrom
            Case MainFormView.Analyses
                ReportFilter.DateFrom = DateFrom
            Case MainFormView.Process
                ProcessFilter.DateFrom = DateFrom
            Case MainFormView.Users, MainFormView.Devices, MainFormView.Settings, MainFormView.Toolbox
                DeviceFilter.DateFrom = DateFrom
        End Select
    End Sub

    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As EventArgs) Handles dtpTo.ValueChanged
        ' The end of the day is included: a picked day at 00:00:00 becomes 23:59:59 of that same
        ' day.
        DateTo = dtpTo.Value.Date.AddDays(1).AddSeconds(-1)
        Select Case ViewState
            Case MainFormView.Reports
                ReportFilter.DateTo = DateTo
            Case MainFormView.Analyses
                ReportFilter.DateTo = DateTo
            Case MainFormView.Process
                ProcessFilter.DateTo = DateTo
            Case MainFormView.Users, MainFormView.Devices, MainFormView.Settings, MainFormView.Toolbox
                DeviceFilter.DateTo = DateTo
        End Select
    End Sub

    Sub SelectAllFilter()

    End Sub

    ''' <summary>
    ''' Centres the hint in the box, once only. A box of height 30 with a label of height 17 gives
    ''' (30 - 17) / 2 = 6.5, which becomes 6 under VB's banker's rounding into Integer.
    ''' </summary>
    Private Sub TbBgAdd(ByRef tb As TextBox, ByRef pb As Label)
        If Not tb.Controls.Contains(pb) Then
            tb.Controls.Add(pb)
            pb.Top = (tb.Height - pb.Height) / 2
            pb.Left = (tb.Width - pb.Width) / 2
        End If
    End Sub

    Private Sub TbBgRemove(ByRef tb As TextBox, ByRef pb As Label)
        If tb.Controls.Contains(pb) Then
            tb.Controls.Remove(pb)
        End If
    End Sub

    ''' <summary>
    ''' An empty field shows a blank box with its hint; a filled field shows the text without the
    ''' hint. Setting a picker's Value raises its ValueChanged handler when the value changes, which
    ''' writes into the current view's filter. The local DateFrom and DateTo are assigned
    ''' afterwards, so they end up holding the filter's own values. Filtered is reset, so a newly
    ''' chosen view's filter counts as not applied.
    ''' </summary>
    Sub SetFormFilter(RefFilter As FilterSet)
        If RefFilter.Reference.Length > 0 Then
            tbReference.Text = RefFilter.Reference
            TbBgRemove(tbReference, refpb)
        Else
            tbReference.Text = ""
            TbBgAdd(tbReference, refpb)
        End If
        If RefFilter.Reference2.Length > 0 Then
            tbReference2.Text = RefFilter.Reference2
            TbBgRemove(tbReference2, ref2pb)
        Else
            tbReference2.Text = ""
            TbBgAdd(tbReference2, ref2pb)
        End If
        If RefFilter.CodeValue.Length > 0 Then
            tbCodeValue.Text = RefFilter.CodeValue
            TbBgRemove(tbCodeValue, codepb)
        Else
            tbCodeValue.Text = ""
            TbBgAdd(tbCodeValue, codepb)
        End If

        dtpFrom.Value = RefFilter.DateFrom
        DateFrom = RefFilter.DateFrom
        dtpTo.Value = RefFilter.DateTo
        DateTo = RefFilter.DateTo
        RefFilter.Filtered = False
    End Sub

    ''' <summary>
    ''' filterfield is 0 for the reference, 1 for the second reference and 2 for the code value.
    ''' Reports and Analyses write the same value into both ReportFilter and AnalysisFilter, so the
    ''' two stay equal. Views other than these three store nothing.
    ''' </summary>
    Sub SetFilterSet(filterfield As Integer)
        Select Case ViewState
            Case MainFormView.Analyses, MainFormView.Reports
                Select Case filterfield
                    Case 0 'Ref
                        ReportFilter.Reference = ReportReference
                        AnalysisFilter.Reference = ReportReference
                    Case 1
                        ReportFilter.Reference2 = ReportReference2
                        AnalysisFilter.Reference2 = ReportReference2
                    Case 2
                        ReportFilter.CodeValue = CodeValue
                        AnalysisFilter.CodeValue = CodeValue
                End Select

            ' Process uses only the reference, and it clears the other two fields, whose boxes are
            ' hidden in this view. The validate timer stopped in tbReference_Enter restarts here
            ' when the validate view is on.
            Case MainFormView.Process
                Select Case filterfield
                    Case 0 'Ref
                        ProcessFilter.Reference = ReportReference
                        ProcessFilter.Reference2 = ""
                        ProcessFilter.CodeValue = ""
                End Select
                If MdiProcess.ViewValidate Then
                    MdiProcess.TimerValidate.Start()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The double click fills the box only; the filter gets the text when the box is left.
    ''' </summary>
    Private Sub tbReference_DoubleClick(sender As Object, e As EventArgs) Handles tbReference.DoubleClick
        If ViewState = MainFormView.Process Then
            tbReference.Text = ReportIDReference
        End If
    End Sub

    Private Sub tbReference_Enter(sender As Object, e As EventArgs) Handles tbReference.Enter
        ' The validate timer stays stopped while the reference is edited, in every view.
        MdiProcess.TimerValidate.Stop()

        If tbReference.Text = "" Then
            TbBgRemove(tbReference, refpb)
            ReportReference = ""
        End If
    End Sub

    ''' <summary>
    ''' SetFilterSet must come before ProcessReference, so that ProcessFilter.Reference already
    ''' holds the new text.
    ''' </summary>
    Private Sub tbReference_Leave(sender As Object, e As EventArgs) Handles tbReference.Leave
        If tbReference.Text = "" Then
            TbBgAdd(tbReference, refpb)
            ReportReference = ""
        Else
            ReportReference = tbReference.Text
        End If

        SetFilterSet(0)

        If ViewState = MainFormView.Process Then
            ProcessReference()
        End If
    End Sub

    ''' <summary>
    ''' Turns the typed reference into a concrete one. Matches from the reports table and from each
    ''' scanner are merged, and scanners with at least one match are recorded in ProcessValidators.
    ''' With several distinct matches, a dialog chooses one. Typing "AB" with matches "AB1" and
    ''' "AB2" and choosing option 2 selects "AB2" as an exact reference; option 0 keeps "AB" as a
    ''' LIKE pattern. A single match replaces the text and is exact. No match is also exact, and the
    ''' header shows the no-reference message.
    ''' </summary>
    Private Sub ProcessReference()
        MdiProcess.TimerValidate.Stop()
        MdiProcess.ChartClear()
        MdiProcess.ChartValidateInit()

        If ProcessFilter.Reference.Length > 0 Then
            Dim dt As DataTable = ModSQL.LoadReportReferences(ProcessFilter.Reference)
            ModSQL.ProcessValidators.Clear()

            For Each dr In ModSQL.dtScanners.Rows
                Dim drs As DataTable = ModSQL.LoadScannerReferences(ProcessFilter.Reference, dr)
                ' A scanner returning Nothing is skipped. An empty table is still merged, but that
                ' scanner is not added as a validator.
                If drs IsNot Nothing Then
                    If drs.Rows.Count > 0 Then ModSQL.ProcessValidators.Add(dr("id"))
                    dt.Merge(drs)
                End If
            Next

            dt.DefaultView.Sort = "Reference ASC"
            ' ToTable with distinct True gives each reference once, in the view's ascending sort,
            ' so the dialog options are in that order.
            Dim dtref = dt.DefaultView.ToTable(True, "Reference")
            If dtref.Rows.Count > 1 Then
                Using msg As New FormReferenceDialog(My.Resources.Resources.ReferenceOptionMessage, My.Resources.Resources.ReferenceOptionTitle, MessageBoxButtons.OK, dtref)
                    ' If the dialog does not return OK, ExactReference and the reference are left
                    ' unchanged.
                    If msg.ShowDialog(Me) = DialogResult.OK Then
                        If msg.OptionSelected > 0 Then
                            MdiProcess.ExactReference = True
                            ProcessFilter.Reference = dtref.Rows(msg.OptionSelected - 1)("Reference")
                            tbReference.Text = ProcessFilter.Reference
                        Else
                            MdiProcess.ExactReference = False 'use reference as is, LIKE 
                        End If
                    End If
                End Using
            Else
                MdiProcess.ExactReference = True 'exact match
                If dtref.Rows.Count = 1 Then
                    ProcessFilter.Reference = dtref.Rows(0)("Reference")
                    tbReference.Text = ProcessFilter.Reference
                End If
            End If

            MdiProcess.lblHeaderRefVal.Text = ProcessFilter.Reference
            ToolStripStatusLabel1.Text = My.Resources.Resources.WaitDataInfo
            ' DeviceVerify restarts at 0 only when the filter reports a changed reference.
            If ProcessFilter.ReferenceChanged Then
                MdiProcess.DeviceVerify = 0
            End If

            If dtref.Rows.Count = 0 Then
                MdiProcess.lblHeaderRefVal.Text = My.Resources.Resources.ProcessNoReference & " : " & ProcessFilter.Reference
            End If
        End If

        ' ValidateOldCount is reset even when the reference is empty.
        ValidateOldCount = 0

        If MdiProcess.ViewValidate Then
            ProcessValidateRedraw()
        End If
    End Sub

    Private Sub tbReference_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbReference.KeyPress
        ' Setting Handled stops the key from being typed into the box. Selecting the button first
        ' moves the focus out, so the box's Leave handler stores the text before PerformClick runs
        ' the search.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True 'this will "eat" the keypress
            btnSearch.Select()
            btnSearch.PerformClick()
        End If
    End Sub

    Private Sub tbReference_TextChanged(sender As Object, e As EventArgs) Handles tbReference.TextChanged
    End Sub

    Private Sub tbReference2_Enter(sender As Object, e As EventArgs) Handles tbReference2.Enter
        If tbReference2.Text = "" Then
            TbBgRemove(tbReference2, ref2pb)
            ReportReference2 = ""
        End If
    End Sub

    ''' <summary>
    ''' In the Process view, SetFilterSet(1) stores nothing; this box is hidden there.
    ''' </summary>
    Private Sub tbReference2_Leave(sender As Object, e As EventArgs) Handles tbReference2.Leave
        If tbReference2.Text = "" Then
            TbBgAdd(tbReference2, ref2pb)
            ReportReference2 = ""
        Else
            ReportReference2 = tbReference2.Text
        End If

        SetFilterSet(1)
    End Sub
    Private Sub tbReference2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbReference2.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True 'this will "eat" the keypress
            btnSearch.Select()
            btnSearch.PerformClick()
        End If
    End Sub

    Private Sub tbCodeValue_Enter(sender As Object, e As EventArgs) Handles tbCodeValue.Enter
        If tbCodeValue.Text = "" Then
            TbBgRemove(tbCodeValue, codepb)
            CodeValue = ""
        End If
    End Sub

    Private Sub tbCodeValue_Leave(sender As Object, e As EventArgs) Handles tbCodeValue.Leave
        If tbCodeValue.Text = "" Then
            TbBgAdd(tbCodeValue, codepb)
            CodeValue = ""
        Else
            CodeValue = tbCodeValue.Text
        End If

        SetFilterSet(2)
    End Sub
    Private Sub tbCodeValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbCodeValue.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True 'this will "eat" the keypress
            btnSearch.Select()
            btnSearch.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Full screen hides the second header and the left panel and shows the separate clock labels
    ''' that Timer1 keeps updated, plus the button to leave full screen.
    ''' </summary>
    Private Sub FullScreenToggle(FullScreenState As Boolean)
        If FullScreenState Then
            PanelHeader2.Visible = False
            PanelLeft.Visible = False
            lblFSDate.Visible = True
            lblFSTime.Visible = True
            btnFullscreen.Visible = True
        Else
            PanelHeader2.Visible = True
            PanelLeft.Visible = True
            lblFSDate.Visible = False
            lblFSTime.Visible = False
            btnFullscreen.Visible = False
        End If
        fullscreen = FullScreenState
    End Sub

    ''' <summary>
    ''' Session start: the INI login names the user, the licence is checked (demo mode without
    ''' one), then devices, labels, products, the GS1 sub-menu and the views are made.
    ''' </summary>
    Private Sub FormMain_Load(sender As Object, e As EventArgs)
        ' The lists must exist before CreateDeviceLabels walks them.
        devicelabels = New List(Of Label)
        deviceIDLabels = New List(Of Label)
        Gs1SubMenu = New List(Of CheckBox)
        refpb = New Label With {.Text = My.Resources.LVReportRef, .AutoSize = True, .ForeColor = Color.Gray, .BackColor = Color.White}
        ref2pb = New Label With {.Text = My.Resources.SearchReference2, .AutoSize = True, .ForeColor = Color.Gray, .BackColor = Color.White}
        codepb = New Label With {.Text = My.Resources.SearchCodevalue, .AutoSize = True, .ForeColor = Color.Gray, .BackColor = Color.White}
        AddHandler refpb.Click, Sub() tbReference.Select()
        AddHandler ref2pb.Click, AddressOf ref2pb_Click
        AddHandler codepb.Click, AddressOf codepb_Click

        ' Apostrophes in the login are doubled, so the name fits inside the quoted DataTable
        ' filter. A login with no matching user shows the message and closes the form.
        Dim users As DataRow() = dtusers.Select("Login = '" & strLogin.Replace("'", "''") & "'")
        If users.Length = 0 Then
            MsgBox(My.Resources.EditNotAllowed & Environment.NewLine & strLogin, MsgBoxStyle.Critical, My.Resources.mainTitle)
            Close()
            Exit Sub
        End If
        userid = users(0)("Id")
        ' An Account value of 1 marks an administrator.
        isadmin = (users(0)("Account") = 1)
        logined = True
        lblUser.Text = users(0)("Name").ToString
        LogAdd("User", "Login")

        License.licensed = LicenseCheck()
        bDemo = Not License.licensed
        Text = If(bDemo, My.Resources.mainTitleDemo, My.Resources.mainTitle)
        lblDemo.Visible = bDemo

        ' The devices are loaded first, because the device lists and labels read dtDevices.
        ModSQL.LoadDevices()
        ModSQL.UpdateDeviceList(ModSQL.ReportDevices)
        ModSQL.UpdateDeviceList(ModSQL.ProcessDevices)
        CreateDeviceLabels()
        ModSQL.LoadProducts()
        GS1SubMenuCreate()

        MdiDevices = New FormDevice
        MdiReports = New FormReport
        MdiProcess = New FormProcess
        MdiSettings = New FormSettings
        MdiAnalysis = New FormAnalysis
        MdiGS1 = New FormGS1
        MdiCodeWidth = New FormCodeWidth
        MdiChart = New FormChart
        ' Each view becomes a borderless MDI child of this form; LblBtn_Click shows one at a time.
        For Each child As Form In New Form() {MdiDevices, MdiReports, MdiProcess, MdiSettings, MdiAnalysis, MdiGS1, MdiCodeWidth, MdiChart}
            child.MdiParent = Me
            child.FormBorderStyle = FormBorderStyle.None
        Next
        ' The first connection scan, so tiles and label colours do not wait for ConnTimeout.
        MdiDevices.ScanDevices()

        ' Timer1 starts last, so its first tick finds the child forms and labels already made.
        ' IdleTime is set here, so the idle count starts at load.
        Application.AddMessageFilter(Me)
        IdleTime = Now
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Handler of the header buttons LblBtn1 to LblBtn8: Chart, Reports, Analyses, Devices, Users
    ''' (logout), Settings, Toolbox, Process. Sets the view, its filter, left panels and menu.
    ''' </summary>
    Private Sub LblBtn_Click(sender As Object, e As EventArgs) Handles LblBtn1.Click, LblBtn2.Click, LbLBtn3.Click, LblBtn4.Click, LblBtn5.Click, LbLBtn6.Click, LblBtn7.Click, LblBtn8.Click
        ' buttons and views are parallel arrays, and the sender's index picks the view. A sender
        ' outside the array is ignored. Users logs out by closing the form, so ViewState keeps its
        ' old value.
        Dim buttons As Label() = {LblBtn1, LblBtn2, LbLBtn3, LblBtn4, LblBtn5, LbLBtn6, LblBtn7, LblBtn8}
        Dim views As MainFormView() = {MainFormView.Chart, MainFormView.Reports, MainFormView.Analyses, MainFormView.Devices,
                                       MainFormView.Users, MainFormView.Settings, MainFormView.Toolbox, MainFormView.Process}
        Dim index As Integer = Array.IndexOf(buttons, sender)
        If index < 0 Then Exit Sub
        If views(index) = MainFormView.Users Then
            Close()
            Exit Sub
        End If
        ViewState = views(index)
        For i As Integer = 0 To buttons.Length - 1
            SetLabelCheckBox(buttons(i), i = index)
        Next
        lblFormCaption.Text = buttons(index).Text

        ' The search boxes are shown for Reports, Analyses and Process, but Process shows only the
        ' reference box. The device panel is hidden only in Toolbox and Settings.
        Dim search As Boolean = (ViewState = MainFormView.Reports Or ViewState = MainFormView.Analyses Or ViewState = MainFormView.Process)
        PanelLeftContentDevices.Visible = (ViewState <> MainFormView.Toolbox And ViewState <> MainFormView.Settings)
        PanelLeftContentReports.Visible = search Or ViewState = MainFormView.Devices
        tbReference.Visible = search
        tbReference2.Visible = search And ViewState <> MainFormView.Process
        tbCodeValue.Visible = tbReference2.Visible
        lblReferenceSearch.Visible = search
        btnSearch.Visible = search
        btnPrint.Visible = search
        btnExport.Visible = (ViewState = MainFormView.Analyses)
        PanelLeftContentInfo.Visible = (ViewState = MainFormView.Settings)
        PanelLeftContentToolBox.Visible = (ViewState = MainFormView.Toolbox)
        Select Case ViewState
            Case MainFormView.Reports
                SetFormFilter(ReportFilter)
            Case MainFormView.Analyses
                ' The Analyses search uses ReportFilter (LoadPDFReport), so the view shows it.
                SetFormFilter(ReportFilter)
                AnalysisFilter.Filtered = False
            Case MainFormView.Process
                SetFormFilter(ProcessFilter)
            Case Else
                SetFormFilter(DeviceFilter)
        End Select

        ' The key is the menu number from 1 to 6. A number missing from tips hides that menu, and
        ' one missing from checks shows unchecked. For example, in Devices menus 1, 2 and 5 are
        ' shown and checked, and in Process menu 6 is shown unchecked. Settings and Toolbox hide
        ' all six.
        Dim tips As New Dictionary(Of Integer, String)
        Dim checks As New Dictionary(Of Integer, Boolean)
        Select Case ViewState
            Case MainFormView.Chart
                tips = New Dictionary(Of Integer, String) From {{1, My.Resources.TooltipResource.MainMenu1}, {2, My.Resources.TooltipResource.MainMenu2}, {3, My.Resources.TooltipResource.MainMenu3},
                    {4, My.Resources.TooltipResource.MainMenu4}, {5, My.Resources.TooltipResource.MainMenu5}, {6, My.Resources.TooltipResource.MainMenu6}}
                checks = New Dictionary(Of Integer, Boolean) From {{1, trendall}, {2, trend1}, {3, trend30}, {4, trend365}, {5, trendNR}}
            Case MainFormView.Reports
                tips = New Dictionary(Of Integer, String) From {{1, My.Resources.TooltipResource.ReportMenu1}, {2, My.Resources.TooltipResource.ReportMenu2}, {3, My.Resources.TooltipResource.ReportMenu3},
                    {4, My.Resources.TooltipResource.ReportMenu4}, {5, My.Resources.TooltipResource.ReportMenu5}}
                checks = New Dictionary(Of Integer, Boolean) From {{1, ReportAnsi.NR}, {2, MeasureError}, {3, ReportShowGrades}, {4, ReportsReload}, {5, ReportsProducts}}
            Case MainFormView.Analyses
                tips = New Dictionary(Of Integer, String) From {{1, My.Resources.TooltipResource.AnalyseMenu1}, {2, My.Resources.TooltipResource.ReportMenu2}, {3, My.Resources.TooltipResource.AnalyseMenu3},
                    {4, My.Resources.TooltipResource.AnalyseMenu4}, {5, My.Resources.TooltipResource.AnalyseMenu5}, {6, My.Resources.TooltipResource.AnalyseMenu6}}
                checks = New Dictionary(Of Integer, Boolean) From {{1, AnalysisConfig}, {2, MeasureError}, {3, vReference}, {4, vReportId}, {5, LclTime}, {6, OverallGrade}}
            Case MainFormView.Devices
                tips = New Dictionary(Of Integer, String) From {{1, My.Resources.TooltipResource.DeviceMenu1}, {2, My.Resources.TooltipResource.DeviceMenu2}, {5, My.Resources.TooltipResource.DeviceMenu5}}
                checks = New Dictionary(Of Integer, Boolean) From {{1, True}, {2, True}, {5, True}}
            Case MainFormView.Process
                tips = New Dictionary(Of Integer, String) From {{1, My.Resources.TooltipResource.ProcessMenu1}, {2, My.Resources.TooltipResource.ProcessMenu2}, {6, My.Resources.TooltipResource.ProcessMenu6}}
                checks = New Dictionary(Of Integer, Boolean) From {{1, MdiProcess.ViewVerify}, {2, MdiProcess.ViewValidate}}
        End Select
        Dim menus As Label() = {lblMenu1, lblMenu2, lblMenu3, lblMenu4, lblMenu5, lblMenu6}
        For i As Integer = 1 To 6
            menus(i - 1).Visible = tips.ContainsKey(i)
            If tips.ContainsKey(i) Then
                menus(i - 1).Text = tips(i)
                menus(i - 1).Image = My.Resources.menu16_white
                ToolTip1.SetToolTip(menus(i - 1), tips(i))
                SetLabelCheckBox(menus(i - 1), checks.ContainsKey(i) AndAlso checks(i))
            End If
        Next

        ' Every child is hidden so that only the chosen view is visible.
        For Each child As Form In MdiChildren
            child.Hide()
        Next
        Select Case ViewState
            Case MainFormView.Chart
                MdiChart.Show()
                MdiChart.Redraw()
            Case MainFormView.Reports
                MdiReports.Show()
            Case MainFormView.Analyses
                MdiAnalysis.Show()
            Case MainFormView.Devices
                MdiDevices.Show()
                MdiDevices.Redraw()
            Case MainFormView.Settings
                MdiSettings.Show()
            Case MainFormView.Toolbox
                ' If none of the three toolbox options is checked, the toolbox opens the ITF
                ' code-width view through its click handler; otherwise ToolBoxChange shows the
                ' current choice.
                If Not (cbCodebreite.Checked Or cbGS1.Checked Or cbProduct.Checked) Then
                    CodeWidthState = CodeWidthView.ITF
                    cbCodebreite_Click(cbCodebreite, EventArgs.Empty)
                Else
                    ToolBoxChange()
                End If
            Case MainFormView.Process
                MdiProcess.Show()
                MdiProcess.redraw()
        End Select
        MdiChildResize()
    End Sub

    ''' <summary>The shown view fills the MDI client area.</summary>
    Public Sub MdiChildResize()
        ' The method returns without change while mdiClientControl is Nothing.
        If mdiClientControl Is Nothing OrElse MdiChildren Is Nothing Then Exit Sub
        For Each child As Form In MdiChildren
            ' Each child gets the client size less 4 pixels in both directions, placed at the top
            ' left.
            child.SetBounds(0, 0, mdiClientControl.ClientSize.Width - 4, mdiClientControl.ClientSize.Height - 4)
        Next
    End Sub

    ''' <summary>
    ''' The form is sized before init and Redraw, so both run on the final size.
    ''' </summary>
    Sub ShowCodeWidth()
        MdiCodeWidth.Show()
        MdiChildResize()
        MdiCodeWidth.init()
        MdiCodeWidth.Redraw()
    End Sub

    Sub ShowGS1()
        MdiGS1.Show()
        MdiChildResize()
        ' The entry of the other mode (GS1 or product) is not this one's: CreateMenu sets the
        ' remembered entry of this mode, else MenuActSelect takes the first.
        MenuAct = Nothing
        ' The text is cleared before the menu is rebuilt and an entry is selected.
        MdiGS1.RichTextBox1.Clear()
        MdiGS1.CreateMenu()
        MdiGS1.redraw()
        MdiGS1.MenuActSelect()
    End Sub

    ''' <summary>
    ''' Redraws the validate part of the Process view while it is shown: the validator box is
    ''' filled, the panel cleared and the chosen validator's scans read anew (a new reference or
    ''' grade threshold changes the trend), and TimerValidate keeps it current. Otherwise the timer
    ''' stops.
    ''' </summary>
    Public Sub ProcessValidateRedraw()
        If MdiProcess.ViewValidate Then
            MdiProcess.cbfill()
            MdiProcess.PanelValidateClear()
            MdiProcess.ChartValidateUpdate()
            MdiProcess.TimerValidate.Start()
        Else
            MdiProcess.TimerValidate.Stop()
        End If
    End Sub

    ''' <summary>Saves the program's settings at logout.</summary>
    Sub SaveSettings()
        ' Only the login name is stored, so it can be offered at the next start.
        My.Settings.LoginName = strLogin
        My.Settings.Save()
    End Sub
End Class
