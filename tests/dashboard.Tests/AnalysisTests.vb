''' <summary>
''' The Analyses view: choice of parameters and grades, search, the listed columns and column
''' menus, the analysis PDF, the CSV export per encoding and Process menu 6. Own devices 400 and
''' 401 with reports in May 2011.
''' </summary>
<Collection("App")>
Public Class AnalysisTests
    Implements IDisposable
    Private ReadOnly f As FormMain = frmStartup
    ''' <summary>
    ''' Positions of Symbol contrast and Rmax in clbParams. Choose checks items by index, and the
    ''' list shows these two under the headers SC and Rmax.
    ''' </summary>
    Private Const Contrast As Integer = 9, Rmax As Integer = 18

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this resets devices 400 and 401 before every
    ''' test. It writes three reports with overall grades 3.8, 2.7 and 1.2, the first two under
    ''' reference T4-Prüf, each with Contrast, Symbology and Rmax rows. Deleting by DeviceID also
    ''' drops the extra report 3 that ExportDoublesTheQuotesOfAReference inserts.
    ''' </summary>
    Public Sub New(app As AppFixture)
        SQLExec("DELETE FROM devices WHERE id IN (400, 401)")
        SQLExec("DELETE FROM Reports WHERE DeviceID IN (400, 401)")
        SQLExec("DELETE FROM ReportData WHERE DeviceID IN (400, 401)")
        SQLExec("INSERT INTO devices (id, name, devicetyp) VALUES (400, 'T4 A', 1), (401, 'T4 B', 2)")
        SQLExec("INSERT INTO Reports (DeviceID, ReportID, LclTime, Reference, OverallGrade, DecodedText) VALUES " &
                "(400, 1, '2011-05-03 10:00:00', 'T4-Prüf', '3.8/10/660', '4006381333931'), " &
                "(400, 2, '2011-05-04 11:00:00', 'T4-Prüf', '2.7/10/660', '4006381333931'), " &
                "(401, 1, '2011-05-05 12:00:00', 'T4-Other', '1.2/10/660', '4006381333948')")
        ' Contrast is the first row of each report (Category, Sequence).
        SQLExec("INSERT INTO ReportData (DeviceID, ReportID, ParameterName, ParameterValue, Category, Sequence) VALUES " &
                "(400,1,'Contrast','3.9/82%',0,1), (400,1,'Symbology','EAN-13',0,2), (400,1,'Rmax','85%',0,3), " &
                "(400,2,'Contrast','2.6/61%',0,1), (400,2,'Symbology','EAN-13',0,2), (400,2,'Rmax','80%',0,3), " &
                "(401,1,'Contrast','1.1/30%',0,1), (401,1,'Symbology','EAN-13',0,2), (401,1,'Rmax','70%',0,3)")
        ' Limits the application to the two test devices. It also empties the reference and code
        ' filters of both the report and the analysis searches, so a filter left by an earlier
        ' test cannot hide rows.
        AppFixture.Ui(Sub()
                          ReportDevices.Clear()
                          ReportDevices.AddRange({400, 401})
                          ModSQL.LoadDevices()
                          For Each flt As FilterSet In {ReportFilter, AnalysisFilter}
                              flt.Reference = ""
                              flt.Reference2 = ""
                              flt.CodeValue = ""
                          Next
                      End Sub)
        ' Opens the Analyses view the tests start from; Dispose leaves it again by LblBtn7.
        AppFixture.Click(f.LbLBtn3)
    End Sub

    ''' <summary>Back to the start view (Toolbox) for the tests that follow.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        AppFixture.Click(f.LblBtn7)
    End Sub

    ''' <summary>
    ''' Runs fn inside AppFixture.Ui and hands back its result through the captured local. Every
    ''' control read in these tests goes through this same path as the actions.
    ''' </summary>
    Private Shared Function UiGet(Of T)(fn As Func(Of T)) As T
        Dim r As T
        AppFixture.Ui(Sub() r = fn())
        Return r
    End Function

    ''' <summary>Checks the parameters and grades in the view's choice.</summary>
    Private Sub Choose(params As Integer(), grades As String)
        ' Every parameter item is set, not only the chosen ones, so a choice left by a previous
        ' test is undone. A grade box is checked when its Text is one of the space-separated
        ' grades: "A B C F" leaves D and NR unchecked. 1D and 2D are always on.
        AppFixture.Ui(Sub()
                          For i As Integer = 0 To ReportParamCount - 1
                              f.MdiAnalysis.clbParams.SetItemChecked(i, params.Contains(i))
                          Next
                          For Each cb As CheckBox In {f.MdiAnalysis.cbA, f.MdiAnalysis.cbB, f.MdiAnalysis.cbC, f.MdiAnalysis.cbD, f.MdiAnalysis.cbF, f.MdiAnalysis.cbNR}
                              cb.Checked = grades.Split(" "c).Contains(cb.Text)
                          Next
                          f.MdiAnalysis.cb1D.Checked = True
                          f.MdiAnalysis.cb2D.Checked = True
                      End Sub)
    End Sub

    ''' <summary>Searches May 2011 through the main window's button and waits for the result.</summary>
    Private Sub Search()
        AppFixture.Ui(Sub()
                          f.dtpFrom.Value = #5/1/2011#
                          f.dtpTo.Value = #5/31/2011#
                      End Sub)
        AppFixture.Click(f.btnSearch)
        WaitSearch()
    End Sub

    ''' <summary>
    ''' Waits up to 30 seconds, polling every 200 ms, until the search button is enabled again and
    ''' BackgroundWorker1 is idle. The first pause lets the search get under way; otherwise the loop
    ''' could see the idle state from before the click and return at once. After a timeout it
    ''' returns without error, leaving the following assertions to show the failure.
    ''' </summary>
    Private Sub WaitSearch()
        Dim until As Date = Now.AddSeconds(30)
        Threading.Thread.Sleep(300)
        While Now < until AndAlso Not UiGet(Function() f.btnSearch.Enabled AndAlso Not f.BackgroundWorker1.IsBusy)
            Threading.Thread.Sleep(200)
        End While
        Threading.Thread.Sleep(300)
    End Sub

    ''' <summary>
    ''' Menu labels toggle on each click, so it clicks only when the state read by current differs
    ''' from value. Called twice with the same value, it clicks once at most.
    ''' </summary>
    Private Sub SetMenu(menu As Label, value As Boolean, current As Func(Of Boolean))
        If UiGet(current) <> value Then AppFixture.Click(menu)
    End Sub

    ''' <summary>
    ''' One string per list row, with its subitems joined by '|', for example "2.6/61%|80%" for
    ''' Contrast and Rmax.
    ''' </summary>
    Private Function Cells() As List(Of String)
        Return UiGet(Function() f.MdiAnalysis.lvReports.Items.Cast(Of ListViewItem).Select(
                         Function(it) String.Join("|", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToList)
    End Function

    Private Function Headers() As String
        Return UiGet(Function() String.Join("|", f.MdiAnalysis.lvReports.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text)))
    End Function

    <Fact>
    Public Sub SearchListsTheChosenParametersAndMenusSwitchColumns()
        ' The choice panel is switched on and the Reference, ReportId, LclTime and OverallGrade
        ' columns off, so only the chosen parameters are listed.
        SetMenu(f.lblMenu1, True, Function() AnalysisConfig)
        Assert.True(UiGet(Function() f.MdiAnalysis.PanelConfig.Visible), "choice shown")
        For Each m In {f.lblMenu3, f.lblMenu4, f.lblMenu5, f.lblMenu6}
            SetMenu(m, False, Function() MenuValue(m))
        Next
        Choose({Contrast, Rmax}, "A B C F")
        Search()

        Assert.Equal("SC|Rmax", Headers())
        ' Newest first; the D report (1.2) is not among the chosen grades.
        Assert.Equal({"2.6/61%|80%", "3.9/82%|85%"}, Cells())
        ' The newest row's first cell, 2.6/61%, must be painted in ColorB.
        Assert.Equal(ColorB.ToArgb, UiGet(Function() f.MdiAnalysis.lvReports.Items(0).SubItems(0).BackColor.ToArgb))

        ' lblMenu3 toggles the Reference column, which is inserted ahead of the parameters; the
        ' second click removes it again.
        AppFixture.Click(f.lblMenu3)
        Assert.Equal("Reference|SC|Rmax", Headers())
        Assert.Equal("T4-Prüf|2.6/61%|80%", Cells()(0))
        AppFixture.Click(f.lblMenu3)
        Assert.Equal("SC|Rmax", Headers())

        ' Each legend row reads as its Text, then "=", then its first subitem. The chosen
        ' parameters come before the grade ranges.
        Dim legend As String = UiGet(Function() String.Join(";", f.MdiAnalysis.lvLegend.Items.Cast(Of ListViewItem).Select(Function(it) it.Text & "=" & it.SubItems(1).Text)))
        Assert.StartsWith("SC=Symbol contrast;Rmax=Maximum reflectance value;A=3.5 - 4.0;B=", legend)

        SetMenu(f.lblMenu1, False, Function() AnalysisConfig)
        Assert.False(UiGet(Function() f.MdiAnalysis.PanelConfig.Visible), "choice hidden")
    End Sub

    ''' <summary>
    ''' Maps each menu label to the flag it toggles. Any label other than lblMenu3 to lblMenu5 is
    ''' taken as lblMenu6 and reads OverallGrade.
    ''' </summary>
    Private Function MenuValue(m As Label) As Boolean
        Select Case m.Name
            Case "lblMenu3" : Return f.vReference
            Case "lblMenu4" : Return f.vReportId
            Case "lblMenu5" : Return f.LclTime
            Case Else : Return f.OverallGrade
        End Select
    End Function

    <Fact>
    Public Sub PrintWritesTheAnalysisPdfOrTellsThatDataAreTooFew()
        ' With D among the grades all three reports are analysed, so the PDF must hold both
        ' extremes, 3.9/82% and 1.1/30%.
        Choose({Contrast, Rmax}, "A B C D F")
        Search()
        ' The PDF path is read after the search and before printing. PdfText opens that file once
        ' the print click has returned.
        Dim pdf As String = UiGet(Function() f.MdiAnalysis.PDFReport)
        Assert.True(UiGet(Function() f.btnPrint.Enabled), "print enabled")
        AppFixture.Click(f.btnPrint)
        Dim text As String = PdfText(pdf)
        For Each s In {"Analysis Report", "Overview", "Scala", "Demo version", "Symbol contrast", "Maximum reflectance value", "3.9/82%", "1.1/30%", "85%", "70%"}
            Assert.Contains(s, text)
        Next

        ' Cleared so the assertion below sees only dialogs raised by this print.
        AppFixture.Dialogs.Clear()
        ' With no parameter chosen, the search leaves PDFReport empty and print must show a
        ' message containing NoAnalysisTitle.
        Choose({}, "A B C D F")
        Search()
        Assert.Equal("", UiGet(Function() f.MdiAnalysis.PDFReport))
        AppFixture.Click(f.btnPrint)
        Assert.Contains(Global.dashboard.My.Resources.Resources.NoAnalysisTitle, String.Join(" ", AppFixture.Dialogs))
    End Sub

    Private Shared Function PdfText(file As String) As String
        ' Runs pdftotext with - as the output file, so the text comes on standard output;
        ' pdftotext must be on the PATH. The output is read to the end before WaitForExit, since
        ' waiting first could block on a full pipe.
        Using p As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & IO.Path.GetFullPath(file) & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim s As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return s
        End Using
    End Function

    <Fact>
    Public Sub ExportWritesTheCsvInTheChosenEncoding()
        Choose({Contrast}, "A B C D F")
        Search()
        Dim folder As String = IO.Path.GetFullPath(strReportPath)
        ' expect holds the leading bytes each encoding choice must write, and prf the bytes that
        ' part of the reference T4-Prüf must appear as. Choices 2, 4 and 5 share the same leading
        ' byte, and choices 1 and 2 share the same prf bytes, so each pair is told apart only by
        ' the other table.
        Dim expect As New Dictionary(Of Integer, Byte()) From {
            {1, {&HEF, &HBB, &HBF}}, {2, {&H22}}, {3, {&HFF, &HFE}}, {4, {&H22}}, {5, {&H22}}}
        Dim prf As New Dictionary(Of Integer, Byte()) From {
            {1, {&H72, &HC3, &HBC, &H66}}, {2, {&H72, &HC3, &HBC, &H66}}, {3, {&H72, 0, &HFC, 0, &H66, 0}}, {4, {&H72, &HFC, &H66}}, {5, {&H72, &H3F, &H66}}}
        Try
            For enc As Integer = 1 To 5
                ' Copied into a local declared in the loop body, so the lambda captures this
                ' pass's value and not the shared loop variable.
                Dim choice As Integer = enc
                ' The option dialog gets the radio button for this choice and OK. Any other dialog
                ' is answered as by the default AnswerYes.
                AppFixture.Answer = Function(dlg As Form)
                                        Dim o As FormOptionDialog = TryCast(dlg, FormOptionDialog)
                                        If o Is Nothing Then Return AppFixture.AnswerYes(dlg)
                                        Dim buttons As RadioButton() = {o.RadioButton1, o.RadioButton2, o.RadioButton3, o.RadioButton4, o.RadioButton5}
                                        buttons(choice - 1).Checked = True
                                        o.btnOK.PerformClick()
                                        Return True
                                    End Function
                ' One second back gives room for the file time's resolution. Together with picking
                ' the newest Analysis_*.csv, this proves the file was written by this click and is
                ' not left over from an earlier run.
                Dim before As Date = Now.AddSeconds(-1)
                AppFixture.Click(f.btnExport)
                Dim csv As IO.FileInfo = New IO.DirectoryInfo(folder).GetFiles("Analysis_*.csv").OrderBy(Function(x) x.LastWriteTime).Last
                Assert.True(csv.LastWriteTime >= before, "written")
                Dim bytes As Byte() = IO.File.ReadAllBytes(csv.FullName)
                Assert.Equal(expect(enc), bytes.Take(expect(enc).Length).ToArray)
                Assert.True(IndexOf(bytes, prf(enc)) >= 0, "Prüf in encoding " & enc.ToString)
            Next
        Finally
            ' Restores the default answer so later tests do not meet this option-dialog handler.
            AppFixture.Answer = AddressOf AppFixture.AnswerYes
        End Try
    End Sub

    <Fact>
    Public Sub ExportDoublesTheQuotesOfAReference()
        ' Adds a third report to device 400 whose reference holds double quotes: the VB literal
        ' T4-""Zoll"" reaches SQL as T4-"Zoll".
        SQLExec("INSERT INTO Reports (DeviceID, ReportID, LclTime, Reference, OverallGrade, DecodedText) VALUES (400, 3, '2011-05-06 10:00:00', 'T4-""Zoll""', '3.6/10/660', '4006381333955')")
        SQLExec("INSERT INTO ReportData (DeviceID, ReportID, ParameterName, ParameterValue, Category, Sequence) VALUES (400,3,'Contrast','3.7/80%',0,1)")
        Choose({Contrast}, "A B C D F")
        Search()
        Dim folder As String = IO.Path.GetFullPath(strReportPath)
        Dim before As Date = Now.AddSeconds(-1)
        AppFixture.Click(f.btnExport)
        Dim csv As IO.FileInfo = New IO.DirectoryInfo(folder).GetFiles("Analysis_*.csv").OrderBy(Function(x) x.LastWriteTime).Last
        Assert.True(csv.LastWriteTime >= before, "written")
        ' The field must be quoted, with its inner quotes doubled and semicolons on both sides:
        ' the literal reads ;"T4-""Zoll""";.
        Assert.Contains(";""T4-""""Zoll"""""";", IO.File.ReadAllText(csv.FullName))
    End Sub

    Private Shared Function IndexOf(bytes As Byte(), part As Byte()) As Integer
        ' Compares every start position from 0 to the last one where part fits. A part longer than
        ' bytes runs no pass and gives -1.
        For i As Integer = 0 To bytes.Length - part.Length
            If bytes.Skip(i).Take(part.Length).SequenceEqual(part) Then Return i
        Next
        Return -1
    End Function

    <Fact>
    Public Sub ProcessMenu6AnalysesTheFailingParameters()
        ' Rmax is chosen first, so the check below shows that menu 6 replaced the choice with the
        ' failing parameter.
        Choose({Rmax}, "A B C D F")
        AppFixture.Ui(Sub()
                          ' The process setup: grade A required, one failing entry for Contrast,
                          ' and the reference T4-Prüf.
                          ProcessGrade = AnsiGrade.A
                          f.MdiProcess.pflist.Clear()
                          f.MdiProcess.pflist.Add(New FormProcess.paramidx With {.param = Contrast, .Count = 1})
                          ProcessFilter.Reference = "T4-Prüf"
                      End Sub)
        ' The process period is saved here and restored in Finally, together with an empty
        ' reference, so later tests see the settings they found.
        Dim period As Date() = {ProcessFilter.DateFrom, ProcessFilter.DateTo}
        Try
            AppFixture.Ui(Sub()
                              ProcessFilter.DateFrom = #5/1/2011#
                              ProcessFilter.DateTo = #5/31/2011#
                          End Sub)
            ' LblBtn8 switches to the process view and lblMenu6 starts the analysis from it.
            ' WaitSearch then waits for the button and the worker as after a search.
            AppFixture.Click(f.LblBtn8)
            AppFixture.Click(f.lblMenu6)
            WaitSearch()
        Finally
            AppFixture.Ui(Sub()
                              ProcessFilter.Reference = ""
                              ProcessFilter.DateFrom = period(0)
                              ProcessFilter.DateTo = period(1)
                          End Sub)
        End Try

        Assert.Equal(MainFormView.Analyses, ViewState)
        Assert.True(UiGet(Function() f.MdiAnalysis.clbParams.CheckedIndices.Cast(Of Integer).SequenceEqual({Contrast})), "failing parameter chosen")
        Assert.False(UiGet(Function() f.MdiAnalysis.cbA.Checked), "grade A left out")
        ' Only the reference's report worse than A.
        Assert.Equal("SC", Headers())
        ' Report 400/2, graded 2.7, is the only T4-Prüf report below A: 400/1 at 3.8 is an A, and
        ' 401 has another reference.
        Assert.Equal({"2.6/61%"}, Cells())

        ' The view shows the filter it searched with; cleared, every reference of the period is listed.
        Assert.Equal("T4-Prüf", UiGet(Function() f.tbReference.Text))
        Assert.Equal({#5/1/2011#, #5/31/2011#}, UiGet(Function() {f.dtpFrom.Value.Date, f.dtpTo.Value.Date}))
        ' Focus goes to the reference box and then to the search button, as when a user clears the
        ' box, before the new search.
        AppFixture.Ui(Sub()
                          f.tbReference.Focus()
                          f.tbReference.Text = ""
                          f.btnSearch.Select()
                      End Sub)
        Choose({Contrast}, "A B C D F")
        Search()
        ' Without a reference all three May reports are listed, newest first: 401 on the 5th, then
        ' 400's reports of the 4th and the 3rd.
        Assert.Equal({"1.1/30%", "2.6/61%", "3.9/82%"}, Cells())
    End Sub
End Class
