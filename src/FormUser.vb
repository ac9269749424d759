''' <summary>
''' Shows one user record from the shared dtusers table in a dialog and writes the edits back. The
''' constructor looks up the row by the id passed in and fills the text boxes and the Standard/Admin
''' markers before the form is shown. Load then styles the controls and closes the dialog at once if
''' the lookup failed. Save copies the boxes back into the same row and then calls ModSQL.SaveUser.
''' The dialog returns OK after a save, Abort after Cancel and Cancel when no single row matched.
''' </summary>
Public Class FormUser

    Sub New(id As String)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Int32.TryParse(id, idnr)
        GetUserdata()
    End Sub


    Private Sub FormUser_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetPadding(tbLogin, New Padding(5, 4, 3, 1))
        SetPadding(tbPassword, New Padding(5, 4, 3, 1))
        SetPadding(tbName, New Padding(5, 4, 3, 1))
        SetPadding(tbFunction, New Padding(5, 4, 3, 1))
        SetPadding(tbDept, New Padding(5, 4, 3, 1))
        SetPadding(tbFact, New Padding(5, 4, 3, 1))

        lblId.BackColor = LabelBackColor
        lblEditHeader.BackColor = Header1BackColor
        lblLogin.BackColor = LabelBackColor
        lblPassword.BackColor = LabelBackColor
        lblName.BackColor = LabelBackColor
        lblFunction.BackColor = LabelBackColor
        lblDept.BackColor = LabelBackColor
        lblFact.BackColor = LabelBackColor
        lblAccount.BackColor = LabelBackColor

        ButtonFlat(btnCancel)
        ButtonFlat(btnSave)

        lblError.Text = ""
        ' Filling the boxes in New already fired TextChanged and enabled Save, so it is reset here
        ' and only a later edit enables it.
        btnSave.Enabled = False
        ' ShowDialog resets DialogResult, so the result of the lookup in New is set here again.
        If loadResult <> Windows.Forms.DialogResult.None Then Me.DialogResult = loadResult
    End Sub

    Dim idnr As Integer
    Dim loadResult As DialogResult = Windows.Forms.DialogResult.None

    Sub GetUserdata()

        Dim sel As String = "Id = " & idnr.ToString()
        Dim rows() As DataRow = dtusers.Select(sel)
        ' Zero or several matching rows give a Cancel result instead of filling the form.
        If rows.Length = 1 Then
            lblId.Text = My.Resources.SeqNr & " " & modGlobal.Right("0000" & idnr.ToString(), 4)
            tbLogin.Text = ModSQL.CheckDBNull(rows(0).Item("Login"))
            tbPassword.Text = ModSQL.CheckDBNull(rows(0).Item("Password"))
            tbName.Text = ModSQL.CheckDBNull(rows(0).Item("Name"))
            tbFunction.Text = ModSQL.CheckDBNull(rows(0).Item("Jobtitle"))
            tbDept.Text = ModSQL.CheckDBNull(rows(0).Item("Department"))
            tbFact.Text = ModSQL.CheckDBNull(rows(0).Item("Company"))

            ' A DBNull account leaves both markers empty. A value of 1 marks Admin, and any other
            ' value marks Standard.
            If CheckDBNull(rows(0).Item("Account")) <> "" Then
                If rows(0).Item("Account") = 1 Then
                    lblStandart.Text = ""
                    lblAdmin.Text = "X"
                Else
                    lblStandart.Text = "X"
                    lblAdmin.Text = ""
                End If
            Else
                lblStandart.Text = ""
                lblAdmin.Text = ""
            End If


        Else
            loadResult = Windows.Forms.DialogResult.Cancel
        End If
        Return
    End Sub


    Sub SaveUserData()

        Dim sel As String = "Id = " & idnr.ToString()
        Dim rows() As DataRow = dtusers.Select(sel)

        If rows.Length = 1 Then

            ' For ids 1 and below the login and account type are never changed; only the remaining
            ' fields are written.
            If idnr > 1 Then
                rows(0).Item("Login") = tbLogin.Text
                If lblAdmin.Text = "X" Then
                    rows(0).Item("Account") = 1
                Else
                    rows(0).Item("Account") = 0
                End If
            End If
            rows(0).Item("Password") = tbPassword.Text
            rows(0).Item("Name") = tbName.Text
            rows(0).Item("Jobtitle") = tbFunction.Text
            rows(0).Item("Department") = tbDept.Text
            rows(0).Item("Company") = tbFact.Text

            ' Every save marks the user active.
            rows(0).Item("active") = 1

            ' Called only after the row holds the new values.
            ModSQL.SaveUser(idnr)

        End If
        Return
    End Sub


    Private Sub tbMultiline_KeyDown(sender As Object, e As KeyEventArgs) Handles tbLogin.KeyDown, tbPassword.KeyDown, tbName.KeyDown, tbFunction.KeyDown, tbDept.KeyDown, tbFact.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is swallowed, so no line break or key press reaches the box.
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub textbox_TextChanged(sender As Object, e As EventArgs) Handles tbLogin.TextChanged, tbPassword.TextChanged, tbName.TextChanged, tbFunction.TextChanged, tbDept.TextChanged, tbFact.TextChanged
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Only admins can switch the type. A click swaps both markers, so afterwards exactly one of
    ''' them shows X, even when both were empty.
    ''' </summary>
    Private Sub lblStandart_Click(sender As Object, e As EventArgs) Handles lblStandart.Click
        If isadmin Then
            If lblStandart.Text = "X" Then
                lblStandart.Text = ""
                lblAdmin.Text = "X"
            Else
                lblStandart.Text = "X"
                lblAdmin.Text = ""
            End If
            btnSave.Enabled = True
        End If
    End Sub

    Private Sub lblAdmin_Click(sender As Object, e As EventArgs) Handles lblAdmin.Click
        If isadmin Then
            If lblAdmin.Text = "X" Then
                lblStandart.Text = "X"
                lblAdmin.Text = ""
            Else
                lblStandart.Text = ""
                lblAdmin.Text = "X"
            End If
            btnSave.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Always returns True, so input never blocks a save.
    ''' </summary>
    Function CheckInput() As Boolean

        Return True
    End Function

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' Saving needs either the edit permission or admin rights; without them only the error
        ' text is shown.
        If UserEdit Or isadmin Then
            If CheckInput() Then
                SaveUserData()
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            lblError.Text = My.Resources.EditNotAllowed
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Returns Abort, which a caller can tell apart from the Cancel given by a failed lookup.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub
End Class
