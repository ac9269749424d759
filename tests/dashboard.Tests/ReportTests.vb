Imports MySqlConnector

''' <summary>Reports view: search, grade choice and menus, details with comment and flag, auto-reload, PDF.</summary>
<Collection("App")>
Public Class ReportTests
    Implements IDisposable
    Private ReadOnly f As FormMain = frmStartup

    Public Sub New(app As AppFixture)
        ' An in-memory PNG of 120 by 80 pixels, stored below as the thumbnail of report 301/1; the
        ' details test checks its width of 120.
        Dim png As New IO.MemoryStream
        Using bmp As New Bitmap(120, 80)
            bmp.Save(png, Imaging.ImageFormat.Png)
        End Using
        ' INSERT IGNORE lets the devices and lookup rows survive earlier constructor runs, while
        ' the reports, data and comments are deleted and reinserted, so every test starts from the
        ' same rows. Report 301/3 lies in July and falls outside the May range set below, and
        ' 302/2 is a no-read, which is why the plain search finds only 301/1, 301/2 and 302/1.
        Exec("INSERT IGNORE INTO devices (id, name, devicetyp, serial, software) VALUES (301, 'LVS 301', 4, 'SN301', 'LVS-95xx 4.3'), (302, 'Axicon 302', 6, 'SN302', '')",
             "INSERT IGNORE INTO devicedb (id, devid, dbname) VALUES (301, 301, 'x'), (302, 302, 'x')",
             "DELETE FROM Reports WHERE DeviceID IN (301, 302)",
             "DELETE FROM ReportData WHERE DeviceID IN (301, 302)",
             "DELETE FROM Comments WHERE DeviceID IN (301, 302)",
             "INSERT INTO Reports (DeviceID, ReportID, LclTime, Reference, OverallGrade, DecodedText) VALUES " &
             "(301, 1, '2030-05-10 10:00', 'R3-ALPHA', '3.8/10/660', '99310001'), (301, 2, '2030-05-11 10:00', 'R3-BETA', '1.2/10/660', '99310002'), " &
             "(302, 1, '2030-05-12 10:00', 'R3-ALPHA', '2.7/06/660', '99310003'), (302, 2, '2030-05-13 10:00', 'R3-GAMMA', 'Bar Code Not Detected', ''), " &
             "(301, 3, '2030-07-01 10:00', 'R3-ALPHA', '3.9/10/660', '99310004')",
             "INSERT INTO ReportData (DeviceID, ReportID, ParameterName, ParameterValue, Category, Sequence) VALUES " &
             "(301, 1, 'Symbology', 'EAN-13', 2, 1), (301, 1, 'Contrast', '3.8 (A) 82%', 2, 2), (301, 1, 'Modulation', '2.1 (C) 61%', 2, 3), " &
             "(301, 1, 'Software product and version', 'LVS-95xx Version 4.3.1', 6, 1), (302, 1, 'Symbology', 'Code 128', 2, 1)",
             "INSERT IGNORE INTO Hints_en (Hint, HintIdx, HintText, HintText2) VALUES ('Modulation', 1, 'Modulation low: check print density.', '')",
             "INSERT IGNORE INTO xps_en (xpsgroup, xpscategory, xpssubcategory, xpsitem, xpssubitem, xpsitemname, xpssub1, xpsdata, xpstext) VALUES (1, 1, 3, 1, 301, 'P301', '993100', '1', '{\\rtf1 Product three-o-one\\par}')")
        ' The thumbnail is binary, so it is written through a parameter instead of through
        ' SQLExec's plain SQL text.
        Using c As New MySqlConnection(Global.dashboard.My.Settings.ConnectionString)
            c.Open()
            Dim cmd As New MySqlCommand("UPDATE Reports SET Thumbnail = @t WHERE DeviceID = 301 AND ReportID = 1", c)
            cmd.Parameters.AddWithValue("@t", png.ToArray)
            cmd.ExecuteNonQuery()
        End Using
        ' Devices, products and device labels are rebuilt on the UI thread so the labels for 301
        ' and 302 exist before they are clicked.
        AppFixture.Ui(Sub()
                          ModSQL.LoadDevices()
                          ModSQL.LoadProducts()
                          f.CreateDeviceLabels()
                      End Sub)
        AppFixture.Click(f.LblBtn2)
        For Each id As Integer In {301, 302}
            ' An inactive device is switched on by clicking its label: the one tagged with the id
            ' whose text is not the bare id number.
            If ModSQL.GetDeviceRow(id)("active") = 0 Then AppFixture.Click(f.PanelLeftContentDevices.Controls.OfType(Of Label).First(Function(l) l.Tag = id AndAlso l.Text <> id.ToString))
        Next
        ' Search texts left by other views are emptied, as a user leaving the boxes empty does.
        AppFixture.Ui(Sub()
                          For Each tb As TextBox In {f.tbReference, f.tbReference2, f.tbCodeValue}
                              ' Each box is selected before it is emptied, and btnSearch is
                              ' selected afterwards, so the boxes are left as a user would leave
                              ' them.
                              tb.Select()
                              tb.Text = ""
                          Next
                          f.btnSearch.Select()
                          ' May 2030 holds four of the five inserted reports.
                          f.dtpFrom.Value = #5/1/2030#
                          f.dtpTo.Value = #5/31/2030#
                      End Sub)
        SetMenu(f.lblMenu3, ReportShowGrades, True)
    End Sub

    ''' <summary>Back to the start view, as the other tests find the program.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        AppFixture.Click(f.LblBtn7)
    End Sub

    Private Shared Sub Exec(ParamArray sql As String())
        For Each s As String In sql
            ModSQL.SQLExec(s)
        Next
    End Sub

    ''' <summary>Clicks the menu label when its option is not yet as wanted.</summary>
    Private Shared Sub SetMenu(menu As Label, current As Boolean, wanted As Boolean)
        ' The menu labels toggle, and current is read before the click, so a second call with the
        ' same wanted value does nothing.
        If current <> wanted Then AppFixture.Click(menu)
    End Sub

    ''' <summary>Clicks Search and returns "device/report" of the listed reports of this test's devices.</summary>
    Private Function Search() As List(Of String)
        AppFixture.Click(f.btnSearch)
        Return Listed()
    End Function

    Private Function Listed() As List(Of String)
        Dim ids As New List(Of String)
        AppFixture.Ui(Sub()
                          For Each item As ListViewItem In f.MdiReports.ListViewReport.Items
                              Dim row As DataRow = item.Tag
                              ' Only devices 301 and 302 are kept, so reports that other tests
                              ' leave in the list do not disturb the expected ids.
                              If row("DeviceID") >= 301 AndAlso row("DeviceID") <= 302 Then ids.Add(row("DeviceID") & "/" & row("ID"))
                          Next
                      End Sub)
        Return ids
    End Function

    ''' <summary>Types text into the reference box and presses Enter, which searches.</summary>
    Private Sub EnterReference(text As String)
        AppFixture.Ui(Sub()
                          f.tbReference.Select()
                          f.tbReference.Text = text
                          ' OnKeyPress is protected, so it is called by reflection, and Enter
                          ' starts the search.
                          GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.tbReference, {New KeyPressEventArgs(ChrW(Keys.Enter))})
                      End Sub)
    End Sub

    Private Sub SelectReport(device As Integer, report As Integer)
        AppFixture.Ui(Sub()
                          For Each item As ListViewItem In f.MdiReports.ListViewReport.Items
                              ' Every other item is deselected, leaving exactly the wanted report
                              ' selected.
                              item.Selected = (item.Tag("DeviceID") = device AndAlso item.Tag("ID") = report)
                          Next
                      End Sub)
    End Sub

    <Fact>
    Public Sub SearchByDateListsBothDevicesAndReferenceNarrows()
        ' The list order is not under test, so the ids are sorted before comparing.
        Assert.Equal({"301/1", "301/2", "302/1"}, Search().OrderBy(Function(s) s))
        Assert.False(f.WaitDialog.Visible, "wait dialog closed")
        Assert.True(f.btnSearch.Enabled)

        EnterReference("R3-BETA")
        Assert.Equal({"301/2"}, Listed())
        EnterReference("R3-NONE")
        Assert.Empty(Listed())
        ' A search that finds nothing reports it in the status bar.
        Assert.Equal(Global.dashboard.My.Resources.Resources.NoMeasurementsFound, f.ToolStripStatusLabel1.Text)
        ' The reference is emptied and the May range is set again, so later searches see the same
        ' range.
        EnterReference("")
        AppFixture.Ui(Sub()
                          f.dtpFrom.Value = #5/1/2030#
                          f.dtpTo.Value = #5/31/2030#
                      End Sub)
    End Sub

    <Fact>
    Public Sub FailedSearchShowsItsErrorAndSearchStaysPossible()
        ' A report without a time fails the grading of a reference search.
        Exec("INSERT INTO Reports (DeviceID, ReportID, Reference, OverallGrade) VALUES (301, 9, 'R3-NOTIME', '3.0/10/660')")
        ' Dialogs is cleared so that only messages raised by this search are checked.
        AppFixture.Dialogs.Clear()
        Try
            EnterReference("R3-NOTIME")
            Assert.Contains(Global.dashboard.My.Resources.Resources.mainTitle, String.Join(" ", AppFixture.Dialogs))
            ' Even after the failure the search button is enabled again.
            Assert.True(f.btnSearch.Enabled)
        Finally
            ' Report 9 is removed and the search fields are reset before the plain search below
            ' must again list the three reports.
            Exec("DELETE FROM Reports WHERE DeviceID = 301 AND ReportID = 9")
            EnterReference("")
            AppFixture.Ui(Sub()
                              f.dtpFrom.Value = #5/1/2030#
                              f.dtpTo.Value = #5/31/2030#
                          End Sub)
        End Try
        Assert.Equal({"301/1", "301/2", "302/1"}, Search().OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub GradeChoiceAndMenusChangeTheList()
        Dim r As FormReport = f.MdiReports
        Assert.Equal({"301/1", "301/2", "302/1"}, Search().OrderBy(Function(s) s))
        AppFixture.Click(r.GradePanelB)
        Assert.Equal({"301/2"}, Listed())
        Assert.Equal(CenAnsi.GradeCount(AnsiGrade.D).ToString, r.GradePanelD.lblCount.Text)
        ' A second click on the B panel undoes the first.
        AppFixture.Click(r.GradePanelB)
        ' With NR on, the no-read 302/2 is listed.
        SetMenu(f.lblMenu1, ReportAnsi.NR, True)
        Assert.Contains("302/2", Listed())
        ' Without grades only the unreadable reports stay, and only they are counted as NR.
        SetMenu(f.lblMenu3, ReportShowGrades, False)
        Assert.Equal({"302/2"}, Listed())
        ' The NR panel's count equals the number of listed rows.
        Assert.Equal(r.ListViewReport.Items.Count.ToString, r.GradePanelNR.lblCount.Text)
        SetMenu(f.lblMenu1, ReportAnsi.NR, False)
        ' With NR off as well, nothing remains to list.
        Assert.Empty(Listed())
        SetMenu(f.lblMenu3, ReportShowGrades, True)
        ' Menu 5 shows the product text, taken from the xps_en row inserted in the constructor,
        ' for the selected report.
        SetMenu(f.lblMenu5, ReportsProducts, True)
        SelectReport(301, 1)
        Assert.True(r.rtbProduct.Visible)
        Assert.Contains("Product three-o-one", r.rtbProduct.Text)
        SetMenu(f.lblMenu5, ReportsProducts, False)
    End Sub

    <Fact>
    Public Sub SelectingAReportShowsDetailsAndKeepsCommentAndFlag()
        Dim r As FormReport = f.MdiReports
        Search()
        SelectReport(301, 1)
        ' Selecting a report sets the shared report ids that the details and the comment use.
        Assert.Equal({301, 1}, {ReportDeviceID, ReportID})
        Assert.Equal("R3-ALPHA", ReportIDReference)
        Assert.Equal("3.8/10/660", r.lblGrade.Text)
        Dim modulation As ListViewItem = r.ListViewParams.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "Modulation")
        ' The parameter row shows the stored value and, in a separate column, its grade letter.
        Assert.Equal({"2.1 (C) 61%", "C"}, {modulation.SubItems(1).Text, modulation.SubItems(2).Text})
        Assert.Equal(120, r.PictureBox1.Image.Width)
        ' The hint comes from the Hints_en row inserted for Modulation.
        Assert.Contains("Modulation low: check print density.", r.rtbHints.Text)

        EditComment("Head cleaned")
        ' The checkbox writes MeasureError straight to the report's row.
        AppFixture.Click(r.cbMeasureError)
        Assert.Equal(1, ModSQL.SQLGetInt("SELECT MeasureError FROM Reports WHERE DeviceID = 301 AND ReportID = 1"))
        ' While menu 2 is off, reports flagged as measurement errors are left out of the search.
        Assert.DoesNotContain("301/1", Search())
        SetMenu(f.lblMenu2, MeasureError, True)
        SelectReport(301, 1)
        Assert.Equal("Head cleaned", r.RichTextBox1.Text.Trim)
        Assert.True(r.cbMeasureError.Checked)
        ' Emptying the comment deletes it once the question is answered Yes.
        EditComment("")
        Assert.Equal(0, ModSQL.SQLGetInt("SELECT COUNT(*) FROM Comments WHERE DeviceID = 301 AND ReportID = 1"))
        SetMenu(f.lblMenu2, MeasureError, False)
    End Sub

    ''' <summary>Writes text into the comment box as a user does, then leaves it for the list.</summary>
    Private Sub EditComment(text As String)
        AppFixture.Ui(Sub()
                          f.MdiReports.RichTextBox1.Select()
                          f.MdiReports.RichTextBox1.Text = text
                          ' Assigning Text clears Modified, so it is set again to make the comment
                          ' count as changed. Selecting the list afterwards moves focus away from
                          ' the comment box.
                          f.MdiReports.RichTextBox1.Modified = True
                          f.MdiReports.ListViewReport.Select()
                      End Sub)
    End Sub

    <Fact>
    Public Sub AutoReloadFindsNewReportsAndKeepsTheSelection()
        ' The timeout is saved here and restored after polling. It is set to 1 below so the reload
        ' comes within the 10 s the loop waits.
        Dim timeout As Integer = ReportsTimeout
        SetMenu(f.lblMenu4, ReportsReload, True)
        SelectReport(302, 1)
        ' The new report is dated 14 May 2030, inside the searched range.
        Exec("INSERT INTO Reports (DeviceID, ReportID, LclTime, Reference, OverallGrade) VALUES (301, 4, '2030-05-14 10:00', 'R3-NEW', '3.6/10/660')")
        ReportsTimeout = 1
        Dim until As Date = Now.AddSeconds(10)
        While Not Listed().Contains("301/4") AndAlso Now < until
            Threading.Thread.Sleep(200)
        End While
        ReportsTimeout = timeout
        Assert.Contains("301/4", Listed())
        Dim selected As DataRow = f.MdiReports.ListViewReport.SelectedItems(0).Tag
        ' The reload must leave 302/1 selected.
        Assert.Equal({302, 1}, {selected("DeviceID"), selected("ID")})
        SetMenu(f.lblMenu4, ReportsReload, False)
    End Sub

    <Fact>
    Public Sub BarHeightInInchesIsShownInMillimetresUnderAGermanCulture()
        ' The value is 0.500 inches, with the inch sign written as a doubled quote.
        Exec("INSERT INTO ReportData (DeviceID, ReportID, ParameterName, ParameterValue, Category, Sequence) VALUES (301, 2, 'Bar height', '0.500""', 2, 9)")
        Dim value As String = Nothing
        AppFixture.Ui(Sub()
                          Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                          ' The culture is changed on the UI thread, where LoadReportData runs,
                          ' and restored in Finally so other tests keep theirs.
                          Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                          Try
                              ModSQL.LoadReportData(301, 2)
                              value = dtReportdata.Select("ParameterName = 'Bar height'")(0)("ParameterValue")
                          Finally
                              Threading.Thread.CurrentThread.CurrentCulture = culture
                          End Try
                      End Sub)
        ' 0.5 inches × 25.4 = 12.7 mm, shown with three decimals and a German decimal comma.
        Assert.Equal("12,700mm", value)
    End Sub

    <Fact>
    Public Sub PrintWritesThePdfOfTheSelectedReport()
        ' The comment is stored as RTF; the PDF must show only its text, "Checked by QA".
        Exec("INSERT INTO Comments (DeviceID, ReportID, CommentText) VALUES (301, 1, '{\\rtf1 Checked by QA\\par}')")
        Search()
        SelectReport(301, 1)
        Dim dir As String = IO.Path.GetFullPath(strReportPath)
        Dim before As String() = IO.Directory.GetFiles(dir, "Report*.pdf")
        AppFixture.Click(f.btnPrint)
        Dim text As String = PdfText(IO.Directory.GetFiles(dir, "Report*.pdf").Except(before).Single)
        ' The PDF shows the caption "Symbol contrast" for the stored parameter "Contrast".
        For Each s As String In {"LVS 301", "SN301", "R3-ALPHA", "3.8/10/660", "Symbol contrast", "3.8 (A) 82%", "Modulation low: check print density.", "Checked by QA", Global.dashboard.My.Resources.Resources.DemoText}
            Assert.Contains(s, text)
        Next
        ' The export of a synchronised report goes to the exports folder under its ids.
        Dim export As String = SaveReport("Autoexport", 302, 1)
        ' The export path is built from the prefix and both ids inside strExportPath.
        Assert.Equal(IO.Path.Combine(strExportPath, "Autoexport_302_1.pdf"), export)
        ' "Code 128" is the symbology of 302/1, so the export holds that report and not the
        ' selected one.
        Assert.Contains("Code 128", PdfText(export))
    End Sub

    Private Shared Function PdfText(file As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            ' The whole output is read before the process object is disposed.
            Return p.StandardOutput.ReadToEnd
        End Using
    End Function
End Class
