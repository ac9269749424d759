' Edits one xps sub-item record in a dialog, identified by group 1, category 1, item 1 and the
' current ToolBoxState as subcategory. The constructor either loads an existing record through
' GetXpsData or picks the next free sub-item number, and stores any failure in loadResult so that
' Load can close the dialog. Any edit enables Save. Save copies the id and texts to MenuAct for
' the caller and returns OK. Select replaces the rich text with the contents of an RTF file.
Imports System.IO

Public Class FormProductXps

    Dim xpsid As Integer
    Dim loadResult As DialogResult = DialogResult.None

    Sub New(id As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        xpsid = id

        InitializeComponent()

        ' Innerer Rand richtig setzen
        SetPadding(RichTextBox1, New Padding(10, 10, 10, 10))

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Try
            ' A positive id loads that record. Otherwise the id becomes MAX(xpssubitem)+1. For
            ' example, a maximum of 4 gives 5, and a negative result is raised to 0, giving 1.
            If xpsid > 0 Then
                GetXpsData()
            Else
                Dim iState As Integer
                Dim strSQL As String

                ' The key values 1, 1, state and 1 here match the arguments GetXpsData passes to
                ' LoadXpsSubItem, so the new number continues the same list.
                iState = ToolBoxState

                strSQL = "SELECT MAX(xpssubitem) "
                strSQL &= "FROM xps" & strSuffix & " "
                strSQL &= "WHERE xpsgroup = 1"
                strSQL &= " AND xpscategory = 1"
                strSQL &= " AND xpssubcategory = " & iState.ToString
                strSQL &= " AND xpsitem = 1"

                xpsid = ModSQL.SQLGetInt(strSQL, ModSQL.DBMS.None, "")
                If xpsid < 0 Then
                    xpsid = 0
                End If
                xpsid += 1
            End If

        Catch ex As Exception
            ' A failed lookup closes the dialog with Abort when it is shown (set again in Load).
            loadResult = DialogResult.Abort
            Exit Sub
        End Try

    End Sub

    Private Sub FormProductXps_Load(sender As Object, e As EventArgs) Handles Me.Load

        SetPadding(tbText1, New Padding(5, 4, 3, 1))
        SetPadding(tbText2, New Padding(5, 4, 3, 1))
        SetPadding(tbText3, New Padding(5, 4, 3, 1))
        SetPadding(tbData, New Padding(5, 4, 3, 1))

        ' Form-Eigenschaften setzen
        lblEditHeader.BackColor = myColor.Header1BackColor

        lblText1.BackColor = myColor.LabelBackColor
        lblText2.BackColor = myColor.LabelBackColor
        lblText3.BackColor = myColor.LabelBackColor
        lblData.BackColor = myColor.LabelBackColor

        myColor.ButtonFlat(btnSelect)
        myColor.ButtonFlat(btnCancel)
        myColor.ButtonFlat(btnSave)

        lblError.Text = ""

        ' Filling the fields in GetXpsData raises TextChanged before Load. Disabling Save here
        ' means only later user edits enable it.
        btnSave.Enabled = False

        ' ShowDialog resets DialogResult, so the result of the lookup in New is set here again.
        If loadResult <> DialogResult.None Then DialogResult = loadResult

    End Sub

    Public Sub GetXpsData()
        Dim strWhere As String
        Dim dt As DataTable
        Dim iState As Integer

        strWhere = "Id = " & xpsid.ToString

        iState = ToolBoxState

        dt = ModSQL.LoadXpsSubItem(1, 1, iState, 1, xpsid)
        ' Exactly one row is required. Zero or several rows set Cancel, which Load then applies,
        ' so the dialog closes without showing the record.
        If dt.Rows.Count = 1 Then
            tbItemName.Text = ModSQL.CheckDBNull(dt.Rows(0)("xpsitemname"))
            tbText1.Text = ModSQL.CheckDBNull(dt.Rows(0)("xpssub1"))
            tbText2.Text = ModSQL.CheckDBNull(dt.Rows(0)("xpssub2"))
            tbText3.Text = ModSQL.CheckDBNull(dt.Rows(0)("xpssub3"))
            tbData.Text = ModSQL.CheckDBNull(dt.Rows(0)("xpsdata"))
            RichTextBox1.Rtf = CStr(dt.Rows(0)("xpstext"))
            ' The zoom is set to 1 before 0.5 so the loaded text always ends at half size.
            RichTextBox1.ZoomFactor = 1
            RichTextBox1.ZoomFactor = 0.5
        Else
            loadResult = DialogResult.Cancel
        End If

    End Sub

    Private Sub tbMultiline_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tbText1.KeyDown, tbText2.KeyDown, tbText3.KeyDown
        ' Suppressing the key keeps Enter from adding a line break to these boxes, whose texts go
        ' to single labels.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub textbox_TextChanged(sender As Object, e As EventArgs) Handles tbText1.TextChanged, tbText2.TextChanged, tbText3.TextChanged, RichTextBox1.TextChanged, tbItemName.TextChanged, tbData.TextChanged
        btnSave.Enabled = True
    End Sub

    Function CheckInput() As Boolean

        Return True
    End Function

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' Without admin rights only a message is shown, and the dialog stays open.
        If isadmin Then
            If CheckInput() Then
                ' Änderungen aus PopUp-Menü übertragen
                MenuAct.Tag = xpsid
                MenuAct.xpsitemname = tbItemName.Text
                MenuAct.Label1.Text = tbText1.Text
                MenuAct.Label2.Text = tbText2.Text
                MenuAct.Label3.Text = tbText3.Text
                DialogResult = DialogResult.OK
            End If
        Else
            lblError.Text = My.Resources.EditNotAllowed
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel returns Abort, the same result as a failed lookup in New. A missing record gives
        ' Cancel instead.
        DialogResult = DialogResult.Abort
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Dim openFileDialog As OpenFileDialog = New OpenFileDialog()

        Dim filePath As String = String.Empty
        Dim info As FileInfo

        openFileDialog.Title = My.Resources.ChooseTemplate
        openFileDialog.InitialDirectory = strProductPath
        openFileDialog.Filter = "Richt Text Files (*.rtf)|*.rtf"
        openFileDialog.FilterIndex = 1
        openFileDialog.RestoreDirectory = True

        ' Any exception from the dialog, the file read or the RTF assignment is ignored. The rich
        ' text then keeps its previous content and no message is shown.
        Try
            If openFileDialog.ShowDialog() = DialogResult.OK Then
                'Get the path of specified file
                filePath = openFileDialog.FileName

                info = New FileInfo(filePath)
                ' Files of 30,000,000 bytes or more are refused with a message, and the current
                ' text is kept.
                If info.Length < 30000000 Then

                    If filePath.Length > 0 Then
                        ' Assigning Rtf raises TextChanged, so loading a file also enables Save.
                        RichTextBox1.Rtf = File.ReadAllText(filePath)
                    End If
                    lblError.Text = ""
                Else
                    lblError.Text = My.Resources.FileToBig
                End If

            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
