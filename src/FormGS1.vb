''' <summary>
''' A form with a left panel listing entries built from the rows LoadXPS returns for the current
''' ToolBoxState, and a centred RichTextBox showing the RTF text stored for the selected entry.
''' CreateMenu fills ToolBoxMenuItems and dtMenu and must run before DrawMenu, MenuLoad or the
''' select methods, since those read that list and table. redraw then sets fonts, zoom and layout
''' from the MDI parent's width. Clicking an entry goes through myMenu_Click, which records it in
''' the shared MenuAct and in GS1AIItem or ProductItem; CreateMenu uses that record to restore the
''' selection after a rebuild. The New, Edit and Delete buttons open dialogs and write through
''' SaveXpsSubItem or DeleteXpsSubItem, and New and Delete then rebuild the list.
''' </summary>
Public Class FormGS1

    Private ToolBoxMenuItems As New List(Of ToolBoxMenu)
    Private dtMenu As DataTable
    ''' <summary>
    ''' Zoom chosen by redraw from the parent width. MenuLoad reapplies it after loading text at
    ''' zoom 1.
    ''' </summary>
    Private RtfZoom As Double = 1
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp = MyBase.CreateParams
            ' Adds the bit &H2000000 to the extended style the window is created with. It applies
            ' only when the handle is created.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Only padding and colours are set here. The entries and the layout come later from CreateMenu
    ''' and redraw.
    ''' </summary>
    Private Sub FormGS1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetPadding(RichTextBox1, New Padding(20, 20, 20, 20))


        PanelLeft.BackColor = myColor.PanelBackColor


        myColor.ButtonFlat(btnNew)
        myColor.ButtonFlat(btnEdit)
        myColor.ButtonFlat(btnDelete)


    End Sub
    Public Sub MenuActReset()

    End Sub

    ''' <summary>
    ''' Collapsing the selection and returning focus to MenuAct stops text from being selected with
    ''' the mouse. It also keeps the Enter highlight on the active entry.
    ''' </summary>
    Private Sub RichTextBox1_SelectionChanged(sender As Object, e As EventArgs) Handles RichTextBox1.SelectionChanged, RichTextBox1.Click, RichTextBox1.DoubleClick

        RichTextBox1.SelectionLength = 0

        If MenuAct IsNot Nothing Then
            MenuAct.Select()
        End If


    End Sub
    ''' <summary>
    ''' Width bands are above 1600, 1367 to 1600, and 1366 or less. For a width of 1500 this picks
    ''' Font10 and zoom 0.85, so the text box is 646 wide.
    ''' </summary>
    Public Sub redraw()
        Dim newFont As Font = myColor.Font12
        Dim newLeft As Integer

        SetPadding(RichTextBox1, New Padding(20, 20, 20, 20))

        DrawMenu()

        RichTextBox1.Top = 20

        If MdiParent.Width > 1600 Then
            RtfZoom = 1
        ElseIf MdiParent.Width <= 1600 And MdiParent.Width > 1366 Then
            newFont = myColor.Font10
            RtfZoom = 0.85F
        ElseIf MdiParent.Width <= 1366 Then
            newFont = myColor.Font8
            RtfZoom = 0.73F
        End If


        RichTextBox1.ZoomFactor = RtfZoom
        ' The Double result is rounded into the Integer Width. For example, 760 × 0.73 = 554.8
        ' becomes 555.
        RichTextBox1.Width = 760 * RichTextBox1.ZoomFactor
        RichTextBox1.Height = PanelClient.Height - 40

        ' Centres the box in PanelClient and pins it to 0 when the panel is narrower than the box.
        newLeft = (PanelClient.Width - RichTextBox1.Width) / 2
        If newLeft > 0 Then
            RichTextBox1.Left = newLeft
        Else
            RichTextBox1.Left = 0
        End If

        PanelButtons.Height = btnNew.Height + 10

        btnNew.Font = newFont
        btnEdit.Font = newFont
        btnDelete.Font = newFont

        ' Makes three equal buttons with 5-pixel gaps. For a 300-wide panel each button is 93
        ' wide, and they sit at x = 5, 103 and 201.
        btnNew.Width = (PanelButtons.Width - 20) / 3
        btnEdit.Width = btnNew.Width
        btnDelete.Width = btnNew.Width

        btnNew.Location = New Point(5, 5)
        btnEdit.Location = New Point(5 + btnNew.Width + 5, btnNew.Location.Y)
        btnDelete.Location = New Point(5 + 2 * btnNew.Width + 10, btnNew.Location.Y)


    End Sub

    ''' <summary>
    ''' Re-clicks the list entry whose Tag matches MenuAct, which reloads its text. If MenuAct is
    ''' Nothing, the first entry is clicked instead. With an empty list nothing is clicked.
    ''' </summary>
    Public Sub MenuActSelect()
        If MenuAct IsNot Nothing Then
            MenuAct.Select()
            For Each t As ToolBoxMenu In ToolBoxMenuItems
                If t.Tag = MenuAct.Tag Then
                    myMenu_Click(t, System.EventArgs.Empty)
                    Exit For
                End If
            Next
        Else
            If ToolBoxMenuItems.Count > 0 Then
                myMenu_Click(ToolBoxMenuItems(0), System.EventArgs.Empty)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when no entry carries this id.
    ''' </summary>
    Public Sub MenuSelect(id As Integer)
        For Each t As ToolBoxMenu In ToolBoxMenuItems
            If t.Tag = id Then
                myMenu_Click(t, System.EventArgs.Empty)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' A failure on one entry is swallowed so the remaining entries are still removed and disposed.
    ''' The list is emptied afterwards.
    ''' </summary>
    Public Sub ClearControls()
        Dim Menu As ToolBoxMenu

        If ToolBoxMenuItems.Count > 0 Then

            For Each Menu In ToolBoxMenuItems
                Try
                    PanelItems.Controls.Remove(Menu)
                    Menu.Dispose()
                Catch
                End Try
            Next
            ToolBoxMenuItems.Clear()
        End If
    End Sub


    Public Sub CreateMenu()
        Dim menu As ToolBoxMenu
        ' The two Ifs run in turn, so a width of 1400 gets Font10 and a width of 1300 ends at
        ' Font8.
        Dim newFont As Font = myColor.Font12

        If MdiParent.Width <= 1600 Then
            newFont = myColor.Font10

        End If

        If MdiParent.Width <= 1366 Then
            newFont = myColor.Font8
        End If

        ' The table is kept in dtMenu because MenuLoad checks the entry's tag against it later.
        dtMenu = LoadXPS(1, 1, ToolBoxState, 1)

        ClearControls()

        For Each row In dtMenu.Rows
            menu = New ToolBoxMenu

            MenuColor(menu, False)

            menu.Font = newFont

            menu.xpsitemname = row("xpsitemname")
            menu.Label1.Text = row("xpssub1")
            menu.Label2.Text = row("xpssub2")
            menu.Label3.Text = row("xpssub3")
            menu.Label1.ForeColor = myColor.LabelNoSelectForeColor
            menu.Label2.ForeColor = myColor.LabelNoSelectForeColor
            menu.Label3.ForeColor = myColor.LabelNoSelectForeColor
            menu.Name = menu.Label1.Text
            ' The xpssubitem id in Tag is the key used for selection, text loading, saving and
            ' deleting.
            menu.Tag = row("xpssubitem")

            AddHandler menu.Click, AddressOf myMenu_Click
            AddHandler menu.Enter, AddressOf myMenu_Enter
            AddHandler menu.Leave, AddressOf myMenu_Leave

            ToolBoxMenuItems.Add(menu)

            ' Restores MenuAct to the entry remembered for this view. If no row matches, MenuAct
            ' keeps whatever it held before.
            If ToolBoxState = ToolBoxView.GS1 Then
                If menu.Tag = GS1AIItem Then
                    MenuAct = menu
                End If
            End If

            If ToolBoxState = ToolBoxView.Product Then
                If menu.Tag = ProductItem Then
                    MenuAct = menu
                End If
            End If

            ' Entries are added without positions; DrawMenu stacks them.
            PanelItems.Controls.Add(menu)
        Next

    End Sub
    Public Sub MenuColor(MyMenu As ToolBoxMenu, selected As Boolean)

        Dim LabelForeColor As Color
        Dim LabelBackColor As Color

        If selected Then
            LabelForeColor = myColor.LabelSelectForeColor
            LabelBackColor = myColor.LabelSelectBackColor
        Else
            LabelForeColor = myColor.LabelNoSelectForeColor
            LabelBackColor = myColor.LabelNoSelectBackColor
        End If

        MyMenu.BackColor = LabelBackColor
        MyMenu.Panel1.BackColor = LabelBackColor
        MyMenu.Label1.ForeColor = LabelForeColor
        MyMenu.Label2.ForeColor = LabelForeColor
        MyMenu.Label3.ForeColor = LabelForeColor
    End Sub
    ''' <summary>
    ''' Text is loaded only when the tag appears in dtMenu and exactly one row with non-null xpstext
    ''' comes back. Otherwise the box stays cleared.
    ''' </summary>
    Public Sub MenuLoad(MyMenu As ToolBoxMenu)
        Dim dt As DataTable

        RichTextBox1.Clear()
        ' The zoom is reset to 1 while the new RTF is assigned and restored to RtfZoom afterwards.
        RichTextBox1.ZoomFactor = 1

        For Each row In dtMenu.Rows
            If row("xpssubitem") = MyMenu.Tag Then

                dt = LoadXPSRtf(1, 1, ToolBoxState, 1, MyMenu.Tag)
                If dt.Rows.Count = 1 Then
                    If Not Convert.IsDBNull(dt.Rows(0)("xpstext")) Then
                        RichTextBox1.Rtf = dt.Rows(0)("xpstext")
                    End If
                End If
            End If
        Next

        RichTextBox1.ZoomFactor = RtfZoom
    End Sub

    ''' <summary>
    ''' Stacks the entries downward from the first entry's current Top, using 5 when it is 0. With
    ''' 60-high entries and a gap of 3, the tops are 5, 68 and 131.
    ''' </summary>
    Public Sub DrawMenu()
        Dim topLabel As Integer
        Dim topDifference As Integer
        Dim newFont As Font

        If ToolBoxMenuItems.Count > 0 Then

            topDifference = 5
            topLabel = ToolBoxMenuItems(0).Top
            If topLabel = 0 Then
                topLabel = 5
            End If
            newFont = myColor.Font12
            If MdiParent.Width <= 1600 And MdiParent.Width > 1366 Then
                newFont = myColor.Font10
                topDifference = 5
            End If
            If MdiParent.Width <= 1366 Then
                newFont = myColor.Font8
                topDifference = 3
            End If
            For Each m In ToolBoxMenuItems
                m.Font = newFont
                m.Left = 5
                m.Top = topLabel
                topLabel += m.Height + topDifference
                m.TabStop = True

            Next
            ' The left panel's width follows the first entry's width plus 26.
            PanelLeft.Width = ToolBoxMenuItems(0).Width + 26
        End If
    End Sub
    ''' <summary>
    ''' Records the tag per view so CreateMenu can reselect this entry after the list is rebuilt.
    ''' </summary>
    Public Sub myMenu_Click(sender As Object, e As EventArgs)
        Dim menu As ToolBoxMenu

        menu = CType(sender, ToolBoxMenu)
        menu.Select()
        MenuAct = menu

        If ToolBoxState = ToolBoxView.GS1 Then
            GS1AIItem = MenuAct.Tag
        End If
        If ToolBoxState = ToolBoxView.Product Then
            ProductItem = MenuAct.Tag
        End If

        MenuLoad(menu)

        frmStartup.GS1SubMenuUnselect()

    End Sub
    ''' <summary>
    ''' Highlights an entry while it has focus, without changing MenuAct.
    ''' </summary>
    Public Sub myMenu_Enter(sender As Object, e As EventArgs)
        Dim menu As ToolBoxMenu

        menu = CType(sender, ToolBoxMenu)
        menu.Label1.ForeColor = myColor.LabelSelectForeColor
        menu.Label2.ForeColor = myColor.LabelSelectForeColor
        menu.Label3.ForeColor = myColor.LabelSelectForeColor
        menu.Panel1.ForeColor = myColor.LabelSelectForeColor
        menu.Panel1.BackColor = myColor.LabelSelectBackColor

    End Sub

    Public Sub myMenu_Leave(sender As Object, e As EventArgs)
        Dim menu As ToolBoxMenu

        menu = CType(sender, ToolBoxMenu)
        menu.Label1.ForeColor = myColor.LabelNoSelectForeColor
        menu.Label2.ForeColor = myColor.LabelNoSelectForeColor
        menu.Label3.ForeColor = myColor.LabelNoSelectForeColor
        menu.Panel1.ForeColor = myColor.LabelNoSelectForeColor
        menu.Panel1.BackColor = myColor.LabelNoSelectBackColor

    End Sub

    ''' <summary>
    ''' Uses a new, unlisted entry with Tag 0 as MenuAct. That 0 is passed to the dialog, saved as
    ''' the subitem and given to MenuSelect after the rebuild.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        Dim id As Integer

        MenuAct = New ToolBoxMenu

        MenuAct.Tag = 0
        MenuAct.xpsitemname = ""
        MenuAct.Label1.Text = ""
        MenuAct.Label2.Text = ""
        MenuAct.Label3.Text = ""

        Using f As New FormProductXps(MenuAct.Tag)
            f.tbItemName.Text = ""
            f.tbText1.Text = ""
            f.tbText2.Text = ""
            f.tbText3.Text = ""
            f.tbData.Text = "0"
            f.RichTextBox1.Rtf = ""
            If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                id = MenuAct.Tag

                ' The saved text is the RTF taken back out of this form's box, not the dialog's
                ' own string.
                RichTextBox1.Rtf = f.RichTextBox1.Rtf
                SaveXpsSubItem(New XpsSubItem With {.group = 1, .category = 1, .subcategory = ToolBoxState,
                               .item = 1, .subitem = id, .itemname = MenuAct.xpsitemname, .sub1 = f.tbText1.Text,
                               .sub2 = f.tbText2.Text, .sub3 = f.tbText3.Text, .data = f.tbData.Text,
                               .text = RichTextBox1.Rtf})
                CreateMenu()
                redraw()
                MenuSelect(id)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Saves the dialog's label texts but leaves the list as it is. The entry's labels stay the
    ''' same until the next CreateMenu.
    ''' </summary>
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click

        If MenuAct Is Nothing Then
            Exit Sub
        End If

        Using f As New FormProductXps(MenuAct.Tag)
            If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                RichTextBox1.Rtf = f.RichTextBox1.Rtf

                SaveXpsSubItem(New XpsSubItem With {.group = 1, .category = 1, .subcategory = ToolBoxState,
                               .item = 1, .subitem = MenuAct.Tag, .itemname = MenuAct.xpsitemname, .sub1 = f.tbText1.Text,
                               .sub2 = f.tbText2.Text, .sub3 = f.tbText3.Text, .data = f.tbData.Text,
                               .text = RichTextBox1.Rtf})
            End If
        End Using
        ' Returns focus to the active entry, which brings back its highlight.
        If MenuAct IsNot Nothing Then
            MenuAct.Focus()
        End If
    End Sub

    ''' <summary>
    ''' After a confirmed delete, the remembered tag no longer matches any row. CreateMenu therefore
    ''' leaves MenuAct as Nothing, and MenuActSelect falls back to the first entry.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        If MenuAct Is Nothing Then

        Else
            Using f As New FormOKDialog(My.Resources.ProductDelete, My.Resources.Delete, MessageBoxButtons.YesNo)
                If f.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    DeleteXpsSubItem(1, 1, ToolBoxState, 1, MenuAct.Tag)
                    MenuAct = Nothing


                    CreateMenu()
                    redraw()
                    MenuActSelect()


                End If
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Always saves under the Product view, whatever ToolBoxState is. It needs a non-null MenuAct
    ''' for the item name and labels, sends an empty data value, and uses the box's current RTF as
    ''' the text.
    ''' </summary>
    Public Sub SaveXpsProduct(id As Integer)
        SaveXpsSubItem(New XpsSubItem With {.group = 1, .category = 1, .subcategory = ToolBoxView.Product,
            .item = 1, .subitem = id, .itemname = MenuAct.xpsitemname, .sub1 = MenuAct.Label1.Text,
            .sub2 = MenuAct.Label2.Text, .sub3 = MenuAct.Label3.Text, .data = "", .text = RichTextBox1.Rtf})
    End Sub
End Class
