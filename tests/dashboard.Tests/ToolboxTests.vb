''' <summary>The Toolbox view: code-width calculator with barcode preview, GS1 reference, product texts.</summary>
<Collection("App")>
Public Class ToolboxTests
    Public Sub New(app As AppFixture)
    End Sub

    ''' <summary>
    ''' A symbology with a value at 600 dpi and X 0.339 mm (8 dots a module, 20 dots a wide element
    ''' at ratio 2.5): the code length, and the preview's bars read back as modules, which must be the
    ''' symbology's table entries of the value (n/w narrow/wide, or widths in modules), bar first.
    ''' </summary>
    <Theory>
    <InlineData("ITF", "1234", "20.51 mm", 80, 80,
        "nnnn" & "wnnwnnnnww" & "wnwnnwnnnw" & "wnn")>
    <InlineData("EAN13", "4006381333931", "38.31 mm", 88, 56,
        "111" & "3211" & "1123" & "1114" & "1411" & "3121" & "1222" & "11111" & "1411" & "1411" & "1411" & "3112" & "1411" & "2221" & "111")>
    <InlineData("Code39", "A1", "26.10 mm", 80, 80,
        "nwnnwnwnn" & "n" & "wnnnnwnnw" & "n" & "wnnwnnnnw" & "n" & "nwnnwnwnn")>
    <InlineData("Code128", "AB1234", "37.29 mm", 80, 80,
        "211214" & "111323" & "131123" & "113141" & "112232" & "131123" & "411131" & "2331112")>
    Public Sub CodeWidthDrawsTheSymbologysBars(sym As String, value As String, length As String, quietLeft As Integer, quietRight As Integer, modules As String)
        Dim f As FormMain = frmStartup
        Dim boxes As New Dictionary(Of String, CheckBox) From {{"ITF", f.cbITF}, {"EAN13", f.cbEAN13}, {"Code39", f.cbCode39}, {"Code128", f.cbCode128}}
        ' The Toolbox view, the code-width tool and then the symbology's check box are each
        ' clicked, so the grid rows set below belong to that symbology.
        AppFixture.Click(f.LblBtn7)
        AppFixture.Click(f.cbCodebreite)
        AppFixture.Click(boxes(sym))
        Dim cw As FormCodeWidth = f.MdiCodeWidth
        Dim wide As Boolean = (sym = "ITF" OrElse sym = "Code39")
        Dim runs As New List(Of Integer)
        Dim text As String = ""
        AppFixture.Ui(Sub()
                          cw.dgvDPI.Rows(0).Cells(1).Value = "600"
                          cw.dgvCode.Rows(0).Cells(1).Value = 0.339
                          ' ITF and Code 39 rows: X, ratio, count, value, pairs; EAN 13 and Code 128: X, value.
                          If wide Then cw.dgvCode.Rows(1).Cells(1).Value = 2.5
                          cw.dgvCode.Rows(If(wide, 3, 1)).Cells(1).Value = value
                          text = cw.lblCodeLength.Text
                          ' Only the top pixel row of barImage is scanned. A pixel whose red value
                          ' is below 128 counts as dark, and each run of equal darkness is counted
                          ' in dots.
                          Dim bmp As Bitmap = ModBarDraw.barImage
                          Dim x As Integer = 0
                          While x < bmp.Width
                              Dim dark As Boolean = bmp.GetPixel(x, 0).R < 128
                              Dim n As Integer = 0
                              While x < bmp.Width AndAlso (bmp.GetPixel(x, 0).R < 128) = dark
                                  n += 1
                                  x += 1
                              End While
                              ' Runs alternate light and dark starting with the light quiet zone,
                              ' so the first inner run is always a bar.
                              runs.Add(n)
                          End While
                      End Sub)
        ' The length includes 10 quiet modules on each side. For ITF 1234: 4 start modules, plus
        ' two digit pairs of 16 modules each (4 wide at 2.5 and 6 narrow), plus 4.5 stop modules,
        ' plus 20 quiet modules. That is 60.5 modules × 0.339 mm = 20.51 mm.
        Assert.Equal(length, text)
        Assert.True(cw.Visible And cw.PictureBox1.Visible And cw.PictureBox1.Image IsNot Nothing, "preview")
        ' Quiet zones are checked in dots: 80 dots is 10 modules of 8. EAN 13 has 88 and 56 dots,
        ' or 11 and 7 modules, so its 95 modules plus 18 give 113 × 0.339 = 38.31 mm.
        Assert.Equal(quietLeft, runs.First)
        Assert.Equal(quietRight, runs.Last)
        ' The quiet zones are left out. For ITF and Code 39, 8 dots read as n and 20 as w; any
        ' other width reads as ?, which no expected string contains. For the others, integer
        ' division by 8 gives modules, so 24 dots read as 3.
        Dim read As String = String.Concat(runs.Skip(1).Take(runs.Count - 2).Select(Function(r) If(wide, If(r = 8, "n", If(r = 20, "w", "?")), (r \ 8).ToString)))
        Assert.Equal(modules, read)
        If sym = "Code128" Then
            ' The Code 128 check value is 102: 104 + 33×1 + 34×2 + 99×3 + 12×4 + 34×5 = 720, and
            ' 720 mod 103 = 102. Code C packs 1234 into the pairs 12 and 34.
            Assert.Equal({104, 33, 34, 99, 12, 34, 102}, ModBarDraw.barCodeValues)
            Assert.Equal({"Start B", "A", "B", "Code C", "12", "34", "102"}, ModBarDraw.Code128CodeChars(ModBarDraw.barCodeValues))
            Assert.Equal(7, cw.DGVCodes.Columns.Count)
        End If
    End Sub

    ''' <summary>
    ''' Characters row: a short EAN 13 value keeps the digits typed, filled in front from the default;
    ''' a cleared cell (the grid stores DBNull) gives the default or an empty value, and later edits still count.
    ''' </summary>
    <Fact>
    Public Sub CodeWidthKeepsAShortOrClearedValue()
        Dim f As FormMain = frmStartup
        AppFixture.Click(f.LblBtn7)
        AppFixture.Click(f.cbCodebreite)
        AppFixture.Click(f.cbEAN13)
        Dim cw As FormCodeWidth = f.MdiCodeWidth
        Dim ean As New List(Of String)
        AppFixture.Ui(Sub()
                          ' Each value is read back straight after it is written, so what is
                          ' recorded is the value the grid kept after its own handling.
                          cw.dgvCode.Rows(1).Cells(1).Value = "12345"
                          ean.Add(cw.dgvCode.Rows(1).Cells(1).Value.ToString)
                          ' DBNull is what a cleared cell holds. A cleared EAN 13 value must
                          ' become 4012345678912, and the full 13-digit value written next must be
                          ' kept as typed.
                          cw.dgvCode.Rows(1).Cells(1).Value = DBNull.Value
                          ean.Add(cw.dgvCode.Rows(1).Cells(1).Value.ToString)
                          cw.dgvCode.Rows(1).Cells(1).Value = "4006381333931"
                          ean.Add(cw.dgvCode.Rows(1).Cells(1).Value.ToString)
                      End Sub)
        Assert.Equal({"4567891212345", "4012345678912", "4006381333931"}, ean)
        AppFixture.Click(f.cbITF)
        Dim itf As New List(Of String)
        AppFixture.Ui(Sub()
                          ' For ITF, row 3 holds the value and row 2 the character count. A
                          ' cleared value reads as empty, and after 1234 the count reads 4.
                          cw.dgvCode.Rows(3).Cells(1).Value = DBNull.Value
                          itf.Add(cw.dgvCode.Rows(3).Cells(1).Value.ToString)
                          cw.dgvCode.Rows(3).Cells(1).Value = "1234"
                          itf.Add(cw.dgvCode.Rows(2).Cells(1).Value.ToString)
                      End Sub)
        Assert.Equal({"", "4"}, itf)
        Assert.True(cw.PictureBox1.Visible And cw.PictureBox1.Image IsNot Nothing, "preview")
    End Sub

    ''' <summary>
    ''' The code grid's keys: Left goes to the nearest editable cell on the left, Tab from a row's last
    ''' editable cell to a next row whose only editable cell is column 0, and a key in an empty grid.
    ''' </summary>
    <Fact>
    Public Sub CodeGridKeysReachTheNearestEditableCell()
        ' Two grids of the tested class are built on a throwaway form, one with rows and one left
        ' without rows, apart from the application's own grids.
        Dim cells As New List(Of String)
        Dim threw As Exception = Nothing
        AppFixture.Ui(Sub()
                          Dim form As New Form
                          Dim grid As New RoDgv
                          Dim empty As New RoDgv
                          form.Controls.Add(grid)
                          form.Controls.Add(empty)
                          ' ProcessDialogKey is protected, so it is reached by reflection to send
                          ' each key straight to a grid.
                          Dim key As Reflection.MethodInfo = GetType(RoDgv).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                          Try
                              form.Show()
                              For c As Integer = 0 To 2
                                  grid.Columns.Add("c" & c, "c" & c)
                                  empty.Columns.Add("c" & c, "c" & c)
                              Next
                              grid.AllowUserToAddRows = False
                              empty.AllowUserToAddRows = False
                              grid.Rows.Add(3)
                              ' In row 1 only column 0 stays editable, and row 2 is read-only as a
                              ' whole. From (0,2), Left must land on (0,1), and Tab must land on
                              ' (1,0).
                              grid.Rows(1).Cells(1).ReadOnly = True
                              grid.Rows(1).Cells(2).ReadOnly = True
                              grid.Rows(2).ReadOnly = True
                              grid.CurrentCell = grid.Rows(0).Cells(2)
                              key.Invoke(grid, New Object() {Keys.Left})
                              cells.Add(grid.CurrentCell.RowIndex & "," & grid.CurrentCell.ColumnIndex)
                              ' The current cell is reset so that Tab starts again from row 0's
                              ' last editable cell.
                              grid.CurrentCell = grid.Rows(0).Cells(2)
                              key.Invoke(grid, New Object() {Keys.Tab})
                              cells.Add(grid.CurrentCell.RowIndex & "," & grid.CurrentCell.ColumnIndex)
                              Try
                                  ' The empty grid has columns but no rows. Escape there must not
                                  ' throw; any exception is kept for the assertion outside the UI
                                  ' call.
                                  key.Invoke(empty, New Object() {Keys.Escape})
                              Catch ex As Exception
                                  threw = ex
                              End Try
                          Finally
                              form.Close()
                          End Try
                      End Sub)
        Assert.Equal({"0,1", "1,0"}, cells)
        Assert.Null(threw)
    End Sub

    ''' <summary>Each symbology's display name maps back to it, the old spellings still do, and each kind agrees with Typ.</summary>
    <Fact>
    Public Sub SymbologyNamesMapBackAndKindsAgree()
        ' Each enum member names a shared property of Symbologies, public or not, read by
        ' reflection to get its Symbology instance.
        For Each k As KnownSymbologies In [Enum].GetValues(GetType(KnownSymbologies))
            Dim s As Symbology = CType(GetType(Symbologies).GetProperty(k.ToString, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).GetValue(Nothing), Symbology)
            ' Name followed by fromName must give back the same member, and the instance's Typ
            ' must agree with the shared Typ lookup.
            Assert.Equal(k, Symbologies.fromName(Symbologies.Name(k)))
            Assert.Equal(Symbologies.Typ(k), s.Typ)
        Next
        ' The hyphenated spellings EAN-13, EAN-8 and ITF-14 must still map to their members.
        Assert.Equal({KnownSymbologies.EAN13, KnownSymbologies.EAN8, KnownSymbologies.ITF14}, {Symbologies.fromName("EAN-13"), Symbologies.fromName("EAN-8"), Symbologies.fromName("ITF-14")})
    End Sub

    ''' <summary>GS1: the tiles of the xps rows, a tile's text on click, a sub-menu button's text.</summary>
    <Fact>
    Public Sub GS1MenuAndSubMenuShowTheirTexts()
        Dim f As FormMain = frmStartup
        AppFixture.Click(f.LblBtn7)
        AppFixture.Click(f.cbGS1)
        Dim g As FormGS1 = f.MdiGS1
        ' The tiles are taken in the panel's control order, and exactly these five labels are
        ' expected, in this order.
        Dim tiles As List(Of ToolBoxMenu) = g.PanelItems.Controls.OfType(Of ToolBoxMenu).ToList
        Assert.True(g.Visible)
        Assert.Equal({"AI (00)", "AI (01)", "AI (10)", "AI (17)", "AI (21)"}, tiles.Select(Function(t) t.Label1.Text))
        ' Index 3 is the AI (17) tile. Clicking its second label must put that entry's text into
        ' the rich text box.
        AppFixture.Click(tiles(3).Label2)
        Assert.StartsWith("AI (17) Expiry date", g.RichTextBox1.Text)
        ' Single throws unless exactly one check box in the left panel has the text GS1-128. It
        ' must also be visible while GS1 is shown.
        Dim button As CheckBox = f.PanelLeftContentToolBox.Controls.OfType(Of CheckBox).Single(Function(c) c.Text = "GS1-128")
        Assert.True(button.Visible)
        AppFixture.Click(button)
        Assert.StartsWith("GS1-128" & vbLf & "Code 128 with FNC1", g.RichTextBox1.Text)
    End Sub

    ''' <summary>Products: Edit of an entry without its xps row opens no dialog and writes no row.</summary>
    <Fact>
    Public Sub ProductEditOfAMissingEntryOpensNoDialog()
        Dim f As FormMain = frmStartup
        Dim opened As Boolean = False
        Dim sql As String = "SELECT COUNT(*) FROM xps" & strSuffix & " WHERE xpsgroup = 1 AND xpscategory = 1 AND xpssubcategory = 3 AND xpsitem = 1 AND xpssubitem = 999"
        ' If the product dialog did appear, this handler would save T21. Both the opened flag and
        ' the row count would then catch it.
        AppFixture.Answer = Function(d As Form)
                                Dim p As FormProductXps = TryCast(d, FormProductXps)
                                If p Is Nothing Then Return AppFixture.AnswerYes(d)
                                opened = True
                                p.tbText1.Text = "T21"
                                p.btnSave.PerformClick()
                                Return True
                            End Function
        Try
            AppFixture.Click(f.LblBtn7)
            AppFixture.Click(f.cbProduct)
            ' A tile with Tag 999 becomes the current entry without any xps row behind it, and
            ' Edit then acts on it.
            AppFixture.Ui(Sub() MenuAct = New ToolBoxMenu With {.Tag = 999})
            AppFixture.Click(f.MdiGS1.btnEdit)
            Assert.False(opened, "opened")
            Assert.Equal(0, ModSQL.SQLGetInt(sql))
        Finally
            AppFixture.Answer = AddressOf AppFixture.AnswerYes
            ' MenuAct is cleared so later tests do not act on the made-up entry, and any row
            ' written for subitem 999 is removed.
            AppFixture.Ui(Sub() MenuAct = Nothing)
            ModSQL.SQLExec("DELETE FROM xps" & strSuffix & " WHERE xpsgroup = 1 AND xpscategory = 1 AND xpssubcategory = 3 AND xpsitem = 1 AND xpssubitem = 999")
        End Try
    End Sub

    ''' <summary>GS1: Edit of an entry saves it in the GS1 list, not as a product.</summary>
    <Fact>
    Public Sub GS1EntryIsEditedInItsOwnList()
        Dim f As FormMain = frmStartup
        ' The condition ends with the subcategory. Appending 1 picks the GS1 list and 3 the
        ' products, which is the subcategory the product tests use.
        Dim where As String = " FROM xps" & strSuffix & " WHERE xpsgroup = 1 AND xpscategory = 1 AND xpsitem = 1 AND xpssubitem = 1 AND xpssubcategory = "
        Dim old As String = ModSQL.SQLGetStr("SELECT xpssub3" & where & "1")
        ' The product count is taken before Edit and must not change, so the edit cannot have
        ' saved a product.
        Dim products As Integer = ModSQL.SQLGetInt("SELECT COUNT(*)" & where & "3")
        AppFixture.Answer = Function(d As Form)
                                Dim p As FormProductXps = TryCast(d, FormProductXps)
                                If p Is Nothing Then Return AppFixture.AnswerYes(d)
                                p.tbText3.Text = old & " T16"
                                p.btnSave.PerformClick()
                                Return True
                            End Function
        Try
            AppFixture.Click(f.LblBtn7)
            AppFixture.Click(f.cbGS1)
            ' Clicking the tile with Tag 1 makes it the current entry that Edit opens.
            AppFixture.Click(f.MdiGS1.PanelItems.Controls.OfType(Of ToolBoxMenu).First(Function(t) CInt(t.Tag) = 1).Label2)
            AppFixture.Click(f.MdiGS1.btnEdit)
            Assert.Equal(old & " T16", ModSQL.SQLGetStr("SELECT xpssub3" & where & "1"))
            Assert.Equal(products, ModSQL.SQLGetInt("SELECT COUNT(*)" & where & "3"))
        Finally
            AppFixture.Answer = AddressOf AppFixture.AnswerYes
            ' Runs even after a failed assertion, writing back the line-3 text read at the start.
            ModSQL.SQLExec("UPDATE xps" & strSuffix & " SET xpssub3 = '" & old & "' WHERE xpsgroup = 1 AND xpscategory = 1 AND xpsitem = 1 AND xpssubitem = 1 AND xpssubcategory = 1")
        End Try
    End Sub

    ''' <summary>Products: New with a template from the products folder, Edit, Delete, each in xps.</summary>
    <Fact>
    Public Sub ProductIsAddedEditedAndDeleted()
        Dim f As FormMain = frmStartup
        ' The template is written into the products folder, and its full path is what gets typed
        ' into the file dialog.
        Dim template As String = IO.Path.GetFullPath(IO.Path.Combine(strProductPath, "t8template.rtf"))
        IO.File.WriteAllText(template, "{\rtf1\ansi T8 template text\par}")
        Dim line3 As String = "Writing"
        Dim selecting As Boolean = False
        Dim sql As String = "SELECT COUNT(*) FROM xps" & strSuffix & " WHERE xpsgroup = 1 AND xpscategory = 1 AND xpssubcategory = 3 AND xpsitem = 1 AND xpsitemname = 'T8 pens' AND xpssub1 = '400638' AND xpsdata = '1'"
        AppFixture.Answer = Function(d As Form) As Boolean
                                Dim p As FormProductXps = TryCast(d, FormProductXps)
                                If p IsNot Nothing Then
                                    If p.RichTextBox1.TextLength = 0 Then
                                        If Not selecting Then
                                            selecting = True
                                            p.tbItemName.Text = "T8 pens"
                                            p.tbText1.Text = "400638"
                                            p.tbData.Text = "1"
                                            ' BeginInvoke runs the click after this handler
                                            ' returns, so the file dialog it opens reaches the
                                            ' handler as a form of its own.
                                            p.BeginInvoke(New Action(AddressOf p.btnSelect.PerformClick))
                                        End If
                                        ' The selecting flag makes the fields get filled and
                                        ' Select get clicked only once, even if the still-empty
                                        ' form reaches the handler again.
                                        Return False
                                    End If
                                    p.tbText3.Text = line3
                                    p.btnSave.PerformClick()
                                    Return True
                                End If
                                ' The file dialog: the template's path into the file name box, then Open.
                                Dim open As Button = AppFixture.AllControls(d).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Open")
                                If open IsNot Nothing Then
                                    AppFixture.AllControls(d).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = template
                                    open.PerformClick()
                                    Return True
                                End If
                                Return AppFixture.AnswerYes(d)
                            End Function
        Try
            AppFixture.Click(f.LblBtn7)
            AppFixture.Click(f.cbProduct)
            AppFixture.Click(f.MdiGS1.btnNew)
            Assert.Equal(1, ModSQL.SQLGetInt(sql & " AND xpssub3 = 'Writing' AND xpstext LIKE '%T8 template text%'"))
            Assert.Equal("T8 pens", MenuAct.xpsitemname)
            line3 = "Office"
            AppFixture.Click(f.MdiGS1.btnEdit)
            Assert.Equal(1, ModSQL.SQLGetInt(sql & " AND xpssub3 = 'Office'"))
            ' After New, MenuAct names the new entry, so Edit and Delete act on it. Delete,
            ' confirmed by the default Yes, removes the row.
            AppFixture.Click(f.MdiGS1.btnDelete)
            Assert.Equal(0, ModSQL.SQLGetInt(sql))
        Finally
            AppFixture.Answer = AddressOf AppFixture.AnswerYes
        End Try
    End Sub
End Class
