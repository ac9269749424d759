' Shows one panel per row of dtDevices and dtScanners, lays the panels out in a wrapping grid, and
' records the last clicked panel's id in DeviceID. ScanDevices rebuilds the panels and then starts
' a BackgroundWorker for each dtDevices row. Workers are kept across scans in the parallel lists
' bgws and bgwids. Each worker tests that device's database connection off the UI thread. The
' completion handler writes the outcome into the device row and refreshes the panel through
' UpdateDevice, which, like DeviceProgressVisible, re-invokes itself on the UI thread when needed.
' SaveAudit and SaveCalibration write a PDF report for the selected device under a free file name
' and open it.
Imports System.ComponentModel
Imports System.IO

Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Public Class FormDevice
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Panels in creation order; a panel's index here is its slot in the grid layout and is the
    ''' value FindDeviceControl returns.
    ''' </summary>
    Private devicepanels As New List(Of DevicePanel)

    ''' <summary>
    ''' Id of the last clicked panel; 0 means nothing is selected, and both report methods then do
    ''' nothing.
    ''' </summary>
    Public DeviceID As Integer

    ''' <summary>
    ''' bgws(i) is the worker for device id bgwids(i); entries are only ever appended, so a device
    ''' keeps the same worker across rescans, and ClearDevices leaves both lists untouched.
    ''' </summary>
    Dim bgws As New List(Of BackgroundWorker)
    Dim bgwids As New List(Of Integer)

    ''' <summary>
    ''' Composited painting double-buffers the form together with all child controls, so
    ''' repositioning many panels in DrawDevices is drawn in one pass.
    ''' </summary>
    Protected Overloads Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' WS_EX_COMPOSITED 
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Resets the worker lists and the selection; panels appear only once ScanDevices runs.
    ''' </summary>
    Private Sub FormDevice_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        bgws.Clear()
        bgwids.Clear()
        DeviceID = 0

        ' Times are in milliseconds: a tip appears after 1 s and stays 5 s, and ShowAlways lets
        ' tips show while the form is inactive.
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.InitialDelay = 1000
        ToolTip1.ReshowDelay = 500
        ToolTip1.ShowAlways = True
    End Sub

    Public Sub Redraw()
        DrawDevices()
    End Sub

    ''' <summary>
    ''' Places panels left to right with a 30 px left margin and 10 px gaps, starting a new row when
    ''' a panel would pass Width - 60. Example with Width 1000 and 200 px panels: Left goes 30, 240,
    ''' 450, 660, then 870 &gt; 740, so that panel wraps to row 1 at Left 30.
    ''' </summary>
    Public Sub DrawDevices()
        Dim w, s, r As Integer

        r = 0
        s = 0

        For w = 0 To devicepanels.Count - 1
            ' s counts panels already placed in the current row; each panel's own Width and Height
            ' are used, so the grid is only regular when all panels share one size.
            devicepanels(w).Left = 30 + s * (devicepanels(w).Width + 10)

            If devicepanels(w).Left > (Me.Width - 60 - devicepanels(w).Width) Then
                r += 1
                s = 0
                devicepanels(w).Left = 30
            End If
            ' After a wrap s was set to 0, so this makes the next panel take the second slot of
            ' the new row.
            s += 1

            devicepanels(w).Top = r * (devicepanels(w).Height + 10) + (2 * Me.Padding.Top)
        Next
    End Sub

    ''' <summary>
    ''' Panels are removed from the form before disposal; afterwards the list is empty and
    ''' FindDeviceControl returns -1 until CreateDevices runs.
    ''' </summary>
    Public Sub ClearDevices()
        For i As Integer = 0 To devicepanels.Count - 1
            If Me.Controls.Contains(devicepanels(i)) Then Me.Controls.Remove(devicepanels(i))
            devicepanels(i).Dispose()
        Next
        devicepanels.Clear()
    End Sub

    ''' <summary>
    ''' Clear only forgets the current panels and leaves them on the form, so ClearDevices must run
    ''' first, as ScanDevices does.
    ''' </summary>
    Public Sub CreateDevices()
        devicepanels.Clear()
        Dim dp As DevicePanel
        For Each row In dtDevices.Rows
            dp = New DevicePanel
            UpdateDevicePanel(dp, row)

            AddHandler dp.Click, AddressOf DevicePanel_Click
            AddHandler dp.DoubleClick, AddressOf DevicePanel_DoubleClick
            devicepanels.Add(dp)
            Me.Controls.Add(dp)
        Next
        ' Scanner panels get no DoubleClick handler and ScanDevices starts no worker for them, so
        ' they cannot be toggled active and are never connection-tested.
        For Each row In dtScanners.Rows
            dp = New DevicePanel
            UpdateDevicePanel(dp, row)

            AddHandler dp.Click, AddressOf DevicePanel_Click
            devicepanels.Add(dp)
            Me.Controls.Add(dp)
        Next
    End Sub


    ''' <summary>
    ''' Resets every panel field from the row, including Reports "0", Active colors, Selected False
    ''' and a hidden progress bar; UpdateDevice then overrides the database-dependent parts. A
    ''' refresh deselects the panel while DeviceID keeps its value.
    ''' </summary>
    Public Sub UpdateDevicePanel(dp As DevicePanel, row As DataRow)

        Dim bmp As Image = Nothing
        dp.id = row("Id")
        dp.Station.Text = "Station " & row("Id").ToString
        dp.DeviceName.Text = row("name")
        dp.Manufacturer.Text = row("manufactorer")
        dp.Deviceseries.Text = row("devseries")
        dp.Devicetyp.Text = row("devtyp")
        ' 9580 and 9585 share one image; any unknown type falls back to the settings64 icon.
        Select Case dp.Devicetyp.Text
            Case "9505"
                bmp = DeviceImages(DeviceType.MS9505)
            Case "9510"
                bmp = DeviceImages(DeviceType.MS9500)
            Case "9570"
                bmp = DeviceImages(DeviceType.MS9570)
            Case "9580"
                bmp = DeviceImages(DeviceType.MS9580)
            Case "9585"
                bmp = DeviceImages(DeviceType.MS9580)
            Case "6000"
                bmp = DeviceImages(DeviceType.Sikon6000)
            Case "6500"
                bmp = DeviceImages(DeviceType.Sikon6500)
            Case "7000"
                bmp = DeviceImages(DeviceType.Sikon7000)
            Case "VeriCube"
                bmp = DeviceImages(DeviceType.VeriCube)
            Case "15500"
                bmp = DeviceImages(DeviceType.BS15500)
            Case Else
                bmp = Nothing
        End Select
        If bmp IsNot Nothing Then
            dp.DevicePicture.Image = bmp
        Else
            dp.DevicePicture.Image = My.Resources.settings64
        End If


        dp.Reports.Text = "0"
        dp.Serial.Text = row("serial")
        dp.Software.Text = row("software")
        ' "g" is the short date plus short time in the gci culture; a null sync date leaves the
        ' label empty.
        If IsDBNull(row("lastsync")) Then
            dp.lastSync.Text = ""
        Else
            dp.lastSync.Text = Convert.ToDateTime(row("lastsync")).ToString("g", gci)
        End If
        ' Tooltips and the user icon are cleared first, so a panel refreshed for a device with no
        ' sync user does not keep the previous name.
        ToolTip1.SetToolTip(dp.lastSync, "")
        ToolTip1.SetToolTip(dp.Label1, "")
        ToolTip1.SetToolTip(dp.UserPicture, "")
        dp.UserPicture.Visible = False
        dp.lastSync.Font = myColor.Font10Bold

        ' Bold stays only when the synchronizing user equals the Login of the dtusers row for
        ' userid; a sync by anyone else is shown in regular weight.
        Dim user = GetSynchroName(row("id"))

        If user.Length > 0 Then
            ToolTip1.SetToolTip(dp.lastSync, My.Resources.ToolTipLastSync & user)
            ToolTip1.SetToolTip(dp.Label1, My.Resources.ToolTipLastSync & user)
            ToolTip1.SetToolTip(dp.UserPicture, My.Resources.ToolTipLastSync & user)
            dp.UserPicture.Visible = True

            If user <> dtusers.Select("ID=" & userid.ToString)(0)("Login") Then
                dp.lastSync.Font = myColor.Font10
            End If
        End If

        If IsDBNull(row("lastcal")) Then
            dp.LastCal.Text = ""
        Else
            dp.LastCal.Text = Convert.ToDateTime(row("lastcal")).ToString("d", gci)
        End If

        ' servicetime 365 adds one calendar year, values below 30 count as months (6 gives six
        ' months), and anything else counts as days (90 gives 90 days). Zero or negative values
        ' show NoServiceInterval.
        If IsDBNull(row("lastservice")) Or IsDBNull(row("servicetime")) Then
            dp.NextService.Text = My.Resources.NoService
        ElseIf row("servicetime") > 0 Then
            Select Case row("servicetime")
                Case 365
                    dp.NextService.Text = DateAdd(DateInterval.Year, 1, row("lastservice")).ToString("d", gci)
                Case Is < 30
                    dp.NextService.Text = DateAdd(DateInterval.Month, row("servicetime"), row("lastservice")).ToString("d", gci)
                Case Else
                    dp.NextService.Text = DateAdd(DateInterval.Day, row("servicetime"), row("lastservice")).ToString("d", gci)
            End Select
        Else
            dp.NextService.Text = My.Resources.NoServiceInterval
        End If

        dp.PanelSurface.BackColor = GetDeviceBackColor(Dbdevactive.Active, False)
        dp.SetForeColor(GetDeviceForeColor(Dbdevactive.Active, False))

        dp.Selected = False
        ' Only the value 1 counts as active; any other value gives False.
        dp.active = (row("active") = 1)
        dp.ProgressBar1.Visible = False


    End Sub

    ''' <summary>
    ''' Linear scan returning the last matching index, or -1 when no panel has that id.
    ''' </summary>
    Public Function FindDeviceControl(id As Integer) As Integer
        Dim w As Integer
        Dim i As Integer = -1

        For w = 0 To devicepanels.Count - 1
            If devicepanels(w).id = id Then i = w
        Next
        FindDeviceControl = i
    End Function

    ''' <summary>
    ''' When called from a worker thread, the call is marshaled to the UI thread and the caller
    ''' blocks until it has run there.
    ''' </summary>
    Delegate Sub DeviceProgressVisibleCallback(ByVal id As Integer, ByVal status As Boolean)
    Public Sub DeviceProgressVisible(ByVal id As Integer, ByVal status As Boolean)
        If (Me.InvokeRequired) Then
            Dim d As New DeviceProgressVisibleCallback(AddressOf DeviceProgressVisible)
            Me.Invoke(d, New Object() {id, status})
        Else
            Dim i As Integer = FindDeviceControl(id)
            If i >= 0 Then
                devicepanels(i).ProgressBar1.Visible = status
            End If
        End If
    End Sub


    Delegate Sub UpdateDeviceCallback(ByVal id As Integer)

    ''' <summary>
    ''' Refreshes the panel from the current device row and then applies the dbactive state: 1 shows
    ''' the database color and the report count, 0 shows Inactive with a blank count, and -1 shows
    ''' Stored with a blank count. Any other value keeps what UpdateDevicePanel set.
    ''' </summary>
    Public Sub UpdateDevice(ByVal id As Integer)
        If (Me.InvokeRequired) Then
            Dim d As New UpdateDeviceCallback(AddressOf UpdateDevice)
            Me.Invoke(d, New Object() {id})
        Else

            Dim idx As Integer = -1, w As Integer
            For w = 0 To devicepanels.Count - 1
                If devicepanels(w).id = id Then idx = w
            Next
            If idx >= 0 Then
                Dim row = GetDeviceRow(id)
                If row IsNot Nothing Then
                    UpdateDevicePanel(devicepanels(idx), row)
                    If row("dbactive") = 1 Then
                        devicepanels(idx).db = True
                        devicepanels(idx).DevicePicture.BackColor = GetDeviceBackColor(Dbdevactive.Active, True)
                        devicepanels(idx).ProgressBar1.Visible = False
                        ' The count is read live from the Reports table on every refresh of a
                        ' device whose database is active.
                        devicepanels(idx).Reports.Text = SQLGetInt("SELECT COUNT(ReportID) FROM Reports WHERE DeviceID = " & id.ToString, DBMS.None, "")
                    End If
                    If row("dbactive") = 0 Then
                        devicepanels(idx).db = False
                        devicepanels(idx).DevicePicture.BackColor = GetDeviceBackColor(Dbdevactive.Inactive, True)
                        devicepanels(idx).Reports.Text = ""
                    End If
                    If row("dbactive") = -1 Then
                        devicepanels(idx).db = False
                        devicepanels(idx).DevicePicture.BackColor = GetDeviceBackColor(Dbdevactive.Stored, True)
                        devicepanels(idx).ProgressBar1.Visible = False
                        devicepanels(idx).Reports.Text = ""
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deselects every other panel, so exactly one panel is marked, and makes the clicked id the
    ''' target of the report methods.
    ''' </summary>
    Private Sub DevicePanel_Click(sender As Object, e As EventArgs)
        Dim clickedcontrol = CType(sender, DevicePanel)
        Dim w As Integer
        For w = 0 To devicepanels.Count - 1
            If clickedcontrol.id <> devicepanels(w).id Then
                devicepanels(w).Selected = False
            End If
        Next
        clickedcontrol.Selected = True
        DeviceID = clickedcontrol.id
    End Sub


    ''' <summary>
    ''' Toggles the device's active flag and saves it, recolors the picture from the row's current
    ''' dbactive, then refreshes the main form's labels and the report device list and marks both
    ''' filters as not filtered. Me.MdiParent must be a FormMain.
    ''' </summary>
    Private Sub DevicePanel_DoubleClick(sender As Object, e As EventArgs)
        Dim clickedcontrol = CType(sender, DevicePanel)
        Dim row = GetDeviceRow(clickedcontrol.id)

        clickedcontrol.active = Not clickedcontrol.active
        SetDeviceActive(clickedcontrol.id, clickedcontrol.active)
        clickedcontrol.DevicePicture.BackColor = GetDeviceBackColor(row("dbactive"), True)

        Dim frmMain As FormMain = Me.MdiParent

        frmMain.UpdateDeviceLabels()
        UpdateDeviceList(ReportDevices)
        ReportFilter.Filtered = False
        AnalysisFilter.Filtered = False
    End Sub


    ''' <summary>
    ''' Rebuilds and lays out all panels, then starts a connection test for each dtDevices row whose
    ''' worker is idle.
    ''' </summary>
    Public Sub ScanDevices()
        Dim w As Integer
        ClearDevices()
        CreateDevices()
        DrawDevices()

        For Each row As DataRow In dtDevices.Rows
            Dim idx As Integer = -1
            ' Searches for an existing worker for this device; if there is none, one is created
            ' and appended to both lists at the same index.
            For w = 0 To bgwids.Count - 1
                If bgwids(w) = row("id") Then idx = w
            Next
            If (idx < 0) Then
                Dim oBackgroundWorker As New BackgroundWorker()
                AddHandler oBackgroundWorker.DoWork, AddressOf BackgroundWorker1_DoWork
                AddHandler oBackgroundWorker.ProgressChanged, AddressOf backgroundWorker1_ProgressChanged
                AddHandler oBackgroundWorker.RunWorkerCompleted, AddressOf backgroundWorker1_RunWorkerCompleted

                bgws.Add(oBackgroundWorker)
                bgwids.Add(row("id"))
                idx = bgwids.Count - 1
            End If
            ' A worker still busy from an earlier scan is left running and its new panel shows no
            ' progress bar; when it completes, it still refreshes the panel by id.
            If bgws(idx).IsBusy <> True Then
                Dim i As Integer = -1
                For w = 0 To devicepanels.Count - 1
                    If devicepanels(w).id = row("id") Then i = w
                Next
                If i >= 0 Then devicepanels(i).ProgressBar1.Visible = True
                ' The worker receives a DeviceData built from the row, and DoWork touches only
                ' that object.
                Dim dd As New DeviceData(GetDeviceRow(bgwids(idx)))
                bgws(idx).RunWorkerAsync(dd)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Runs on a pool thread and sets dbactive to 1 or -1 from TestDB; an exception thrown here
    ''' arrives as e.Error in the completion handler.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)

        Dim dd As DeviceData = e.Argument

        Dim dbOk As Boolean = TestDB(dd.dbconn, dd.dbms)
        If Not dbOk Then
            dd.dbactive = -1
        Else
            dd.dbactive = 1
        End If
        e.Result = dd
    End Sub

    ''' <summary>
    ''' No worker created here enables progress reporting, so this handler is never reached.
    ''' </summary>
    Private Sub backgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)

    End Sub


    ''' <summary>
    ''' Raised on the UI thread the worker was started from, so writing to the DataRow and the
    ''' panels needs no Invoke.
    ''' </summary>
    Private Sub backgroundWorker1_RunWorkerCompleted(ByVal sender As Object,
        ByVal e As RunWorkerCompletedEventArgs)

        ' e.Result rethrows a DoWork error, so the device id comes from the worker's own entry.
        Dim id As Integer = bgwids(bgws.IndexOf(sender))
        Dim row = GetDeviceRow(id)
        ' Cancelled writes nothing, an error sets dbactive 0, success copies the device details,
        ' and a failed test sets -1; the panel is refreshed in every case.
        If e.Cancelled = True Then
        ElseIf e.Error IsNot Nothing Then
            If row IsNot Nothing Then row("dbactive") = 0
        Else
            Dim dd As DeviceData = CType(e.Result, DeviceData)
            If row IsNot Nothing And dd.dbactive = 1 Then
                row("dbactive") = 1
                ' For MICROSCAN devices GetDeviceData fills in more of dd before its serial,
                ' software and calibration date are copied into the row.
                If dd.manid = Manufacturer.MICROSCAN Then GetDeviceData(dd)
                row("serial") = dd.serial
                row("dbserial") = dd.dbserial
                row("software") = dd.software
                ' A lastcal left at the default Date value is stored as DBNull, so
                ' UpdateDevicePanel shows an empty calibration date.
                If dd.lastcal = Nothing Then
                    row("lastcal") = System.DBNull.Value
                Else
                    row("lastcal") = dd.lastcal
                End If
            ElseIf row IsNot Nothing Then
                row("dbactive") = -1
            End If
        End If
        ' The refresh goes through frmStartup and its MdiDevices instance rather than through Me.
        frmStartup.UpdateDeviceLabels()
        frmStartup.MdiDevices.UpdateDevice(id)
    End Sub

    ''' <summary>
    ''' Works only for a selected MICROSCAN device. The name is prefix + yyyyMMdd_HHmmss.pdf, and if
    ''' it exists _1 to _8 are tried. Trace: when _8 already exists, the loop sets _9 and nF becomes
    ''' 10, so _9 is never checked and the error box is shown.
    ''' </summary>
    Sub SaveAudit(prefix As String, DateFrom As Date, DateTo As Date)
        Dim filename As String
        Dim strFilenameBase As String

        Dim nF As Integer = 1

        If DeviceID <> 0 Then
            Dim row = GetDeviceRow(DeviceID)
            If row IsNot Nothing Then
                If row("manid") <> Manufacturer.MICROSCAN Then
                    Using dlg As New FormOKDialog(My.Resources.DeviceActionNotAvailable, My.Resources.NotAvailable, MessageBoxButtons.OK)
                        dlg.ShowDialog(Me)
                    End Using
                Else
                    strFilenameBase = prefix & Now.ToString("yyyyMMdd") & "_" & Now.ToString("HHmmss")
                    filename = strFilenameBase & ".pdf"
                    Do While File.Exists(Path.Combine(strReportPath, filename))
                        filename = strFilenameBase & "_" & nF.ToString & ".pdf"
                        nF = nF + 1
                        If nF > 9 Then Exit Do
                    Loop
                    If nF > 9 Then
                        MsgBox(My.Resources.NoReportCreate, MsgBoxStyle.Critical, My.Resources.NoReportTitle)
                        Exit Sub
                    Else
                        ' The wait cursor covers only report generation; the finished PDF is then
                        ' opened with OpenDocument.
                        Cursor = Cursors.WaitCursor
                        ModAuditReport.Generate(Path.Combine(strReportPath, filename), DeviceID, DateFrom, DateTo)
                        Cursor = Cursors.Default
                    End If

                    OpenDocument(Path.Combine(strReportPath, filename))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same selection check, file naming and retry limit as SaveAudit, but the report comes from
    ''' ModCalibrationReport.
    ''' </summary>
    Public Sub SaveCalibration(prefix As String, DateFrom As Date, DateTo As Date)
        Dim filename As String
        Dim strFilenameBase As String

        Dim nF As Integer = 1

        If DeviceID <> 0 Then
            Dim row = GetDeviceRow(DeviceID)
            If row IsNot Nothing Then
                If row("manid") <> Manufacturer.MICROSCAN Then
                    Using dlg As New FormOKDialog(My.Resources.DeviceActionNotAvailable, My.Resources.NotAvailable, MessageBoxButtons.OK)
                        dlg.ShowDialog(Me)
                    End Using
                Else
                    strFilenameBase = prefix & Now.ToString("yyyyMMdd") & "_" & Now.ToString("HHmmss")
                    filename = strFilenameBase & ".pdf"
                    Do While File.Exists(Path.Combine(strReportPath, filename))
                        filename = strFilenameBase & "_" & nF.ToString & ".pdf"
                        nF = nF + 1
                        If nF > 9 Then Exit Do
                    Loop
                    If nF > 9 Then
                        MsgBox(My.Resources.NoReportCreate, MsgBoxStyle.Critical, My.Resources.NoReportTitle)
                        Exit Sub
                    Else
                        Cursor = Cursors.WaitCursor
                        ModCalibrationReport.Generate(Path.Combine(strReportPath, filename), DeviceID, DateFrom, DateTo)
                        Cursor = Cursors.Default
                    End If

                    OpenDocument(Path.Combine(strReportPath, filename))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing is changed when a tip pops up; the texts are set in UpdateDevicePanel.
    ''' </summary>
    Private Sub ToolTip1_Popup(sender As Object, e As PopupEventArgs) Handles ToolTip1.Popup

    End Sub

End Class
