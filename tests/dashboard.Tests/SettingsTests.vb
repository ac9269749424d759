''' <summary>Settings view as admin: users, devices, INI, licences and the log, through FormSettings and its dialogs.</summary>
<Collection("App")>
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit hands each class in the "App" collection the collection's shared fixture. The
    ''' constructor takes it only so that the application the fixture started is running, and stores
    ''' nothing.
    ''' </summary>
    Public Sub New(app As AppFixture)
    End Sub

    ''' <summary>Each test ends with the default answers and the start view, Toolbox.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Tests put in handlers that capture their own locals. Putting AnswerYes back here stops
        ' such a handler from answering the next test's dialogs.
        AppFixture.Answer = AddressOf AppFixture.AnswerYes
        AppFixture.Click(frmStartup.LblBtn7)
    End Sub

    ''' <summary>
    ''' This is a shortcut to the Settings child form held by the main form. Every helper below
    ''' reaches the list view and the New, Edit and Delete buttons through it.
    ''' </summary>
    Private Shared ReadOnly Property S As FormSettings
        Get
            Return frmStartup.MdiSettings
        End Get
    End Property

    ''' <summary>The Settings header button, then the part's label in the view.</summary>
    Private Shared Sub Show(menu As Func(Of FormSettings, Label))
        ' The header button is clicked first so the Settings form is showing before the sub-view's
        ' label is clicked. The menu delegate gets that form to pick which label.
        AppFixture.Click(frmStartup.LbLBtn6)
        AppFixture.Click(menu(S))
    End Sub

    ''' <summary>
    ''' The list view's text is copied on the UI thread into a plain list, one array per item.
    ''' SubItems includes the item's own text, so index 0 is the first column. Assertions can then
    ''' run off the UI thread without touching the control.
    ''' </summary>
    Private Shared Function Rows() As List(Of String())
        Dim l As New List(Of String())
        AppFixture.Ui(Sub() l.AddRange(S.lvSettings.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(x) x.Text).ToArray)))
        Return l
    End Function

    ''' <summary>
    ''' Each item's Tag holds its row id. Only the matching item is selected and every other is
    ''' cleared, so Edit and Delete act on that one row. An id with no item leaves nothing selected.
    ''' </summary>
    Private Shared Sub SelectRow(id As Integer)
        AppFixture.Ui(Sub()
                          For Each i As ListViewItem In S.lvSettings.Items
                              i.Selected = (CInt(i.Tag) = id)
                          Next
                      End Sub)
    End Sub

    ''' <summary>Answers dialogs of type T with fill (which clicks Save), all others with Yes/OK.</summary>
    Private Shared Sub AnswerWith(Of T As Form)(fill As Action(Of T))
        ' The handler only calls fill and returns True for a T form, so fill must click Save or
        ' Cancel itself. Every other dialog, such as a delete confirmation, goes to AnswerYes.
        AppFixture.Answer = Function(f As Form)
                                If TypeOf f Is T Then
                                    fill(CType(f, T))
                                    Return True
                                End If
                                Return AppFixture.AnswerYes(f)
                            End Function
    End Sub

    <Fact>
    Public Sub UserIsAddedChangedAndDeleted()
        Show(Function(x) x.lblUsers)
        AnswerWith(Of FormUser)(Sub(f)
                                    f.tbLogin.Text = "t7user"
                                    f.tbName.Text = "Seven"
                                    f.btnSave.PerformClick()
                                End Sub)
        ' New opens FormUser, which the handler fills and saves. The new row is then found by its
        ' login among active users only.
        AppFixture.Click(S.btnNew)
        Dim id As Integer = ModSQL.SQLGetInt("SELECT Id FROM users WHERE Login = 't7user' AND Active = 1")
        ' Id 1 is the admin account that UserOneIsNotDeleted relies on, so a newly added user must
        ' get a larger id.
        Assert.True(id > 1, "users row")
        Assert.Contains(Rows(), Function(r) r(0) = "t7user" AndAlso r(1) = "Seven")

        SelectRow(id)
        AnswerWith(Of FormUser)(Sub(f)
                                    f.tbName.Text = "Seven B"
                                    f.btnSave.PerformClick()
                                End Sub)
        ' Edit opens FormUser on the selected row. Only the name is changed; the login stays as
        ' loaded.
        AppFixture.Click(S.btnEdit)
        Assert.Equal("Seven B", ModSQL.SQLGetStr("SELECT Name FROM users WHERE Id = " & id))
        Assert.Contains(Rows(), Function(r) r(1) = "Seven B")

        SelectRow(id)
        AppFixture.Answer = AddressOf AppFixture.AnswerYes
        AppFixture.Click(S.btnDelete)
        ' Deleting keeps the users row and sets Active to 0. Because the row still exists, the
        ' check is on Active, while the list must no longer show the login.
        Assert.Equal(0, ModSQL.SQLGetInt("SELECT Active FROM users WHERE Id = " & id))
        Assert.DoesNotContain(Rows(), Function(r) r(0) = "t7user")
    End Sub

    ''' <summary>FormUser and FormSettingsDevices of an id without its row close with Cancel or Abort and do not open.</summary>
    <Fact>
    Public Sub UserAndDeviceFormsOfAMissingRowDoNotOpen()
        ' Any form reaching this handler is recorded and would be closed with OK. An empty list
        ' therefore shows neither form was ever shown, and the two results come from the forms
        ' themselves.
        Dim opened As New List(Of String)
        Dim results As New List(Of DialogResult)
        AppFixture.Answer = Function(f As Form)
                                opened.Add(f.GetType.Name)
                                f.DialogResult = DialogResult.OK
                                Return True
                            End Function
        AppFixture.Ui(Sub()
                          ' Id "999" has no row. FormUser must end with Cancel and
                          ' FormSettingsDevices with Abort, in this order. Using disposes each
                          ' form once ShowDialog returns.
                          For Each f As Form In {CType(New FormUser("999"), Form), New FormSettingsDevices("999")}
                              Using f
                                  results.Add(f.ShowDialog(frmStartup))
                              End Using
                          Next
                      End Sub)
        Assert.Empty(opened)
        Assert.Equal(New DialogResult() {DialogResult.Cancel, DialogResult.Abort}, results.ToArray)
    End Sub

    <Fact>
    Public Sub UserOneIsNotDeleted()
        Show(Function(x) x.lblUsers)
        ' No handler is set here, so the default AnswerYes would accept any confirmation. Row 1
        ' still being active shows that Delete leaves user 1 alone.
        SelectRow(1)
        AppFixture.Click(S.btnDelete)
        Assert.Equal(1, ModSQL.SQLGetInt("SELECT Active FROM users WHERE Id = 1"))
        Assert.Contains(Rows(), Function(r) r(0) = "admin")
    End Sub

    <Fact>
    Public Sub DeviceIsAddedChangedAndDeleted()
        Try
            Show(Function(x) x.lblDevices)
            AnswerWith(Of FormSettingsDevices)(Sub(f)
                                                   f.tbName.Text = "T7 device"
                                                   ' Device type 4 is read back from devicetyp below.
                                                   ' Adding a device must also create exactly one
                                                   ' devicedb row for it.
                                                   f.cbDeviceSelect.SelectedValue = 4
                                                   f.btnSave.PerformClick()
                                               End Sub)
            AppFixture.Click(S.btnNew)
            Dim id As Integer = ModSQL.SQLGetInt("SELECT id FROM devices WHERE name = 'T7 device'")
            Assert.True(id > 0, "devices row")
            Assert.Equal(4, ModSQL.SQLGetInt("SELECT devicetyp FROM devices WHERE id = " & id))
            Assert.Equal(1, ModSQL.SQLGetInt("SELECT COUNT(*) FROM devicedb WHERE devid = " & id))
            Assert.Contains(Rows(), Function(r) r(0) = "T7 device" AndAlso r(2) = "9580")
            Dim label As Boolean, tile As Integer
            AppFixture.Ui(Sub()
                              ' A new device must also show up in the main form as a label in the
                              ' left panel and as a tile in the Devices view. The test takes a
                              ' negative FindDeviceControl result as no tile.
                              label = frmStartup.PanelLeftContentDevices.Controls.OfType(Of Label).Any(Function(l) l.Text = "T7 device")
                              tile = frmStartup.MdiDevices.FindDeviceControl(id)
                          End Sub)
            Assert.True(label, "left label")
            Assert.True(tile >= 0, "Devices tile")

            SelectRow(id)
            AnswerWith(Of FormSettingsDevices)(Sub(f)
                                                   f.tbName.Text = "T7 device B"
                                                   f.btnSave.PerformClick()
                                               End Sub)
            AppFixture.Click(S.btnEdit)
            Assert.Equal("T7 device B", ModSQL.SQLGetStr("SELECT name FROM devices WHERE id = " & id))

            ' Another server and device type, then Cancel: the device row stays as it was. A decimal
            ' server type is refused.
            SelectRow(id)
            ' ValidateChildren returns False when a child control's validation cancels. So refused
            ' is True only if 0.4 is rejected as a server type; Cancel then closes the form
            ' without saving.
            Dim refused As Boolean = False
            AnswerWith(Of FormSettingsDevices)(Sub(f)
                                                   f.cbServerTyp.SelectedValue = 1
                                                   f.cbDeviceSelect.SelectedValue = 5
                                                   f.tbServerTyp.Text = "0.4"
                                                   refused = Not f.ValidateChildren()
                                                   f.btnCancel.PerformClick()
                                               End Sub)
            AppFixture.Click(S.btnEdit)
            Assert.True(refused, "0.4 as server type")
            ' Both reads must still give 0 and 4, the values from before this dialog, even though
            ' the combos were set to 1 and 5.
            Assert.Equal("0 4", String.Join(" ", GetDeviceRow(id)("dbms"), GetDeviceRow(id)("devid")))

            ' A device without its devicedb row (dbms null) opens with no server type.
            ModSQL.SQLExec("DELETE FROM devicedb WHERE devid = " & id)
            ' LoadDevices runs on the UI thread after the direct delete, so the form opened next
            ' starts from the device without its devicedb row.
            AppFixture.Ui(AddressOf ModSQL.LoadDevices)
            Dim serverTyp As String = Nothing
            SelectRow(id)
            AnswerWith(Of FormSettingsDevices)(Sub(f)
                                                   serverTyp = f.tbServerTyp.Text & "|" & f.cbServerTyp.SelectedIndex.ToString
                                                   f.btnCancel.PerformClick()
                                               End Sub)
            AppFixture.Click(S.btnEdit)
            ' An empty text box and SelectedIndex -1 mean no server type is chosen.
            Assert.Equal("|-1", serverTyp)

            SelectRow(id)
            AppFixture.Answer = AddressOf AppFixture.AnswerYes
            AppFixture.Click(S.btnDelete)
            ' Unlike a user, a device is removed outright, and its devicedb row goes with it.
            Assert.Equal(0, ModSQL.SQLGetInt("SELECT COUNT(*) FROM devices WHERE id = " & id))
            Assert.Equal(0, ModSQL.SQLGetInt("SELECT COUNT(*) FROM devicedb WHERE devid = " & id))
            Assert.DoesNotContain(Rows(), Function(r) r(0).StartsWith("T7 device"))
        Finally
            ' This runs even when an assertion fails midway. The name pattern catches both "T7
            ' device" and "T7 device B". devicedb is cleared first because its subquery needs the
            ' devices rows to still exist.
            ModSQL.SQLExec("DELETE FROM devicedb WHERE devid IN (SELECT id FROM devices WHERE name LIKE 'T7 device%')")
            ModSQL.SQLExec("DELETE FROM devices WHERE name LIKE 'T7 device%'")
        End Try
    End Sub

    <Fact>
    Public Sub IniValueIsChangedInTheFile()
        Dim old As String = ""
        ' IniRead fills old by reference with the current value, so Finally can write it back.
        IniRead("Application", "ExportName", IniFile, old)
        Try
            Show(Function(x) x.lblIni)
            AnswerWith(Of FormIni)(Sub(f)
                                       f.tbExportName.Text = "T7Export"
                                       f.btnSave.PerformClick()
                                   End Sub)
            AppFixture.Click(S.btnEdit)
            ' Saving must reach the file itself, checked as a whole line key=value, and the list
            ' must show the new value next to its key.
            Assert.Contains("ExportName=T7Export", IO.File.ReadAllLines(IniFile))
            Assert.Contains(Rows(), Function(r) r(0) = "ExportName" AndAlso r(1) = "T7Export")
        Finally
            INI_Write("Application", "ExportName", old, IniFile)
        End Try
    End Sub

    ''' <summary>
    ''' The database type: the combo shows the INI's type 1, and a decimal that rounds to 0 or 1 is
    ''' refused, also with a German decimal comma.
    ''' </summary>
    <Fact>
    Public Sub IniDatabaseTypeIsShownAndTakesOnlyItsIds()
        Dim old As String = ""
        IniRead("Database", "DBTyp", IniFile, old)
        Dim shown As Object = Nothing
        Dim valid As New List(Of String)
        Try
            ' Type 1 is written to the file first, so the combo's SelectedValue read in the dialog
            ' shows what the form took from the INI.
            INI_Write("Database", "DBTyp", "1", IniFile)
            Show(Function(x) x.lblIni)
            AnswerWith(Of FormIni)(Sub(f)
                                       shown = f.cbDbTypSelect.SelectedValue
                                       Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                                       For Each t As String In {"0.4", "0,6"}
                                           ' Each text is parsed under a culture whose decimal
                                           ' separator it uses: 0.4 under en-US and 0,6 under
                                           ' de-DE. That gives 0.4 and 0.6, which round to the ids
                                           ' 0 and 1.
                                           Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(If(t.Contains(","), "de-DE", "en-US"))
                                           Try
                                               f.tbDbTyp.Text = t
                                               valid.Add(f.ValidateChildren().ToString)
                                           Catch ex As Exception
                                               ' An exception from validation is recorded by its
                                               ' type name. That makes the assertion fail instead
                                               ' of letting the exception escape the dialog
                                               ' handler.
                                               valid.Add(ex.GetType.Name)
                                           Finally
                                               ' The original culture is restored after each text,
                                               ' so the next culture switch and the rest of the run
                                               ' start from it.
                                               Threading.Thread.CurrentThread.CurrentCulture = culture
                                           End Try
                                       Next
                                       f.btnCancel.PerformClick()
                                   End Sub)
            AppFixture.Click(S.btnEdit)
            ' SelectedValue is an Object, and it must equal the integer 1 that was written to the
            ' INI.
            Assert.Equal(1, shown)
            Assert.Equal({"False", "False"}, valid)
        Finally
            INI_Write("Database", "DBTyp", old, IniFile)
        End Try
    End Sub

    <Fact>
    Public Sub LicencesAreListedResetAndImported()
        Dim file As String = IO.Path.Combine(AppFixture.WorkDir, "t7.lic")
        Try
            ' Fixed ids 701 and 702 let the test select a row directly and remove both in Finally.
            ModSQL.SQLExec("INSERT INTO licenses (id, licensekey, lhash1, lhash2, lhash3, active) VALUES (701, 't7 licence one', 'h1', 'h2', 'h3', 1), (702, 't7 licence two', 'h1', 'h2', 'h3', 1)")
            Show(Function(x) x.lblLicenses)
            Assert.Contains(Rows(), Function(r) r(0) = "t7 licence one")
            Assert.Contains(Rows(), Function(r) r(0) = "t7 licence two")

            SelectRow(701)
            ' Delete, confirmed by the default Yes, resets the licence instead of removing it. The
            ' three hashes concatenate to an empty text while licence 702 keeps h1, so only the
            ' selected row changed.
            AppFixture.Click(S.btnDelete)
            Assert.Equal("", ModSQL.SQLGetStr("SELECT CONCAT(lhash1, lhash2, lhash3) FROM licenses WHERE id = 701"))
            Assert.Equal("h1", ModSQL.SQLGetStr("SELECT lhash1 FROM licenses WHERE id = 702"))

            ' Any text stands for the file's key: the licence check refuses it.
            IO.File.WriteAllText(file, "dDdrZXlmaWxl")
            Dim imported As Boolean = False
            ' Only the first FormLicense is driven. Any later one gets False and is left to
            ' itself.
            AppFixture.Answer = Function(f As Form)
                                    Dim l As FormLicense = TryCast(f, FormLicense)
                                    If l Is Nothing Then Return AppFixture.AnswerYes(f)
                                    If imported Then Return False
                                    imported = True
                                    ' After this answer returns, so that the import's own message is answered too.
                                    l.BeginInvoke(New Action(Sub()
                                                                 ' ImportLicense takes the file: afterwards the .lic
                                                                 ' file is gone, a .imp file exists, and a row has
                                                                 ' the file's text as its key. Cancel then closes the
                                                                 ' licence dialog.
                                                                 l.ImportLicense(file)
                                                                 l.btnCancel.PerformClick()
                                                             End Sub))
                                    Return True
                                End Function
            AppFixture.Click(S.btnNew)
            Assert.False(IO.File.Exists(file), ".lic")
            Assert.True(IO.File.Exists(IO.Path.ChangeExtension(file, ".imp")), ".imp")
            Assert.Equal(1, ModSQL.SQLGetInt("SELECT COUNT(*) FROM licenses WHERE licensekey = 'dDdrZXlmaWxl'"))
            ' The imported key is listed with an empty second column, and the application still
            ' counts as unlicensed.
            Assert.Contains(Rows(), Function(r) r(0) = "dDdrZXlmaWxl" AndAlso r(1) = "")
            Assert.False(License.licensed)
        Finally
            ModSQL.SQLExec("DELETE FROM licenses WHERE id IN (701, 702) OR licensekey = 'dDdrZXlmaWxl'")
        End Try
    End Sub

    <Fact>
    Public Sub LogShowsTheLoginOfThePeriod()
        AppFixture.Click(frmStartup.LbLBtn6)
        AppFixture.Ui(Sub()
                          ' A period of today to today covers the login written when the
                          ' application started. btnSettingsAct then refills the list.
                          frmStartup.dtpSettingsFrom.Value = Today
                          frmStartup.dtpSettingsTo.Value = Today
                      End Sub)
        AppFixture.Click(frmStartup.btnSettingsAct)
        Assert.Contains(Rows(), Function(r) r(2) = "User" AndAlso r(3) = "Login")

        AppFixture.Ui(Sub()
                          ' A two-day period ending yesterday leaves out today's login, so no row
                          ' may show Login.
                          frmStartup.dtpSettingsFrom.Value = Today.AddDays(-2)
                          frmStartup.dtpSettingsTo.Value = Today.AddDays(-1)
                      End Sub)
        AppFixture.Click(frmStartup.btnSettingsAct)
        Assert.DoesNotContain(Rows(), Function(r) r(3) = "Login")
    End Sub
End Class
