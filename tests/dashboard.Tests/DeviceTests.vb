Imports MySqlConnector

''' <summary>
''' Devices view: tiles, connection scan, sync from a Microscan database, an Axicon 1D and a REA
''' CSV export, an Axicon 2D folder, audit and calibration PDFs. Devices 600 (Microscan), 601 (Axicon 1D),
''' 602 (REA), 603 (Microscan without data, its database stopped by the scan test) and 604 (Axicon 2D),
''' each with a database of its own.
''' </summary>
<Collection("App")>
Public Class DeviceTests
    Implements IDisposable
    ''' <summary>
    ''' The program's database. Each device's own database is this name plus a suffix: _ms, _ax,
    ''' _rea, _off or _ax2.
    ''' </summary>
    Shared ReadOnly Db As String = AppFixture.DbName
    ''' <summary>
    ''' xUnit builds this class for every fact, so the flag makes Setup run once per test run. The
    ''' flag is set only after Setup returns, so a Setup that throws is tried again by the next
    ''' test.
    ''' </summary>
    Shared ready As Boolean
    ''' <summary>
    ''' Scan compares a states array index by index with this order, so {1, 1, 1} checks only 600 to
    ''' 602. Device 604 is never part of it.
    ''' </summary>
    Shared ReadOnly Ids As Integer() = {600, 601, 602, 603}
    ''' <summary>
    ''' The seeded audit, calibration and report entries dated 13 to 15 March 2024 fall inside this
    ''' range; the 2023 entries fall outside it.
    ''' </summary>
    Shared ReadOnly Period As Date() = {#3/1/2024#, #3/31/2024#}

    Public Sub New(app As AppFixture)
        If Not ready Then Setup()
        ready = True
        SyncTime = Now
    End Sub

    ''' <summary>Back to the start view, as the other tests find the program.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        AppFixture.Click(frmStartup.LblBtn7)
    End Sub

    Shared Function Exec(database As String, sql As String, Optional scalar As Boolean = False) As Object
        ' Each call opens its own connection, and several statements separated by ';' can go in
        ' one call. With scalar set, it returns the first column of the first row; otherwise it
        ' returns the affected row count.
        Using c As New MySqlConnection("server=localhost;uid=dashboard;pwd=dashboard;SSLMode=None;database=" & database)
            c.Open()
            Dim cmd As New MySqlCommand(sql, c)
            Return If(scalar, cmd.ExecuteScalar(), cmd.ExecuteNonQuery())
        End Using
    End Function

    Shared Function Count(database As String, table As String, Optional where As String = "1") As Integer
        ' The default "1" makes the condition WHERE 1, which counts every row. ExecuteScalar's
        ' long is converted with CInt.
        Return CInt(Exec(database, "SELECT COUNT(*) FROM " & table & " WHERE " & where, True))
    End Function

    Shared Sub Setup()
        ' dev6 holds the two CSV exports and the thumbnail image.
        Dim dir As String = IO.Path.Combine(AppFixture.WorkDir, "dev6")
        IO.Directory.CreateDirectory(dir)
        ' The column list is left unclosed so the third device's table can append two columns; the
        ' other callers close it with ")".
        Dim reports As String = "(ReportID int, SectorID int, LclTime datetime, GmtTime datetime, X1 int, Y1 int, SizeX int, SizeY int, Thumbnail blob, Reference varchar(99) NOT NULL, OverallGrade varchar(99), DecodedText varchar(99)"
        Dim data As String = "CREATE TABLE ReportData (ReportID int, ParameterName varchar(99), ParameterValue varchar(99) NOT NULL, Category int, Sequence int);"
        ' Each device database is dropped and recreated, so a rerun starts empty.
        For Each d In {"ms", "ax", "rea", "off", "ax2"}
            Exec(Db, "DROP DATABASE IF EXISTS " & Db & "_" & d & "; CREATE DATABASE " & Db & "_" & d)
        Next
        ' Device 603's database gets the same schema but no rows.
        Dim microscan As String = "CREATE TABLE Reports " & reports & "); " & data &
             "CREATE TABLE Settings (Category varchar(99), SettingName varchar(99), SettingValue varchar(99));
              CREATE TABLE Calibration (SerialNumber varchar(99), LastCalDate datetime);
              CREATE TABLE AuditTrail (LclTime datetime, GmtTime datetime, OperatorID varchar(99), Message text);
              CREATE TABLE CalibrationHistory (LclTime datetime, GmtTime datetime, OperatorID varchar(99), OperatorName varchar(99), Decodability varchar(9), Contrast varchar(9), Modulation varchar(9), Rmax varchar(9), SerialNumber varchar(99), FieldOfView double);"
        Exec(Db & "_off", microscan)
        ' Setting Camera/DefaultSN '4711' is looked up again under Associations, giving
        ' 'LVS-SN-98765', which the scan test expects as the serial. Two reports with three
        ' ReportData rows each give the at-least-6 check. Three audit rows and two calibration
        ' rows are seeded, one of each dated 2023.
        Exec(Db & "_ms", microscan &
             "INSERT INTO Settings VALUES ('Camera','DefaultSN','4711'), ('Associations','4711','LVS-SN-98765'), ('Database','Version','LVS-95xx Version 4.4');
              INSERT INTO Calibration VALUES ('47116', '2024-02-01');
              INSERT INTO Reports VALUES (1,0,'2024-03-14 09:00:00','2024-03-14 08:00:00',0,0,0,0,NULL,'MS-REF-1','3.5/10/660','MS-DATA-1'),
                                         (2,0,'2024-03-14 09:05:00','2024-03-14 08:05:00',0,0,0,0,NULL,'MS-REF-2','2.0/10/660','MS-DATA-2');
              INSERT INTO ReportData VALUES (1,'Overall grade','3.5/10/660',0,1), (1,'Reference','MS-REF-1',0,2), (1,'Symbology','EAN-13',2,3),
                                            (2,'Overall grade','2.0/10/660',0,1), (2,'Reference','MS-REF-2',0,2), (2,'Symbology','EAN-13',2,3);
              INSERT INTO AuditTrail VALUES ('2024-03-14 08:00:00','2024-03-14 07:00:00','op1','Audit in period one'),
                                            ('2024-03-14 08:30:00','2024-03-14 07:30:00','op2','Audit in period two'),
                                            ('2023-01-02 08:00:00','2023-01-02 07:00:00','op1','Audit before period');
              INSERT INTO CalibrationHistory VALUES ('2024-03-13 07:00:00','2024-03-13 06:00:00','op1','Calib Operator','0.90','80','0.75','85','CAL-SN-777',12.5),
                                                    ('2023-01-02 07:00:00','2023-01-02 06:00:00','op1','Old Operator','0.90','80','0.75','85','CAL-SN-OLD',12.5);")

        ' Axicon 1D: the 57 CSV columns go to axicon, then to Reports and ReportData (mm/dd/yyyy dates, the
        ' later day in the earlier month: report 1 is AX-1).
        Dim axcols As String = "Code Product Reference ScanFile Date Time UIVersion SerialNumber Aperture Wavelength LastCalISO Grade GradeANSI ApertureRefNum NumScans Symbology XDim Ratio Encodation NumElements_1 PCS Gain Tolerance MAgOrRatio StructureOKPass StructureOKFail CDOKPass CDOKFail LeftMarginOKPass LeftMarginOKFail RightMarginOKPass RightMarginOKFail GradeInfo RMin RMax SymbolContrast MinEdgeContrast Modulation Defects Decodability Decode RMinPercent RMaxPercent Threshold_1 SymbolContrastPercent MinEdgeContrastPercent ModulationPercent DefectsPercent DecodabilityPercent DecodePercent RMinANSI SymbolContrastANSI MinEdgeContrastANSI ModulationANSI DefectsANSI DecodabilityANSI DecodeANSI"
        ' Builds one varchar column for each CSV header name.
        Exec(Db & "_ax", "CREATE TABLE axicon (" & String.Join(", ", axcols.Split(" "c).Select(Function(c) c & " varchar(99)")) & "); CREATE TABLE Reports " & reports & "); " & data)
        Dim csv As New List(Of String) From {axcols.Replace(" ", ";")}
        For Each r In {"AX-1;10:11:12;02/20/2024", "AX-2;10:12:00;03/15/2024"}
            ' Fields by index: 0 Code, 2 Reference, 4 Date, 5 Time, 10 LastCalISO, 15 Symbology,
            ' 32 GradeInfo. The first entry yields Code "AX-1-DATA" dated 02/20/2024 at 10:11:12,
            ' and the sync test expects this as report 1's decoded text. Every other field is
            ' "10".
            Dim v As String() = Enumerable.Repeat("10", 57).ToArray
            v(0) = r.Split(";"c)(0) & "-DATA" : v(2) = r.Split(";"c)(0) & "-REF" : v(4) = r.Split(";"c)(2) : v(5) = r.Split(";"c)(1)
            v(10) = "2024-01-10" : v(15) = "EAN-13" : v(32) = "3.5/06/660"
            csv.Add(String.Join(";", v))
        Next
        ' Device 601's syncfile names this file.
        IO.File.WriteAllLines(IO.Path.Combine(dir, "axicon.csv"), csv)

        ' Axicon 2D: a CSV file a report, 39 quoted fields, into axicon with its ReportID; staging tables empty.
        ' scan3's name is in reports already, scan4 holds a blank line: both end in error.
        Dim dir2d As String = IO.Path.Combine(AppFixture.WorkDir, "dev2d")
        ' The 2D device works with three subfolders: process, reports and error. The sync test
        ' checks which files end up in each.
        For Each d In {"process", "reports", "error"}
            IO.Directory.CreateDirectory(IO.Path.Combine(dir2d, d))
        Next
        ' Column 0 is Code, 3 is Date, 4 is Grade, 14 is Rmin and 15 is Rmax. The names, including
        ' BarGrothY, are used as they stand.
        Dim cols2d As String = "Code Symbology SymbologyExt Date Grade XDim BarGrowth BarGrowthX Ydim BarGrothY Height QRVersion QRError GradeSimple Rmin Rmax Contrast ECmin Modulation Defects Decodability Decode ANU GNU RM unEC CU FPD L1 L2 QZL1 QZL2 CTD AG Format Version Softwareversion Serialnumber Lastcalibration Scanfile"
        Exec(Db & "_ax2", "CREATE TABLE axicon (ReportID int, " & String.Join(", ", cols2d.Split(" "c).Select(Function(c) c & " varchar(99)")) & "); CREATE TABLE Reports " & reports & "); " & data)
        For Each r In {"1;10:20:00", "2;10:21:00", "3;10:22:00"}
            Dim v As String() = Enumerable.Repeat("10", 39).ToArray
            ' Dates are written day first. "15.03.2024 10:21:00" for file 2 is read back as 15
            ' March 10:21 in the sync test.
            v(0) = "AX2-DATA-" & r.Split(";"c)(0) : v(1) = "Data Matrix" : v(3) = "15.03.2024 " & r.Split(";"c)(1) : v(4) = "3.0/08/660"
            v(14) = "A (4) 12.4%" : v(15) = "80%"
            ' Each file has a "Code" header line and one line of 39 double-quoted, comma-separated
            ' fields, written to dev2d's root.
            IO.File.WriteAllLines(IO.Path.Combine(dir2d, "scan" & r.Split(";"c)(0) & ".csv"), {"Code", String.Join(",", v.Select(Function(x) """" & x & """"))})
        Next
        ' A file with this name already sits in reports, so the sync moves the root scan3.csv to
        ' error instead.
        IO.File.WriteAllText(IO.Path.Combine(dir2d, "reports", "scan3.csv"), "Code")
        IO.File.WriteAllLines(IO.Path.Combine(dir2d, "scan4.csv"), {"Code", ""})

        ' REA: 233 fields a line, numbers unquoted; a single report takes its uuid from field 31, a group (two
        ' lines, then one) its id from field 32; Xdim (field 82) in micrometres.
        Exec(Db & "_rea", "CREATE TABLE Reports " & reports & ", MeasureError int, Uuid varchar(99)); " & data)
        ' An 8×8 PNG, named only by report 1 in fields 100 and 101. It gives the single report
        ' with a thumbnail that the sync test counts.
        Using bmp As New Bitmap(8, 8)
            bmp.Save(IO.Path.Combine(dir, "thumb.png"), Imaging.ImageFormat.Png)
        End Using
        ' The header holds 233 names, H0 to H232.
        csv = New List(Of String) From {String.Join(";", Enumerable.Range(0, 233).Select(Function(i) "H" & i))}
        For Each r In {"1;11:00:00;thumb.png;", "2a;11:05:00;;grp-rea-2", "2b;11:05:00;;grp-rea-2", "3;11:10:00;;grp-rea-3"}
            Dim v As String() = Enumerable.Repeat("", 233).ToArray
            Dim p As String() = r.Split(";"c)
            v(0) = "REA VeriCube 2.1" : v(11) = "2024-03-15 " & p(1) : v(13) = "DataMatrix" : v(14) = "REA-DATA-" & p(0)
            ' Field 82 holds 330.0 µm; the sync test expects it as 0.33 mm. Field 31 supplies
            ' report 1's uuid "uuid-rea-1", and the test expects fields 29 and 30 as the grade
            ' "3.0 (B)".
            v(28) = "2.5" : v(29) = "3.0" : v(30) = "B" : v(31) = "uuid-rea-" & p(0) : v(32) = p(3) : v(35) = "4" : v(82) = "330.0" : v(174) = "REA-REF-" & p(0)
            ' Field 100 gets the folder only when a picture name is given.
            v(100) = If(p(2) = "", "", dir) : v(101) = p(2)
            ' A non-empty field made only of digits and dots stays bare; every other field is
            ' quoted, the empty ones included. For example, "330.0" stays bare, while "B" and
            ' "2024-03-15 11:00:00" are quoted.
            csv.Add(String.Join(";", v.Select(Function(x) If(x <> "" AndAlso x.All(Function(c) Char.IsDigit(c) OrElse c = "."c), x, """" & x & """"))))
        Next
        IO.File.WriteAllLines(IO.Path.Combine(dir, "rea.csv"), csv)

        ' Registered as FormSettingsDevices saves them: devices, devicedb, date format (setting 7).
        Dim pass As String = encodeCipher("dashboard")
        ' Each entry holds id, name, devicetyp, syncpath, syncfile and database suffix. It is
        ' split on ',', so the temp path must contain no comma.
        For Each d In {"600,'MS 600',1,'','','ms'", "601,'Axicon 601',6,'" & dir & "','axicon.csv','ax'", "602,'REA 602',9,'" & dir & "','rea.csv','rea'", "603,'Offline 603',4,'','','off'", "604,'Axicon 604',12,'" & dir2d & "','','ax2'"}
            Dim f As String() = d.Split(","c)
            Exec(Db, "INSERT INTO devices (id, name, devicetyp, syncpath, syncfile) VALUES (" & String.Join(",", f.Take(5)) & ")")
            ' The id and devid are the same. The suffix has its quotes trimmed, so "'ms'" gives
            ' the database Db & "_ms". The password is the value produced by encodeCipher above.
            Exec(Db, "INSERT INTO devicedb (id, devid, dbname, dbserver, dbport, dbuser, dbpass, dbms) VALUES (" & f(0) & "," & f(0) & ",'" & Db & "_" & f(5).Trim("'"c) & "','localhost',3306,'dashboard','" & pass & "',0)")
        Next
        Exec(Db, "INSERT INTO usersettings VALUES (0, 1, 7, 601, '1')")
        ' The device cache is reloaded and the labels rebuilt so that tiles and left labels exist
        ' for 600 to 604.
        AppFixture.Ui(Sub()
                          ModSQL.LoadDevices()
                          frmStartup.CreateDeviceLabels()
                      End Sub)
    End Sub

    ''' <summary>
    ''' The condition is checked before any sleep, so one that already holds returns at once.
    ''' Otherwise it is polled every 250 ms, and the Assert fails with "timeout: " and the
    ''' description once the deadline has passed.
    ''' </summary>
    Shared Sub WaitFor(cond As Func(Of Boolean), what As String, Optional seconds As Integer = 30)
        Dim until As Date = Now.AddSeconds(seconds)
        While Not cond()
            Assert.True(Now < until, "timeout: " & what)
            Threading.Thread.Sleep(250)
        End While
    End Sub

    Shared Function DbActive(id As Integer) As Integer
        Dim v As Integer
        ' Reads dbactive from the program's cached device row on the UI thread. The tests expect 1
        ' for reachable, -1 after the database is dropped and 0 after a failed worker.
        AppFixture.Ui(Sub() v = CInt(ModSQL.GetDeviceRow(id)("dbactive")))
        Return v
    End Function

    ''' <summary>Lets the next Timer1 tick scan the devices and waits until each has the state.</summary>
    Shared Sub Scan(states As Integer())
        ' Moving ConnTime back by more than ConnTimeout seconds makes the next timer tick treat a
        ' scan as due. With ConnTimeout 60, for example, ConnTime becomes now minus 61 seconds.
        AppFixture.Ui(Sub() ConnTime = Now.AddSeconds(-ConnTimeout - 1))
        ' The length of states decides how many devices, taken in Ids order, must reach their
        ' state within 30 seconds.
        WaitFor(Function() Enumerable.Range(0, states.Length).All(Function(i) DbActive(Ids(i)) = states(i)), "scan")
    End Sub

    Shared Function Tile(id As Integer) As DevicePanel
        ' Searches only the direct children of the devices view and returns Nothing when no tile
        ' has that id.
        Return frmStartup.MdiDevices.Controls.OfType(Of DevicePanel).FirstOrDefault(Function(p) p.id = id)
    End Function

    ''' <summary>Devices view, scanned, the tile of id selected and the pickers set to March 2024.</summary>
    Shared Sub SelectDevice(id As Integer)
        AppFixture.Click(frmStartup.LblBtn4)
        ' Scans only if the device is not already reachable, and then waits for just 600 to 602.
        ' Device 603, left at -1 by the scan test, therefore does not block later tests.
        If DbActive(id) <> 1 Then Scan({1, 1, 1})
        AppFixture.Ui(Sub()
                          ' The pickers are UI controls, so they are set on the UI thread.
                          frmStartup.dtpFrom.Value = Period(0)
                          frmStartup.dtpTo.Value = Period(1)
                      End Sub)
        Dim t As DevicePanel = Nothing
        AppFixture.Ui(Sub() t = Tile(id))
        AppFixture.Click(t)
    End Sub

    ''' <summary>Clicks a menu entry and returns the text of the one PDF it wrote in the reports folder.</summary>
    Shared Function MenuPdf(menu As Label, prefix As String) As String
        ' strReportPath resolves against the current directory, which the fixture set to WorkDir.
        Dim folder As String = IO.Path.GetFullPath(strReportPath)
        Dim before As String() = IO.Directory.GetFiles(folder, prefix & "*.pdf")
        AppFixture.Click(menu)
        ' Click waits through Invoke until the menu handler returns, so a PDF written inside the
        ' handler already exists here. Exactly one new file with the prefix must appear.
        Dim made As String() = IO.Directory.GetFiles(folder, prefix & "*.pdf").Except(before).ToArray
        Assert.Single(made)
        ' An external text extractor writes the PDF's text to standard output ("-"). The output is
        ' read to the end before WaitForExit, so a full pipe cannot stall the process.
        Using p As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & made(0) & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim text As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    <Fact>
    Public Sub DevicesViewShowsATilePerDeviceToSelectAndSwitch()
        SelectDevice(601)
        Dim names As New List(Of String)
        Dim selected, active As Boolean
        AppFixture.Ui(Sub()
                          names = Ids.Select(Function(i) Tile(i).DeviceName.Text & "/" & Tile(i).Devicetyp.Text & "/" & Tile(i).Manufacturer.Text).ToList
                          selected = Tile(601).Selected And Not Tile(600).Selected
                      End Sub)
        ' Each entry reads name/type/manufacturer in Ids order.
        Assert.Equal({"MS 600/9505/Microscan", "Axicon 601/6000/Axicon", "REA 602/VeriCube/REA", "Offline 603/9580/Microscan"}, names)
        Assert.True(selected)
        Assert.Equal(601, frmStartup.MdiDevices.DeviceID)

        ' The tile switches the device like its left label does, whichever was used before.
        Dim label As Label = frmStartup.PanelLeftContentDevices.Controls.OfType(Of Label).First(Function(l) l.Text = "Axicon 601")
        ' The trailing digit of each step is the state expected afterwards. The label and the
        ' tile's double-click each toggle 601 in ReportDevices, so the steps alternate on, off,
        ' on, off across both controls.
        For Each [step] In {"label 1", "tile 0", "tile 1", "label 0"}
            If [step].StartsWith("label") Then
                AppFixture.Click(label)
            Else
                ' OnDoubleClick is protected, so it is raised through reflection.
                AppFixture.Ui(Sub() GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Tile(601), New Object() {EventArgs.Empty}))
            End If
            Dim idColour As Color
            AppFixture.Ui(Sub()
                              active = ModSQL.ReportDevices.Contains(601)
                              ' The device's ID label is the left label whose text is "601".
                              idColour = frmStartup.PanelLeftContentDevices.Controls.OfType(Of Label).First(Function(l) l.Text = "601").BackColor
                          End Sub)
            Assert.Equal([step].EndsWith("1"), active)
            ' The reachable device's ID label is highlighted only while it is switched on.
            Assert.Equal(If(active, myColor.db_green, myColor.db_midgray), idColour)
        Next
    End Sub

    <Fact>
    Public Sub SynchroOfADeletedUserShowsNoName()
        ' Ids 918 and 698 belong to this test alone and are cleared before and after. The inserted
        ' user is inactive, and its synchro name is expected to be "".
        Exec(Db, "DELETE FROM users WHERE Id = 918; DELETE FROM usersettings WHERE paramid = 698")
        Exec(Db, "INSERT INTO users (Id, Login, Active) VALUES (918, 'h18gone', 0); INSERT INTO usersettings (userid, sectionid, sectiontyp, paramid, paramvalue) VALUES (918, 1, 5, 698, '1')")
        Try
            Dim name As String = Nothing
            AppFixture.Ui(Sub() name = ModSQL.GetSynchroName(698))
            Assert.Equal("", name)
        Finally
            Exec(Db, "DELETE FROM users WHERE Id = 918; DELETE FROM usersettings WHERE paramid = 698")
        End Try
    End Sub

    <Fact>
    Public Sub SqliteTableClosesTheFileWhenTheQueryFails()
        ' Every connection that raises Opened is collected through the static Changed event. The
        ' handler is removed in Finally so later SQLite use is not recorded.
        Dim opened As New List(Of System.Data.SQLite.SQLiteConnection)
        Dim watch As System.Data.SQLite.SQLiteConnectionEventHandler =
            Sub(sender, e)
                If e.EventType = System.Data.SQLite.SQLiteConnectionEventType.Opened Then opened.Add(sender)
            End Sub
        ' Starting with a non-null table lets Assert.Null show that SqliteTable returned Nothing
        ' on the failed query.
        Dim t As DataTable = New DataTable
        AddHandler System.Data.SQLite.SQLiteConnection.Changed, watch
        Try
            AppFixture.Ui(Sub() t = ModSqliteDB.SqliteTable("SELECT * FROM NoSuchTable", "Data Source=" & IO.Path.Combine(AppFixture.WorkDir, "runlog.db")))
        Finally
            RemoveHandler System.Data.SQLite.SQLiteConnection.Changed, watch
        End Try
        Assert.Null(t)
        ' Exactly one connection was opened, and it ended Closed.
        Assert.Single(opened)
        Assert.Equal(ConnectionState.Closed, opened(0).State)
    End Sub

    <Fact>
    Public Sub FailedTableQueriesGiveTheirConnectionBack()
        ' Counts the server sessions whose current database is Db.
        Dim sessions As Func(Of Integer) = Function() CInt(Exec(Db, "SELECT COUNT(*) FROM information_schema.PROCESSLIST WHERE DB = '" & Db & "'", True))
        Dim before As Integer = sessions()
        For i As Integer = 1 To 4
            Dim t As DataTable = New DataTable
            AppFixture.Ui(Sub() t = ModSQL.SQLTable("SELECT * FROM NoSuchTable"))
            Assert.Null(t)
        Next
        ' The range allows for other sessions opening or closing meanwhile. Four connections kept
        ' open by the failures would give +4 and fall outside it.
        Assert.InRange(sessions() - before, -4, 1)
    End Sub

    <Fact>
    Public Sub ScanReadsTheMicroscanAndColoursAStoppedDatabaseOffline()
        AppFixture.Click(frmStartup.LblBtn4)
        ' 603's database still exists at this point, so all four devices become reachable.
        Scan({1, 1, 1, 1})
        Dim serial As String = "", software As String = "", colour As Color
        AppFixture.Ui(Sub()
                          serial = Tile(600).Serial.Text
                          software = Tile(600).Software.Text
                          colour = Tile(603).DevicePicture.BackColor
                      End Sub)
        Assert.Equal("LVS-SN-98765", serial)
        Assert.Equal("LVS-95xx Version 4.4", software)
        ' The serial read during the scan is also written to the devices table.
        Assert.Equal("LVS-SN-98765", Exec(Db, "SELECT serial FROM devices WHERE id = 600", True))
        Assert.Equal(myColor.db_green, colour)

        ' Stopped: the database is gone and so are its open connections.
        Exec(Db, "DROP DATABASE " & Db & "_off")
        ' GROUP_CONCAT yields NULL when no session is left, and its ToString gives no entries
        ' after RemoveEmptyEntries. Each remaining session is killed, so the program's open
        ' connections to the dropped database fail too.
        For Each c In Exec(Db, "SELECT GROUP_CONCAT(id) FROM information_schema.processlist WHERE db = '" & Db & "_off'", True).ToString.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            Exec(Db, "KILL " & c)
        Next
        ' Only 603 changes, to -1; the other three stay at 1.
        Scan({1, 1, 1, -1})
        Dim label As Color
        AppFixture.Ui(Sub()
                          colour = Tile(603).DevicePicture.BackColor
                          label = frmStartup.PanelLeftContentDevices.Controls.OfType(Of Label).First(Function(l) l.Text = "603").BackColor
                      End Sub)
        Assert.Equal(myColor.db_red, colour)
        Assert.Equal(myColor.db_red, label)
    End Sub

    <Fact>
    Public Sub ScanWhoseDatabaseTestThrowsLeavesTheTileIdle()
        ' The worker of device 600 ends with an error, as an OLEDB test does without the Jet
        ' provider (here Mono's OleDb stub would end the process from its finalizer).
        SelectDevice(600)
        Dim d As FormDevice = frmStartup.MdiDevices
        ' Reads private fields. bgws and bgwids are parallel lists, so the index of 600 in bgwids
        ' picks device 600's worker.
        Dim field = Function(name As String) GetType(FormDevice).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d)
        Dim worker As ComponentModel.BackgroundWorker = CType(field("bgws"), List(Of ComponentModel.BackgroundWorker))(CType(field("bgwids"), List(Of Integer)).IndexOf(600))
        Dim busy As Boolean = True
        AppFixture.Ui(Sub()
                          Tile(600).ProgressBar1.Visible = True
                          ' Calls the completion handler directly with an error result, so the
                          ' worker's own code never runs. The tile is then expected idle, with
                          ' dbactive 0 and the progress bar hidden.
                          GetType(FormDevice).GetMethod("backgroundWorker1_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d, New Object() {worker, New ComponentModel.RunWorkerCompletedEventArgs(Nothing, New InvalidOperationException("provider not registered"), False)})
                          busy = Tile(600).ProgressBar1.Visible
                      End Sub)
        Assert.Equal(0, DbActive(600))
        Assert.False(busy)
    End Sub

    <Fact>
    Public Sub SyncCopiesEveryReportWithItsDataOnce()
        SelectDevice(600)
        ' Scan does not cover 604, so its reachability is awaited separately.
        WaitFor(Function() DbActive(604) = 1, "scan")
        ' The central tables are cleared for 600 to 604 so that each count starts at zero.
        For Each t In {"Reports", "ReportData", "AuditTrail", "CalibrationHistory"}
            Exec(Db, "DELETE FROM " & t & " WHERE DeviceID BETWEEN 600 AND 604")
        Next
        ' The REA import counts each report once, and reads dot decimals where the culture's decimal is a comma.
        Exec(Db & "_rea", "DELETE FROM Reports; DELETE FROM ReportData")
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' In de-DE the decimal separator is a comma, so values such as "330.0" must still be read
        ' with a dot. The culture is restored in Finally.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal(3, ModREAreports.REARead(602, IO.Path.Combine(AppFixture.WorkDir, "dev6", "rea.csv")))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' Reports per device; the first sync logs -1 for 604, whose scan3 could not go to reports.
        Dim reports As New Dictionary(Of String, Integer) From {{"600 ms", 2}, {"601 ax", 2}, {"602 rea", 3}, {"604 ax2", 3}}
        ' The second sync must copy 0 and leave every count unchanged, which shows that reports
        ' are copied once.
        For Each first In {True, False}
            ' Log entries are counted only above the highest id seen before this round.
            Dim last As Integer = CInt(Exec(Db, "SELECT COALESCE(MAX(id), 0) FROM dashlog", True))
            ' The pattern 60[0-24] matches 600, 601, 602 and 604, but not 603.
            Dim logged As String = "logaction = 'Sync' AND id > " & last & " AND msg REGEXP '^Device: 60[0-24] Reports: "
            AppFixture.Click(frmStartup.lblMenu5)
            ' Waits on the private static BGWSyncDevices, read through reflection, until the
            ' background sync has finished.
            WaitFor(Function() Not CType(GetType(ModSync).GetProperty("BGWSyncDevices", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), ComponentModel.BackgroundWorker).IsBusy, "sync")
            Assert.Equal(4, Count(Db, "dashlog", logged & "'"))
            For Each d In reports.Keys
                Dim id As String = d.Split(" "c)(0), dev As String = Db & "_" & d.Split(" "c)(1)
                ' In the first round, 600 expects the message "Reports: 2 " and 604 expects "-1 ".
                ' In the second round every device expects "0 ".
                Dim copied As Integer = If(Not first, 0, If(id = "604", -1, reports(d)))
                Assert.Equal(1, Count(Db, "dashlog", logged.Replace("60[0-24]", id) & copied & " '"))
                Assert.Equal(reports(d), Count(dev, "Reports"))
                Assert.Equal(reports(d), Count(Db, "Reports", "DeviceID = " & id))
                ' Device 600, for example, has 2 reports × 3 rows = 6.
                Assert.True(Count(dev, "ReportData") >= 6, d)
                Assert.Equal(Count(dev, "ReportData"), Count(Db, "ReportData", "DeviceID = " & id))
            Next
            ' All three audit rows, including the 2023 one, and both calibration rows are copied,
            ' and the second round adds nothing.
            Assert.Equal(3, Count(Db, "AuditTrail", "DeviceID = 600"))
            Assert.Equal(2, Count(Db, "CalibrationHistory", "DeviceID = 600"))
        Next
        Assert.Equal("MS-DATA-2", Exec(Db, "SELECT DecodedText FROM Reports WHERE DeviceID = 600 AND ReportID = 2", True))
        Assert.Equal("AX-1-DATA", Exec(Db, "SELECT DecodedText FROM Reports WHERE DeviceID = 601 AND ReportID = 1", True))
        Assert.Equal("uuid-rea-1", Exec(Db, "SELECT Uuid FROM Reports WHERE DeviceID = 602 AND ReportID = 1", True))
        Assert.Equal("3.0 (B)", Exec(Db, "SELECT OverallGrade FROM Reports WHERE DeviceID = 602 AND ReportID = 1", True))
        ' 330.0 µm becomes 0.33, formatted G3 in the UI culture: "0.33 mm", or "0,33 mm" where the
        ' decimal is a comma.
        Assert.Equal(3, Count(Db, "ReportData", "DeviceID = 602 AND ParameterName = 'Xdim' AND ParameterValue = '" & (0.33).ToString("G3", Globalization.CultureInfo.CurrentUICulture) & " mm'"))
        Assert.Equal(1, Count(Db, "Reports", "DeviceID = 602 AND LENGTH(Thumbnail) > 0"))
        Assert.Equal(#3/15/2024 10:21:00 AM#, Exec(Db, "SELECT LclTime FROM Reports WHERE DeviceID = 604 AND DecodedText = 'AX2-DATA-2'", True))
        ' The percentage is formatted in the current culture.
        Assert.Equal(3, Count(Db, "ReportData", "DeviceID = 604 AND ParameterName = 'GT' AND ParameterValue = '" & (46.2F).ToString("#0.0") & "%'"))
        Dim dir2d As String = IO.Path.Combine(AppFixture.WorkDir, "dev2d")
        ' reports holds scan1 and scan2 plus the scan3.csv placed there in Setup, making 3. error
        ' receives the clashing scan3 and the blank-line scan4.
        Assert.Equal(3, IO.Directory.GetFiles(IO.Path.Combine(dir2d, "reports")).Length)
        Assert.Equal({"scan3.csv", "scan4.csv"}, IO.Directory.GetFiles(IO.Path.Combine(dir2d, "error")).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.Empty(IO.Directory.GetFiles(IO.Path.Combine(dir2d, "process")))
        ' Splitting an empty string yields a single element.
        Assert.Single(ModAxicon.CSVsplit("", ","))

        ' Import errors give -1: a header too short for the layout, a line without a date. A report without
        ' data copies none.
        Dim bad As String = IO.Path.Combine(AppFixture.WorkDir, "dev6", "bad.csv")
        ' A two-field header is too short for the layout, so the import returns -1.
        IO.File.WriteAllLines(bad, {"H0;H1", "x"})
        Assert.Equal(-1, ModREAreports.REARead(602, bad))
        ' The line has "no date" in field 11, so this import returns -1 as well.
        IO.File.WriteAllLines(bad, {String.Join(";", Enumerable.Range(0, 233).Select(Function(i) "H" & i)), String.Join(";", Enumerable.Range(0, 233).Select(Function(i) If(i = 11, "no date", If(i = 31, "uuid-rea-bad", ""))))})
        Assert.Equal(-1, ModREAreports.REARead(602, bad))
        ' Neither failed import added a report.
        Assert.Equal(3, Count(Db & "_rea", "Reports"))
        ' Report 99 has no data rows, so nothing is copied.
        Assert.Equal(0, ModSync.CopyReportData(600, 99))
        ' A sync sets lastsync for each of 600 to 602.
        Assert.Equal(0, Count(Db, "devices", "id BETWEEN 600 AND 602 AND lastsync IS NULL"))
    End Sub

    <Fact>
    Public Sub AuditPdfListsTheDevicesTrailOfThePeriod()
        ' Syncing directly puts device 600's audit rows in the central table whatever order the
        ' tests run in.
        ModSync.SyncDevice(600)
        SelectDevice(600)
        Dim text As String = MenuPdf(frmStartup.lblMenu1, "Audit")
        Assert.Contains("MS 600", text)
        Assert.Contains("Audit in period one", text)
        Assert.Contains("Audit in period two", text)
        Assert.DoesNotContain("Audit before period", text)
    End Sub

    <Fact>
    Public Sub AuditPdfKeepsTheTextAroundLineBreakMarkers()
        ModSync.SyncDevice(600)
        SelectDevice(600)
        ' The rows are inserted straight into the central table with <br> markers inside. They are
        ' removed by OperatorID 'op3' afterwards.
        Exec(Db, "INSERT INTO AuditTrail (DeviceID, LclTime, GmtTime, OperatorID, Message) VALUES (600, '2024-03-14 08:10:00', '2024-03-14 07:10:00', 'op3', 'Head one<br>tail one'), (600, '2024-03-14 08:20:00', '2024-03-14 07:20:00', 'op3', 'Lamp ON<br>B<br>C')")
        Try
            Dim text As String = MenuPdf(frmStartup.lblMenu1, "Audit")
            Assert.Contains("Head one<br>tail one", text)
            ' The expected text is the extracted PDF text, which has a space before the second
            ' marker.
            Assert.Contains("Lamp ON<br>B <br>C", text)
        Finally
            Exec(Db, "DELETE FROM AuditTrail WHERE DeviceID = 600 AND OperatorID = 'op3'")
        End Try
    End Sub

    <Fact>
    Public Sub CalibrationPdfListsTheDevicesHistoryOfThePeriod()
        ModSync.SyncDevice(600)
        SelectDevice(600)
        Dim text As String = MenuPdf(frmStartup.lblMenu2, "Calibration")
        Assert.Contains("Calibration Report", text)
        Assert.Contains("MS 600", text)
        Assert.Contains("Calib Operator", text)
        Assert.Contains("CAL-SN-777", text)
        ' The 2023 calibration row falls before Period and must be missing.
        Assert.DoesNotContain("CAL-SN-OLD", text)
    End Sub

    <Fact>
    Public Sub OtherMakesGetNotAvailable()
        SelectDevice(601)
        ' Cleared so that only dialogs raised by this click are checked. The default AnswerYes
        ' closes the dialog and records its text.
        AppFixture.Dialogs.Clear()
        Dim folder As String = IO.Path.GetFullPath(strReportPath)
        Dim before As Integer = IO.Directory.GetFiles(folder, "Calibration*.pdf").Length
        AppFixture.Click(frmStartup.lblMenu2)
        Assert.Contains(AppFixture.Dialogs, Function(t) t.Contains(Global.dashboard.My.Resources.Resources.NotAvailable))
        ' The calibration menu wrote no PDF for this device.
        Assert.Equal(before, IO.Directory.GetFiles(folder, "Calibration*.pdf").Length)
    End Sub
End Class
