''' <summary>
''' A modal dialog for editing one device row held in MyRow, together with the per-user synchro and
''' export settings for that device. Both constructors fill the four combo lists first, because
''' GetDevicedata and the two Validated handlers set SelectedValue and cast each DataSource to a
''' DataTable. They then copy the row into the text boxes and align the combos with that text. The
''' text boxes are what gets saved, and the combo handlers only rewrite them. SaveDeviceData writes
''' the text boxes back into MyRow and the user settings and then calls GetSynchroUpdate, and
''' DialogResult OK or Abort tells the caller whether a save happened.
''' </summary>
Public Class FormSettingsDevices
    ''' <summary>
    ''' Only the id constructor sets this, so it stays 0 when the form is built from a DataRow.
    ''' </summary>
    Private idnr As Integer
    ''' <summary>
    ''' The row is edited in place, so a save changes the caller's table row directly. It is Nothing
    ''' when the id lookup did not find exactly one row.
    ''' </summary>
    Public MyRow As System.Data.DataRow

    Public Sub New(id As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Int32.TryParse(id, idnr)

        ' For id "7" the filter is "Id = 7".
        Dim strSQL As String = "Id = " & idnr.ToString
        Dim drr() As DataRow = dtDevices.Select(strSQL)

        ' With no exact match (an unparsable id becomes 0), the form returns before anything is
        ' filled and MyRow stays Nothing. ShowDialog resets DialogResult, so Load sets Abort again.
        If drr.Length <> 1 Then
            DialogResult = Windows.Forms.DialogResult.Abort
            Return
        End If
        MyRow = drr(0)
        cbtypfill()
        cbSyncFormatfill()
        cbfill()
        cbSynchroUserfill()
        GetDevicedata()
        ' These run after the text boxes are filled so that each combo selects the entry matching
        ' the text, or clears its selection when nothing matches.
        tbTyp_Validated(Nothing, System.EventArgs.Empty)
        tbServerTyp_Validated(Nothing, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The row is taken as given, so this path has no Abort case. The fill methods do not read
    ''' MyRow, which is why they can run before it is assigned.
    ''' </summary>
    Public Sub New(DeviceData As DataRow)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        cbtypfill()
        cbSyncFormatfill()
        cbfill()
        cbSynchroUserfill()
        MyRow = DeviceData
        GetDevicedata()
        tbTyp_Validated(Nothing, System.EventArgs.Empty)
        tbServerTyp_Validated(Nothing, System.EventArgs.Empty)
    End Sub

    Private Sub FormSettingsDevices_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call SetPadding(tbName, New Padding(5, 4, 3, 1))
        Call SetPadding(tbLocation, New Padding(5, 4, 3, 1))
        Call SetPadding(tbTyp, New Padding(5, 4, 3, 1))
        Call SetPadding(tbScanPath, New Padding(5, 4, 3, 1))
        Call SetPadding(tbSyncPath, New Padding(5, 4, 3, 1))
        Call SetPadding(tbSyncFile, New Padding(5, 4, 3, 1))
        Call SetPadding(tbSyncFormat, New Padding(5, 4, 3, 1))
        Call SetPadding(tbSerial, New Padding(5, 4, 3, 1))
        Call SetPadding(tbServerTyp, New Padding(5, 4, 3, 1))
        Call SetPadding(tbServer, New Padding(5, 4, 3, 1))
        Call SetPadding(tbPort, New Padding(5, 4, 3, 1))
        Call SetPadding(tbDB, New Padding(5, 4, 3, 1))
        Call SetPadding(tbUser, New Padding(5, 4, 3, 1))
        Call SetPadding(tbPass, New Padding(5, 4, 3, 1))
        Call SetPadding(tbExportName, New Padding(5, 4, 3, 1))
        lblId.BackColor = LabelBackColor
        lblEditHeader.BackColor = Header1BackColor
        lblName.BackColor = LabelBackColor
        lblLocation.BackColor = LabelBackColor
        lblTyp.BackColor = LabelBackColor
        lblSerial.BackColor = LabelBackColor
        lblScanPath.BackColor = LabelBackColor
        lblSyncPath.BackColor = LabelBackColor
        lblSyncFile.BackColor = LabelBackColor
        lblSyncFormat.BackColor = LabelBackColor
        lblServertyp.BackColor = LabelBackColor
        lblServer.BackColor = LabelBackColor
        lblPort.BackColor = LabelBackColor
        lblDB.BackColor = LabelBackColor
        lblUser.BackColor = LabelBackColor
        lblPass.BackColor = LabelBackColor
        lblSynchro.BackColor = LabelBackColor
        lblExport.BackColor = LabelBackColor
        ButtonFlat(btnCancel)
        ButtonFlat(btnSave)
        ButtonFlat(btnDeleteData)
        lblError.Text = ""
        ' Filling the text boxes in the constructor fired TextChanged and the combo handlers,
        ' which enabled Save. Load runs after the constructor, so disabling Save here means only
        ' the user's own edits enable it.
        btnSave.Enabled = False
        If MyRow Is Nothing Then DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Public Sub GetDevicedata()
        lblId.Text = My.Resources.SeqNr & " " & modGlobal.Right("0000" & MyRow("Id").ToString, 4)
        tbName.Text = CheckDBNull(MyRow("Name"))
        tbLocation.Text = CheckDBNull(MyRow("location"))
        tbTyp.Text = CheckDBNull(MyRow("devtyp"))
        tbSerial.Text = CheckDBNull(MyRow("serial"))
        tbScanPath.Text = CheckDBNull(MyRow("scanpath"))
        tbSyncPath.Text = CheckDBNull(MyRow("syncpath"))
        tbSyncFile.Text = CheckDBNull(MyRow("syncfile"))
        ' The sync format is not a row column but a user setting under user 0, section Devices,
        ' key 7, which SaveDeviceData writes back with the same arguments. Setting
        ' cbSyncFormat.SelectedValue fires its handler, which rewrites tbSyncFormat from the
        ' selected id.
        Dim x As Integer = StrInt32(GetUserSetting(0, UserSections.Devices, 7, MyRow("Id")))
        tbSyncFormat.Text = CStr(x)
        cbSyncFormat.SelectedValue = x
        tbServerTyp.Text = CheckDBNull(MyRow("dbms"))
        tbServer.Text = CheckDBNull(MyRow("dbserver"))
        tbPort.Text = CheckDBNull(MyRow("dbport"))
        tbDB.Text = CheckDBNull(MyRow("dbname"))
        tbUser.Text = CheckDBNull(MyRow("dbuser"))
        ' The password is stored through encodeCipher in SaveDeviceData, and this reverses it, so
        ' the two calls must stay paired.
        tbPass.Text = decodeCipher(CheckDBNull(MyRow("dbpass")))
        lblSynchroCheck.Text = ""
        lblExportCheck.Text = ""
        ' Every user is checked. The combo ends on the last user with the Synchro flag, and the
        ' export name comes from the last user with the Export flag. The synchro controls are only
        ' made visible here, never hidden.
        For Each row In dtusers.Rows
            If StrBool(GetUserSetting(row("Id"), UserSections.Devices, DeviceSection.Synchro, MyRow("id"))) Then
                lblSynchroCheck.Text = "X"
                cbSynchroUser.SelectedValue = row("Id")
                cbSynchroUser.Visible = True
                lblExport.Visible = True
                lblExportCheck.Visible = True
                tbExportName.Visible = True
            End If
            If StrBool(GetUserSetting(row("Id"), UserSections.Devices, DeviceSection.Export, MyRow("id"))) Then
                lblExportCheck.Text = "X"
                tbExportName.Text = GetUserSetting(row("Id"), UserSections.Devices, UserKeys.Export, MyRow("id"))
                If tbExportName.Text.Length = 0 Then
                    tbExportName.Text = strExportName
                End If
            End If
        Next
        ' Setting these fires the combo handlers, which bring tbServerTyp and tbTyp in line.
        If Not IsDBNull(MyRow("dbms")) Then cbServerTyp.SelectedValue = MyRow("dbms")
        If Not IsDBNull(MyRow("devid")) Then cbDeviceSelect.SelectedValue = MyRow("devid")
    End Sub

    ''' <summary>
    ''' The order matters. GetDevDbConn reads the row, so it runs after dbms, server, port, name,
    ''' user and password have been written. The user flags are cleared for every user before any
    ''' are set, so at most the user selected in cbSynchroUser keeps them for this device.
    ''' </summary>
    Public Sub SaveDeviceData()
        MyRow("name") = tbName.Text
        MyRow("location") = tbLocation.Text
        ' The device type id is not read from the combo but looked up again by the name in tbTyp.
        MyRow("devid") = DeviceTyp()
        MyRow("devtyp") = tbTyp.Text
        MyRow("serial") = tbSerial.Text
        MyRow("scanpath") = tbScanPath.Text
        MyRow("syncpath") = tbSyncPath.Text
        MyRow("syncfile") = tbSyncFile.Text
        SetUserSetting(0, UserSections.Devices, 7, MyRow("Id"), tbSyncFormat.Text.Trim)
        MyRow("dbms") = tbServerTyp.Text
        MyRow("dbserver") = tbServer.Text
        MyRow("dbport") = tbPort.Text
        MyRow("dbname") = tbDB.Text
        MyRow("dbuser") = tbUser.Text
        MyRow("dbpass") = encodeCipher(tbPass.Text)
        MyRow("dbconn") = GetDevDbConn(MyRow)
        For Each row In dtusers.Rows
            SetUserSetting(row("Id"), UserSections.Devices, DeviceSection.Synchro, MyRow("id"), BoolStr(False))
            SetUserSetting(row("Id"), UserSections.Devices, DeviceSection.Export, MyRow("id"), BoolStr(False))
        Next
        ' Export is written only when synchro is on. With synchro off, an export tick on screen is
        ' not saved.
        If lblSynchroCheck.Text = "X" Then
            SetUserSetting(cbSynchroUser.SelectedValue, UserSections.Devices, DeviceSection.Synchro, MyRow("id"), BoolStr(True))
            If lblExportCheck.Text = "X" Then
                SetUserSetting(cbSynchroUser.SelectedValue, UserSections.Devices, DeviceSection.Export, MyRow("id"), BoolStr(True))
                SetUserSetting(cbSynchroUser.SelectedValue, UserSections.Devices, UserKeys.Export, MyRow("id"), tbExportName.Text)
            Else
                SetUserSetting(cbSynchroUser.SelectedValue, UserSections.Devices, DeviceSection.Export, MyRow("id"), BoolStr(False))
            End If
        End If
        Call GetSynchroUpdate()
    End Sub

    ''' <summary>
    ''' Swallowing Enter keeps the key press from reaching any of these text boxes.
    ''' </summary>
    Private Sub tbMultiline_KeyDown(sender As Object, e As KeyEventArgs) Handles tbName.KeyDown, tbLocation.KeyDown, tbTyp.KeyDown, tbSerial.KeyDown, tbServer.KeyDown, tbPort.KeyDown, tbDB.KeyDown, tbUser.KeyDown, tbPass.KeyDown, tbScanPath.KeyDown, tbSyncFile.KeyDown, tbSyncPath.KeyDown, tbServerTyp.KeyDown, tbExportName.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub textbox_TextChanged(sender As Object, e As EventArgs) Handles tbName.TextChanged, tbLocation.TextChanged, tbTyp.TextChanged, tbSerial.TextChanged, tbServer.TextChanged, tbPort.TextChanged, tbDB.TextChanged, tbUser.TextChanged, tbPass.TextChanged, tbScanPath.TextChanged, tbSyncFile.TextChanged, tbSyncPath.TextChanged, tbServerTyp.TextChanged, tbExportName.TextChanged
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' This always returns True, so the real checks are the ones in btnSave_Click.
    ''' </summary>
    Public Function CheckInput() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The trimmed type name is matched exactly against devicetyp, with backslashes and single
    ''' quotes doubled so the name fits inside the SQL string literal. Callers treat 0 or less as
    ''' not found.
    ''' </summary>
    Public Function DeviceTyp() As Integer
        Return SQLGetInt("SELECT Id FROM devicetyp WHERE name = '" & tbTyp.Text.Trim.Replace("\", "\\").Replace("'", "''") & "'", DBMS.None, "")
    End Function

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If isadmin Then
            If CheckInput() Then
                ' A type name with no match in devicetyp stops the save with an error text and
                ' leaves the form open.
                If DeviceTyp() <= 0 Then
                    lblError.Text = My.Resources.settingsRes.ErrorDeviceTypNotFound
                    Return
                End If
                Dim port As Integer
                ' "3306" passes, while an empty port or "33a" stops the save.
                If Not Integer.TryParse(tbPort.Text, port) Then
                    lblError.Text = My.Resources.settingsRes.ErrorPortNumeric
                    Return
                End If
                lblError.Text = ""
                SaveDeviceData()
                ' Setting DialogResult closes the modal form and returns OK to the caller.
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            ' For non-admins nothing is written, and the form stays open with the message.
            lblError.Text = My.Resources.settingsRes.ErrorNoChanges
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' MyRow is written only in SaveDeviceData, so Cancel leaves the row as it was.
        DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    ''' <summary>
    ''' Deletion runs only after a Yes answer. The form stays open afterwards, with its DialogResult
    ''' unchanged.
    ''' </summary>
    Private Sub btnDeleteData_Click(sender As Object, e As EventArgs) Handles btnDeleteData.Click
        Using dlg As New FormOKDialog(My.Resources.settingsRes.DlgDeviceDataDelText, My.Resources.settingsRes.DlgDeviceDataDel, MessageBoxButtons.YesNo)
            If dlg.ShowDialog(Me) = DialogResult.Yes Then
                DeleteDeviceData(MyRow("Id"))
            End If
        End Using

    End Sub

    ''' <summary>
    ''' This is a fixed list of ids 0, 1 and 2. tbServerTyp and the row's dbms column hold the
    ''' chosen id as digit text, not the displayed name.
    ''' </summary>
    Private Sub cbtypfill()
        ' The handler is detached while the list is rebuilt, so filling the list does not write
        ' tbServerTyp.
        RemoveHandler cbServerTyp.SelectedIndexChanged, AddressOf cbServerTyp_SelectedIndexChanged
        cbServerTyp.DataSource = Nothing
        Dim dt As New DataTable
        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("name", GetType(String))
        dt.Rows.Clear()
        Dim newRow As DataRow
        newRow = dt.NewRow
        newRow("id") = 0
        newRow("name") = "MySQL"
        dt.Rows.Add(newRow)
        newRow = dt.NewRow
        newRow("id") = 1
        newRow("name") = "MSSQL"
        dt.Rows.Add(newRow)
        newRow = dt.NewRow
        newRow("id") = 2
        newRow("name") = ".mdb"
        dt.Rows.Add(newRow)
        cbServerTyp.DataSource = dt
        cbServerTyp.ValueMember = "id"
        cbServerTyp.DisplayMember = "Name"
        ' The handler is reattached only after DataSource and both members are set, so it sees
        ' only later selections.
        AddHandler cbServerTyp.SelectedIndexChanged, AddressOf cbServerTyp_SelectedIndexChanged
    End Sub

    Private Sub cbServerTyp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbServerTyp.SelectedIndexChanged
        Dim myCB As ComboBox = sender
        If myCB.SelectedIndex >= 0 Then
            ' The row is changed only on save (SaveDeviceData), so Cancel leaves it as it was.
            tbServerTyp.Text = myCB.SelectedValue.ToString
            btnSave.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' This binds the date-format table directly. tbSyncFormat receives the id, which is stored as
    ''' the sync format setting.
    ''' </summary>
    Private Sub cbSyncFormatfill()
        RemoveHandler cbSyncFormat.SelectedIndexChanged, AddressOf cbSyncFormat_SelectedIndexChanged
        cbSyncFormat.DataSource = Nothing
        cbSyncFormat.DataSource = dtDateFormat
        cbSyncFormat.ValueMember = "id"
        cbSyncFormat.DisplayMember = "Name"
        AddHandler cbSyncFormat.SelectedIndexChanged, AddressOf cbSyncFormat_SelectedIndexChanged
    End Sub

    Private Sub cbSyncFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSyncFormat.SelectedIndexChanged
        Dim myCB As ComboBox = sender
        If myCB.SelectedIndex >= 0 Then
            tbSyncFormat.Text = myCB.SelectedValue.ToString
            btnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The list shows manufacturer and type name together, ordered by manufacturer id and then type
    ''' id. Only the bare name is copied into tbTyp.
    ''' </summary>
    Private Sub cbfill()
        RemoveHandler cbDeviceSelect.SelectedIndexChanged, AddressOf cbDeviceSelect_SelectedIndexChanged
        cbDeviceSelect.DataSource = Nothing
        Dim dt As New DataTable
        dt = SQLTable("SELECT dt.id, dt.name, concat(dm.manufactorer, ' ', dt.name) as FullName FROM devicetyp as dt " &
                      "Left join devicemanufactorer as dm on dm.id = dt.manufactorer " &
                      "order by dm.id, dt.id", DBMS.None, "")
        cbDeviceSelect.DataSource = dt
        cbDeviceSelect.ValueMember = "id"
        cbDeviceSelect.DisplayMember = "FullName"
        AddHandler cbDeviceSelect.SelectedIndexChanged, AddressOf cbDeviceSelect_SelectedIndexChanged
    End Sub
    Private Sub cbDeviceSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbDeviceSelect.SelectedIndexChanged
        Dim myCB As ComboBox = sender
        If myCB.SelectedIndex >= 0 Then
            ' Like dbms, devid goes into MyRow only on save, from tbTyp through DeviceTyp.
            ' The selected id comes from this same table, so the lookup finds one row.
            tbTyp.Text = CType(myCB.DataSource, DataTable).Select("id=" & myCB.SelectedValue.ToString)(0)("name")
            btnSave.Enabled = True
        End If
    End Sub

    Private Sub tbServerTyp_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tbServerTyp.Validating
        Try
            Dim DummyVariable As Integer
            ' Only checks that the text is a whole number of digits only. The result is discarded.
            DummyVariable = Integer.Parse(tbServerTyp.Text, Globalization.NumberStyles.None)
        Catch
            ' On bad input, Undo reverts the last edit, and Cancel keeps the focus in the box.
            ' With NumberStyles.None, an empty text, a sign or spaces also fail.
            tbServerTyp.Undo()
            e.Cancel = True
        End Try
    End Sub

    Private Sub tbServerTyp_Validated(sender As Object, e As System.EventArgs) Handles tbServerTyp.Validated
        Dim drr() As DataRow
        ' The id is compared as text, so an empty text (dbms null) matches no row.
        drr = CType(cbServerTyp.DataSource, DataTable).Select("Convert(id, 'System.String') = '" & tbServerTyp.Text & "'")
        If drr.Count <> 1 Then
            cbServerTyp.SelectedIndex = -1
        Else
            ' A match means the text equals one of "0", "1" or "2", so this conversion cannot fail
            ' here.
            cbServerTyp.SelectedValue = Convert.ToInt32(tbServerTyp.Text)
        End If
    End Sub

    Private Sub tbTyp_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tbTyp.Validating
        ' This test rejects only values below 0, while btnSave_Click also rejects 0. So a name
        ' with no type can leave the field and is caught only on save.
        If DeviceTyp() < 0 Then
            tbTyp.Undo()
            e.Cancel = True
        End If
    End Sub

    Private Sub tbTyp_Validated(sender As Object, e As System.EventArgs) Handles tbTyp.Validated
        Dim drr() As DataRow
        ' The match is on the bare type name, so a name shared by two manufacturers gives two rows
        ' and clears the selection.
        drr = CType(cbDeviceSelect.DataSource, DataTable).Select("name = '" & tbTyp.Text.Replace("'", "''") & "'")
        If drr.Count <> 1 Then
            cbDeviceSelect.SelectedIndex = -1
        Else
            ' Selecting the entry fires cbDeviceSelect's handler, which writes the same name back
            ' into tbTyp.
            cbDeviceSelect.SelectedValue = drr(0)("id")
        End If
    End Sub

    Private Sub lblExportCheck_Click(sender As Object, e As EventArgs) Handles lblExportCheck.Click
        ' Only admins can toggle the flag. The tick is saved only while the synchro tick is also
        ' set.
        If isadmin Then
            If lblExportCheck.Text = "X" Then
                lblExportCheck.Text = ""
            Else
                lblExportCheck.Text = "X"
            End If
            btnSave.Enabled = True
        End If
    End Sub

    Private Sub lblSynchroCheck_Click(sender As Object, e As EventArgs) Handles lblSynchroCheck.Click
        If isadmin Then
            If lblSynchroCheck.Text = "X" Then
                lblSynchroCheck.Text = ""
                ' Hiding the export controls does not clear the export tick, but SaveDeviceData
                ' ignores it while synchro is off.
                tbExportName.Visible = False
                cbSynchroUser.Visible = False
                lblExport.Visible = False
                lblExportCheck.Visible = False
            Else
                lblSynchroCheck.Text = "X"
                tbExportName.Visible = True
                cbSynchroUser.Visible = True
                lblExport.Visible = True
                lblExportCheck.Visible = True
            End If
            btnSave.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Only Id and Login are copied from the user table. The sort is set on DefaultView, which is
    ''' what the ComboBox binds to, so logins appear in ascending order.
    ''' </summary>
    Private Sub cbSynchroUserfill()
        RemoveHandler cbSynchroUser.SelectedIndexChanged, AddressOf cbSynchroUser_SelectedIndexChanged
        cbSynchroUser.DataSource = Nothing
        Dim dt As New DataTable
        dt.Columns.Add("Id", GetType(Integer))
        dt.Columns.Add("Login", GetType(String))
        For Each row In dtusers.Rows
            dt.Rows.Add(row("Id"), row("Login"))
        Next
        dt.DefaultView.Sort = "Login ASC"
        cbSynchroUser.DataSource = dt
        cbSynchroUser.ValueMember = "Id"
        cbSynchroUser.DisplayMember = "Login"
        AddHandler cbSynchroUser.SelectedIndexChanged, AddressOf cbSynchroUser_SelectedIndexChanged
    End Sub

    Private Sub cbSynchroUser_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSynchroUser.SelectedIndexChanged
        ' Changing the synchro user counts as an edit because SaveDeviceData writes the flags to
        ' whichever user is selected.
        btnSave.Enabled = True
    End Sub
End Class
