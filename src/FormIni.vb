''' <summary>
''' Lets the user view and edit the application's INI settings in the Database and Application
''' sections. The constructor binds a two-row table (id 0 "MySQL", id 1 "MSSQL") to the
''' database-type combo. Load then styles the controls, fills every textbox from the INI file and
''' syncs the combo to the loaded type. The type lives in both tbDbTyp and cbDbTypSelect: Validated
''' pushes the text into the combo, and a combo pick writes the id back into the text. Any edit
''' enables Save, which writes all values back only when isadmin is true and closes with OK; Cancel
''' closes with Abort and writes nothing.
''' </summary>
Public Class FormIni

#Region "Declarations"
    Private idnr As Integer

#End Region

#Region "Init Subs"
    Public Sub New()
        InitializeComponent()
        ' Runs before Load, so cbDbTypSelect already has its DataTable when Load calls
        ' tbDbTyp_Validated, which reads DataSource as a DataTable.
        cbDbTypfill()
    End Sub
    Private Sub cbDbTypfill()
        ' Setting DataSource selects the first row and raises SelectedIndexChanged. With the
        ' handler detached, rebinding cannot overwrite tbDbTyp or enable Save.
        RemoveHandler cbDbTypSelect.SelectedIndexChanged, AddressOf cbDbTypSelect_SelectedIndexChanged
        cbDbTypSelect.DataSource = Nothing
        ' create Table
        Dim tb As DataTable = New DataTable()
        ' The id column is Integer, so tbDbTyp_Validated converts it to String before comparing it
        ' with the textbox text.
        tb.Columns.Add("id", GetType(Integer))
        tb.Columns.Add("name", GetType(String))

        ' empty it
        tb.Rows.Clear()

        ' create a new Row and add data
        Dim _newrow As DataRow = tb.NewRow()
        _newrow("id") = 0
        _newrow("name") = "MySQL"
        tb.Rows.Add(_newrow)

        _newrow = tb.NewRow()
        _newrow("id") = 1
        _newrow("name") = "MSSQL"
        tb.Rows.Add(_newrow)


        cbDbTypSelect.DataSource = tb
        cbDbTypSelect.ValueMember = "id"
        cbDbTypSelect.DisplayMember = "Name"

        ' Reattached after binding, so only later selection changes reach the handler. These
        ' include user picks and the SelectedValue set in tbDbTyp_Validated.
        AddHandler cbDbTypSelect.SelectedIndexChanged, AddressOf cbDbTypSelect_SelectedIndexChanged
    End Sub
    Private Sub FormIni_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Set Text Padding
        SetPadding(tbDbTyp, New Padding(5, 4, 3, 1))

        SetPadding(tbServer, New Padding(5, 4, 3, 1))
        SetPadding(tbPort, New Padding(5, 4, 3, 1))
        SetPadding(tbUser, New Padding(5, 4, 3, 1))
        SetPadding(tbPassword, New Padding(5, 4, 3, 1))
        SetPadding(tbDatabase, New Padding(5, 4, 3, 1))

        SetPadding(tbLanguage, New Padding(5, 4, 3, 1))
        SetPadding(tbCulture, New Padding(5, 4, 3, 1))
        SetPadding(tbPageSize, New Padding(5, 4, 3, 1))

        SetPadding(tbIdle, New Padding(5, 4, 3, 1))
        SetPadding(tbSynchronize, New Padding(5, 4, 3, 1))
        SetPadding(tbConnection, New Padding(5, 4, 3, 1))
        SetPadding(tbProcess, New Padding(5, 4, 3, 1))

        SetPadding(tbReportsTime, New Padding(5, 4, 3, 1))
        SetPadding(tbReports, New Padding(5, 4, 3, 1))
        SetPadding(tbExports, New Padding(5, 4, 3, 1))
        SetPadding(tbTemplates, New Padding(5, 4, 3, 1))
        SetPadding(tbExportName, New Padding(5, 4, 3, 1))
        SetPadding(tbOverallAnsi, New Padding(5, 4, 3, 1))

        ' Set header and label colors
        lblEditHeader.BackColor = myColor.Header1BackColor

        lblDbTyp.BackColor = myColor.LabelBackColor
        lblServer.BackColor = myColor.LabelBackColor
        lblPort.BackColor = myColor.LabelBackColor
        lblUser.BackColor = myColor.LabelBackColor
        lblPassword.BackColor = myColor.LabelBackColor
        lblDatabase.BackColor = myColor.LabelBackColor

        lblLanguage.BackColor = myColor.LabelBackColor
        lblCulture.BackColor = myColor.LabelBackColor
        lblPagesize.BackColor = myColor.LabelBackColor

        lblIdle.BackColor = myColor.LabelBackColor
        lblSynchronize.BackColor = myColor.LabelBackColor
        lblConnection.BackColor = myColor.LabelBackColor
        lblProcess.BackColor = myColor.LabelBackColor

        lblReportsTime.BackColor = myColor.LabelBackColor
        lblReports.BackColor = myColor.LabelBackColor
        lblExports.BackColor = myColor.LabelBackColor
        lblTempates.BackColor = myColor.LabelBackColor
        lblExportName.BackColor = myColor.LabelBackColor
        lblOverallAnsi.BackColor = myColor.LabelBackColor

        myColor.ButtonFlat(btnCancel)
        myColor.ButtonFlat(btnSave)

        ' Cleared on load so the label only shows text after a refused save.
        lblError.Text = ""

        ' Filling the textboxes raises TextChanged, which enables Save. Save is disabled after
        ' loading so it only lights up for real edits. Validated brings the combo in line with
        ' the type just loaded.
        GetIniData()
        tbDbTyp_Validated(Nothing, EventArgs.Empty)
        btnSave.Enabled = False

    End Sub
    Public Sub GetIniData()

        tbDbTyp.Text = GetIniValue("Database", "DBTyp")

        tbServer.Text = GetIniValue("Database", "Server")
        tbPort.Text = GetIniValue("Database", "Port")
        tbUser.Text = GetIniValue("Database", "User")
        ' The stored password passes through decodeCipher with pwsql. SaveIniData encodes with the
        ' same pwsql, so a save followed by a load shows the same text.
        tbPassword.Text = decodeCipher(GetIniValue("Database", "Password"), pwsql)
        tbDatabase.Text = GetIniValue("Database", "Database")

        tbLanguage.Text = GetIniValue("Application", "Language")
        tbCulture.Text = GetIniValue("Application", "Culture")
        tbPageSize.Text = GetIniValue("Application", "Pagesize")

        tbIdle.Text = GetIniValue("Application", "Idle")
        tbSynchronize.Text = GetIniValue("Application", "Synchronize")
        tbConnection.Text = GetIniValue("Application", "Connection")
        tbProcess.Text = GetIniValue("Application", "Process")

        tbReportsTime.Text = GetIniValue("Application", "Reportstime")
        tbReports.Text = GetIniValue("Application", "Reports")
        tbExports.Text = GetIniValue("Application", "Exports")
        tbTemplates.Text = GetIniValue("Application", "Templates")
        tbExportName.Text = GetIniValue("Application", "ExportName")

        tbOverallAnsi.Text = GetIniValue("Application", "Ansigrade")

    End Sub
    ''' <summary>
    ''' Writes every textbox to IniFile, mirroring GetIniData, and checks nothing itself. The admin
    ''' and CheckInput gates sit in btnSave_Click.
    ''' </summary>
    Private Sub SaveIniData()

        INI_Write("Database", "DbTyp", tbDbTyp.Text, IniFile)
        INI_Write("Database", "Server", tbServer.Text, IniFile)
        INI_Write("Database", "Port", tbPort.Text, IniFile)
        INI_Write("Database", "User", tbUser.Text, IniFile)
        ' Encoded with the same pwsql that GetIniData passes to decodeCipher.
        INI_Write("Database", "Password", encodeCipher(tbPassword.Text, pwsql), IniFile)
        INI_Write("Database", "Database", tbDatabase.Text, IniFile)

        INI_Write("Application", "Language", tbLanguage.Text, IniFile)
        INI_Write("Application", "Culture", tbCulture.Text, IniFile)
        INI_Write("Application", "Pagesize", tbPageSize.Text, IniFile)

        INI_Write("Application", "Idle", tbIdle.Text, IniFile)
        INI_Write("Application", "Synchronize", tbSynchronize.Text, IniFile)
        INI_Write("Application", "Connection", tbConnection.Text, IniFile)
        INI_Write("Application", "Process", tbProcess.Text, IniFile)

        INI_Write("Application", "ReportsTime", tbReportsTime.Text, IniFile)
        INI_Write("Application", "Reports", tbReports.Text, IniFile)
        INI_Write("Application", "Exports", tbExports.Text, IniFile)
        INI_Write("Application", "Templates", tbTemplates.Text, IniFile)
        INI_Write("Application", "ExportName", tbExportName.Text, IniFile)

        INI_Write("Application", "AnsiGrade", tbOverallAnsi.Text, IniFile)

    End Sub
    Private Function GetIniValue(IniSection As String, IniItem As String) As String
        ' The result is whatever tmpValue holds after IniRead returns; it starts as an empty
        ' string.
        Dim tmpValue As String = ""
        IniRead(IniSection, IniItem, IniFile, tmpValue)
        Return tmpValue
    End Function
#End Region

#Region "Textbox Events"

    ' Validate DbTyp textbox: only values offered in the combo
    Private Sub tbDbTyp_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tbDbTyp.Validating
        Try
            ' Input that is not a whole number of digits only throws and lands in the Catch; for
            ' example "0.6" or "0,6" does not pass.
            Dim lg As Integer = Integer.Parse(tbDbTyp.Text, Globalization.NumberStyles.None)
            ' Only the two ids created in cbDbTypfill pass. For example, "2" parses but fails this
            ' test, so the box is undone and validation cancelled.
            If lg <> 0 And lg <> 1 Then
                ' Undo reverts the box's last edit, and Cancel keeps focus in the box until the
                ' text is 0 or 1.
                tbDbTyp.Undo()
                e.Cancel = True
            End If
        Catch
            tbDbTyp.Undo()
            e.Cancel = True
        End Try

    End Sub
    ''' <summary>
    ''' This runs when Validating did not cancel, and on Load with the text from the INI, which
    ''' may be no number; the id is compared as text so that such text matches no row.
    ''' </summary>
    Private Sub tbDbTyp_Validated(sender As Object, e As EventArgs) Handles tbDbTyp.Validated

        Dim Selrows As DataRow()
        Dim rows As Integer
        Dim tb As DataTable = cbDbTypSelect.DataSource

        ' Single quotes are doubled so the text stays one string literal in the filter expression.
        ' "1" matches the MSSQL row, while "01" and "" match none, since Convert turns id 1 into
        ' "1".
        Selrows = tb.Select("Convert(id, 'System.String') = '" & tbDbTyp.Text.Replace("'", "''") & "'")
        rows = Selrows.Count
        ' No matching row clears the combo. The resulting SelectedIndexChanged with index -1 is
        ' ignored by the combo handler, so the textbox keeps its text.
        If rows <> 1 Then
            cbDbTypSelect.SelectedIndex = -1
        Else
            ' Reached only when the text equals "0" or "1", so ToInt32 succeeds. Setting
            ' SelectedValue raises SelectedIndexChanged, which writes the same id back and enables
            ' Save; Load therefore disables Save afterwards.
            cbDbTypSelect.SelectedValue = Convert.ToInt32(tbDbTyp.Text)
        End If

        Return

    End Sub
    ' no line breaks in textboxes
    Private Sub tbMultiline_KeyDown(sender As Object, e As KeyEventArgs) Handles tbDbTyp.KeyDown, tbServer.KeyDown, tbPort.KeyDown, tbUser.KeyDown, tbPassword.KeyDown, tbDatabase.KeyDown,
            tbLanguage.KeyDown, tbCulture.KeyDown, tbPageSize.KeyDown,
            tbIdle.KeyDown, tbSynchronize.KeyDown, tbConnection.KeyDown, tbProcess.KeyDown,
            tbReportsTime.KeyDown, tbReports.KeyDown, tbExports.KeyDown, tbTemplates.KeyDown, tbExportName.KeyDown

        ' Handles Enter only; other keys reach the textbox unchanged.
        If e.KeyCode = Keys.Enter Then
            ' e.SuppressKeyPress = True below stops the enter key press
            '  from being passed on to the control.
            e.SuppressKeyPress = True
        End If

    End Sub
    Private Sub textbox_TextChanged(sender As Object, e As EventArgs) Handles tbDbTyp.TextChanged, tbServer.TextChanged, tbPort.TextChanged, tbUser.TextChanged, tbPassword.TextChanged, tbDatabase.TextChanged,
            tbLanguage.TextChanged, tbCulture.TextChanged, tbPageSize.TextChanged,
            tbIdle.TextChanged, tbSynchronize.TextChanged, tbConnection.TextChanged, tbProcess.TextChanged,
            tbReportsTime.TextChanged, tbReports.TextChanged, tbExports.TextChanged, tbTemplates.TextChanged, tbExportName.TextChanged, tbOverallAnsi.TextChanged

        ' Also fires for the programmatic fills in GetIniData, which is why Load disables Save
        ' after filling.
        btnSave.Enabled = True
    End Sub

#End Region

#Region "Input Checks on Save"

    Public Function CheckInput() As Boolean

        Return True

    End Function

#End Region

#Region "Ini Buttons"
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' A non-admin gets a message, the form stays open and nothing is written.
        If isadmin = True Then
            If CheckInput() Then
                SaveIniData()
                ' Setting DialogResult on a modal form closes it. The caller sees OK only after
                ' SaveIniData has run.
                DialogResult = DialogResult.OK
            End If
        Else
            lblError.Text = "Änderungen nicht erlaubt."
        End If

    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Abort rather than Cancel lets the caller tell this button apart; nothing is written.
        DialogResult = DialogResult.Abort

    End Sub
#End Region

#Region "Combo Select"

    Private Sub cbDbTypSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbDbTypSelect.SelectedIndexChanged
        Dim cb As ComboBox = DirectCast(sender, ComboBox)

        ' Index -1 comes from tbDbTyp_Validated clearing the selection. Skipping it keeps the
        ' textbox text and leaves Save unchanged.
        If cb.SelectedIndex >= 0 Then
            ' SelectedValue comes from the id column via ValueMember, so the text becomes "0" or
            ' "1", which passes tbDbTyp_Validating.
            tbDbTyp.Text = cb.SelectedValue.ToString()
            btnSave.Enabled = True
        End If
    End Sub

#End Region


End Class
