''' <summary>
''' A message dialog that also lists references for the user to pick from. The constructor sets the
''' texts, picks button captions from the MessageBoxButtons style, and fills the list. The click
''' handlers map each button back to a DialogResult for the same style. After the dialog closes,
''' OptionSelected holds the chosen list index: 0 means the added all-references entry, and n means
''' the nth row of the table passed in.
''' </summary>
Public Class FormReferenceDialog

    Dim mystyle As MessageBoxButtons

    Public OptionSelected As Integer
    Private Sub FormReferenceDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Panel1.BackColor = myColor.PanelDialogBackColor
        lblHeader.BackColor = myColor.LabelBackColor
    End Sub
    Public Sub New(Message As String, Title As String, Buttons As MessageBoxButtons, dtReferences As DataTable)
        InitializeComponent()
        Me.lblMessage.Text = Message
        Me.lblHeader.Text = Title
        mystyle = Buttons
        myColor.ButtonFlat(btnOK)
        myColor.ButtonFlat(btnCancel)

        btnOK.Visible = True
        btnOK.Text = "OK"
        btnOK.Left = 9
        btnCancel.Visible = False
        ' Styles are values, not flags: only YesNo and OKCancel show Cancel; any other style
        ' leaves a lone OK.
        If mystyle = MessageBoxButtons.YesNo Then
            btnOK.Visible = True
            btnOK.Text = My.Resources.Yes
            btnCancel.Visible = True
            btnCancel.Text = My.Resources.No
        ElseIf mystyle = MessageBoxButtons.OKCancel Then
            btnOK.Visible = True
            btnOK.Text = My.Resources.Ok
            btnCancel.Visible = True
            btnCancel.Text = My.Resources.Cancel
        ElseIf mystyle = MessageBoxButtons.OK Then
            ' For OK alone the button is centred. A 300-wide panel and an 80-wide button give Left
            ' = 150 - 40 = 110. Other single-button styles keep Left = 9.
            btnOK.Left = CInt(Me.Panel1.Width / 2 - btnOK.Width / 2)
        End If

        OptionSelected = 0
        ListBoxFill(dtReferences)
    End Sub
    Private Sub ListBoxFill(dtReferences As DataTable)
        ' The handler is detached while the source is rebuilt, so binding and setting
        ' SelectedIndex do not fire it. OptionSelected was already set to 0 to match that initial
        ' selection.
        RemoveHandler ListBox1.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
        ListBox1.DataSource = Nothing
        Dim dt As New DataTable
        dt.Columns.Add("ReferenceId", GetType(Integer))
        dt.Columns.Add("Reference", GetType(String))
        dt.Rows.Add(0, My.Resources.AllReferences)
        Dim count As Integer = 1
        For Each row As DataRow In dtReferences.Rows
            ' IDs are list positions, not the source table's keys. With two references the list
            ' holds 0 (all), 1 and 2, so the index equals the ReferenceId.
            dt.Rows.Add(count, row("Reference"))
            count = count + 1
        Next
        ListBox1.DataSource = dt
        ListBox1.ValueMember = "ReferenceId"
        ListBox1.DisplayMember = "Reference"
        ListBox1.SelectedIndex = 0
        AddHandler ListBox1.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If mystyle = MessageBoxButtons.YesNo Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        ElseIf mystyle = MessageBoxButtons.OKCancel Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If mystyle = MessageBoxButtons.YesNo Then
            Me.DialogResult = Windows.Forms.DialogResult.No
        ElseIf mystyle = MessageBoxButtons.OKCancel Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs)
        OptionSelected = ListBox1.SelectedIndex
    End Sub
End Class
