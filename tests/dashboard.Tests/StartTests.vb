''' <summary>The start: database made by CreateDB from sqldump.sql, INI read, login, licence check into demo mode, views.</summary>
<Collection("App")>
Public Class StartTests
    ''' <summary>
    ''' The constructor takes the collection fixture only so that the started application is
    ''' running. The assertions read the state that the start left behind.
    ''' </summary>
    Public Sub New(app As AppFixture)
    End Sub

    <Fact>
    Public Sub StartCreatesDatabaseLogsInAndRunsInDemoMode()
        ' The start connected to the fixture's database as admin. The schema built from the dump
        ' holds exactly 82 ReportParam rows.
        Assert.Equal(AppFixture.DbName, strDB)
        Assert.Equal("admin", strLogin)
        Assert.True(ModMSSQL.SchemaExists(AppFixture.DbName), "schema")
        Assert.Equal(82, ModSQL.SQLGetInt("SELECT COUNT(*) FROM ReportParam"))
        ' User 1 is logged in with admin rights. Without a licence the main form runs in demo
        ' mode, with the demo title and a visible demo label, and opens on Toolbox.
        Assert.True(logined, "logined")
        Assert.Equal(1, userid)
        Assert.True(isadmin, "admin")
        Assert.True(bDemo, "demo")
        Assert.False(License.licensed)
        Assert.Equal(Global.dashboard.My.Resources.Resources.mainTitleDemo, frmStartup.Text)
        Assert.True(frmStartup.lblDemo.Visible, "lblDemo")
        Assert.Equal(MainFormView.Toolbox, ViewState)
        Assert.Equal(1, ModSQL.SQLGetInt("SELECT COUNT(*) FROM dashlog WHERE logaction = 'User' AND msg = 'Login'"))
    End Sub

    <Fact>
    Public Sub IniWithoutPageSizeStillGivesDatabaseAndPaths()
        Dim own As String = IniFile
        Dim file As String = IO.Path.Combine(AppFixture.WorkDir, "nopagesize.ini")
        ' The INI copy drops every line whose trimmed text starts with PageSize, in any letter
        ' case, and keeps all other lines.
        IO.File.WriteAllLines(file, IO.File.ReadAllLines(own).Where(Function(l) Not l.Trim.StartsWith("PageSize", StringComparison.OrdinalIgnoreCase)))
        ' InifileRead is a non-public shared method of modGlobal, so it is found by reflection and
        ' invoked with no instance and no arguments.
        Dim read As Reflection.MethodInfo = GetType(FormMain).Assembly.GetType("dashboard.modGlobal").GetMethod("InifileRead", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Try
            IniFile = file
            ' These globals are cleared first so the asserted values can only come from this read.
            strServer = Nothing
            strDB = Nothing
            strReportPath = Nothing
            AppFixture.Ui(Sub() read.Invoke(Nothing, Nothing))
            Assert.Equal("localhost", strServer)
            Assert.Equal(AppFixture.DbName, strDB)
            Assert.Equal("reports", strReportPath)
        Finally
            IniFile = own
            ' IniFile points back at the real INI and it is read again, so the globals hold its
            ' values for the tests that follow.
            AppFixture.Ui(Sub() read.Invoke(Nothing, Nothing))
        End Try
    End Sub

    <Fact>
    Public Sub FrenchButtonAsksForFrench()
        Dim asked As New List(Of String)
        ' The handler joins the text of every label in the dialog and answers by clicking the
        ' button captioned with the No resource.
        AppFixture.Answer = Function(dlg As Form)
                                asked.Add(String.Join(" ", AppFixture.AllControls(dlg).OfType(Of Label).Select(Function(l) l.Text)))
                                AppFixture.AllControls(dlg).OfType(Of Button).First(Function(b) b.Text = Global.dashboard.My.Resources.Resources.No).PerformClick()
                                Return True
                            End Function
        Try
            AppFixture.Click(frmStartup.btnLangFr)
        Finally
            AppFixture.Answer = AddressOf AppFixture.AnswerYes
        End Try
        ' The prompt must be DlgChangeLang formatted with the French name. Answering No leaves
        ' Language in the INI as en.
        Assert.Contains(String.Format(Global.dashboard.My.Resources.settingsRes.DlgChangeLang, Global.dashboard.My.Resources.Resources.French), String.Join(" ", asked))
        Dim lang As String = Nothing
        Assert.True(IniRead("Application", "Language", IniFile, lang))
        Assert.Equal("en", lang)
    End Sub

    <Fact>
    Public Sub ReferenceDialogAnswersByItsButtonStyle()
        Dim yes As String = Global.dashboard.My.Resources.Resources.Yes
        ' Each case gives the button style, the expected btnOK caption and the expected
        ' DialogResult. RetryCancel expects the literal OK rather than a resource text.
        For Each c In {Tuple.Create(MessageBoxButtons.YesNo, yes, DialogResult.Yes), Tuple.Create(MessageBoxButtons.OKCancel, Global.dashboard.My.Resources.Resources.Ok, DialogResult.OK),
                       Tuple.Create(MessageBoxButtons.RetryCancel, "OK", DialogResult.OK)}
            Dim text As String = "", result As DialogResult
            AppFixture.Ui(Sub()
                              ' The dialog is never shown. Clicking btnOK alone must set its
                              ' DialogResult according to the style.
                              Using dlg As New FormReferenceDialog("m", "t", c.Item1, New DataTable)
                                  AppFixture.Click(dlg.btnOK)
                                  text = dlg.btnOK.Text
                                  result = dlg.DialogResult
                              End Using
                          End Sub)
            Assert.Equal(c.Item2, text)
            Assert.Equal(c.Item3, result)
        Next
    End Sub

    <Fact>
    Public Sub HeaderButtonsSwitchTheView()
        Dim f As FormMain = frmStartup
        ' Each header label is paired with the view state and child form it must show. LblBtn7
        ' comes last, so the test ends on Toolbox.
        Dim cases As New List(Of Tuple(Of Label, MainFormView, Form)) From {
            Tuple.Create(f.LblBtn2, MainFormView.Reports, CType(f.MdiReports, Form)),
            Tuple.Create(f.LbLBtn3, MainFormView.Analyses, CType(f.MdiAnalysis, Form)),
            Tuple.Create(f.LblBtn4, MainFormView.Devices, CType(f.MdiDevices, Form)),
            Tuple.Create(f.LbLBtn6, MainFormView.Settings, CType(f.MdiSettings, Form)),
            Tuple.Create(f.LblBtn8, MainFormView.Process, CType(f.MdiProcess, Form)),
            Tuple.Create(f.LblBtn7, MainFormView.Toolbox, CType(f.MdiCodeWidth, Form))}
        For Each c In cases
            AppFixture.Click(c.Item1)
            Assert.Equal(c.Item2, ViewState)
            Assert.True(c.Item3.Visible, c.Item2.ToString)
            ' After each click the caption label must carry the clicked header label's text.
            Assert.Equal(c.Item1.Text, f.lblFormCaption.Text)
        Next
    End Sub
End Class
