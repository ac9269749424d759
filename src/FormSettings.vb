''' <summary>
''' Settings view: users, devices, INI values, licences and the log, each as a list with its
''' buttons. The labels on the left or ViewSetting choose the part shown.
''' </summary>
Public Class FormSettings
    Private SettingAct As SettingsView = SettingsView.Users

    Private Sub FormSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PanelLeft.BackColor = myColor.PanelBackColor
        ButtonFlat(btnNew)
        ButtonFlat(btnEdit)
        ButtonFlat(btnDelete)
        ViewSetting(SettingAct)
    End Sub

    ''' <summary>
    ''' Shows one part: marks its label, names its buttons and fills the list. The log lists the
    ''' whole days from dtpSettingsFrom to dtpSettingsTo of the main window.
    ''' </summary>
    Public Sub ViewSetting(view As SettingsView)
        SettingAct = view
        For Each menu As Label In New Label() {lblUsers, lblDevices, lblIni, lblLicenses, lblLog}
            SetLabelCheckBox(menu, CInt(menu.Tag) = view)
        Next
        btnNew.Image = If(view = SettingsView.Users, My.Resources.Resources.useradd32_white, My.Resources.Resources.dbadd32_white)
        btnDelete.Image = If(view = SettingsView.Users, My.Resources.Resources.userdel32_white, My.Resources.Resources.dbdel32_white)

        lvSettings.BeginUpdate()
        lvSettings.Items.Clear()
        lvSettings.Columns.Clear()
        Select Case view
            Case SettingsView.Users
                SetButtons(My.Resources.settingsRes.UserNew, My.Resources.settingsRes.UserChange, My.Resources.settingsRes.UserDel)
                ListUsers()
            Case SettingsView.Devices
                SetButtons(My.Resources.settingsRes.DeviceNew, My.Resources.settingsRes.DeviceChange, My.Resources.settingsRes.DeviceDel)
                ListDevices()
            Case SettingsView.Ini
                SetButtons("", My.Resources.settingsRes.IniChange, "")
                ListIni()
            Case SettingsView.Licenses
                SetButtons(My.Resources.settingsRes.LicenseImport, "", My.Resources.settingsRes.LicenseReset)
                ListLicenses()
            Case SettingsView.Log
                SetButtons("", "", "")
                ListLog()
        End Select
        lvSettings.EndUpdate()
    End Sub

    ''' <summary>An empty text hides its button; with all three hidden the button bar goes too.</summary>
    Private Sub SetButtons(textNew As String, textEdit As String, textDelete As String)
        btnNew.Text = textNew
        btnEdit.Text = textEdit
        btnDelete.Text = textDelete
        btnNew.Visible = textNew <> ""
        btnEdit.Visible = textEdit <> ""
        btnDelete.Visible = textDelete <> ""
        PanelButtons.Visible = (textNew & textEdit & textDelete) <> ""
    End Sub

    Private Sub AddColumns(ParamArray names() As String)
        For Each name As String In names
            lvSettings.Columns.Add(name, 120)
        Next
    End Sub

    ''' <summary>The item's Tag holds the row's id.</summary>
    Private Sub AddItem(id As Object, ParamArray texts() As String)
        lvSettings.Items.Add(New ListViewItem(texts) With {.Tag = id})
    End Sub

    ''' <summary>The id of the selected row, or -1 when none is selected.</summary>
    Private Function SelectedId() As Integer
        If lvSettings.SelectedItems.Count = 0 Then Return -1
        Return CInt(lvSettings.SelectedItems(0).Tag)
    End Function

    Private Sub ListUsers()
        ' The role names are those of FormUser's own caption labels.
        Dim res As New System.ComponentModel.ComponentResourceManager(GetType(FormUser))
        AddColumns(My.Resources.settingsRes.lvUserUser, My.Resources.settingsRes.lvUserName, My.Resources.settingsRes.lvUserRole,
                   My.Resources.settingsRes.lvUserDep, My.Resources.settingsRes.lvUserFac, My.Resources.settingsRes.lvUserAccount)
        For Each row As DataRow In dtusers.Rows
            AddItem(row("Id"), CheckDBNull(row("Login")), CheckDBNull(row("Name")), CheckDBNull(row("JobTitle")),
                    CheckDBNull(row("Department")), CheckDBNull(row("Company")),
                    If(CheckDBNullInt(row("Account")) = 1, res.GetString("lblAdminCaption.Text"), res.GetString("lblStandardCaption.Text")))
        Next
    End Sub

    Private Sub ListDevices()
        AddColumns(My.Resources.settingsRes.lvDevName, My.Resources.settingsRes.lvDevLocation, My.Resources.settingsRes.lvDevTyp,
                   My.Resources.settingsRes.lvDevSerial, My.Resources.settingsRes.lvDevServer, My.Resources.settingsRes.lvDevPort,
                   My.Resources.settingsRes.lvDevDBname, My.Resources.settingsRes.lvDevDBuser)
        For Each dt As DataTable In New DataTable() {dtDevices, dtScanners}
            For Each row As DataRow In dt.Rows
                AddItem(row("id"), CheckDBNull(row("name")), CheckDBNull(row("location")), CheckDBNull(row("devtyp")),
                        CheckDBNull(row("serial")), CheckDBNull(row("dbserver")), CheckDBNull(row("dbport")),
                        CheckDBNull(row("dbname")), CheckDBNull(row("dbuser")))
            Next
        Next
    End Sub

    ''' <summary>Every key=value line of the INI file, as it stands in the file.</summary>
    Private Sub ListIni()
        AddColumns(My.Resources.settingsRes.lvIniName, My.Resources.settingsRes.lvIniValue)
        If Not IO.File.Exists(IniFile) Then Exit Sub
        For Each line As String In IO.File.ReadAllLines(IniFile)
            Dim l As String = line.Trim
            If l.Contains("=") And Not l.StartsWith(";") Then
                AddItem(Nothing, l.Substring(0, l.IndexOf("=")).Trim, l.Substring(l.IndexOf("=") + 1).Trim)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each licence with its number, begin, term in months and expiry. A key the licence check
    ''' refuses is listed as stored, without dates.
    ''' </summary>
    Private Sub ListLicenses()
        AddColumns(My.Resources.settingsRes.lvLicenseKey, My.Resources.settingsRes.lvLicenseBegin,
                   My.Resources.settingsRes.lvLicenseTerm, My.Resources.settingsRes.lvLicenseExpire)
        ModSQL.LoadLicenses()
        For Each row As DataRow In dtlicenses.Rows
            Dim l As License = Nothing
            Try
                l = New License(row("licensekey").ToString)
            Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is FormatException
            End Try
            If l Is Nothing Then
                AddItem(row("id"), row("licensekey").ToString, "", "", "")
            Else
                AddItem(row("id"), l.number.ToString, l.startdate.ToString("d", gci), l.months,
                        l.startdate.AddMonths(l.months).ToString("d", gci))
            End If
        Next
    End Sub

    Private Sub ListLog()
        AddColumns(My.Resources.settingsRes.lvLogNr, My.Resources.settingsRes.LvLogDate, My.Resources.settingsRes.lvLogAction,
                   My.Resources.settingsRes.lvLogMsg, My.Resources.settingsRes.lvLogUserId, My.Resources.settingsRes.LvLogUserName,
                   My.Resources.settingsRes.lvLogHostName)
        ModSQL.LoadLog(frmStartup.dtpSettingsFrom.Value.Date, frmStartup.dtpSettingsTo.Value.Date.AddDays(1).AddSeconds(-1))
        If dtlog Is Nothing Then Exit Sub
        For Each row As DataRow In dtlog.Rows
            AddItem(row("id"), row("id").ToString, If(IsDBNull(row("logdate")), "", CDate(row("logdate")).ToString("g", gci)),
                    CheckDBNull(row("logaction")), CheckDBNull(row("msg")), row("userid").ToString,
                    CheckDBNull(row("username")), CheckDBNull(row("hostname")))
        Next
    End Sub

    Private Sub lblMenu_Click(sender As Object, e As EventArgs) Handles lblUsers.Click, lblDevices.Click, lblIni.Click, lblLicenses.Click, lblLog.Click
        ViewSetting(CInt(CType(sender, Label).Tag))
    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Select Case SettingAct
            Case SettingsView.Users
                NewUser()
            Case SettingsView.Devices
                NewDevice()
            Case SettingsView.Licenses
                ImportLicense()
        End Select
        ViewSetting(SettingAct)
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        Select Case SettingAct
            Case SettingsView.Users
                ChangeUser(SelectedId())
            Case SettingsView.Devices
                ChangeDevice(SelectedId())
            Case SettingsView.Ini
                Using f As New FormIni
                    f.ShowDialog(Me)
                End Using
        End Select
        ViewSetting(SettingAct)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Select Case SettingAct
            Case SettingsView.Users
                DeleteUser(SelectedId())
            Case SettingsView.Devices
                DeleteDevice(SelectedId())
            Case SettingsView.Licenses
                ResetLicense(SelectedId())
        End Select
        ViewSetting(SettingAct)
    End Sub

    ''' <summary>
    ''' FormUser edits a row of dtusers, so the new user's row with the next id is made first and
    ''' dropped again unless the form saves it.
    ''' </summary>
    Private Sub NewUser()
        Dim row As DataRow = dtusers.NewRow()
        row("Id") = dtMaxInt(dtusers, "Id") + 1
        For Each col As String In New String() {"Login", "Password", "Name", "JobTitle", "Department", "Company"}
            row(col) = ""
        Next
        row("Account") = 0
        row("Active") = 1
        dtusers.Rows.Add(row)
        UserEdit = False
        Using f As New FormUser(row("Id").ToString)
            If f.ShowDialog(Me) <> DialogResult.OK Then dtusers.Rows.Remove(row)
        End Using
    End Sub

    ''' <summary>FormUser saves for an admin, or for users changing their own row.</summary>
    Private Sub ChangeUser(id As Integer)
        If id < 0 Then Exit Sub
        UserEdit = (id = userid)
        Using f As New FormUser(id.ToString)
            f.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Only an admin deletes, and not user 1, the logged-in user or a user that synchronizes a
    ''' device.
    ''' </summary>
    Private Sub DeleteUser(id As Integer)
        If id < 0 Then Exit Sub
        If Not isadmin OrElse id = 1 OrElse id = userid OrElse CheckSynchroUser(id) Then
            Using f As New FormOKDialog(My.Resources.settingsRes.DlgUserDelFail, My.Resources.settingsRes.DlgUserDel, MessageBoxButtons.OK)
                f.ShowDialog(Me)
            End Using
            Exit Sub
        End If
        Using f As New FormOKDialog(My.Resources.settingsRes.DlgUserDelText, My.Resources.settingsRes.DlgUserDel, MessageBoxButtons.YesNo)
            If f.ShowDialog(Me) = DialogResult.Yes Then ModSQL.DeleteUser(id)
        End Using
    End Sub

    ''' <summary>
    ''' FormSettingsDevices fills a row that is not yet in dtDevices; SaveDevice inserts it with the
    ''' next ids of devices and devicedb.
    ''' </summary>
    Private Sub NewDevice()
        Dim row As DataRow = dtDevices.NewRow()
        row("id") = SQLGetInt("SELECT COALESCE(MAX(id), 0) FROM devices") + 1
        row("dbid") = SQLGetInt("SELECT COALESCE(MAX(id), 0) FROM devicedb") + 1
        For Each col As String In New String() {"name", "location", "devtyp", "serial", "scanpath", "syncpath", "syncfile", "dbserver", "dbname", "dbuser", "dbpass"}
            row(col) = ""
        Next
        row("dbms") = 0
        row("dbport") = 0
        row("active") = 0
        row("dbactive") = 0
        Using f As New FormSettingsDevices(row)
            If f.ShowDialog(Me) = DialogResult.OK Then
                ModSQL.SaveDevice(row)
                ReloadDevices()
            End If
        End Using
    End Sub

    Private Sub ChangeDevice(id As Integer)
        If id < 0 Then Exit Sub
        Dim row As DataRow = GetDeviceRow(id)
        If row Is Nothing Then Exit Sub
        Using f As New FormSettingsDevices(row)
            If f.ShowDialog(Me) = DialogResult.OK Then
                ModSQL.SaveDevice(row)
                ReloadDevices()
            End If
        End Using
    End Sub

    Private Sub DeleteDevice(id As Integer)
        If id < 0 Then Exit Sub
        If Not isadmin Then
            ShowNoChanges(My.Resources.settingsRes.DlgDeviceDel)
            Exit Sub
        End If
        Using f As New FormOKDialog(My.Resources.settingsRes.DlgDeviceDelText, My.Resources.settingsRes.DlgDeviceDel, MessageBoxButtons.YesNo)
            If f.ShowDialog(Me) = DialogResult.Yes Then
                ModSQL.DeleteDevice(id)
                ReloadDevices()
            End If
        End Using
    End Sub

    ''' <summary>After a device change the device tables, the left device labels and the tiles of the Devices view are made again.</summary>
    Private Sub ReloadDevices()
        ModSQL.LoadDevices()
        frmStartup.CreateDeviceLabels()
        frmStartup.MdiDevices.ScanDevices()
    End Sub

    ''' <summary>FormLicense looks an imported key up in dtlicenses, so they are loaded first.</summary>
    Private Sub ImportLicense()
        ModSQL.LoadLicenses()
        Using f As New FormLicense
            f.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Frees the licence from its user and host, whatever its hash.</summary>
    Private Sub ResetLicense(id As Integer)
        If id < 0 Then Exit Sub
        If Not isadmin Then
            ShowNoChanges(My.Resources.settingsRes.DlgLicenseReset)
            Exit Sub
        End If
        Using f As New FormOKDialog(My.Resources.settingsRes.DlgLicenseResetText, My.Resources.settingsRes.DlgLicenseReset, MessageBoxButtons.YesNo)
            If f.ShowDialog(Me) <> DialogResult.Yes Then Exit Sub
        End Using
        If ModSQL.FreeLicense(id, "") <> 1 Then
            Using f As New FormOKDialog(My.Resources.settingsRes.DlgLicenseResetErrorText, My.Resources.settingsRes.DlgLicenseReset, MessageBoxButtons.OK)
                f.ShowDialog(Me)
            End Using
        End If
    End Sub

    Private Sub ShowNoChanges(title As String)
        Using f As New FormOKDialog(My.Resources.settingsRes.NoChangesAllowed, title, MessageBoxButtons.OK)
            f.ShowDialog(Me)
        End Using
    End Sub
End Class
