''' <summary>
''' Modal dialog that shows a message and title, lets the user pick one of five text encodings, and
''' exposes the choice in OptionSelected. The constructor sets button captions from the
''' MessageBoxButtons style and pre-checks the radio button matching DefaultOption. Each radio
''' button's Tag holds its TextEncoding value, which the shared CheckedChanged handler copies into
''' OptionSelected. The click handlers map the same style to a DialogResult, which closes the modal
''' form; the caller then reads OptionSelected.
''' </summary>
Public Class FormOptionDialog
    Dim mystyle As MessageBoxButtons
    Public OptionSelected As Integer
    Private Sub FormOptionDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Panel1.BackColor = myColor.PanelDialogBackColor
        lblHeader.BackColor = myColor.LabelBackColor
    End Sub
    Public Sub New(ByVal Message As String,
                  ByVal Title As String,
                  ByVal Buttons As MessageBoxButtons,
                 ByVal DefaultOption As Integer)


        ' This call is required by the designer.
        InitializeComponent()
        lblMessage.Text = Message
        lblHeader.Text = Title
        ' The style is kept so both click handlers can return the DialogResult pair that matches
        ' the captions shown.
        mystyle = Buttons


        myColor.ButtonFlat(btnOK)
        myColor.ButtonFlat(btnCancel)


        btnOK.Visible = True
        btnOK.Text = "OK"
        btnOK.Left = 9
        btnCancel.Visible = False
        ' Add any initialization after the InitializeComponent() call.

        If (mystyle And Windows.Forms.MessageBoxButtons.YesNo) > 0 Then
            btnOK.Visible = True
            btnOK.Text = My.Resources.Yes
            btnCancel.Visible = True
            btnCancel.Text = My.Resources.No
        ElseIf (mystyle And Windows.Forms.MessageBoxButtons.OKCancel) > 0 Then
            btnOK.Visible = True
            btnOK.Text = My.Resources.Ok
            btnCancel.Visible = True
            btnCancel.Text = My.Resources.Cancel
        ElseIf mystyle = Windows.Forms.MessageBoxButtons.OK Then
            ' Only a lone OK button is centered in the panel; in two-button layouts it stays at
            ' Left 9.
            btnOK.Left = Panel1.Width / 2 - btnOK.Width / 2
        End If

        RadioButton1.Text = My.Resources.OptionResources.EncodingUTF8BOM
        RadioButton2.Text = My.Resources.OptionResources.EncodingUTF8
        RadioButton3.Text = My.Resources.OptionResources.EncodingUnicode
        RadioButton4.Text = My.Resources.OptionResources.EncodingISOLatin1
        RadioButton5.Text = My.Resources.OptionResources.EncodingASCII

        RadioButton1.Tag = TextEncoding.UTF8BOM
        RadioButton2.Tag = TextEncoding.UTF8
        RadioButton3.Tag = TextEncoding.Unicode
        RadioButton4.Tag = TextEncoding.ISOLatin1
        RadioButton5.Tag = TextEncoding.ASCII

        ' All five are cleared first, so only the button chosen below ends up checked.
        RadioButton1.Checked = False
        RadioButton2.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        RadioButton5.Checked = False

        OptionSelected = DefaultOption
        Select Case OptionSelected
            Case TextEncoding.UTF8BOM
                RadioButton1.Checked = True
            Case TextEncoding.UTF8
                RadioButton2.Checked = True
            Case TextEncoding.Unicode
                RadioButton3.Checked = True
            Case TextEncoding.ISOLatin1
                RadioButton4.Checked = True
            Case TextEncoding.ASCII
                RadioButton5.Checked = True
            ' An unrecognized DefaultOption falls back to the first button, and checking it raises
            ' CheckedChanged, so OptionSelected becomes UTF8BOM.
            Case Else
                RadioButton1.Checked = True
        End Select

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If (mystyle And Windows.Forms.MessageBoxButtons.YesNo) > 0 Then
            DialogResult = Windows.Forms.DialogResult.Yes
        ElseIf (mystyle And Windows.Forms.MessageBoxButtons.OKCancel) > 0 Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' Cancel is visible only for the two-button styles, so the OK-only style needs no branch here.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If (mystyle And Windows.Forms.MessageBoxButtons.YesNo) > 0 Then
            DialogResult = Windows.Forms.DialogResult.No
        ElseIf (mystyle And Windows.Forms.MessageBoxButtons.OKCancel) > 0 Then
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged, RadioButton1.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged
        Dim rb As RadioButton = DirectCast(sender, RadioButton)

        ' Only the newly checked button updates the selection, because the button being unchecked
        ' also raises CheckedChanged.
        If rb.Checked = True Then
            OptionSelected = rb.Tag
        End If
    End Sub
End Class
