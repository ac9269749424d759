''' <summary>
''' The Process view: a reference typed in tbReference, its verify grades and failing parameters,
''' the reference choice, the validator trend, the process PDF and the hand-over to the Analyses
''' view. Verifier 500 reports into the main database; validator 501 has its own database.
''' </summary>
<Collection("App")>
Public Class ProcessTests
    Implements IDisposable
    Private ReadOnly f As FormMain = frmStartup
    ''' <summary>
    ''' The validator's own database, named after the fixture database; MakeData drops and recreates
    ''' it.
    ''' </summary>
    Private Shared ReadOnly ValDb As String = AppFixture.DbName & "_val"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test: MakeData's guard
    ''' keeps the rows from being inserted twice, and LblBtn8 is clicked so each test starts on the
    ''' same view.
    ''' </summary>
    Public Sub New(app As AppFixture)
        f = frmStartup
        MakeData()
        AppFixture.Click(f.LblBtn8)
    End Sub

    ''' <summary>Back to the Toolbox view the program starts in.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        AppFixture.Click(f.LblBtn7)
    End Sub

    ''' <summary>
    ''' Reports of T5P-ALPHA: grades 3.8, 3.6 (A), 2.8 (B), 1.0 (D), 0.2 (F), a no-read and a
    ''' measurement error; Modulation fails in 2 (D, F) and Defects in 1 (F). One report of
    ''' T5P-ALPINE. The validator holds four scans of T5P-ALPHA averaging 3.0, and one measurement
    ''' error.
    ''' </summary>
    Private Shared Sub MakeData()
        ' Device 501 is inserted only by this method, so one such row means an earlier test
        ' already made all the data.
        If ModSQL.SQLGetInt("SELECT COUNT(*) FROM devices WHERE id = 501") = 1 Then Exit Sub
        ' The connection string names no database, so the statements can create ValDb and must
        ' qualify the main tables with the fixture database name.
        Using c As New MySqlConnector.MySqlConnection("server=localhost;uid=dashboard;pwd=dashboard;SSLMode=None")
            c.Open()
            Dim main As String = AppFixture.DbName & "."
            ' The order matters: ValDb is recreated before its table, and the validator table gets
            ' its rows before the main database's devices and reports are added.
            For Each stmt In {"DROP DATABASE IF EXISTS " & ValDb, "CREATE DATABASE " & ValDb,
                "CREATE TABLE " & ValDb & ".Reports (ReportID int, SectorID varchar(20), LclTime datetime, Reference text, OverallGrade text, DecodedText text, MeasureError int)",
                "INSERT INTO " & ValDb & ".Reports VALUES (1,'','2026-01-02 10:00:00','T5P-ALPHA','4.0','x',0),(2,'','2026-01-02 10:01:00','T5P-ALPHA','3.0','x',0)," &
                "(3,'','2026-01-02 10:02:00','T5P-ALPHA','2.0','x',0),(4,'','2026-01-02 10:03:00','T5P-ALPHA','3.0','x',0),(5,'','2026-01-02 10:04:00','T5P-ALPHA','0.0','x',1)",
                "INSERT INTO " & main & "devices (id, name, devicetyp) VALUES (500, 'T5 Verifier', 1), (501, 'T5 Validator', 10)",
                "INSERT INTO " & main & "Reports (DeviceID, ReportID, LclTime, Reference, OverallGrade, MeasureError) VALUES " &
                "(500,1,'2026-01-01 08:00:00','T5P-ALPHA','3.8/10/660',0),(500,2,'2026-01-01 08:01:00','T5P-ALPHA','3.6',0)," &
                "(500,3,'2026-01-01 08:02:00','T5P-ALPHA','2.8',0),(500,4,'2026-01-01 08:03:00','T5P-ALPHA','1.0',0)," &
                "(500,5,'2026-01-01 08:04:00','T5P-ALPHA','0.2',0),(500,6,'2026-01-01 08:05:00','T5P-ALPHA','Balken Code Not Detected',0)," &
                "(500,7,'2026-01-01 08:06:00','T5P-ALPHA','3.0',1),(500,8,'2026-01-01 08:07:00','T5P-ALPINE','4.0',0)",
                "INSERT INTO " & main & "ReportData (DeviceID, ReportID, ParameterName, ParameterValue) VALUES " &
                "(500,3,'Modulation','2.0'),(500,4,'Modulation','1.0'),(500,5,'Modulation','0.0'),(500,5,'Defects','0.0'),(500,5,'Contrast','4.0')"}
                Call New MySqlConnector.MySqlCommand(stmt, c).ExecuteNonQuery()
            Next
            ' The devicedb row points device 501 at ValDb on localhost. Its password goes through
            ' a parameter because encodeCipher stores it encoded, and the program decodes it when
            ' it opens the validator database.
            Dim cmd As New MySqlConnector.MySqlCommand("INSERT INTO " & main & "devicedb (id, devid, dbname, dbserver, dbport, dbuser, dbpass, dbms) VALUES (501, 501, @db, 'localhost', 3306, 'dashboard', @pw, 0)", c)
            cmd.Parameters.AddWithValue("@db", ValDb)
            cmd.Parameters.AddWithValue("@pw", encodeCipher("dashboard"))
            cmd.ExecuteNonQuery()
        End Using
        ' The device list is reloaded on the UI thread so the new devices 500 and 501 become known
        ' to the program.
        AppFixture.Ui(Sub() ModSQL.LoadDevices())
    End Sub

    ''' <summary>Turns the verify (menu 1) and validate (menu 2) views on or off as a user does.</summary>
    Private Sub SetViews(verify As Boolean, validate As Boolean)
        ' The menu labels toggle, so each one is clicked only when its view differs from the
        ' wanted state. The search a click can start is awaited before the second click.
        If f.MdiProcess.ViewVerify <> verify Then AppFixture.Click(f.lblMenu1)
        WaitSearch()
        If f.MdiProcess.ViewValidate <> validate Then AppFixture.Click(f.lblMenu2)
    End Sub

    ''' <summary>Types the reference into tbReference and presses Enter, then waits for the search.</summary>
    Private Sub EnterReference(reference As String)
        AppFixture.Ui(Sub()
                          f.tbReference.Focus()
                          f.tbReference.Text = reference
                          ' OnKeyPress is protected, so it is called by reflection; raising
                          ' KeyPress with the Enter character starts the search as typing would.
                          GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.tbReference, New Object() {New KeyPressEventArgs(ChrW(Keys.Enter))})
                      End Sub)
        WaitSearch()
    End Sub

    Private Sub WaitSearch()
        ' A search counts as finished once the worker is idle and btnSearch is enabled again.
        WaitFor(Function() Not f.BackgroundWorker1.IsBusy AndAlso f.btnSearch.Enabled)
    End Sub

    ''' <summary>
    ''' The condition is polled on the UI thread every 200 ms for up to 20 s. On a timeout the
    ''' method returns quietly, so the asserts that follow report the failure.
    ''' </summary>
    Private Sub WaitFor(done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        Dim ok As Boolean = False
        While Now < until
            AppFixture.Ui(Sub() ok = done())
            If ok Then Exit While
            Threading.Thread.Sleep(200)
        End While
    End Sub

    <Fact>
    Public Sub ReferenceShowsGradeCountsAndFailingParameters()
        SetViews(True, False)
        EnterReference("T5P-ALPHA")
        Dim p As FormProcess = f.MdiProcess
        Assert.Equal("T5P-ALPHA", p.lblHeaderRefVal.Text)
        ' Traced from MakeData: 3.8 and 3.6 give A=2, 2.8 gives B=1, no C, 1.0 gives D=1, 0.2
        ' gives F=1, the "Not Detected" text is the one no-read, and the MeasureError row is the
        ' one MF.
        Assert.Equal({"2", "1", "0", "1", "1", "1", "1"}, {p.GradePanelA, p.GradePanelB, p.GradePanelC, p.GradePanelD, p.GradePanelF, p.GradePanelNR, p.GradePanelMF}.Select(Function(g) g.lblCount.Text).ToArray)
        ' 2 A grades out of 5 graded reports is 0.4, formatted in the current culture.
        Assert.Equal((0.4).ToString("P1"), p.GradePanelA.lblPercent.Text)
        Assert.Equal("5", p.lblVerifyCount.Text)
        ' All seven T5P-ALPHA reports count as measurements, including the no-read and the
        ' measurement error; T5P-ALPINE is excluded.
        Assert.Equal(7, p.MeasureCount)
        ' (3.8 + 3.6 + 2.8 + 1.0 + 0.2) / 5 = 11.4 / 5 = 2.28.
        Assert.Equal((2.28).ToString("#0.0"), p.lblVerifyQuality.Text)

        AppFixture.Click(p.GradePanelC)
        Assert.Equal(AnsiGrade.C, ProcessGrade)
        ' At C, values below C count as failing: Modulation 1.0 and 0.0 in reports 4 and 5 give 2,
        ' and Defects 0.0 in report 5 gives 1. Modulation 2.0 in report 3 and Contrast 4.0 do not
        ' count.
        Assert.Equal({"Modulation:2", "Defects:1"}, p.pflist.Select(Function(x) ReportParams(x.param).Caption & ":" & x.Count).ToArray)
        AppFixture.Click(p.GradePanelB)
        ' At B, Modulation 2.0 of report 3 fails as well, so Modulation rises to 3.
        Assert.Equal("Modulation:3", ReportParams(p.pflist(0).param).Caption & ":" & p.pflist(0).Count)
    End Sub

    <Fact>
    Public Sub SharedPrefixAsksWhichReference()
        SetViews(True, False)
        Dim asked As Boolean = False
        ' Dialogs other than the reference choice get the default Yes. In the choice dialog the
        ' third entry is picked, and the asserts below expect that entry to be T5P-ALPINE.
        AppFixture.Answer = Function(d As Form)
                                Dim dlg = TryCast(d, FormReferenceDialog)
                                If dlg Is Nothing Then Return AppFixture.AnswerYes(d)
                                asked = True
                                dlg.ListBox1.SelectedIndex = 2
                                dlg.btnOK.PerformClick()
                                Return True
                            End Function
        Try
            EnterReference("T5P-ALP")
        Finally
            ' The default handler is restored even when the search fails, so later tests do not
            ' meet this handler.
            AppFixture.Answer = AddressOf AppFixture.AnswerYes
        End Try
        Assert.True(asked, "dialog")
        Assert.Equal("T5P-ALPINE", f.tbReference.Text)
        Assert.Equal("T5P-ALPINE", f.MdiProcess.lblHeaderRefVal.Text)
        ' T5P-ALPINE has a single report, graded 4.0.
        Assert.Equal("1", f.MdiProcess.GradePanelA.lblCount.Text)
        Assert.Equal("1", f.MdiProcess.lblVerifyCount.Text)

        ' A part that matches one reference only takes that reference.
        EnterReference("T5P-ALPI")
        Assert.Equal("T5P-ALPINE", f.tbReference.Text)
        Assert.Equal("T5P-ALPINE", f.MdiProcess.lblHeaderRefVal.Text)
        Assert.Equal("1", f.MdiProcess.lblVerifyCount.Text)
    End Sub

    <Fact>
    Public Sub ValidateShowsTheValidatorTrend()
        SetViews(False, True)
        EnterReference("T5P-ALPHA")
        Dim p As FormProcess = f.MdiProcess
        ' The validator data loads in its own worker, BgwValidate. The count is 4 because the
        ' fifth scan is a measurement error.
        WaitFor(Function() p.lblValidateCount.Text = "4" AndAlso Not p.BgwValidate.IsBusy)
        Assert.True(p.TimerValidate.Enabled, "timer")
        Assert.Equal(501, p.DeviceValidate)
        Assert.Equal("T5 Validator", p.cbDevValidate.Text)
        Assert.Equal("4", p.lblValidateCount.Text)
        ' (4.0 + 3.0 + 2.0 + 3.0) / 4 = 3.0; the 0.0 scan is left out as a measurement error.
        Assert.Equal((3.0).ToString("#0.0"), p.lblValidateQuality.Text)
        Assert.True(p.Chart2.Series("Average").Points.Count > 0, "trend")
        ' 4.0 gives the one A, and the two scans of 3.0 give the two B grades.
        Assert.Equal(1, ValidateGrades(AnsiGrade.A))
        Assert.Equal(2, ValidateGrades(AnsiGrade.B))

        ' A second click on menu 2 turns the validate view off, which must also stop its refresh
        ' timer.
        AppFixture.Click(f.lblMenu2)
        Assert.False(p.TimerValidate.Enabled, "timer off")
    End Sub

    <Fact>
    Public Sub PrintWritesBothParts()
        SetViews(True, True)
        EnterReference("T5P-ALPHA")
        Dim p As FormProcess = f.MdiProcess
        WaitFor(Function() p.lblValidateCount.Text = "4" AndAlso Not p.BgwValidate.IsBusy)
        AppFixture.Click(p.GradePanelC)
        ' The grade click can start the validator load again, so the test waits once more before
        ' printing.
        WaitFor(Function() p.lblValidateCount.Text = "4" AndAlso Not p.BgwValidate.IsBusy)
        Assert.True(f.btnPrint.Enabled, "print")
        ' Existing PDFs are listed first, so Except(before).Single finds exactly the new file and
        ' fails if there is none or more than one.
        Dim before As String() = IO.Directory.GetFiles(strReportPath, "Process*.pdf")
        AppFixture.Click(f.btnPrint)
        Dim pdf As String = IO.Directory.GetFiles(strReportPath, "Process*.pdf").Except(before).Single
        Dim pdftext As String = ReadPdfText(pdf)
        Assert.Contains("T5P-ALPHA", pdftext)
        Assert.Contains(p.lblErrorsTitle.Text, pdftext)
        ' At grade C, Modulation fails in 2 of 5 graded reports, which is 40.0%.
        Assert.Matches("Modulation\s+2\s+" & System.Text.RegularExpressions.Regex.Escape((0.4).ToString("P1")), pdftext)
        Assert.Contains("T5 Validator", pdftext)
        Assert.Contains(Global.dashboard.My.Resources.Resources.page & " 1/2", pdftext)
        Assert.Contains(Global.dashboard.My.Resources.Resources.page & " 2/2", pdftext)
        ' pdftotext ends each page with a form feed (character 12), so element 1 is page two, the
        ' validator part.
        Dim validatepage As String = pdftext.Split(ChrW(12))(1)
        Assert.Matches(System.Text.RegularExpressions.Regex.Escape(p.lblValidateMeasure1.Text) & "\s+" & System.Text.RegularExpressions.Regex.Escape(p.lblValidateMeasure1Val.Text), validatepage)
        Assert.Contains(Global.dashboard.My.Resources.Resources.ProcessTracking, validatepage)
        ' The validate view is turned off again, so following tests start with the verify view
        ' only.
        SetViews(True, False)
    End Sub

    <Fact>
    Public Sub Menu6AnalysesTheFailingParameters()
        SetViews(True, False)
        EnterReference("T5P-ALPHA")
        AppFixture.Click(f.MdiProcess.GradePanelC)
        AppFixture.Click(f.lblMenu6)
        WaitSearch()
        Assert.Equal(MainFormView.Analyses, ViewState)
        Assert.Equal("T5P-ALPHA", ReportFilter.Reference)
        ' The failing parameters chosen at C carry over into the Analyses selection, while
        ' parameter 9 stays unselected.
        Assert.True(ReportParams(12).selected And ReportParams(14).selected, "failing parameters")
        Assert.False(ReportParams(9).selected, "contrast")
        Assert.False(AnalysisAnsi.C)
        ' Only the grades worse than the chosen C are taken over.
        Assert.True(AnalysisAnsi.D And AnalysisAnsi.F, "worse grades")
        ' Leaves the Analyses view before Dispose clicks LblBtn7.
        AppFixture.Click(f.LblBtn8)
    End Sub

    ''' <summary>The PDF's text as pdftotext gives it with its layout.</summary>
    Private Shared Function ReadPdfText(file As String) As String
        ' "-layout" keeps the columns of the page, and "-" sends the text to standard output. The
        ' path is quoted in case it holds spaces, and pdftotext must be found on the PATH.
        Dim psi As New ProcessStartInfo("pdftotext", "-layout """ & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using pr As Process = Process.Start(psi)
            ' Standard output is read to its end before WaitForExit, so a full pipe cannot block
            ' the child process.
            Dim text As String = pr.StandardOutput.ReadToEnd
            pr.WaitForExit()
            Return text
        End Using
    End Function
End Class
