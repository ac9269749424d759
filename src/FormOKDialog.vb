''' <summary>
''' A themed message box: the constructor shows the text and picks which buttons appear from the
''' MessageBoxButtons value, and the click handlers read the same stored value to turn a press into
''' a DialogResult, which closes the form when it is shown modally.
''' </summary>
Public Class FormOKDialog
    Dim mystyle As MessageBoxButtons
    Private Sub FormOKDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Panel1.BackColor = myColor.PanelDialogBackColor
        lblHeader.BackColor = myColor.LabelBackColor
    End Sub

    Public Sub New(Message As String, Title As String, Buttons As MessageBoxButtons)
        InitializeComponent()
        lblMessage.Text = Message
        lblHeader.Text = Title
        mystyle = Buttons

        myColor.ButtonFlat(btnOK)
        myColor.ButtonFlat(btnCancel)

        'give it a default look 
        btnOK.Visible = True
        btnOK.Text = "OK"
        btnOK.Left = 9

        btnCancel.Visible = False
        ' Tests bits rather than exact values; YesNoCancel is 3, so 3 And 4 = 0 and 3 And 1 = 1,
        ' giving OK/Cancel labels, while RetryCancel (5) matches this Yes/No branch first.
        If (mystyle And 4) > 0 Then
            btnOK.Visible = True
            btnOK.Text = My.Resources.Yes

            btnCancel.Visible = True
            btnCancel.Text = My.Resources.No
            Exit Sub
        ElseIf (mystyle And 1) > 0 Then
            btnOK.Visible = True
            btnOK.Text = My.Resources.Ok

            btnCancel.Visible = True
            btnCancel.Text = My.Resources.Cancel
            Exit Sub
        ElseIf mystyle = 0 Then
            ' Only plain OK centers the button; a value matching neither bit, such as
            ' AbortRetryIgnore (2), keeps the single OK at left 9.
            btnOK.Left = (Panel1.Width / 2) - (btnOK.Width / 2)
        End If


    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If (mystyle And 4) > 0 Then
            Me.DialogResult = DialogResult.Yes
        ElseIf (mystyle And 1) > 0 Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub


    ''' <summary>
    ''' When neither bit is set this button stays hidden, and no result is assigned.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If (mystyle And 4) > 0 Then
            Me.DialogResult = DialogResult.No
        ElseIf (mystyle And 1) > 0 Then
            Me.DialogResult = DialogResult.Cancel

        End If
    End Sub


End Class
