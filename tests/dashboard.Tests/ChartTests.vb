''' <summary>
''' The Chart view (LblBtn1): grade counts of the selected devices per period menu, NR with menu 5,
''' the 5-second refresh and full screen. Only this class's devices 901 and 902 are selected.
''' </summary>
<Collection("App")>
Public Class ChartTests
    Implements IDisposable

    ''' <summary>
    ''' The device selection that was active before this class changed it; Dispose puts it back.
    ''' </summary>
    Private ReadOnly keepDevices As List(Of Integer)

    Public Sub New(app As AppFixture)
        ' xUnit builds a new instance for each fact, so this setup runs before every test. The
        ' list is copied because ReportDevices is cleared below.
        keepDevices = New List(Of Integer)(ModSQL.ReportDevices)
        ' Deleting first means each test starts from the same eight reports, even after an
        ' interrupted earlier run.
        ModSQL.SQLExec("DELETE FROM Reports WHERE DeviceID IN (901, 902)")
        ModSQL.SQLExec("DELETE FROM devices WHERE id IN (901, 902)")
        ModSQL.SQLExec("INSERT INTO devices (id, name, devicetyp) VALUES (901, 'Chart 1', 1), (902, 'Chart 2', 1)")
        ' Today A, A, NR; 10 days ago B, C; 100 days ago D, NR; 400 days ago F.
        ModSQL.SQLExec("INSERT INTO Reports (DeviceID, ReportID, LclTime, OverallGrade) VALUES " &
                       "(901, 1, NOW(), '4.0/06/660'), (902, 2, NOW(), '3.6/06/660'), (901, 3, NOW(), 'Bar Code Not Detected'), " &
                       "(901, 4, NOW() - INTERVAL 10 DAY, '3.0/06/660'), (902, 5, NOW() - INTERVAL 10 DAY, '2.0/06/660'), " &
                       "(902, 6, NOW() - INTERVAL 100 DAY, '1.0/06/660'), (901, 7, NOW() - INTERVAL 100 DAY, 'Bar Code Not Detected'), " &
                       "(902, 8, NOW() - INTERVAL 400 DAY, '0.0/06/660')")
        ' ReportDevices and LoadDevices are used by the UI, so they are changed on its thread.
        ' Only 901 and 902 stay selected.
        AppFixture.Ui(Sub()
                          ModSQL.ReportDevices.Clear()
                          ModSQL.ReportDevices.AddRange({901, 902})
                          ModSQL.LoadDevices()
                      End Sub)
        ' Opens the Chart view and then menu 1. The first fact expects menu 1 to count all six
        ' graded reports.
        AppFixture.Click(frmStartup.LblBtn1)
        AppFixture.Click(frmStartup.lblMenu1)
    End Sub

    ''' <summary>The chart's columns as "A:2 B:1 ..." from the view's own series.</summary>
    Private Function Counts() As String
        Dim text As String = ""
        ' The text is captured through the closure on the UI thread. Zero-count grades remain as
        ' points, for example "B:0".
        AppFixture.Ui(Sub() text = String.Join(" ", frmStartup.MdiChart.Chart1.Series(0).Points.Select(Function(p) p.AxisLabel & ":" & p.YValues(0).ToString)))
        Return text
    End Function

    <Fact>
    Public Sub PeriodMenusCountTheReportsOfTheirPeriod()
        Assert.True(frmStartup.MdiChart.Visible)
        ' Traced counts: menu 2 sees only today's A, A; menu 3 adds the 10-day-old B and C; menu 4
        ' adds the 100-day-old D but not the 400-day-old F. So menu 3's period reaches back at
        ' least 10 but fewer than 100 days, and menu 4's at least 100 but fewer than 400.
        Assert.Equal("A:2 B:1 C:1 D:1 F:1", Counts())
        AppFixture.Click(frmStartup.lblMenu2)
        Assert.Equal("A:2 B:0 C:0 D:0 F:0", Counts())
        Assert.Equal(Global.dashboard.My.Resources.Resources.CaptionChart & " - " & Global.dashboard.My.Resources.Resources.Today, frmStartup.MdiChart.lblCaption.Text)
        AppFixture.Click(frmStartup.lblMenu3)
        Assert.Equal("A:2 B:1 C:1 D:0 F:0", Counts())
        AppFixture.Click(frmStartup.lblMenu4)
        Assert.Equal("A:2 B:1 C:1 D:1 F:0", Counts())
    End Sub

    <Fact>
    Public Sub NRShowsOnlyWithMenu5()
        AppFixture.Click(frmStartup.lblMenu5)
        ' NR counts the 'Bar Code Not Detected' reports: two overall, and one today under menu 2.
        ' A second click on menu 5 removes the column and restores the label colour.
        Assert.Equal("A:2 B:1 C:1 D:1 F:1 NR:2", Counts())
        Assert.Equal(myColor.LabelSelectBackColor, frmStartup.lblMenu5.BackColor)
        AppFixture.Click(frmStartup.lblMenu2)
        Assert.Equal("A:2 B:0 C:0 D:0 F:0 NR:1", Counts())
        AppFixture.Click(frmStartup.lblMenu5)
        Assert.Equal("A:2 B:0 C:0 D:0 F:0", Counts())
        Assert.Equal(myColor.LabelNoSelectBackColor, frmStartup.lblMenu5.BackColor)
    End Sub

    <Fact>
    Public Sub NewReportShowsWithinTheRefresh()
        ' The new report is inserted off the UI thread. Grade 0.2 adds to F, so F:1 becomes F:2.
        ' Polling lasts up to 8 seconds, enough for one 5-second refresh, and the final Assert
        ' reports the last counts.
        ModSQL.SQLExec("INSERT INTO Reports (DeviceID, ReportID, LclTime, OverallGrade) VALUES (902, 9, NOW(), '0.2/06/660')")
        Dim until As Date = Now.AddSeconds(8)
        While Now < until AndAlso Counts() <> "A:2 B:1 C:1 D:1 F:2"
            Threading.Thread.Sleep(250)
        End While
        Assert.Equal("A:2 B:1 C:1 D:1 F:2", Counts())
    End Sub

    <Fact>
    Public Sub FullScreenGoesAndComesBack()
        ' Full screen hides the left panel and the second header, shows the clock and the back
        ' button, and keeps the chart visible.
        AppFixture.Click(frmStartup.lblMenu6)
        Assert.False(frmStartup.PanelLeft.Visible)
        Assert.False(frmStartup.PanelHeader2.Visible)
        Assert.True(frmStartup.lblFSTime.Visible)
        Assert.True(frmStartup.btnFullscreen.Visible)
        Assert.True(frmStartup.MdiChart.Visible)
        AppFixture.Click(frmStartup.btnFullscreen)
        Assert.True(frmStartup.PanelLeft.Visible)
        Assert.True(frmStartup.PanelHeader2.Visible)
        Assert.False(frmStartup.btnFullscreen.Visible)
        ' Leaving full screen returns to the Chart view rather than the start view.
        Assert.Equal(MainFormView.Chart, ViewState)
        ' Menu 6 enters full screen again, and its button leaves it again.
        Assert.True(frmStartup.lblMenu6.Visible)
        AppFixture.Click(frmStartup.lblMenu6)
        Assert.False(frmStartup.PanelLeft.Visible)
        Assert.True(frmStartup.btnFullscreen.Visible)
        AppFixture.Click(frmStartup.btnFullscreen)
        Assert.True(frmStartup.PanelLeft.Visible)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Back to the start view, so the chart's refresh stops for the tests that follow.
        AppFixture.Click(frmStartup.LblBtn7)
        ' The rows are removed only after the view has been left, so no refresh reads them
        ' halfway.
        ModSQL.SQLExec("DELETE FROM Reports WHERE DeviceID IN (901, 902)")
        ModSQL.SQLExec("DELETE FROM devices WHERE id IN (901, 902)")
        ' Restores the device selection that the constructor saved.
        AppFixture.Ui(Sub()
                          ModSQL.ReportDevices.Clear()
                          ModSQL.ReportDevices.AddRange(keepDevices)
                          ModSQL.LoadDevices()
                      End Sub)
    End Sub
End Class
