Imports dashboard.ModSQL.DBMS
Imports dashboard.ModSQL.Devicetyp

Module ModSQL
    ''' <summary>
    ''' None (-1) is the default for every optional DBMS parameter and means "use maindbms". For
    ''' ODBC and any other value without a branch, the dispatchers return a neutral value instead of
    ''' running anything: 0, Nothing, False or DateTime.MinValue.
    ''' </summary>
    Public Enum DBMS
        None = -1
        MySQL = 0
        MSSQL = 1
        OLEDB = 2
        ODBC = 3
    End Enum

    ''' <summary>
    ''' These values match the typ column of the devicetyp table that LoadDevices3 filters on: 1
    ''' selects verifiers, which LoadDevices2 stores in dtDevices, and 2 selects validators, which
    ''' it stores in dtScanners.
    ''' </summary>
    Public Enum Devicetyp
        Verifier = 1
        Validator = 2
    End Enum

    ''' <summary>
    ''' These codes are compared with devicetyp.manufactorer in LoadDevices3 and with the manid
    ''' column in LoadReportImage. ALL (0) turns off the manufacturer filter when devices are
    ''' loaded.
    ''' </summary>
    Public Enum Manufacturer
        ALL = 0
        MICROSCAN = 1
        Axicon = 2
        Rea = 3
        Datalogic = 4
    End Enum

    ''' <summary>
    ''' Holds verifier rows in the shape LoadDevices3 builds: the joined device, type, manufacturer
    ''' and database columns, plus dbconn, dbactive, synchro and export. GetDeviceConn,
    ''' UpdateDeviceList, GetSynchroUpdate and the report SQL all read device ids from here.
    ''' </summary>
    Public dtDevices As DataTable
    ''' <summary>
    ''' Holds validator rows in the same shape as dtDevices. GetDeviceRow searches it only after
    ''' dtDevices finds no match.
    ''' </summary>
    Public dtScanners As DataTable
    ''' <summary>
    ''' Holds only active users, with Password already decoded by LoadUsers. UpdateUser and
    ''' InsertUser take their values from this table and encode the password again before writing.
    ''' </summary>
    Public dtusers As DataTable
    ''' <summary>
    ''' Holds license rows whose key occurs once in the licenses table, with NULL hash columns
    ''' turned into empty strings by LoadLicenses. FindLicense searches it.
    ''' </summary>
    Public dtlicenses As DataTable
    Public dtlog As DataTable
    Public dtReports As DataTable
    Public dtAnalyse As DataTable
    ''' <summary>
    ''' Replaced on every LoadReportData call, so it only holds the parameters of the report loaded
    ''' most recently.
    ''' </summary>
    Public dtReportdata As DataTable
    Public dtHints As DataTable
    Public dtExport As DataTable
    Public dtProducts As DataTable
    ''' <summary>
    ''' ReportMin, ReportMax, ReportMinDate and ReportMaxDate are set by GradeReports to the
    ''' smallest and largest report ID and LclTime among the rows it processed, including rows it
    ''' later deletes.
    ''' </summary>
    Public ReportMin As Integer
    Public ReportMax As Integer
    Public ReportMinDate As DateTime
    Public ReportMaxDate As DateTime
    ''' <summary>
    ''' Holds device ids shown in reports. LoadDevices2 copies membership here into each device
    ''' row's active column. In filtered mode GradeReports rebuilds the list from the devices that
    ''' appear in the results.
    ''' </summary>
    Public ReportDevices As New List(Of Integer)
    ''' <summary>
    ''' DeleteDevice removes a deleted device's id from this list as well as from ReportDevices.
    ''' </summary>
    Public ProcessDevices As New List(Of Integer)
    Public ProcessValidators As New List(Of Integer)
    Public DbMinDate As DateTime
    Public DevicesSyncing As Boolean = False

    ''' <summary>
    ''' The bound 20 gives 21 entries (indices 0 to 20), both for the sort directions and for the
    ''' matching field names.
    ''' </summary>
    Public ReportsOrder(20) As SqlClient.SortOrder
    Public ReportsOrderField(20) As String

    ''' <summary>
    ''' Indexed by devicetyp id. With 101 slots, LoadDevices3 ids 0 to 100 fit, and LoadDeviceImages
    ''' skips any type whose id is above the upper bound.
    ''' </summary>
    Public DeviceImages(100) As Image

    ''' <summary>
    ''' Upadet database tables for changes in new software release
    ''' </summary>
    Public Sub UpdateDB()

        GetDbConn(MSSQL, "devpc.example\SQLEXPRESS01", CStr(0), "dashboard", "sa", strPW)

        ' Each table is created only when TestTable finds no table of that name in the catalog
        ' named by strDB. A second run of UpdateDB therefore skips this step.
        If TestTable(strDB, "AuditTrail") = False Then
            SQLExec("CREATE TABLE AuditTrail (" &
                    "DeviceID int(11) Not NULL DEFAULT '0'," &
                    "LclTime datetime DEFAULT NULL, " &
                    "GmtTime datetime Default NULL," &
                    "OperatorID varchar(255) DEFAULT NULL," &
                    "Message varchar(4000) Default NULL)")
        End If

        If TestTable(strDB, "CalibrationHistory") = False Then
            SQLExec("CREATE TABLE CalibrationHistory (" &
                    "DeviceID int(11) NOT NULL DEFAULT '0'," &
                    "LclTime datetime DEFAULT NULL," &
                    "GmtTime datetime DEFAULT NULL," &
                    "OperatorID varchar(255) Default NULL," &
                    "OperatorName varchar(255) DEFAULT NULL," &
                    "Exposure Double Default NULL," &
                    "Decodability varchar(255) DEFAULT NULL," &
                    "Contrast varchar(255) Default NULL," &
                    "Modulation varchar(255) DEFAULT NULL," &
                    "Rmax varchar(255) Default NULL," &
                    "Vavg varchar(255) DEFAULT NULL," &
                    "SerialNumber varchar(255) Default NULL," &
                    "FieldOfView double DEFAULT NULL)")
        End If

        ' Comments needs separate DDL for each dialect. In both, the composite primary key on
        ' DeviceID and ReportID allows at most one comment per report, and SaveCommentText relies
        ' on this when it picks insert or update.
        If TestTable(strDB, "Comments") = False Then
            If maindbms = MySQL Then
                SQLExec("CREATE TABLE Comments (" &
                        "DeviceID int(11) NOT NULL DEFAULT '0'," &
                        "ReportID int(11) NOT NULL DEFAULT '0'," &
                        "CommentText longtext," &
                        "PRIMARY KEY (DeviceID,ReportID))")
            End If
            If maindbms = MSSQL Then
                SQLExec("CREATE TABLE Comments(" &
                        "DeviceID int NOT NULL DEFAULT '0'," &
                        "ReportID int NOT NULL DEFAULT '0'," &
                        "CommentText varchar(max) NULL," &
                        "CONSTRAINT PK_comments PRIMARY KEY CLUSTERED (DeviceID,ReportID))")
            End If
        End If

        ' ReportParam rows are added in batches chained on the current MAX(ID). Each batch runs
        ' only when the table ends exactly where the previous batch stopped. A table at 57
        ' therefore goes through every batch in turn (57, 66, 68, 70, 77, 78, 79, 80, up to 81). A
        ' table already past a step skips it, and an ID that matches no step gets no rows.
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam") = 57 Then
            SQLExec("INSERT INTO ReportParam VALUES  " &
                    "(58,'Version','Version','Ver.','Version','QR Code Version',0,0,2,1,0,20)," &
                    "(59,'Version info','Version info','V.Info','Version Info','Version Information',1,0,2,0,1,20)," &
                    "(60,'Format info','Format Info','F.Info','Format Info','Format Information',1,0,2,1,0,20)," &
                    "(61,'Segment A1','Segment A1','A1','Segment A1','Segment A1',1,0,2,0,1,20)," &
                    "(62,'Segment A2','Segment A2','A2','Segment A2','Segment A2',1,0,2,0,1,20)," &
                    "(63,'Segment A3','Segment A3','A3','Segment A3','Segment A3',1,0,2,0,1,20)," &
                    "(64,'Segment B1','Segment B1','B1','Segment B1','Segment B1',1,0,2,0,1,20)," &
                    "(65,'Segment B2','Segment B2','B2','Segment B2','Segment B2',1,0,2,0,1,20)," &
                    "(66,'Segment C','Segment C','C','Segment C','Segment C',1,0,2,0,1,20);")
        End If
        ' ReportParam (German texts) and ReportParam_en (English texts) are checked separately.
        ' One can catch up even when the other already holds the rows, as long as the two tables
        ' keep the same ID sequence.
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam_en") = 57 Then
            SQLExec("INSERT INTO ReportParam_en VALUES  " &
                    "(58,'Version','Version','Ver.','Version','QR Code Version',0,0,2,1,0,20)," &
                    "(59,'Version info','Version info','V.Info','Version Info','Version Information',1,0,2,0,1,20)," &
                    "(60,'Format info','Format Info','F.Info','Format Info','Format Information',1,0,2,1,0,20)," &
                    "(61,'Segment A1','Segment A1','A1','Segment A1','Segment A1',1,0,2,0,1,20)," &
                    "(62,'Segment A2','Segment A2','A2','Segment A2','Segment A2',1,0,2,0,1,20)," &
                    "(63,'Segment A3','Segment A3','A3','Segment A3','Segment A3',1,0,2,0,1,20)," &
                    "(64,'Segment B1','Segment B1','B1','Segment B1','Segment B1',1,0,2,0,1,20)," &
                    "(65,'Segment B2','Segment B2','B2','Segment B2','Segment B2',1,0,2,0,1,20)," &
                    "(66,'Segment C','Segment C','C','Segment C','Segment C',1,0,2,0,1,20);")
        End If
        ' Adds IDs 67 and 68 only when the previous batch left the table ending at 66.
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam") = 66 Then
            SQLExec("INSERT INTO ReportParam VALUES  " &
                    "(67,'GS1 Pass/Fail','GS1 Datenstruktur','GS1 St.','GS1 Datenstruktur','GS1 Datenstruktur',0,1,1,2,0,18)," &
                    "(68,'GS1 Data Structure Pass/Fail','GS1 Datenstruktur','GS1 St.','GS1 Datenstruktur','GS1 Datenstruktur',0,1,1,2,0,18);")
        End If
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam_en") = 66 Then
            SQLExec("INSERT INTO ReportParam_en VALUES  " &
                    "(67,'GS1 Pass/Fail','GS1 Data Structure','GS1 St.','GS1 Data Structure','GS1 Data Structure',0,1,1,2,0,18)," &
                    "(68,'GS1 Data Structure Pass/Fail','GS1 Data Structure','GS1 St.','GS1 Data Structure','GS1 Data Structure',0,1,1,2,0,18);")
        End If
        ' Adds IDs 69 and 70 only when the table ends at 68.
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam") = 68 Then
            SQLExec("INSERT INTO ReportParam VALUES  " &
                    "(69,'Symbol letter grade','ANSI Grad','ANSI','ANSI X3.182 Grad','ANSI X3.182 Grad',0,0,0,0,1,12)," &
                    "(70,'Symbol ANSI X3.182 Letter Grade','ANSI Grad','ANSI','ANSI X3.182 Grad','ANSI X3.182 Grad',0,0,0,0,1,12);")
        End If
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam_en") = 68 Then
            SQLExec("INSERT INTO ReportParam_en VALUES  " &
                    "(69,'Symbol letter grade','ANSI grade','ANSI','ANSI X3.182 letter grade','ANSI X3.182 letter grade',0,0,0,0,1,12)," &
                    "(70,'Symbol ANSI X3.182 Letter Grade','ANSI grade','ANSI','ANSI X3.182 letter grade','ANSI X3.182 letter grade',0,0,0,0,1,12);")
        End If
        ' Adds IDs 71 to 77 only when the table ends at 70. Its last ID, 77, is the value the
        ' batch further down checks for.
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam") = 70 Then
            SQLExec("INSERT INTO ReportParam VALUES  " &
                    "(71,'Cell height','X-Modul Höhe','CH','X-Modul Höhe','Größe des X-Moduls in y Richtung',0,0,1,4,0,18)," &
                    "(72,'Cell width','X-Modul Breite','CW','X-Modul Breite','Größe des X-Moduls in x Richtung',0,0,1,4,0,18)," &
                    "(73,'Total CW','Gesamtzahl Codewörter','Total CW','Gesamtzahl Codewörter','Gesamtzahl Codewörter',0,0,1,0,0,18)," &
                    "(74,'Data CW','Daten Codewörter','Data CW','Daten Codewörter','Codewörter mit Dateninhalt',0,0,1,0,0,18)," &
                    "(75,'Corrections','Korrekturen','Corrections','Korrekturen','Anzahl der Korrekturen',0,0,1,0,0,18)," &
                    "(76,'Size','Größe','Size','Größe','Größe der Matrix',0,0,1,0,0,18)," &
                    "(77,'Contrast uniformity','Kontrast Gleichmäßigkeit','CU','Kontrast Gleichmäßigkeit','Kontrast Gleichmäßigkeit',0,0,1,3,0,18);")
        End If
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam_en") = 70 Then
            SQLExec("INSERT INTO ReportParam_en VALUES  " &
                    "(71,'Cell height','Cell height','CH','Cell height','X dimemsion for y',0,0,1,4,0,18)," &
                    "(72,'Cell width','Cell width','CW','Cell width','X dimension for x',0,0,1,4,0,18)," &
                    "(73,'Total CW','Total CW','Total CW','Total CW','Total number of Codewords',0,0,1,0,0,18)," &
                    "(74,'Data CW','Data CW','Data CW','Data CW','Codewords with data content',0,0,1,0,0,18)," &
                    "(75,'Corrections','Corrections','Corrections','Corrections','Number of correstions',0,0,1,0,0,18)," &
                    "(76,'Size','Size','Size','Size','Size of the matrix',0,0,1,0,0,18)," &
                    "(77,'Contrast uniformity','Contrast uniformity','CU','Contrast uniformity','Contrast uniformity',0,0,1,3,0,18);")
        End If

        ' These renames, and the column additions below, have no existence check. They are sent on
        ' every run, whether or not a column already has its new name.
        If maindbms = MySQL Then
            SQLExec("ALTER TABLE users CHANGE Factory Company varchar(45);")
            SQLExec("ALTER TABLE users CHANGE Function JobTitle varchar(45);")
            SQLExec("alter table AuditTrail drop primary key")
            SQLExec("ALTER TABLE dashlog CHANGE user username varchar(45);")
            SQLExec("ALTER TABLE dashlog CHANGE host hostname varchar(45);")
            SQLExec("ALTER TABLE dashlog CHANGE action logaction varchar(45);")
        End If

        ' SQL Server renames a column with sp_rename and a dotted table.column path. Function is
        ' bracketed because it is a T-SQL keyword.
        If maindbms = MSSQL Then
            SQLExec("sys.sp_rename 'dbo.users.Factory', 'Company', 'COLUMN'")
            SQLExec("sys.sp_rename 'dbo.users.[Function]', 'JobTitle', 'COLUMN'")
            SQLExec("sys.sp_rename 'dbo.dashlog.action', 'logaction', 'COLUMN'")
            SQLExec("sys.sp_rename 'dbo.dashlog.user', 'username', 'COLUMN'")
            SQLExec("sys.sp_rename 'dbo.dashlog.host', 'hostname', 'COLUMN'")
        End If

        ' icon holds the image bytes that LoadDeviceImages decodes. typ defaults to 1, so existing
        ' device types count as verifiers in LoadDevices3's typ filter.
        If maindbms = MySQL Then
            SQLExec("ALTER TABLE devicetyp ADD COLUMN typ INT(11) DEFAULT 1")
            SQLExec("ALTER TABLE devicetyp ADD COLUMN icon MEDIUMBLOB DEFAULT NULL")
        End If

        If maindbms = MSSQL Then
            SQLExec("ALTER TABLE devicetyp ADD typ INT DEFAULT 1")
            SQLExec("ALTER TABLE devicetyp ADD icon VARBINARY(MAX) DEFAULT NULL")
        End If

        ' Stores the running application version as the setting for user 0, section Common, type
        ' 0, parameter 0. SetUserSetting inserts it on the first run and updates it afterwards.
        SetUserSetting(0, UserSections.Common, 0, 0, Application.ProductVersion)

        ' Continues the ReportParam chain: 77 gets ID 78, and the next blocks add 79, 80 and 81
        ' one at a time.
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam") = 77 Then
            SQLExec("INSERT INTO ReportParam VALUES  " &
                    "(78,'CQmas remark','CQmas Bemerkung','CQrem','CQmas Bemerkung','zusätzliche Bemerkung durch Benutzer',0,1,1,0,0,40)")
        End If
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam_en") = 77 Then
            SQLExec("INSERT INTO ReportParam_en VALUES  " &
                    "(78,'CQmas remark','CQmas remark','CQrem','CQmas remark','additional remark from operator',0,1,1,0,0,40)")
        End If

        If SQLGetInt("SELECT MAX(ID) FROM ReportParam") = 78 Then
            SQLExec("INSERT INTO ReportParam VALUES  " &
                    "(79,'Uuid','Eindeutige ID','Uuid','Eindeutige ID','Eindeutige ID für Messung',0,1,1,0,0,20)")
        End If
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam_en") = 78 Then
            SQLExec("INSERT INTO ReportParam_en VALUES  " &
                    "(79,'Uuid','Unique id','Uuid','Unique id','Unique id for measurement',0,1,1,0,0,20)")
        End If

        If SQLGetInt("SELECT MAX(ID) FROM ReportParam") = 79 Then
            SQLExec("INSERT INTO ReportParam VALUES  " &
                    "(80,'Angle','Winkel','Winkel','Winkel','Lage des Codes in Grad',0,0,1,0,0,18)")
        End If
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam_en") = 79 Then
            SQLExec("INSERT INTO ReportParam_en VALUES  " &
                    "(80,'Angle','Angle','Angle','Angle','Position of the code in degrees',0,0,1,0,0,18)")
        End If

        If SQLGetInt("SELECT MAX(ID) FROM ReportParam") = 80 Then
            SQLExec("INSERT INTO ReportParam VALUES  " &
                    "(81,'Structure','Struktur','Strukt','Struktur','Barcode Struktur bei 2D Codes',1,0,1,2,0,18)")
        End If
        If SQLGetInt("SELECT MAX(ID) FROM ReportParam_en") = 80 Then
            SQLExec("INSERT INTO ReportParam_en VALUES  " &
                    "(81,'Structure','Structure','Struct','Structure','Structure of 2D Codes',1,0,1,2,0,18)")
        End If

        ' Adds the Uuid column to reports. On SQL Server it is NOT NULL with default '', so rows
        ' that already exist are filled with an empty string.
        If maindbms = MySQL Then
            SQLExec("ALTER TABLE reports ADD COLUMN Uuid varchar(45) DEFAULT ''")
        End If

        If maindbms = MSSQL Then
            SQLExec("ALTER TABLE reports ADD Uuid varchar(45) NOT NULL DEFAULT ''")
        End If

    End Sub

    ''' <summary>
    ''' Establish global database connection
    ''' </summary>
    ''' <param name="SQLTyp">Database management system (DBMS)</param>
    ''' <returns>True on connection error</returns>
    Public Function globalconn(SQLTyp As DBMS) As Boolean
        ' The helper's result is stored in gMySQLConn or gMSSQLConn. The function returns True
        ' when that result is Nothing and False otherwise. Any other DBMS value returns False
        ' without opening anything.
        Select Case SQLTyp
            Case DBMS.MySQL
                gMySQLConn = globalMyConn()
                If gMySQLConn Is Nothing Then globalconn = True Else globalconn = False
            Case DBMS.MSSQL
                gMSSQLConn = globalMSConn()
                If gMSSQLConn Is Nothing Then globalconn = True Else globalconn = False
            Case Else
                globalconn = False
        End Select
    End Function

    ''' <summary>
    ''' Substitute for the database open call
    ''' </summary>
    ''' <param name="SQLTyp">Database management system (DBMS)</param>
    ''' <returns>Error if open failed</returns>
    Public Function DBConnect(SQLTyp As DBMS) As Boolean
        ' Hands off to the backend-specific connect routine. Backends without one, including OLE
        ' DB and ODBC, return False.
        Select Case SQLTyp
            Case DBMS.MySQL
                DBConnect = myDBConnect()
            Case DBMS.MSSQL
                DBConnect = msDBConnect()
            Case Else
                DBConnect = False
        End Select
    End Function

    ''' <summary>
    ''' General function to execute SQL command with no return value
    ''' </summary>
    ''' <param name="strSQL">SQL statement to be executed</param>
    ''' <param name="SQLTyp">Database management system (DBMS)</param>
    ''' <param name="conn">Database connection</param>
    ''' <returns>Affacted records or command error on negative values error</returns>
    Public Function SQLExec(strsql As String,
                            Optional SQLTyp As DBMS = DBMS.None,
                            Optional conn As String = "") As Long

        ' Replacing None with maindbms lets most callers pass only the statement and run against
        ' the main database. conn is handed unchanged to the backend helper.
        If SQLTyp = DBMS.None Then SQLTyp = maindbms

        ' ModMSSQL and ModOleDB use the same routine names, so the calls are qualified by module.
        ' ODBC and unknown values return 0, which looks the same as a statement that affected no
        ' rows.
        Select Case SQLTyp
            Case DBMS.MySQL
                SQLExec = mySQLExec(strSQL, conn)
            Case DBMS.MSSQL
                SQLExec = ModMSSQL.msSQLExec(strSQL, conn)
            Case DBMS.OLEDB
                SQLExec = ModOleDB.msSQLExec(strSQL, conn)
            Case Else
                SQLExec = 0
        End Select

    End Function

    ''' <summary>
    ''' This overload runs on an already-open MySqlConnector connection and skips the DBMS dispatch,
    ''' so the statement goes to that exact connection.
    ''' </summary>
    Public Function SQLExec(strSQL As String, conn As MySqlConnector.MySqlConnection) As Long
        SQLExec = mySQLExec(strSQL, conn)
    End Function

    ''' <summary>
    ''' Same as the overload above, for an open SqlClient connection.
    ''' </summary>
    Public Function SQLExec(strsql As String,
                            conn As SqlClient.SqlConnection) As Long
        SQLExec = ModMSSQL.msSQLExec(strSQL, conn)
    End Function

    ''' <summary>
    ''' General function to return a DataTable
    ''' </summary>
    ''' <param name="strSQl">SQL statement to be executed</param>
    ''' <param name="SQLTyp">Database management system (DBMS)</param>
    ''' <param name="conn">Database connection</param>
    ''' <returns>DataTable or Nothing on error</returns>
    Public Function SQLTable(strSQl As String,
                             Optional SQLTyp As DBMS = DBMS.None,
                             Optional conn As String = "") As DataTable

        ' The DBMS is resolved and dispatched as in SQLExec. For ODBC or unknown values the result
        ' is Nothing.
        If SQLTyp = DBMS.None Then SQLTyp = maindbms

        Select Case SQLTyp
            Case DBMS.MySQL
                SQLTable = mySQLTable(strSQl, conn)
            Case DBMS.MSSQL
                SQLTable = ModMSSQL.msSQLTable(strSQl, conn)
            Case DBMS.OLEDB
                SQLTable = ModOleDB.msSQLTable(strSQl, conn)
            Case Else
                SQLTable = Nothing
        End Select

    End Function

    ''' <summary>
    ''' General function to return an open database connection
    ''' </summary>
    ''' <param name="SQLTyp">Database management system (DBMS)</param>
    ''' <param name="conn">Database connection</param>
    ''' <returns>Connection handle on success, Nothing on error</returns>
    Public Function SQLConn(Optional SQLTyp As DBMS = DBMS.None,
                            Optional conn As String = "") As IDbConnection
        ' Returns the common IDbConnection interface, so callers can use a MySQL, SQL Server or
        ' OLE DB connection through the same code.
        If SQLTyp = DBMS.None Then SQLTyp = maindbms

        Select Case SQLTyp
            Case DBMS.MySQL
                SQLConn = mySQLConn(conn)
            Case DBMS.MSSQL
                SQLConn = ModMSSQL.msSQLConn(conn)
            Case DBMS.OLEDB
                SQLConn = ModOleDB.msSQLConn(conn)
            Case Else
                SQLConn = Nothing
        End Select
    End Function

    ''' <summary>
    ''' General function to execute SQL stament with a single string result
    ''' </summary>
    ''' <param name="strSQL">SQL statement to be executed</param>
    ''' <param name="SQLTyp">Database management system (DBMS)</param>
    ''' <param name="conn">Database connection</param>
    ''' <returns>String retun value or null on error</returns>
    Public Function SQLGetStr(strsql As String,
                              Optional SQLTyp As DBMS = DBMS.None,
                              Optional conn As String = "") As String

        ' Dispatched as in SQLExec. Unsupported backends return Nothing rather than an empty
        ' string.
        If SQLTyp = DBMS.None Then SQLTyp = maindbms

        Select Case SQLTyp
            Case DBMS.MySQL
                SQLGetStr = mySQLGetStr(strSQL, conn)
            Case DBMS.MSSQL
                SQLGetStr = ModMSSQL.msSQLGetStr(strSQL, conn)
            Case DBMS.OLEDB
                SQLGetStr = ModOleDB.msSQLGetStr(strSQL, conn)
            Case Else
                SQLGetStr = Nothing
        End Select

    End Function

    ''' <summary>
    ''' General function to execute SQL command with an integer return
    ''' </summary>
    ''' <param name="strSQL">SQL statement to be executed</param>
    ''' <param name="SQLTyp">Database management system (DBMS)</param>
    ''' <param name="conn">Database connection</param>
    ''' <returns>Integer retun value or zero on error</returns>
    Public Function SQLGetInt(strSQL As String,
                              Optional SQLTyp As DBMS = DBMS.None,
                              Optional conn As String = "") As Integer

        ' Dispatched as in SQLExec. Unsupported backends return 0, which cannot be told apart from
        ' a real zero count. TestTable, SaveCommentText and the save routines all branch on this
        ' value.
        If SQLTyp = DBMS.None Then SQLTyp = maindbms

        Select Case SQLTyp
            Case DBMS.MySQL
                SQLGetInt = mySQLGetInt(strSQL, conn)
            Case DBMS.MSSQL
                SQLGetInt = ModMSSQL.msSQLGetInt(strSQL, conn)
            Case DBMS.OLEDB
                SQLGetInt = ModOleDB.msSQLGetInt(strSQL, conn)
            Case Else
                SQLGetInt = 0
        End Select

    End Function

    ''' <summary>
    ''' Runs on a given open MySqlConnector connection, without DBMS dispatch.
    ''' </summary>
    Public Function SQLGetInt(strSQL As String, conn As MySqlConnector.MySqlConnection) As Integer
        SQLGetInt = mySQLGetInt(strSQL, conn)
    End Function

    ''' <summary>
    ''' Runs on a given open SqlClient connection, without DBMS dispatch.
    ''' </summary>
    Public Function SQLGetInt(strsql As String, conn As SqlClient.SqlConnection) As Integer
        SQLGetInt = ModMSSQL.msSQLGetInt(strSQL, conn)
    End Function

    ''' <summary>
    ''' General function to execute SQL statement with date return value
    ''' </summary>
    ''' <param name="strSQL">SQL statement to be executed</param>
    ''' <param name="SQLTyp">Database management system (DBMS)</param>
    ''' <param name="conn">Database connection</param>
    ''' <returns>Date retun value or MinValue on error</returns>
    Public Function SQLGetDate(strsql As String,
                               Optional SQLTyp As DBMS = DBMS.None,
                               Optional conn As String = "") As DateTime

        ' Dispatched as in SQLExec. Unsupported backends return DateTime.MinValue, which
        ' GetDeviceData writes to the database as NULL.
        If SQLTyp = DBMS.None Then SQLTyp = maindbms

        Select Case SQLTyp
            Case DBMS.MySQL
                SQLGetDate = mySQLGetDate(strSQL, conn)
            Case DBMS.MSSQL
                SQLGetDate = ModMSSQL.msSQLGetDate(strSQL, conn)
            Case DBMS.OLEDB
                SQLGetDate = ModOleDB.msSQLGetDate(strSQL, conn)
            Case Else
                SQLGetDate = DateTime.MinValue
        End Select

    End Function

    ''' <summary>
    ''' Test database connection
    ''' </summary>
    ''' <param name="conn">Connection string</param>
    ''' <param name="SQLTyp">Database management system (DBMS)</param>
    ''' <returns>True when database connection is successful</returns>
    Public Function TestDB(
                          conn As String,
                          Optional SQLTyp As DBMS = DBMS.None) As Boolean

        ' Tests the connection string with the chosen backend's test routine. Unsupported backends
        ' report failure (False).
        If SQLTyp = DBMS.None Then SQLTyp = maindbms

        Select Case SQLTyp
            Case DBMS.MySQL
                TestDB = myTestDB(conn)
            Case DBMS.MSSQL
                TestDB = ModMSSQL.msTestDB(conn)
            Case DBMS.OLEDB
                TestDB = ModOleDB.msTestDB(conn)
            Case Else
                TestDB = False
        End Select
    End Function

    ''' <summary>
    ''' Test for existance of a database schema/table
    ''' </summary>
    ''' <param name="schema">Schema name</param>
    ''' <param name="table">Table name</param>
    ''' <returns>True if table exists</returns>
    Public Function TestTable(schema As String, table As String) As Boolean
        Dim strsql As String

        ' MySQL treats a database as a schema, so its name is matched against TABLE_SCHEMA. SQL
        ' Server keeps the database name in TABLE_CATALOG. In both cases the schema argument must
        ' be the database name.
        Select Case maindbms
            Case DBMS.MySQL
                strSQL = "SELECT count(TABLE_NAME) " &
                     "FROM information_schema.tables " &
                     "WHERE TABLE_SCHEMA = '" & SQLStrReplace(schema) & "' " &
                     "AND TABLE_NAME = '" & SQLStrReplace(table) & "'"
            Case DBMS.MSSQL
                strSQL = "SELECT count(TABLE_NAME) " &
                         "FROM information_schema.tables " &
                         "WHERE TABLE_CATALOG = '" & SQLStrReplace(schema) & "' " &
                         "AND TABLE_NAME = '" & SQLStrReplace(table) & "'"
            Case Else
                ' Other backends run a constant query that yields 0, so TestTable always reports
                ' the table as missing for them.
                strSQL = "SELECT 0"
        End Select

        ' The table counts as present only when the count is exactly 1.
        If SQLGetInt(strSQL) = 1 Then TestTable = True Else TestTable = False

    End Function

    ''' <summary>
    ''' get database connection string from device array
    ''' </summary>
    ''' <param name="id">Device ID</param>
    ''' <returns>Device database connection string</returns>
    Public Function GetDeviceConn(id As Integer) As String
        Dim DevCount As Integer
        Dim devrows() As DataRow

        ' Searches only dtDevices, so validators are never found here. The id filter must match
        ' exactly one row, otherwise the result is an empty string.
        GetDeviceConn = ""
        devrows = dtDevices.Select("id = " & id.ToString)
        DevCount = devrows.Count
        If DevCount = 1 Then GetDeviceConn = devrows(0).Item("dbconn")
    End Function

    ''' <summary>
    ''' Searches dtDevices first and then dtScanners, and returns the first row whose id matches, so
    ''' a verifier wins over a validator with the same id. Returns Nothing when neither table holds
    ''' the id.
    ''' </summary>
    Public Function GetDeviceRow(id As Integer) As DataRow
        GetDeviceRow = Nothing

        For Each Devrow As Object In dtDevices.Rows
            If Devrow("id") = id Then
                GetDeviceRow = CType(Devrow, DataRow)
                Exit Function
            End If
        Next

        For Each Scanrow As Object In dtScanners.Rows
            If Scanrow("id") = id Then
                GetDeviceRow = CType(Scanrow, DataRow)
                Exit Function
            End If
        Next

    End Function

    Public Sub GetDeviceData(ByRef Device As DeviceData)

        Dim scnstr As String
        Dim strcal As String
        Dim strsql As String

        ' Reads the device's own Settings table through Device.dbms and Device.dbconn. The first
        ' query returns the name of the default camera setting. The second uses that value as a
        ' setting name under Associations to find the serial number.
        scnstr = SQLGetStr("Select SettingValue FROM Settings " &
                           "WHERE Category = 'Camera' " &
                           "AND SettingName = 'DefaultSN'",
                           Device.dbms, Device.dbconn)
        Device.serial = SQLGetStr("SELECT SettingValue " &
                                  "FROM Settings " &
                                  "WHERE Category = 'Associations' " &
                                  "AND SettingName = '" & scnstr & "'",
                                  Device.dbms, Device.dbconn)
        Device.software = SQLGetStr("SELECT SettingValue " &
                                    "FROM Settings " &
                                    "WHERE Category = 'Database' " &
                                    "AND SettingName = 'Version'",
                                    Device.dbms, Device.dbconn)

        ' Calibration rows are matched on the default camera serial with the character 6 appended.
        ' Access SQL has no CONCAT, so the OLE DB branch joins the text with + and wraps it in
        ' Val. The other backends use CONCAT.
        If Device.dbms = DBMS.OLEDB Then
            strcal = "SELECT LastCalDate " &
                        "FROM Calibration " &
                        "WHERE SerialNumber = " &
                             "(SELECT Val(SettingValue + '6') " &
                             "FROM Settings " &
                             "WHERE Category = 'Camera' " &
                             "AND SettingName = 'DefaultSN')"
        Else
            strcal = "SELECT LastCalDate " &
                        "FROM Calibration " &
                        "WHERE SerialNumber = " &
                             "(SELECT CONCAT(SettingValue, '6') " &
                             "FROM Settings " &
                             "WHERE Category = 'Camera' " &
                             "AND SettingName = 'DefaultSN')"
        End If

        ' SQLGetDate returns MinValue when there is no date, and comparing a DateTime with Nothing
        ' in VB tests for that default value. In that case lastcal is written as an unquoted NULL.
        ' Any other date is formatted by SQLDate and quoted.
        Device.lastcal = SQLGetDate(strcal, Device.dbms, Device.dbconn)
        If Device.lastcal = Nothing Then
            scnstr = "NULL"
        Else
            scnstr = "'" + SQLDate(Device.lastcal) + "'"
        End If

        ' The collected serial, software and calibration date are written to the devices table of
        ' the main database, since SQLExec is called without a DBMS or connection.
        strsql = "UPDATE devices SET software = '" & SQLStrReplace(Device.software) &
                     "', serial = '" & SQLStrReplace(Device.serial) &
                     "', lastcal = " & scnstr &
                 " WHERE id = " & Device.id.ToString
        SQLExec(strsql)

    End Sub

    Public Sub UpdateDeviceList(Devices As List(Of Integer))

        ' Clears the list the caller passes in, then refills it in dtDevices row order with the
        ' ids whose active column is 1. Validators in dtScanners are never added.
        Devices.Clear()
        For Each Devrow As Object In dtDevices.Rows
            If Devrow("active") = 1 Then
                Devices.Add(CType(Devrow("id"), Integer))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Invariant culture and a fixed 24-hour pattern make the date literal independent of regional
    ''' settings. The function has no declared return type, so the string comes back as Object.
    ''' </summary>
    Public Function SQLDate(mydate As DateTime)
        SQLDate = mydate.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Replace Database Null with default value
    ''' </summary>
    ''' <param name="x">DB column value</param>
    ''' <returns>DB column value or empty string on DBNull</returns>
    Public Function CheckDBNull(x As Object) As String
        ' Any value that is not DBNull is converted to String implicitly on return.
        If Convert.IsDBNull(x) Then CheckDBNull = "" Else CheckDBNull = x
    End Function

    ''' <summary>
    ''' Replace Database Null for integer column with default value
    ''' </summary>
    ''' <param name="x">DB column value</param>
    ''' <returns>DB column value or zero on DBNull</returns>
    Public Function CheckDBNullInt(x As Object) As Integer
        ' Any value that is not DBNull is converted to Integer implicitly, so non-numeric text
        ' raises a conversion error.
        If Convert.IsDBNull(x) Then CheckDBNullInt = 0 Else CheckDBNullInt = x
    End Function

    ''' <summary>
    ''' Escaping follows maindbms. For MySQL, backslashes are doubled before quotes get a backslash,
    ''' so the added backslashes are not doubled again: it's becomes it\'s and a\b becomes a\\b. SQL
    ''' Server doubles quotes (it''s). OLE DB and other backends pass the text through unchanged.
    ''' Nothing is returned as Nothing.
    ''' </summary>
    Public Function SQLStrReplace(x As String)
        If x Is Nothing Then Return Nothing
        Select Case maindbms
            Case DBMS.MySQL
                SQLStrReplace = x.Replace("\", "\\").Replace("'", "\'")
            Case DBMS.MSSQL
                SQLStrReplace = x.Replace("'", "''")
            Case Else
                SQLStrReplace = x
        End Select

    End Function

    ''' <summary>
    ''' Replace Database Null for string column
    ''' </summary>
    ''' <param name="x">DB column value</param>
    ''' <returns>DB column value or NULL value on DBNull</returns>
    Public Function StringDBNull(x As Object) As String
        ' DBNull becomes the unquoted keyword NULL. Any other value is escaped and wrapped in
        ' quotes, so ab becomes 'ab'.
        If Convert.IsDBNull(x) Then StringDBNull = "NULL" Else StringDBNull = "'" + SQLStrReplace(x) + "'"
    End Function

    ''' <summary>
    ''' Load hint texts for selected language
    ''' </summary>
    Public Sub LoadHints()
        Dim dttmp As DataTable

        ' Only the Hint keys are loaded, plus two NULL placeholder columns. The texts are fetched
        ' one at a time later through LoadHintText and LoadHintText2. strSuffix selects the
        ' language variant of the Hints table.
        dttmp = SQLTable("SELECT Hint, " &
                         "null as HintText, " &
                         "null as HintText2 " &
                         "FROM Hints" & strSuffix & " " &
                         "WHERE HintIdx = 1")
        ' Clone copies the schema only. The placeholder columns get their type from NULL literals,
        ' so their DataType is changed to String while the clone is still empty, because a
        ' column's type cannot change once it holds data. The rows are imported after that.
        dtHints = dttmp.Clone()
        dtHints.Columns(1).DataType = GetType(String)
        dtHints.Columns(2).DataType = GetType(String)
        For Each row As Object In dttmp.Rows
            dtHints.ImportRow(row)
        Next

    End Sub

    ''' <summary>
    ''' Load hint text from database
    ''' </summary>
    ''' <param name="Hint">Hint ID to load text for</param>
    ''' <returns>Hint text or empty string on not found</returns>
    Public Function LoadHintText(Hint As String) As String

        ' Returns the HintText of the row with the given Hint key at HintIdx 1, from the Hints
        ' table for the current language.
        LoadHintText = SQLGetStr("SELECT HintText " &
                                 "FROM Hints" & strSuffix & " " &
                                 "WHERE HintIdx = 1 " &
                                 "AND Hint = '" & SQLStrReplace(Hint) & "'")

    End Function

    ''' <summary>
    ''' Load alternate hint text from database
    ''' </summary>
    ''' <param name="Hint">Hint ID to load text for</param>
    ''' <returns>Hint text2 or empty string on not found</returns>
    Public Function LoadHintText2(Hint As String) As String

        ' Same lookup as LoadHintText, but reads the HintText2 column.
        LoadHintText2 = SQLGetStr("SELECT HintText2 " &
                                 "FROM Hints" & strSuffix & " " &
                                 "WHERE HintIdx = 1 " &
                                 "AND Hint = '" & SQLStrReplace(Hint) & "'")

    End Function

    Public Function LoadCommentText(DevId As Integer, RepId As Integer) As String
        ' The Comments primary key on DeviceID and ReportID allows at most one matching row.
        LoadCommentText = SQLGetStr("Select CommentText " &
                                    "FROM Comments " &
                                    "WHERE DeviceID = " & DevId.ToString &
                                    " AND  ReportID = " & RepId.ToString)
    End Function

    Public Sub SaveCommentText(DevId As Integer, RepId As Integer, Rtf As String)
        ' Works as an upsert: a count of 0 inserts and any other count updates. With the composite
        ' key the count can only be 0 or 1.
        If SQLGetInt("SELECT COUNT(ReportID) " &
                     "FROM Comments " &
                     "WHERE DeviceID = " & DevId.ToString &
                     " AND  ReportID = " & RepId.ToString) = 0 Then
            InsertCommentText(DevId, RepId, Rtf)
        Else
            UpdateCommentText(DevId, RepId, Rtf)
        End If
    End Sub

    Public Sub InsertCommentText(DevId As Integer, RepId As Integer, Rtf As String)
        ' The RTF text is stored as an escaped string literal in the CommentText column.
        SQLExec("INSERT INTO Comments (DeviceID, ReportID, CommentText) " &
                "VALUES (" & DevId.ToString & ", " & RepId.ToString & ", " & "'" + SQLStrReplace(Rtf) + "' )")
    End Sub

    Public Sub UpdateCommentText(DevId As Integer, RepId As Integer, Rtf As String)
        Dim strsql As String

        ' Replaces the whole comment text of the report identified by device and report id.
        strsql = "UPDATE Comments SET CommentText = '" & SQLStrReplace(Rtf) & "' "
        strsql = strsql &
                "WHERE DeviceID = " & DevId.ToString &
                " AND ReportID = " & RepId.ToString
        SQLExec(strsql)

    End Sub

    Public Sub DeleteCommentText(DevId As Integer, RepId As Integer)
        Dim strsql As String

        ' Deletes the single comment row of the report, if there is one.
        strsql = "DELETE FROM Comments "
        strsql = strsql &
                "WHERE DeviceID = " & DevId.ToString &
                " AND ReportID = " & RepId.ToString
        SQLExec(strsql)

    End Sub

    ''' <summary>
    ''' Load XPS items for specific item
    ''' </summary>
    ''' <param name="group">XPS group code</param>
    ''' <param name="category">XPS category code</param>
    ''' <param name="subcategory">XPS subcategory code</param>
    ''' <param name="item">XPS item code</param>
    ''' <returns>DataTable with subitems</returns>
    Public Function LoadXPS(group As Integer,
                            category As Integer,
                            subcategory As Integer,
                            item As Integer) As DataTable

        ' The table name gets strSuffix, so each language has its own XPS table. The group,
        ' category, subcategory and item codes identify one item, and every subitem row under it
        ' is returned.
        LoadXPS = SQLTable("SELECT xpssubitem, xpsitemname, xpssub1, xpssub2, xpssub3, xpsdata " &
                           "FROM xps" & strSuffix & " " &
                           "WHERE xpsgroup = " & group.ToString & " " &
                           "AND xpscategory = " & category.ToString & " " &
                           "AND xpssubcategory = " & subcategory.ToString & " " &
                           "AND xpsitem = " & item.ToString)

    End Function

    ''' <summary>
    ''' Load XPS data for specific subitem
    ''' </summary>
    ''' <param name="group">XPS group code</param>
    ''' <param name="category">XPS category code</param>
    ''' <param name="subcategory">XPS subcategory code</param>
    ''' <param name="item">XPS item code</param>
    ''' <param name="subitem">XPS subitem code</param>
    ''' <returns>DataTable with fields for item</returns>
    Public Function LoadXpsSubItem(group As Integer,
                                   category As Integer,
                                   subcategory As Integer,
                                   item As Integer,
                                   subitem As Integer) As DataTable

        ' Narrows the LoadXPS key by subitem and also returns the xpstext column.
        LoadXpsSubItem = SQLTable("SELECT xpsitemname, xpssub1, xpssub2, xpssub3, xpsdata, xpstext " &
                                  "FROM xps" & strSuffix & " " &
                                  "WHERE xpsgroup = " & group.ToString & " " &
                                  "AND xpscategory = " & category.ToString & " " &
                                  "AND xpssubcategory = " & subcategory.ToString & " " &
                                  "AND xpsitem = " & item.ToString & " " &
                                  "AND xpssubitem = " & subitem.ToString)

    End Function

    Public Function DeleteXpsSubItem(group As Integer,
                                     category As Integer,
                                     subcategory As Integer,
                                     item As Integer,
                                     subitem As Integer) As Integer

        ' Returns SQLExec's affected-row count, which is 0 when no row had this five-part key.
        DeleteXpsSubItem = SQLExec("DELETE FROM xps" & strSuffix & " " &
                                   "WHERE xpsgroup = " & group.ToString & " " &
                                   "AND xpscategory = " & category.ToString & " " &
                                   "AND xpssubcategory = " & subcategory.ToString & " " &
                                   "AND xpsitem = " & item.ToString & " " &
                                   "AND xpssubitem = " & subitem.ToString)

    End Function

    ''' <summary>
    ''' Save XPS subitem
    ''' </summary>
    ''' <param name="xps">XpsSubItem object with subitem data</param>
    ''' <returns>Unequal to zero when subitem not saved</returns>
    Public Function SaveXpsSubItem(xps As XpsSubItem) As Integer
        Dim reccount As Integer

        ' Counts rows with the full five-part key to choose between insert and update.
        reccount = SQLGetInt("SELECT COUNT(xpssubitem) " &
                             "FROM xps" & strSuffix & " " &
                             "WHERE xpsgroup = " & xps.group.ToString & " " &
                             "AND xpscategory = " & xps.category.ToString & " " &
                             "AND xpssubcategory = " & xps.subcategory.ToString & " " &
                             "AND xpsitem = " & xps.item.ToString & " " &
                             "AND xpssubitem = " & xps.subitem.ToString)

        ' A count above 1 (duplicate keys) writes nothing and returns 0.
        SaveXpsSubItem = 0
        If reccount = 0 Then SaveXpsSubItem = InsertXpsSubItem(xps)
        If reccount = 1 Then SaveXpsSubItem = UpdateXpsSubItem(xps)

    End Function

    ''' <summary>
    ''' Insert XPS subitem
    ''' </summary>
    ''' <param name="xps">XpsSubItem object with subitem data</param>
    ''' <returns>Unequal to zero when subitem not inserted</returns>
    Public Function InsertXpsSubItem(xps As XpsSubItem) As Integer

        ' Escapes every text field separately. The five key codes are numbers and go in without
        ' quotes.
        InsertXpsSubItem = SQLExec("INSERT INTO xps" & strSuffix & " " &
                                   "(xpsgroup, xpscategory, xpssubcategory, xpsitem, xpssubitem, xpsitemname, xpssub1, xpssub2, xpssub3, xpsdata, xpstext) " &
                                   "VALUES ( " & " " &
                                   xps.group.ToString & ", " &
                                   xps.category.ToString & ", " &
                                   xps.subcategory.ToString & ", " &
                                   xps.item.ToString & ", " &
                                   xps.subitem.ToString & ", '" &
                                   SQLStrReplace(xps.itemname) & "'" & ", '" &
                                   SQLStrReplace(xps.sub1) & "'" & ", '" &
                                   SQLStrReplace(xps.sub2) & "'" & ", '" &
                                   SQLStrReplace(xps.sub3) & "'" & ", '" &
                                   SQLStrReplace(xps.data) & "'" &
                                   ", '" & SQLStrReplace(xps.text) & "')")

    End Function

    ''' <summary>
    ''' Update XPS subitem
    ''' </summary>
    ''' <param name="xps">XpsSubItem object with subitem data</param>
    ''' <returns>Unequal to zero when subitem not updated</returns>
    Public Function UpdateXpsSubItem(xps As XpsSubItem) As Integer

        ' Rewrites all six text fields of the row identified by the five-part key, including
        ' fields that did not change.
        UpdateXpsSubItem = SQLExec("UPDATE xps" & strSuffix & " SET " &
                                    " xpsitemname = '" & SQLStrReplace(xps.itemname) & "'" &
                                   ", xpssub1 = '" & SQLStrReplace(xps.sub1) & "'" &
                                   ", xpssub2 = '" & SQLStrReplace(xps.sub2) & "'" &
                                   ", xpssub3 = '" & SQLStrReplace(xps.sub3) & "'" &
                                   ", xpsdata = '" & SQLStrReplace(xps.data) & "'" &
                                   ", xpstext = '" & SQLStrReplace(xps.text) & "'" &
                                   " WHERE xpsgroup = " & xps.group.ToString &
                                   " AND xpscategory = " & xps.category.ToString &
                                   " AND xpssubcategory = " & xps.subcategory.ToString &
                                   " AND xpsitem = " & xps.item.ToString &
                                   " AND xpssubitem = " & xps.subitem.ToString)

    End Function

    ''' <summary>
    ''' Load XPS RTF text for specific item
    ''' </summary>
    ''' <param name="group">XPS group code</param>
    ''' <param name="category">XPS category code</param>
    ''' <param name="subcategory">XPS subcategory code</param>
    ''' <param name="item">XPS item code</param>
    ''' <param name="subitem">XPS subitem code</param>
    ''' <returns>DataTable with 'xpstext' being Nothing if no data exists</returns>
    Public Function LoadXPSRtf(group As Integer,
                               category As Integer,
                               subcategory As Integer,
                               item As Integer,
                               subitem As Integer) As DataTable

        ' Returns a table with a single xpstext column. It has no rows when the subitem does not
        ' exist.
        LoadXPSRtf = SQLTable("SELECT xpstext " &
                              "FROM xps" & strSuffix & " " &
                              "WHERE xpsgroup = " & group.ToString & " " &
                              "AND xpscategory = " & category.ToString & " " &
                              "AND xpssubcategory = " & subcategory.ToString & " " &
                              "AND xpsitem = " & item.ToString & " " &
                              "AND xpssubitem = " & subitem.ToString)

    End Function

    ''' <summary>
    ''' Load list of products/content/components
    ''' </summary>
    ''' <returns>Nothing</returns>
    Public Function LoadProducts()
        ' Fills dtProducts with the group 1, category 1 entries of the product subcategory.
        ' LoadProductText treats xpssub1 as the text to match and xpsdata as its 1-based start
        ' position. The function has no return type and sets no result, so it returns Nothing.
        dtProducts = SQLTable("SELECT xpssubitem, xpssub1, xpsdata " &
                                   "FROM xps" & strSuffix & " " &
                                   "WHERE xpsgroup = " & 1.ToString & " " &
                                   "AND xpscategory = " & 1.ToString & " " &
                                   "AND xpssubcategory = " & ToolBoxView.Product.ToString("d"))
    End Function

    ''' <summary>
    ''' Load RTF text for decoded text
    ''' </summary>
    ''' <param name="DecodedText">Decoded text to be checked for product text</param>
    ''' <returns>RTF text or empty string</returns>
    Public Function LoadProductText(DecodedText As String) As String
        Dim prefix As Integer = 0
        Dim subitem As Integer = 0

        ' Every product row is tested. A later match overwrites an earlier one, so the last
        ' matching row in dtProducts wins.
        For Each Prow As Object In dtProducts.Rows
            ' An xpsdata value that is not an integer counts as 0. Positive values are turned from
            ' 1-based into 0-based, so 0 and 1 both start at the first character. For example,
            ' xpsdata 3 with xpssub1 AB compares characters 2 and 3, which matches the decoded
            ' text x1AB.
            If Not Integer.TryParse(Prow("xpsdata").ToString(), prefix) Then prefix = 0
            If prefix > 0 Then prefix -= 1
            ' The length check keeps Substring inside the decoded text. Shorter texts are skipped
            ' rather than raising an error.
            If DecodedText.Length >= prefix + Prow("xpssub1").length() Then
                If DecodedText.Substring(prefix, CType(Prow("xpssub1").length(), Integer)) = Prow("xpssub1") Then
                    subitem = CType(Prow("xpssubitem"), Integer)
                End If
            End If
        Next

        ' subitem stays 0 when nothing matched, and the result is then an empty string. A product
        ' stored with subitem 0 can never be returned.
        LoadProductText = ""
        If subitem > 0 Then LoadProductText = SQLGetStr("SELECT xpstext " &
                                   "FROM xps" & strSuffix & " " &
                                   "WHERE xpsgroup = " & 1.ToString & " " &
                                   "AND xpscategory = " & 1.ToString & " " &
                                   "AND xpssubcategory = " & ToolBoxView.Product.ToString("d") & " " &
                                   "AND xpssubitem = " & subitem.ToString)

    End Function

    ''' <summary>
    ''' Add entry to the system log
    ''' </summary>
    ''' <param name="action">Action performed</param>
    ''' <param name="msg">Log message</param>
    Public Sub LogAdd(action As String, msg As String)
        Dim maxid As Integer

        ' The next id is MAX(id) plus one, read in its own query before the insert.
        maxid = SQLGetInt("SELECT MAX(id) FROM dashlog") + 1

        ' The user name is looked up in dtusers by the current userid, and the first row of the
        ' result is used directly. LoadUsers must have run, and the current user must be among the
        ' active users it loaded.
        SQLExec("INSERT INTO dashlog ( " &
                "id, logaction, msg, userid, username, hostname, logdate) " &
                "VALUES ( " & maxid.ToString & ", " &
                "'" & SQLStrReplace(action) & "', " &
                "'" & SQLStrReplace(msg) & "', " &
                userid.ToString & ", " &
                "'" & SQLStrReplace(dtusers.Select("ID=" & userid.ToString)(0)("Name").ToString) & "', " &
                "'" & SQLStrReplace(strHost) & "', " &
                "'" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "') ")

    End Sub

    Public Sub ParamAdd()

    End Sub

    ''' <summary>
    ''' Get maximum of an integer column in a data table
    ''' </summary>
    ''' <param name="dt">DataTable to be checked</param>
    ''' <param name="fld">Integer field to be used</param>
    ''' <returns>Maximum value</returns>
    Public Function dtMaxInt(dt As DataTable, fld As String) As Integer
        ' The running maximum starts at Integer.MinValue, which is also the result for a table
        ' without rows. Values are compared late-bound, so for rows 3, 7 and 5 the result is 7.
        dtMaxInt = Integer.MinValue
        For Each Prow As Object In dt.Rows
            If Prow(fld) > dtMaxInt Then dtMaxInt = Prow(fld)
        Next
    End Function

    Public Sub LoadUsers()
        ' Loads only active users. Each Password cell is then replaced in place with
        ' decodeCipher's output, so dtusers holds the decoded form until UpdateUser or InsertUser
        ' encode it again.
        dtusers = SQLTable("SELECT Id, Login, Password, Name, JobTitle, Department, Company, Account, Active" & Environment.NewLine &
                           "FROM users" & Environment.NewLine &
                           "WHERE active = 1" & Environment.NewLine)
        'Password decode
        For Each Urow As Object In dtusers.Rows
            Urow("Password") = decodeCipher(Urow("Password"))
        Next
    End Sub

    ''' <summary>
    ''' Save user with given user ID
    ''' </summary>
    ''' <param name="id">User ID to be saved</param>
    Public Sub SaveUser(id As Integer)
        Dim cnt As Integer

        ' Works as an upsert on the users table: a count of 1 updates and 0 inserts. Any other
        ' count does nothing.
        cnt = SQLGetInt("SELECT COUNT(Id) FROM users " &
                        "WHERE Id = " & id.ToString)
        If cnt = 1 Then UpdateUser(id)
        If cnt = 0 Then InsertUser(id)
    End Sub

    ''' <summary>
    ''' Update user record with given user ID
    ''' </summary>
    ''' <param name="id">User ID to be updated</param>
    Public Sub UpdateUser(id As Integer)
        Dim strsql As String
        Dim strKey As String
        Dim Userrow() As DataRow

        ' All values come from the in-memory dtusers row, not from parameters, so callers must
        ' edit dtusers first. Unless exactly one row has this id, the routine returns without
        ' writing.
        strKey = "Id = " & id.ToString
        Userrow = dtusers.Select(strKey)

        If Userrow.Length <> 1 Then Exit Sub

        strsql = "UPDATE users SET " & Environment.NewLine
        strsql = strsql & "Login ='" & SQLStrReplace(Userrow(0)("Login").ToString) & "', " & Environment.NewLine
        ' encodeCipher reverses the decoding done in LoadUsers, so the database keeps only the
        ' encoded password.
        strsql = strsql & "Password ='" & SQLStrReplace(encodeCipher(Userrow(0)("Password"))) & "', " & Environment.NewLine
        strsql = strsql & "Name ='" & SQLStrReplace(Userrow(0)("Name").ToString) & "', " & Environment.NewLine
        strsql = strsql & "JobTitle ='" & SQLStrReplace(Userrow(0)("JobTitle").ToString) & "', " & Environment.NewLine
        strsql = strsql & "Department ='" & SQLStrReplace(Userrow(0)("Department").ToString) & "', " & Environment.NewLine
        strsql = strsql & "Company ='" & SQLStrReplace(Userrow(0)("Company").ToString) & "', " & Environment.NewLine
        ' Account and Active are numeric and are written without quotes.
        strsql = strsql & "Account = " & Userrow(0)("Account").ToString & ", " & Environment.NewLine
        strsql = strsql & "Active = " & Userrow(0)("Active").ToString & " " & Environment.NewLine
        strsql = strsql & "WHERE Id = " & id.ToString & Environment.NewLine

        SQLExec(strsql)

    End Sub

    ''' <summary>
    ''' Insert user record with given user id
    ''' </summary>
    ''' <param name="id">User ID to be inserted</param>
    Public Sub InsertUser(id As Integer)
        Dim strsql As String
        Dim strKey As String
        Dim Userrow() As DataRow

        ' Reads the user from dtusers in the same way as UpdateUser. The Id written to the
        ' database comes from the row itself.
        strKey = "Id = " & id.ToString
        Userrow = dtusers.Select(strKey)

        If Userrow.Length <> 1 Then Exit Sub

        strsql = "INSERT INTO users (Id, Login, Password, Name, JobTitle, Department, Company, Account, Active) VALUES ( " & Environment.NewLine
        strsql = strsql & Userrow(0)("Id").ToString & ", " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(Userrow(0)("Login").ToString) & "', " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(encodeCipher(Userrow(0)("Password"))) & "', " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(Userrow(0)("Name").ToString) & "', " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(Userrow(0)("JobTitle").ToString) & "', " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(Userrow(0)("Department").ToString) & "', " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(Userrow(0)("Company").ToString) & "', " & Environment.NewLine
        strsql = strsql & Userrow(0)("Account").ToString & ", " & Environment.NewLine
        strsql = strsql & Userrow(0)("Active").ToString & ") " & Environment.NewLine

        SQLExec(strsql)

    End Sub

    ''' <summary>
    ''' Delete User with given user ID
    ''' </summary>
    ''' <param name="id">User ID to be deleted</param>
    Public Sub DeleteUser(id As Integer)
        Dim strsql As String
        Dim i As Integer
        Dim rowidx As Integer

        ' Finds the user's row by column 0, which is Id in LoadUsers' column order. If several
        ' rows match, the last one is used.
        rowidx = -1
        For i = 0 To dtusers.Rows.Count - 1
            If dtusers.Rows(i)(0) = id Then rowidx = i
        Next

        ' AcceptChanges makes the delete final, so the row leaves dtusers.Rows at once.
        If rowidx >= 0 Then
            dtusers.Rows(rowidx).Delete()
            dtusers.AcceptChanges()
        End If

        ' In the database the user is only deactivated. LoadUsers reads active users only, so the
        ' user stays out of dtusers after a reload too.
        strsql = "UPDATE users SET Active = 0 " & Environment.NewLine
        strsql = strsql & "WHERE Id = " & id.ToString & Environment.NewLine

        SQLExec(strsql)

    End Sub

    Public Sub SetMeasureError(devid As Integer, repid As Integer, m As Boolean)
        Dim strsql As String

        ' Changes the cached dtReports row first, and only the first row matching device and
        ' report ID. If the report is not loaded, only the database changes. dtReports names the
        ' report column ID, because GetReportSQL aliases ReportID that way.
        For Each Rrow As Object In dtReports.Rows
            If Rrow("DeviceID") = devid And Rrow("ID") = repid Then
                If m Then
                    Rrow("MeasureError") = 1
                Else
                    Rrow("MeasureError") = 0
                End If
                Exit For
            End If
        Next

        ' The database flag is written as 1 or 0, matching the cached value set above.
        strsql = "UPDATE Reports SET MeasureError = "
        If m Then strsql = strsql + "1 " Else strsql = strsql + "0 "
        strsql = strsql + "WHERE DeviceID = " & devid.ToString & " AND ReportID = " & repid.ToString

        SQLExec(strSQL)

    End Sub

    Public Sub LoadLicenses()
        Dim strsql As String

        ' Only active rows are loaded, and only for keys that occur exactly once in the whole
        ' table. The subquery counts inactive rows too, so a key stored twice is left out
        ' completely.
        strsql = "SELECT id, licensekey, lhash1, lhash2, lhash3, active " &
                 "FROM licenses " &
                 "WHERE active = 1 " &
                 "AND licensekey in (SELECT licensekey FROM licenses GROUP BY licensekey HAVING COUNT(id) = 1)"
        dtlicenses = SQLTable(strsql)
        ' NULL hashes become empty strings, the same state that FreeLicense writes when it clears
        ' a binding.
        For Each Lrow As Object In dtlicenses.Rows
            If IsDBNull(Lrow("lhash1")) Then Lrow("lhash1") = ""
            If IsDBNull(Lrow("lhash2")) Then Lrow("lhash2") = ""
            If IsDBNull(Lrow("lhash3")) Then Lrow("lhash3") = ""
        Next

    End Sub

    ''' <summary>
    ''' Load log entries from the system database
    ''' </summary>
    ''' <param name="Datefrom">Start date</param>
    ''' <param name="DateTo">End date</param>
    Public Sub LoadLog(Datefrom As DateTime, DateTo As DateTime)
        ' Both ends of the range are inclusive and compared as invariant-formatted text literals.
        ' The newest entries come first.
        dtlog = SQLTable("SELECT id, logaction, msg, userid, username, hostname, logdate " &
                         "FROM dashlog " &
                         "WHERE logdate >= '" & Datefrom.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' " &
                         "AND   logdate <= '" & DateTo.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' " &
                         "ORDER BY logdate DESC")
    End Sub

    Public Function UpdateLicense(l As License) As Integer
        ' Writes the three hash fields of the license with this id and returns SQLExec's
        ' affected-row count.
        UpdateLicense = SQLExec("UPDATE licenses " &
                                "SET lhash1 = '" & SQLStrReplace(l.hash1) & "' " &
                                "   ,lhash2 = '" & SQLStrReplace(l.hash2) & "' " &
                                "   ,lhash3 = '" & SQLStrReplace(l.hash3) & "' " &
                                "WHERE id = " & l.Id.ToString)
    End Function

    Public Function InsertLicense(cipher As String) As Integer
        Dim id As Integer

        ' The new id is MAX(id) plus one, so 12 gives 13. Any negative value starts at 1, and a
        ' result of 0 also leads to id 1.
        id = SQLGetInt("SELECT MAX(id) FROM licenses")
        If id >= 0 Then
            id += 1
        Else
            id = 1
        End If


        ' New licenses start active with NULL hashes. LoadLicenses turns those into empty strings
        ' when it loads them.
        InsertLicense = SQLExec("INSERT INTO licenses (id, licensekey, lhash1, lhash2, lhash3, active) VALUES (" & id.ToString &
                      ", '" & SQLStrReplace(cipher) & "'" &
                      ", NULL, NULL, NULL, 1) ")

    End Function

    ''' <summary>
    ''' Remove host binding from license
    ''' </summary>
    ''' <param name="l">License to be freed</param>
    ''' <returns>Number of db changed made, 0 on error</returns>
    Public Function FreeLicense(l As License) As Integer
        ' Passes the license's current hash1, so the binding is cleared only if the database still
        ' holds that same hash.
        FreeLicense = FreeLicense(l.Id, l.hash1)
    End Function

    ''' <summary>
    ''' Remove host binding from license
    ''' </summary>
    ''' <param name="id">License id</param>
    ''' <param name="hash">License hash (optional)</param>
    ''' <returns>Number of db changed made, 0 on error</returns>
    Public Function FreeLicense(id As Integer, hash As String) As Integer
        Dim SqlUpd As String

        SqlUpd = "UPDATE licenses "
        SqlUpd = SqlUpd & "SET lhash1 = '' "
        SqlUpd = SqlUpd & "   ,lhash2 = '' "
        SqlUpd = SqlUpd & "   ,lhash3 = '' "
        SqlUpd = SqlUpd & "WHERE id = " & id.ToString
        ' With a non-empty hash, the update applies only when lhash1 still equals it, and the
        ' result is 0 otherwise. An empty or Nothing hash clears the binding regardless of the
        ' stored hash.
        If hash <> "" Then SqlUpd = SqlUpd & " AND lhash1 = '" & SQLStrReplace(hash) & "'"

        FreeLicense = SQLExec(SqlUpd)

    End Function

    ''' <summary>
    ''' Serach license key in current license table
    ''' </summary>
    ''' <param name="cipher">License key</param>
    ''' <returns>License Id on found, -1 on not found</returns>
    Public Function FindLicense(cipher As String) As Integer
        ' Compares with the cached dtlicenses only and returns the first matching id, or -1 when
        ' no row matches.
        For Each Lrow As Object In dtlicenses.Rows
            If Lrow("licensekey") = cipher Then
                FindLicense = Lrow("id")
                Exit Function
            End If
        Next
        FindLicense = -1
    End Function

    Public Function GetDevDbConn(row As DataRow) As String
        Dim devdbms As Integer
        Dim server As String
        Dim dbport As String
        Dim dbname As String
        Dim dbuser As String
        Dim dbpass As String

        ' If any of the five connection fields is NULL, the result is an empty string.
        ' LoadDevices3 uses LEFT JOIN, so a device without a devicedb row ends up here.
        If IsDBNull(row("dbserver")) Or IsDBNull(row("dbport")) Or IsDBNull(row("dbuser")) Or IsDBNull(row("dbpass")) Or IsDBNull(row("dbname")) Then
            GetDevDbConn = ""
            Exit Function
        End If

        devdbms = row("dbms")
        server = row("dbserver")
        dbport = row("dbport").ToString
        dbname = row("dbname")
        dbuser = row("dbuser")
        ' Device database passwords are stored encoded and are decoded only when the connection
        ' string is built.
        dbpass = decodeCipher(row("dbpass"))
        GetDevDbConn = GetDbConn(devdbms, server, dbport, dbname, dbuser, dbpass)
    End Function

    Public Function GetDbConn(dbms As Integer,
                              dbserver As String,
                              dbport As String,
                              dbname As String,
                              dbuser As String,
                              dbpass As String) As String
        Select Case dbms
            Case MySQL
                ' For MySQL, the database clause is left out when dbname is blank, which gives a
                ' server-level connection. Both forms set a 120-second command timeout and
                ' SSLMode=None.
                If dbname.Trim.Length > 0 Then
                    GetDbConn = "server=" & dbserver &
                    ";port=" & dbport &
                    ";uid=" & dbuser &
                    ";pwd=" & dbpass &
                    ";database=" & dbname &
                    ";DefaultCommandTimeout=120;SSLMode=None;"
                Else
                    GetDbConn = "server=" & dbserver &
                    ";port=" & dbport &
                    ";uid=" & dbuser &
                    ";pwd=" & dbpass &
                    ";DefaultCommandTimeout=120;SSLMode=None;"
                End If
            Case MSSQL

                ' For SQL Server, an empty dbuser switches to integrated Windows authentication
                ' (Trusted_Connection). A blank dbname leaves out the Database clause. The port is
                ' not used on this backend.
                If dbuser.Length > 0 Then
                    If dbname.Trim.Length > 0 Then
                        GetDbConn = "Server=" & dbserver & ";Uid=" & dbuser & ";Pwd=" & dbpass & ";Database=" & dbname & ";"
                    Else
                        GetDbConn = "Server=" & dbserver & ";Uid=" & dbuser & ";Pwd=" & dbpass & ";"
                    End If
                Else
                    If dbname.Trim.Length > 0 Then
                        GetDbConn = "Server=" & dbserver & ";Database=" & dbname & ";Trusted_Connection=True;"
                    Else
                        GetDbConn = "Server=" & dbserver & ";Trusted_Connection=True;"
                    End If
                End If

            ' For OLE DB, dbname is the path of the database file for the Jet 4.0 provider.
            ' Server, port and credentials are ignored.
            Case OLEDB
                GetDbConn = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & dbname & ";"
            Case Else
                GetDbConn = ""
        End Select
    End Function

    ''' <summary>
    ''' Load all devices from the database
    ''' </summary>
    Public Sub LoadDevices()
        ' Verifiers are loaded first, then validators. Each LoadDevices2 call ends by running
        ' GetSynchroUpdate over dtDevices.
        LoadDevices2(Verifier)
        LoadDevices2(Validator)
    End Sub

    Public Sub LoadDevices2(devtyp As Devicetyp)
        Dim dttmp As New DataTable
        Dim idrow As DataRow
        Dim dtresult As DataTable = Nothing
        Dim devrows() As Data.DataRow
        Select Case devtyp
            Case Verifier
                dtresult = dtDevices
            Case Validator
                dtresult = dtScanners
        End Select

        ' Saves the id and dbactive of every current row before the table is replaced, so dbactive
        ' survives a reload. On the first load the table is Nothing and the snapshot stays empty.
        If dtresult IsNot Nothing Then
            dttmp.Columns.Add("id", Type.GetType("System.Int32"))
            dttmp.Columns.Add("dbactive", Type.GetType("System.Int32"))
            For Each dev As Object In dtresult.Rows
                idrow = dttmp.NewRow()
                idrow("id") = dev("id")
                idrow("dbactive") = dev("dbactive")
                dttmp.Rows.Add(idrow)
            Next
        End If

        ' LoadDevices3 takes dtresult ByRef and replaces it with a newly queried table that has
        ' the extra columns.
        LoadDevices3(dtresult, devtyp)

        ' The new table must be published before GetSynchroUpdate, which reads the dtDevices field
        ' and not dtresult.
        Select Case devtyp
            Case Verifier
                dtDevices = dtresult
            Case Validator
                dtScanners = dtresult
        End Select

        GetSynchroUpdate()

        ' Every row's dbactive is first reset to 0, and the snapshot below restores it for ids
        ' that still exist, so new devices keep 0. NULL text and servicetime fields are replaced
        ' with empty values. active is set from membership in ReportDevices, not from the
        ' database.
        For Each dev As Object In dtresult.Rows
            dev("dbactive") = 0
            dev("dbconn") = GetDevDbConn(dev)
            If IsDBNull(dev("serial")) Then dev("serial") = ""
            If IsDBNull(dev("dbserial")) Then dev("dbserial") = ""
            If IsDBNull(dev("software")) Then dev("software") = ""
            If IsDBNull(dev("servicetime")) Then dev("servicetime") = 0
            If ReportDevices.Contains(dev("id")) Then
                dev("active") = 1
            Else
                dev("active") = 0
            End If
        Next

        ' Puts back the saved dbactive value for each snapshot id that matches exactly one row in
        ' the reloaded table.
        If dttmp.Rows.Count > 0 Then
            For Each ir As Object In dttmp.Rows()
                devrows = dtresult.Select("id = " & ir("id").ToString)
                If devrows.Count = 1 Then
                    devrows(0).Item("dbactive") = ir("dbactive")
                End If
            Next
        End If

    End Sub
    Public Sub LoadDevices3(ByRef dt As DataTable, devtyp As Devicetyp)
        Dim strsql As String
        Dim clm As DataColumn

        ' Joins each device with its database settings, its type and the type's manufacturer. The
        ' joins are LEFT, but the WHERE on typ.typ drops devices that have no type. Devices
        ' without a devicedb row get NULL database columns.
        strsql = "SELECT "
        strsql = strsql & "dev.id, "
        strsql = strsql & "dev.name, "
        strsql = strsql & "dev.location, "
        strsql = strsql & "typ.id As devid, "
        strsql = strsql & "typ.name As devtyp, "
        strsql = strsql & "typ.series As devseries, "
        strsql = strsql & "dev.serial, "
        strsql = strsql & "dev.software, "
        strsql = strsql & "dev.scanpath, "
        strsql = strsql & "dev.syncpath, "
        strsql = strsql & "dev.syncfile, "
        strsql = strsql & "dev.lastsync, "
        strsql = strsql & "dev.lastcal, "
        strsql = strsql & "dev.lastservice, "
        strsql = strsql & "typ.caldays, "
        strsql = strsql & "dev.servicetime, "
        strsql = strsql & "man.id As manid, "
        strsql = strsql & "man.manufactorer, "
        strsql = strsql & "typ.typ, "
        ' active is selected as the constant 0, and LoadDevices2 then sets it from ReportDevices.
        strsql = strsql & "0 AS active, "
        strsql = strsql & "db.id As dbid, "
        strsql = strsql & "db.dbserial, "
        strsql = strsql & "db.dbname, "
        strsql = strsql & "db.dbserver, "
        strsql = strsql & "db.dbport, "
        strsql = strsql & "db.dbuser, "
        strsql = strsql & "db.dbpass, "
        strsql = strsql & "db.dbms "
        strsql = strsql & "FROM devices As dev "
        strsql = strsql & "LEFT JOIN devicedb As db On db.devid = dev.id "
        strsql = strsql & "LEFT JOIN devicetyp As typ On typ.id = dev.devicetyp "
        strsql = strsql & "LEFT JOIN devicemanufactorer As man On man.id = typ.manufactorer "
        Select Case devtyp
            Case Verifier
                strsql = strsql & "WHERE typ.typ = 1 "
            Case Validator
                strsql = strsql & "WHERE typ.typ = 2 "
        End Select

        ' When the DeviceManufatorer selection is not ALL, only device types of that manufacturer
        ' are loaded.
        If DeviceManufatorer <> ModSQL.Manufacturer.ALL Then
            strsql = strsql & "AND typ.manufactorer = " & CInt(DeviceManufatorer).ToString & " "
        End If

        dt = SQLTable(strsql)

        ' dbconn and dbactive are added as empty columns for LoadDevices2 to fill. synchro and
        ' export default to False until GetSynchroUpdate sets them.
        dt.Columns.Add("dbconn", Type.GetType("System.String"))
        dt.Columns.Add("dbactive", Type.GetType("System.Int32"))

        clm = New DataColumn()
        clm.ColumnName = "synchro"
        clm.DataType = Type.GetType("System.Boolean")
        clm.DefaultValue = False
        clm.ReadOnly = False
        dt.Columns.Add(clm)

        clm = New DataColumn()
        clm.ColumnName = "export"
        clm.DataType = Type.GetType("System.Boolean")
        clm.DefaultValue = False
        clm.ReadOnly = False
        dt.Columns.Add(clm)

    End Sub

    Public Sub GetSynchroUpdate()
        Dim chkdt As DataTable

        ' For each verifier, checks whether any user has synchro set to 1 for that device. If
        ' nobody does, synchro is True and export False. If someone does, both flags come from the
        ' current user's own settings. So while another user holds synchro, this user's row shows
        ' synchro and export as False. Validators are not processed.
        For Each Drow As Object In dtDevices.Rows
            chkdt = SQLTable("Select paramvalue FROM usersettings " &
                             "WHERE sectionid = " & UserSections.Devices.ToString("d") &
                             " And sectiontyp = " & DeviceSection.Synchro.ToString("d") &
                             " And paramid = " & Drow("id").ToString &
                             " And paramvalue = '" & BoolStr(True) & "'")
            If chkdt.Rows.Count > 0 Then
                If StrBool(GetUserSetting(userid, UserSections.Devices, DeviceSection.Synchro, Drow("id"))) Then
                    Drow("synchro") = True
                    If StrBool(GetUserSetting(userid, UserSections.Devices, DeviceSection.Export, Drow("id"))) Then
                        Drow("export") = True
                    Else
                        Drow("export") = False
                    End If
                Else
                    Drow("synchro") = False
                    Drow("export") = False
                End If
            Else
                Drow("synchro") = True
                Drow("export") = False
            End If
        Next
    End Sub

    Public Function GetSynchroName(DevId As Integer) As String
        Dim chkdt As DataTable

        ' Returns the Login of the first user found with synchro set for the device. The result is
        ' an empty string when no such setting exists or the user is not in dtusers.
        chkdt = SQLTable("Select userid FROM usersettings " &
                         "WHERE sectionid = " & UserSections.Devices.ToString("d") &
                         " And sectiontyp = " & DeviceSection.Synchro.ToString("d") &
                         " And paramid = " & DevId.ToString &
                         " And paramvalue = '" & BoolStr(True) & "'")
        If chkdt.Rows.Count > 0 Then
            Dim users As DataRow() = dtusers.Select("Id='" & chkdt.Rows(0).Item("userid").ToString.Trim & "'")
            Return If(users.Length > 0, users(0).Item("Login"), "")
        Else
            Return ""
        End If
    End Function

    Public Function CheckSynchroUser(userid As Integer) As Boolean
        Dim chkdt As DataTable
        ' True when the given user has synchro set to 1 for at least one device.
        chkdt = SQLTable("Select paramvalue FROM usersettings " &
                         "WHERE sectionid = " & UserSections.Devices.ToString("d") &
                         " And sectiontyp = " & DeviceSection.Synchro.ToString("d") &
                         " And userid = " & userid.ToString &
                         " And paramvalue = '" & BoolStr(True) & "'")
        If chkdt.Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub SaveDevice(DeviceRow As DataRow)
        Dim cnt As Integer

        ' Works as an upsert on the devices table: a count of 1 updates and 0 inserts. Any other
        ' count does nothing.
        cnt = SQLGetInt("SELECT COUNT(Id) FROM devices " &
                        "WHERE Id = " & DeviceRow("id").ToString)
        If cnt = 1 Then UpdateDevice(DeviceRow)
        If cnt = 0 Then InsertDevice(DeviceRow)
    End Sub

    Public Sub UpdateDevice(DeviceRow As DataRow)
        Dim strsql As String

        ' Writes two tables: devices by id, then devicedb by the row's dbid. The row's dbid must
        ' therefore point to this device's devicedb entry.
        strsql = "UPDATE devices SET " & Environment.NewLine
        strsql = strsql & "Name ='" & SQLStrReplace(DeviceRow("Name").ToString) & "', " & Environment.NewLine
        strsql = strsql & "Location ='" & SQLStrReplace(DeviceRow("Location").ToString) & "', " & Environment.NewLine
        strsql = strsql & "devicetyp = " & DeviceRow("devid").ToString & ", " & Environment.NewLine
        strsql = strsql & "Serial ='" & SQLStrReplace(DeviceRow("Serial")) & "', " & Environment.NewLine
        strsql = strsql & "scanpath ='" & SQLStrReplace(DeviceRow("scanpath")) & "', " & Environment.NewLine
        strsql = strsql & "syncpath ='" & SQLStrReplace(DeviceRow("syncpath")) & "', " & Environment.NewLine
        strsql = strsql & "syncfile ='" & SQLStrReplace(DeviceRow("syncfile")) & "', " & Environment.NewLine
        strsql = strsql & "Active = " & DeviceRow("Active").ToString & " " & Environment.NewLine
        strsql = strsql & "WHERE Id = " & DeviceRow("id").ToString & Environment.NewLine

        SQLExec(strsql)

        strsql = "UPDATE devicedb SET " & Environment.NewLine
        strsql = strsql & "dbname ='" & SQLStrReplace(DeviceRow("dbname")) & "', " & Environment.NewLine
        strsql = strsql & "dbserver ='" & SQLStrReplace(DeviceRow("dbserver")) & "', " & Environment.NewLine
        strsql = strsql & "dbport =" & DeviceRow("dbport").ToString & ", " & Environment.NewLine
        strsql = strsql & "dbuser = '" & SQLStrReplace(DeviceRow("dbuser")) & "', " & Environment.NewLine
        ' dbpass is written as it stands in the row. GetDevDbConn runs decodeCipher on the stored
        ' value, so the row has to hold the encoded form.
        strsql = strsql & "dbpass = '" & SQLStrReplace(DeviceRow("dbpass").ToString) & "', " & Environment.NewLine
        strsql = strsql & "dbms = " & DeviceRow("dbms").ToString & " " & Environment.NewLine
        strsql = strsql & "WHERE Id = " & DeviceRow("dbid").ToString & Environment.NewLine

        SQLExec(strsql)

    End Sub

    Public Sub InsertDevice(DeviceRow As DataRow)
        Dim strsql As String

        ' New devices are always inserted with active 0, whatever the row's Active value is.
        strsql = "INSERT INTO devices (id, name, location, devicetyp, serial, scanpath, syncpath, syncfile, active) VALUES ( " & Environment.NewLine
        strsql = strsql & DeviceRow("id").ToString & ", " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(DeviceRow("name").ToString) & "', " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(DeviceRow("Location").ToString) & "', " & Environment.NewLine
        strsql = strsql & DeviceRow("devid").ToString & ", " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(DeviceRow("serial")).ToString & "', " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(DeviceRow("scanpath")).ToString & "', " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(DeviceRow("syncpath")).ToString & "', " & Environment.NewLine
        strsql = strsql + "'" & SQLStrReplace(DeviceRow("syncfile")).ToString & "', " & Environment.NewLine
        strsql = strsql & "0) " & Environment.NewLine

        SQLExec(strsql)

        ' The devicedb row uses the row's dbid as its own id and id as devid. dbserial starts
        ' empty. Callers must fill both ids before saving.
        strsql = "INSERT INTO devicedb (id, devid, dbserial, dbname, dbserver, dbport, dbuser, dbpass, dbms) VALUES ( " & Environment.NewLine
        strsql = strsql & DeviceRow("dbid").ToString & ", " & Environment.NewLine
        strsql = strsql & DeviceRow("id").ToString & ", " & "''," & Environment.NewLine
        strsql = strsql & "'" & SQLStrReplace(DeviceRow("dbname")) & "', " & Environment.NewLine
        strsql = strsql & "'" & SQLStrReplace(DeviceRow("dbserver")) & "', " & Environment.NewLine
        strsql = strsql & DeviceRow("dbport").ToString & ", " & Environment.NewLine
        strsql = strsql & "'" & SQLStrReplace(DeviceRow("dbuser").ToString) & "', " & Environment.NewLine
        strsql = strsql & "'" & SQLStrReplace(DeviceRow("dbpass").ToString) & "', " & Environment.NewLine
        strsql = strsql & DeviceRow("dbms").ToString & ") " & Environment.NewLine

        SQLExec(strsql)

    End Sub

    Public Sub DeleteDevice(id As Integer)
        Dim i As Integer
        Dim rowidx As Integer

        ' Removes the device from dtDevices only, matching on column 0 (id). A validator row in
        ' dtScanners stays in memory.
        rowidx = -1
        For i = 0 To dtDevices.Rows.Count - 1
            If dtDevices.Rows(i)(0) = id Then rowidx = i
        Next

        If rowidx >= 0 Then
            dtDevices.Rows(rowidx).Delete()
            dtDevices.AcceptChanges()
        End If

        ' rowidx is reused to hold the devicedb id. A result of 0 or less deletes no devicedb row.
        rowidx = SQLGetInt("SELECT id FROM devicedb " &
                           "WHERE devid = " & id.ToString)
        If rowidx > 0 Then
            SQLExec("DELETE FROM devicedb " &
                    "WHERE Id = " & rowidx.ToString)
        End If

        SQLExec("DELETE FROM devices " &
                "WHERE Id = " & id.ToString)

        ' Reports, audit trail and calibration history for the device are deleted from the main
        ' database. Then the id is removed from the in-memory device lists.
        DeleteDeviceData(id)

        SQLExec("DELETE FROM AuditTrail " &
                "WHERE DeviceId = " & id.ToString)

        SQLExec("DELETE FROM CalibrationHistory " &
                "WHERE DeviceId = " & id.ToString)

        If ReportDevices.Contains(id) Then ReportDevices.Remove(id)
        If ProcessDevices.Contains(id) Then ProcessDevices.Remove(id)

    End Sub

    Public Sub DeleteDeviceData(id As Integer)

        ' Deletes every report row of the device from the main database.
        SQLExec("DELETE FROM Reports " &
                "WHERE DeviceId = " & id.ToString)

    End Sub

    ''' <summary>
    ''' Retrieve setting for given user from database
    ''' </summary>
    ''' <param name="userid">User ID</param>
    ''' <param name="section">Settings section</param>
    ''' <param name="sectiontyp">Settings section type</param>
    ''' <param name="paramid">Parameter ID</param>
    ''' <returns>Parameter value as returned from DB</returns>
    Public Function GetUserSetting(userid As Integer, section As UserSections, sectiontyp As Integer, paramid As Integer) As String

        ' A setting is keyed by user, section, section type and parameter id. The section enum is
        ' written as its number through the "d" format.
        GetUserSetting = SQLGetStr("Select paramvalue FROM usersettings " &
                                   "WHERE userid = " & userid.ToString &
                                   " And sectionid = " & section.ToString("d") &
                                   " And sectiontyp = " & sectiontyp.ToString &
                                   " And paramid = " & paramid.ToString)
    End Function

    ''' <summary>
    ''' Set setting for given user in database
    ''' </summary>
    ''' <param name="userid">User ID</param>
    ''' <param name="section">Settings section</param>
    ''' <param name="sectiontyp">Settings section type</param>
    ''' <param name="paramid">Parameter ID</param>
    ''' <param name="value">Parameter value to set</param>
    ''' <returns>Number of matching records found before saving</returns>
    Public Function SetUserSetting(userid As Integer,
                                   section As UserSections,
                                   sectiontyp As Integer,
                                   paramid As Integer,
                                   value As String) As Integer

        Dim reccount As Integer

        ' Counts the existing rows for this key. Exactly 1 updates, 0 inserts, and more than 1
        ' writes nothing.
        reccount = SQLGetInt("Select COUNT(userid) FROM usersettings " &
                             "WHERE userid = " & userid.ToString &
                             " And sectionid = " & section.ToString("d") &
                             " And sectiontyp = " & sectiontyp.ToString &
                             " And paramid = " & paramid.ToString)

        If reccount = 1 Then
            SQLExec("UPDATE usersettings Set " & "paramvalue = '" & SQLStrReplace(value.ToString) & "'" &
                    " WHERE userid = " & userid.ToString &
                    " AND sectionid = " & section.ToString("d") &
                    " AND sectiontyp = " & sectiontyp.ToString &
                    " AND paramid = " & paramid.ToString)
        End If

        If reccount = 0 Then
            SQLExec("INSERT INTO usersettings (userid, sectionid, sectiontyp, paramid, paramvalue) VALUES (" &
                    userid.ToString & ", " &
                    section.ToString("d") & ", " &
                    sectiontyp.ToString & ", " &
                    paramid.ToString & ", '" &
                    SQLStrReplace(value) & "')")
        End If

        ' Returns the count from before saving, so 0 means a new row was inserted.
        Return reccount

    End Function

    ''' <summary>
    ''' Get measurement grade as ANSI grade letter
    ''' </summary>
    ''' <param name="OverallGrade">Measure Text from device dataset</param>
    ''' <param name="version">Version of ISO norm</param>
    ''' <returns>Grade letter</returns>
    Public Function GetMeasureGrad(OverallGrade As String, version As Integer) As AnsiGrade
        ' Turns the grade text into a number with GetMeasureVal, then lets CenAnsi.GetGrade map
        ' that number to a grade letter for the given ISO version.
        GetMeasureGrad = CenAnsi.GetGrade(GetMeasureVal(OverallGrade), version)
    End Function

    ''' <summary>
    ''' Get measurement grade as numeric value
    ''' </summary>
    ''' <param name="OverallGrade">Measure Text from device dataset</param>
    ''' <returns>Grade value as numeric</returns>
    Public Function GetMeasureVal(OverallGrade As String) As Double
        Dim grade As String
        Dim gradeval As Double
        GetMeasureVal = -1
        ' Trims and lowercases the text, then strips at most one of each known prefix in a fixed
        ' order: German and English pass/fail labels, then dpm. For example, PASS: 3.5/10/660
        ' becomes 3.5/10/660.
        grade = OverallGrade.Trim.ToLower
        If grade.Length >= 5 Then If grade.Substring(0, 5) = "gut: " Then grade = grade.Substring(5, grade.Length - 5)
        If grade.Length >= 8 Then If grade.Substring(0, 8) = "fehler: " Then grade = grade.Substring(8, grade.Length - 8)
        If grade.Length >= 6 Then If grade.Substring(0, 6) = "pass: " Then grade = grade.Substring(6, grade.Length - 6)
        If grade.Length >= 6 Then If grade.Substring(0, 6) = "fail: " Then grade = grade.Substring(6, grade.Length - 6)
        If grade.Length >= 3 Then If grade.Substring(0, 3) = "dpm" Then grade = grade.Substring(3, grade.Length - 3)
        ' A bare pass result gives 4 and a bare fail result gives 0.
        If grade.StartsWith("pass") Then
            GetMeasureVal = 4
        ElseIf grade.StartsWith("fail") Then
            GetMeasureVal = 0
        Else
            ' Spaces become slashes and the first part is parsed. Commas become points, and en-US
            ' parsing then accepts either decimal separator: 2,8 (B) gives 2.8 and 3.5/10/660
            ' gives 3.5. Text that cannot be parsed gives -1.
            grade = grade.Replace(" ", "/")
            If Not Double.TryParse(grade.Split("/")(0).Replace(",", "."),
                                   Globalization.NumberStyles.Number,
                                   New Globalization.CultureInfo("en-US"),
                                   gradeval) Then gradeval = -1
            GetMeasureVal = gradeval
        End If
    End Function

    ''' <summary>
    ''' Get list of report  references and the number of time they are used
    ''' </summary>
    ''' <param name="Reference">Reference qualifier from filter</param>
    ''' <returns>DataTable with report reference(s)</returns>
    Public Function LoadReportReferences(Reference As String) As DataTable

        ' Returns each distinct Reference in the main database that contains the trimmed filter
        ' text, with the number of reports using it.
        Return SQLTable("SELECT Reference, COUNT(Reference) AS ReferenceCount" &
                        " FROM Reports" &
                        " WHERE Reference like '%" & SQLStrReplace(Reference.Trim) & "%' " &
                        " GROUP BY Reference")

    End Function

    ''' <summary>
    ''' Get list of scanner reference(s) and the number of time it is used
    ''' </summary>
    ''' <param name="Reference">Reference qualifier from filter</param>
    ''' <param name="DevRow">Device DataRow </param>
    ''' <returns>DataTable with scanner reference(s)</returns>
    Public Function LoadScannerReferences(Reference As String, DevRow As DataRow) As DataTable

        ' Runs the same query against the device's own database. The filter is escaped for the
        ' device's DBMS, because SQLStrReplace would use maindbms.
        Return SQLTable("SELECT Reference, COUNT(Reference) AS ReferenceCount" &
                        " FROM Reports" &
                        " WHERE Reference like '%" & DeviceStrReplace(Reference.Trim, CType(CInt(DevRow("dbms")), DBMS)) & "%' " &
                        " GROUP BY Reference", CType(DevRow("dbms"), Integer), DevRow("dbconn"))

    End Function

    ''' <summary>
    ''' Create SQL stament for report list
    ''' </summary>
    ''' <param name="DateFrom">Start date</param>
    ''' <param name="DateTo">End date</param>
    ''' <param name="Grades">Grades to filter on</param>
    ''' <param name="ReportShowGrades">Show grades instead of errors</param>
    ''' <param name="RefFilter">Filter settings</param>
    ''' <returns>SQL statement as string</returns>
    Public Function GetReportSQL(DateFrom As DateTime, DateTo As DateTime,
                                 Grades As AnsiSet, ReportShowGrades As Boolean,
                                 ByRef RefFilter As FilterSet) As String
        Dim strsql As String
        Dim strline As String
        Dim strseparator As String
        Dim intref As Integer
        Dim intrep As Integer

        ' Builds one row per report. ReportData is joined three times, for symbology, additional
        ' reference and software version. MAX and GROUP BY collapse duplicate join rows. Grade is
        ' a four-space placeholder that GradeReports fills. The ID, Referenz, TYP and Version
        ' aliases are the column names other routines read.
        strsql = "SELECT"
        strsql = strsql & " re.DeviceID"
        strsql = strsql & ", re.ReportID AS ID"
        strsql = strsql & ", re.Reference AS Referenz"
        strsql = strsql & ", max(rd.parametervalue) AS TYP"
        strsql = strsql & ", re.OverallGrade"
        strsql = strsql & ", re.DecodedText"
        strsql = strsql & ", re.LclTime"
        strsql = strsql & ", ref2.parametervalue as Referenz2"
        strsql = strsql & ", re.MeasureError, '    ' as Grade"
        strsql = strsql & ", ver.ParameterValue as Version"
        strsql = strsql & ", Max(Comments.CommentText) as CommentText"
        strsql = strsql & " FROM Reports as re"
        strsql = strsql & " LEFT JOIN ReportData AS rd"
        strsql = strsql & " ON rd.DeviceID = re.DeviceID AND rd.ReportID = re.ReportID and rd.ParameterName = 'Symbology'"
        strsql = strsql & " LEFT JOIN ReportData AS ref2"
        strsql = strsql & " ON re.DeviceID = ref2.DeviceID AND re.ReportID = ref2.ReportID AND ref2.ParameterName = 'additional Reference'"
        strsql = strsql & " LEFT JOIN ReportData AS ver"
        strsql = strsql & " ON re.DeviceID = ver.DeviceID AND re.ReportID = ver.ReportID AND ver.ParameterName = 'Software product and version' "

        strsql = strsql & " LEFT JOIN Comments "
        strsql = strsql & " ON re.DeviceID = Comments.DeviceID AND re.ReportID = Comments.ReportID "

        ' Unfiltered mode limits results to the date range, the measure-error setting, the active
        ' devices and any optional text filters. Filtered mode has no date limit and covers every
        ' loaded verifier.
        If Not RefFilter.Filtered Then

            strsql = strsql & "WHERE re.LclTime >= '" & DateFrom.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' "
            strsql = strsql & "AND   re.LclTime <= '" & DateTo.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' "
            strline = ""
            strseparator = ""

            ' When the MeasureError switch is on, only error-flagged reports are kept, unless
            ' grades are shown or NR is selected. When it is off, error-flagged reports are always
            ' left out.
            If MeasureError Then
                If ReportShowGrades = False And Grades.NR = False Then
                    strsql = strsql + " AND re.MeasureError = 1 "
                End If
            Else
                strsql = strsql + " AND re.MeasureError = 0 "
            End If

            strseparator = ""
            strline = ""
            ' Builds an OR list of the ids of active verifiers. With none active, the condition
            ' DeviceID = -1 matches nothing, so the result is empty rather than every device.
            For Each Dev As Object In dtDevices.Rows
                If Dev("active") = 1 Then
                    strline = strline & strseparator & " re.DeviceID = " & Dev("Id").ToString
                    strseparator = " OR"
                End If
            Next
            If strline <> "" Then
                strsql = strsql + "AND (" & strline & ") "
            Else
                strsql += "AND ( re.DeviceID = -1 ) "
            End If

            strseparator = ""
            strline = ""
            ' In this mode the reference filter is only a substring match on the Reference text.
            If RefFilter.Reference <> "" Then
                strline = strline & "(re.Reference LIKE '%" & SQLStrReplace(RefFilter.Reference) & "%' "
                If Integer.TryParse(RefFilter.Reference, intref) Then
                    strline = strline & ") "
                Else
                    strline = strline & ") "
                End If
                strseparator = " AND "
            End If
            If RefFilter.Reference2 <> "" Then
                strline = strline & strseparator & " (ref2.ParameterValue LIKE '%" & SQLStrReplace(RefFilter.Reference2) & "%') "
                strseparator = " AND "
            End If
            If RefFilter.CodeValue <> "" Then
                strline = strline & strseparator & " (re.Decodedtext LIKE '%" & SQLStrReplace(RefFilter.CodeValue) & "%') "
            End If

            ' The reference, second reference and decoded-text conditions are combined with AND
            ' inside one parenthesised group.
            If strline <> "" Then
                strsql = strsql + "AND (" & strline & ") "
            End If


        Else

            ' A purely numeric reference also matches the report number here. For example, 125
            ' finds references containing 125 as well as report 125.
            strsql += "WHERE "

            strseparator = ""

            If RefFilter.Reference.Length > 0 Then
                strsql = strsql & "(re.Reference LIKE '%" & SQLStrReplace(RefFilter.Reference) & "%' "
                If Integer.TryParse(RefFilter.Reference, intrep) Then
                    strsql = strsql & "OR re.ReportID = " & intrep.ToString & ") "
                Else
                    strsql = strsql & ") "
                End If
                strseparator = " AND "
            End If

            If RefFilter.Reference2.Length > 0 Then
                strsql = strsql & strseparator & " (ref2.ParameterValue LIKE '%" & SQLStrReplace(RefFilter.Reference2) & "%') "
                strseparator = " AND "
            End If

            If RefFilter.CodeValue.Length > 0 Then
                strsql = strsql & strseparator & " (re.Decodedtext LIKE '%" & SQLStrReplace(RefFilter.CodeValue) & "%') "
            End If

            ' Here every verifier in dtDevices is included, whatever its active flag.
            strline = "("
            strseparator = ""
            For Each Dev As Object In dtDevices.Rows
                strline = strline & strseparator & " re.DeviceID = " & Dev("Id").ToString
                strseparator = " OR"
            Next
            strsql = strsql + " AND " & strline & ") "

            ' In the analyses view without NR, rows are left out when their overall grade text
            ' starts with one of the listed not-detected or unknown markers.
            If ViewState = MainFormView.Analyses And Grades.NR = False Then
                strsql = strsql + " AND (re.OverallGrade NOT Like 'Bar Code Not Detect%') AND (re.OverallGrade NOT Like 'Balken Code Not Detect%') AND (re.OverallGrade NOT Like 'unbekan%') "
            End If

            If MeasureError Then
                If ReportShowGrades = False And Grades.NR = False Then
                    strsql = strsql + " AND re.MeasureError = 1 "
                End If
            Else
                strsql = strsql + " AND re.MeasureError = 0 "
            End If

        End If

        ' GROUP BY lists every column that is not aggregated, as SQL Server requires. Results are
        ' ordered newest first.
        strsql = strsql + " GROUP BY re.DeviceID, re.ReportID, re.Reference, re.OverallGrade, re.DecodedText, re.LclTime, ref2.parametervalue, re.MeasureError, ver.ParameterValue "

        strsql = strsql + " ORDER BY re.LclTime DESC "

        GetReportSQL = strsql

    End Function

    ''' <summary>
    ''' Load Reports according to SQL Where query for given date range
    ''' </summary>
    ''' <param name="DateFrom">Start date</param>
    ''' <param name="DateTo">End date</param>
    ''' <param name="Grades">Grades to filter on</param>
    ''' <param name="ReportShowGrades">Show grades instead of errors</param>
    ''' <param name="RefFilter">Filter settings</param>
    ''' <returns>Integer with number of records that match the report filter</returns>
    Public Function LoadReports(DateFrom As DateTime, DateTo As DateTime,
                                Grades As AnsiSet, ReportShowGrades As Boolean,
                                ByRef RefFilter As FilterSet) As Integer

        ' Loads without the symbology filter, then grades and filters the rows. The return value
        ' is GradeReports' count.
        GetReportTable(GetReportSQL(DateFrom, DateTo, Grades, ReportShowGrades, RefFilter), False)
        Return GradeReports(Grades, ReportShowGrades, RefFilter)

    End Function

    ''' <summary>
    ''' Load report data according to SqlStml for export
    ''' </summary>
    ''' <param name="SqlStmt">Select statemnt to retrieve data</param>
    ''' <param name="FilterTyp">Filter symbology type unless both Show1D and Show2D are set</param>
    ''' <returns>Integer with number of records that match the report filter</returns>
    Public Function GetReportTable(SqlStmt As String, FilterTyp As Boolean) As Integer
        Dim deltyp As SymbologyTyp

        ' A failed query leaves an empty table instead of Nothing, so the code after it can still
        ' loop over the rows.
        dtReports = SQLTable(SqlStmt)
        If dtReports Is Nothing Then dtReports = New DataTable
        ' With FilterTyp set and exactly one of Show1D or Show2D on, rows of the other symbology
        ' kind are removed. If both are off, deltyp keeps its enum default.
        If FilterTyp AndAlso Not (Show1D And Show2D) Then
            If Show1D And Not Show2D Then deltyp = SymbologyTyp.Bar2D
            If Not Show1D And Show2D Then deltyp = SymbologyTyp.Bar1D
            For Each row As Data.DataRow In dtReports.Rows
                If Symbologies.Typ(Symbologies.fromName(row("TYP").ToString)) = deltyp Then
                    row.Delete()
                End If
            Next
            ' Delete only marks the rows while the loop runs. AcceptChanges then removes them, so
            ' the count below leaves them out.
            dtReports.AcceptChanges()
        End If
        GetReportTable = dtReports.Rows.Count

    End Function

    ''' <summary>
    ''' Load Reports according to SQL Where query for given date range
    ''' </summary>
    ''' <param name="DateFrom">Start date</param>
    ''' <param name="DateTo">End date</param>
    ''' <param name="Grades">Grades to filter on</param>
    ''' <param name="ReportShowGrades">Show grades instead of errors</param>
    ''' <param name="RefFilter">Filter settings</param>
    ''' <returns>Integer with number of records that match the report filter</returns>
    Public Function LoadPDFReport(DateFrom As DateTime, DateTo As DateTime,
                                  Grades As AnsiSet, ReportShowGrades As Boolean,
                                  ByRef RefFilter As FilterSet) As Integer
        Dim row As Integer
        Dim i As Integer

        ' Loads with the symbology filter on, then adds one text column per selected report
        ' parameter.
        GetReportTable(GetReportSQL(DateFrom, DateTo, Grades, ReportShowGrades, RefFilter), True)

        'Add Report Data Columns
        For i = 0 To 81
            If ReportParams(i).selected Then
                If (Show1D And ReportParams(i).Show1D) Or
                   (Show2D And ReportParams(i).Show2D > 0) Then
                    dtReports.Columns.Add(ReportParams(i).ShortName, Type.GetType("System.String"))
                End If
            End If
        Next
        dtReports.AcceptChanges()

        'Add Report Data Values
        For Each Drow As Object In dtReports.Rows
            ' LoadReportData replaces dtReportdata with this report's parameters, and
            ' GetReportRow's index points into that table. A negative index writes an empty
            ' string.
            LoadReportData(Drow("DeviceID"), Drow("ID"))
            For i = 0 To 81
                If ReportParams(i).selected Then
                    If (Show1D And ReportParams(i).Show1D) Or
                   (Show2D And ReportParams(i).Show2D > 0) Then
                        row = GetReportRow(ReportParams(i).Name, 0)
                        If row >= 0 Then
                            Drow(ReportParams(i).ShortName) = dtReportdata.Rows(row).Item("ParameterValue")
                        Else
                            Drow(ReportParams(i).ShortName) = ""
                        End If
                    End If
                End If
            Next
        Next

        ' Grading runs after the columns are filled, so rows removed by grade filtering also had
        ' their data loaded.
        LoadPDFReport = GradeReports(Grades, ReportShowGrades, RefFilter)

    End Function

    ''' <summary>
    ''' Load report data
    ''' </summary>
    ''' <param name="DevId">Device ID</param>
    ''' <param name="RepId">Report ID</param>
    ''' <returns>Integer with number of records loaded</returns>
    Public Function LoadReportData(DevId As Integer, RepId As Integer) As Integer
        Dim strval As String

        ' Parameters are ordered by category and then by sequence within each category.
        dtReportdata = SQLTable("Select ReportID, ParameterName, ParameterValue, Category, Sequence " &
                                "FROM ReportData " &
                                "WHERE DeviceID = " & DevId.ToString &
                                " AND  ReportID = " & RepId.ToString & " ORDER BY Category, Sequence")

        For Each Drow As Object In dtReportdata.Rows
            ' A Bar height value ending in a double quote is taken as inches and converted. The
            ' quote is removed, the number is parsed with invariant culture, multiplied by inch,
            ' formatted with three decimals and given the suffix mm.
            If Drow("ParameterName") = "Bar height" Then
                strval = Drow("ParameterValue").ToString.Trim
                If strval.Substring(strval.Length - 1, 1) = Chr(&H22) Then
                    strval = strval.Substring(0, strval.Length - 1)
                    strval = (Double.Parse(strval, System.Globalization.CultureInfo.InvariantCulture) * inch).ToString("0.000") & "mm"
                    Drow("ParameterValue") = strval
                End If
            End If
        Next

        LoadReportData = dtReportdata.Rows.Count

    End Function

    ''' <summary>
    '''  Load #2D Code image from the provider
    ''' </summary>
    ''' <param name="DevId">Device ID</param>
    ''' <param name="RepId">Report ID</param>
    ''' <returns>Image</returns>
    Public Function LoadReportImage(DevId As Integer, RepId As Integer) As Image
        Dim dt As DataTable
        Dim devrow As DataRow
        Dim reprow As DataRow
        Dim ImageBytes As Byte()
        Dim ImageStream As System.IO.MemoryStream
        Dim rh As Image

        LoadReportImage = Nothing
        ' GetDeviceRow searches verifiers and then validators. The image source depends on the
        ' device's manufacturer code. Codes without a branch return Nothing, as does an unknown
        ' device.
        devrow = GetDeviceRow(DevId)
        If devrow IsNot Nothing Then

            Select Case devrow("manid")

                ' For these two manufacturer codes the image is the Thumbnail blob of the report
                ' in the main database. NULL or fewer than 100 bytes gives the no_image resource,
                ' and no matching row gives Nothing.
                Case Manufacturer.MICROSCAN, Manufacturer.Rea
                    dt = SQLTable("SELECT Thumbnail " &
                                  "FROM Reports " &
                                  "WHERE ReportID= " & RepId.ToString &
                                  " AND DeviceID = " & DevId.ToString)
                    If dt.Rows.Count = 1 Then
                        reprow = dt.Rows(0)
                        ImageBytes = New Byte() {}
                        If Not IsDBNull(reprow("Thumbnail")) Then ImageBytes = CType(reprow("Thumbnail"), Byte())
                        If ImageBytes.Length < 100 Then
                            LoadReportImage = My.Resources.no_image
                        Else
                            ' The stream is left open because GDI+ needs the source stream for as
                            ' long as the Image created by FromStream is in use.
                            ImageStream = New System.IO.MemoryStream(ImageBytes)
                            LoadReportImage = System.Drawing.Image.FromStream(ImageStream)
                        End If
                    End If

                ' One device type reads a PNG from the image folder under syncpath, named after
                ' the report's Scan file value. Other types of this manufacturer use ReadScan. If
                ' loading fails or returns Nothing, the no_image resource is used.
                Case Manufacturer.Axicon
                    If devrow("devid") = DeviceType.BS15500 Then
                        Try
                            rh = Image.FromFile(System.IO.Path.Combine(devrow("syncpath"),
                                                  "image",
                                                  GetReportRowValue("Scan file", 0) + ".png"))
                        Catch ex As Exception
                            rh = Nothing
                        End Try
                    Else
                        rh = ReadScan(DevId, GetReportRowValue("Scan file", 0))
                    End If
                    If rh Is Nothing Then
                        LoadReportImage = My.Resources.no_image
                    Else
                        LoadReportImage = rh
                    End If

            End Select

        End If

    End Function

    ''' <summary>
    ''' Load device type images from the database
    ''' </summary>
    Public Sub LoadDeviceImages()
        Dim i As Integer
        Dim dt As DataTable
        Dim ImageBytes As Byte()
        Dim ImageStream As System.IO.MemoryStream

        ' Every slot is cleared first, so a type with no usable icon stays Nothing after a reload.
        For i = 0 To DeviceImages.GetUpperBound(0)
            DeviceImages(i) = Nothing
        Next

        dt = SQLTable("SELECT id, icon " &
                      "FROM devicetyp ")

        If dt IsNot Nothing Then
            For Each Drow As DataRow In dt.Rows
                ' Only types whose id fits the array are used. Icons of 100 bytes or less are
                ' skipped, and so are bytes GDI+ rejects with an ArgumentException.
                If Drow("id") <= DeviceImages.GetUpperBound(0) Then
                    ImageBytes = New Byte() {}
                    If Not IsDBNull(Drow(1)) Then ImageBytes = CType(Drow("icon"), Byte())
                    If ImageBytes.Length > 100 Then
                        ImageStream = New System.IO.MemoryStream(ImageBytes)
                        Try
                            DeviceImages(Drow("id")) = Image.FromStream(ImageStream)
                        Catch ex As ArgumentException
                            ' Unable to load image
                        End Try
                    End If
                End If
            Next

        End If

    End Sub

    Public Function StrInt32(Value As String) As Integer
        ' Returns 0 for any text that Convert.ToInt32 rejects or that overflows Int32.
        Try
            Return Convert.ToInt32(Value)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Convert DB value to Boolean
    ''' </summary>
    ''' <param name="Value">DB value as string ('0'=False, '1'=True)</param>
    Public Function StrBool(Value As String) As Boolean
        ' Only blank text and 0 count as False, so 2 or false both give True. StrBool is the
        ' counterpart of BoolStr.
        If Value.Trim = "0" Or Value.Trim.Length = 0 Then
            StrBool = False
        Else
            StrBool = True
        End If
    End Function

    ''' <summary>
    ''' Convert Boolean to DB value
    ''' </summary>
    ''' <param name="Value">Boolean to be converted</param>
    ''' <returns>DB Boolean value as string ('0'=False, '1'=True)</returns>
    Public Function BoolStr(Value As Boolean) As String
        ' The synchro queries compare the stored paramvalue with BoolStr(True), so settings must
        ' be written through this function to be found.
        If Value = True Then
            BoolStr = "1"
        Else
            BoolStr = "0"
        End If
    End Function

    ''' <summary>
    ''' Update Active flag of DeviceData object in datatable
    ''' </summary>
    Public Function SetDeviceActive(DeviceID As Integer, active As Boolean) As Long
        ' Changes only the cached active flag in dtDevices. It uses the first row with the id, and
        ' the database is not touched.
        If active Then
            dtDevices.Select("ID=" & DeviceID.ToString)(0).Item("active") = 1
        Else
            dtDevices.Select("ID=" & DeviceID.ToString)(0).Item("active") = 0
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Update synchronisation date/time stamp in database
    ''' </summary>
    ''' <param name="DeviceID">DevId of Device to be updated</param>
    ''' <returns>0 - function always succeeds</returns>
    Public Function SetDeviceUpdate(DeviceID As Integer) As Long
        ' lastsync takes the database server's clock, through NOW() on MySQL and GetDate() on SQL
        ' Server. Other backends write nothing, but 0 is still returned.
        Select Case maindbms
            Case ModSQL.DBMS.MySQL
                SQLExec("UPDATE devices SET lastsync = NOW() WHERE id = " & DeviceID.ToString)
            Case ModSQL.DBMS.MSSQL
                SQLExec("UPDATE devices SET lastsync = GetDate() WHERE id = " & DeviceID.ToString)
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' ISO version extract from CQr Version database enry
    ''' </summary>
    ''' <param name="vertext">Version text from report data</param>
    ''' <returns>0=ISO/IEC 15415:2004, 1=ISO/IEC 15415:2011</returns>
    Public Function isoversion(vertext As Object) As Integer
        Dim sVertext As String
        ' DBNull gives 0. Text longer than 20 characters that starts with one of the three listed
        ' 20-character version prefixes gives 1. Everything else gives 0, including text starting
        ' with 2.2.
        If IsDBNull(vertext) Then Return 0
        sVertext = CType(vertext, String)
        Return If(sVertext.Length > 20 AndAlso
                    (sVertext.Substring(0, 20) = "LVS-95xx Version 4.2" Or
                    sVertext.Substring(0, 20) = "LVS-95xx Version 4.3" Or
                    sVertext.Substring(0, 20) = "LVS-95xx Version 4.4"), 1,
                  If(sVertext.Length > 3 AndAlso
                    sVertext.Substring(0, 3) = "2.2", 0,
                  0))
    End Function


    Public Function GradeReports(Grades As AnsiSet,
                                 ShowGrades As Boolean,
                                 ByRef RefFilter As FilterSet) As Integer
        Dim cntA As Integer = 0
        Dim cntB As Integer = 0
        Dim cntC As Integer = 0
        Dim cntD As Integer = 0
        Dim cntF As Integer = 0
        Dim cntNR As Integer = 0
        Dim grade As AnsiGrade
        Dim version As Integer
        Dim gradeval As Double
        Dim repid As Integer
        Dim grdrep As Boolean

        ' The trackers start at sentinel values: a large ReportMin, ReportMax 0, ReportMinDate
        ' today and a fixed early ReportMaxDate. The first row processed replaces all four.
        ReportMin = 100000000
        ReportMax = 0
        ReportMinDate = Today()
        ReportMaxDate = #1/1/2005#
        ' In filtered mode, ReportDevices is rebuilt from the devices that appear in the results.
        If RefFilter.Filtered Then ReportDevices.Clear()

        For Each row As Data.DataRow In dtReports.Rows
            ' Date and ID ranges include every row, including rows deleted further down.
            If row("LclTime") < ReportMinDate Then ReportMinDate = row("LclTime")
            If row("LclTime") > ReportMaxDate Then ReportMaxDate = row("LclTime")
            repid = row("ID")
            If repid < ReportMin Then ReportMin = repid
            If repid > ReportMax Then ReportMax = repid
            If RefFilter.Filtered Then
                If Not ReportDevices.Contains(row("DeviceID")) Then ReportDevices.Add(row("DeviceID"))
            End If
            ' Rows with a NULL OverallGrade are kept, but they are neither graded nor counted.
            If Not IsDBNull(row("OverallGrade")) Then

                version = isoversion(row("Version"))
                grade = GetMeasureGrad(row("OverallGrade"), version)
                gradeval = GetMeasureVal(row("OverallGrade"))

                ' grdrep is True for an error-flagged report while the MeasureError switch is on.
                ' Such rows are never deleted by the grade filter.
                grdrep = MeasureError And row("MeasureError") = 1

                ' In grade mode, or for an error report, a row with a selected grade is counted
                ' and its Grade set to the value with one decimal, so 3.46 becomes 3.5. A row with
                ' an unselected grade is deleted, unless it is an error report, which stays
                ' uncounted with the placeholder grade.
                If ShowGrades Or grdrep Then
                    Select Case grade
                        Case AnsiGrade.A
                            If Grades.A Then
                                cntA += 1
                                row("Grade") = gradeval.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture)
                            Else
                                If grdrep = False Then row.Delete()
                            End If
                        Case AnsiGrade.B
                            If Grades.B Then
                                cntB += 1
                                row("Grade") = gradeval.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture)
                            Else
                                If grdrep = False Then row.Delete()
                            End If
                        Case AnsiGrade.C
                            If Grades.C Then
                                cntC += 1
                                row("Grade") = gradeval.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture)
                            Else
                                If grdrep = False Then row.Delete()
                            End If
                        Case AnsiGrade.D
                            If Grades.D Then
                                cntD += 1
                                row("Grade") = gradeval.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture)
                            Else
                                If grdrep = False Then row.Delete()
                            End If
                        Case AnsiGrade.F
                            If Grades.F Then
                                cntF += 1
                                row("Grade") = gradeval.ToString("0.0", System.Globalization.CultureInfo.InvariantCulture)
                            Else
                                If grdrep = False Then row.Delete()
                            End If
                        ' Grades outside A to F count as NR. They are counted with an empty Grade
                        ' when NR is selected or the row is an error report. Otherwise they are
                        ' deleted.
                        Case Else
                            If Grades.NR Then
                                cntNR += 1
                                row("Grade") = ""
                            Else
                                If grdrep = False Then
                                    row.Delete()
                                Else
                                    cntNR += 1
                                    row("Grade") = ""
                                End If
                            End If
                    End Select
                Else
                    ' When neither grade mode nor an error report applies, every graded row is
                    ' removed. Only NR rows remain, and only when NR is selected.
                    If grade = AnsiGrade.A Or
                           grade = AnsiGrade.B Or
                           grade = AnsiGrade.C Or
                           grade = AnsiGrade.D Or
                           grade = AnsiGrade.F Then
                        row.Delete()
                    ElseIf Grades.NR Then
                        cntNR += 1
                    Else
                        row.Delete()
                    End If
                End If
            End If
        Next

        ' AcceptChanges removes all rows marked for deletion in the loop.
        dtReports.AcceptChanges()

        ' The per-grade counts are published to CenAnsi.GradeCount for the other views.
        CenAnsi.GradeCount(AnsiGrade.A) = cntA
        CenAnsi.GradeCount(AnsiGrade.B) = cntB
        CenAnsi.GradeCount(AnsiGrade.C) = cntC
        CenAnsi.GradeCount(AnsiGrade.D) = cntD
        CenAnsi.GradeCount(AnsiGrade.F) = cntF
        CenAnsi.GradeCount(AnsiGrade.NR) = cntNR

        ' The result is the A to F total, plus NR when it is selected. Rows with a NULL grade are
        ' left out, so the result can differ from dtReports.Rows.Count.
        GradeReports = cntA + cntB + cntC + cntD + cntF
        If Grades.NR Then
            GradeReports += cntNR
        End If

        ' With no rows the sentinels stay crossed, so both dates are set to today.
        If ReportMinDate > ReportMaxDate Then
            ReportMinDate = Today()
            ReportMaxDate = Today()
        End If

        ' In filtered mode the range actually found is written back to the caller's filter through
        ' ByRef.
        If RefFilter.Filtered Then
            RefFilter.DateFrom = ReportMinDate
            RefFilter.DateTo = ReportMaxDate
        End If

    End Function


    Public Function ExportReports(filename As String, ExportCodepage As System.Text.Encoding)
        Dim strval = New System.Text.StringBuilder()
        Dim strline As String = ""
        Dim i As Integer
        Dim len As Integer
        Dim fpath As String
        ' Writes semicolon-separated text with every field in double quotes and a semicolon after
        ' every field, the last one included. The header row lists the column names.
        For Each Col As DataColumn In dtReports.Columns
            strline = strline + Chr(&H22) + Col.ColumnName + Chr(&H22) + ";"
        Next
        strval.AppendLine(strline)

        ' Sorting the DefaultView orders the export by device and then report, without changing
        ' the row order of dtReports.
        dtReports.DefaultView.Sort = "DeviceID ASC, ID ASC"

        For Each Row As Object In dtReports.DefaultView
            strline = ""
            For i = 0 To dtReports.Columns.Count - 1
                ' Quotes inside a value are doubled, so 5"x is written as "5""x".
                strline = strline + Chr(&H22) + Row(i).ToString.Replace(Chr(&H22), Chr(&H22) & Chr(&H22)) + Chr(&H22) + ";"
            Next
            strval.AppendLine(strline)
        Next

        ' The return value is the character count of the text, not the file size in bytes. It
        ' stays 0 when writing fails. The function has no declared return type, so the count comes
        ' back as Object.
        len = 0
        fpath = ""
        Try
            fpath = System.IO.Path.Combine(strReportPath, filename)
            System.IO.File.WriteAllText(fpath, strval.ToString, ExportCodepage)
            len = strval.Length
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Try
            ' The written file is opened only when a file name could be taken from the path.
            ' Errors here and from writing are shown in a message box instead of being raised.
            If System.IO.Path.GetFileName(fpath).Length > 0 Then OpenDocument(fpath)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return len
    End Function

    Public Function ScanCountSQL(ByRef reffilter As FilterSet, DeviceId As Integer) As String
        Dim strsql As String = ""
        ' Counts the reports in the device's own database whose Reference contains the trimmed
        ' filter text, leaving out NULL or empty grades and error-flagged reports. The filter is
        ' escaped for the device's DBMS.
        strsql = strsql + "SELECT COUNT(ReportID) "
        strsql = strsql + "FROM Reports "
        strsql = strsql + "WHERE Reference like '%" & DeviceStrReplace(reffilter.Reference.Trim, DeviceDbms(DeviceId)) & "%' "
        strsql = strsql + "AND OverallGrade IS NOT NULL "
        strsql = strsql + "AND OverallGrade <> '' "
        strsql = strsql + "AND MeasureError = 0 "
        Return strsql
    End Function

    Public Function ScanSQL(ByRef reffilter As FilterSet, DeviceId As Integer) As String
        Dim strsql As String = ""
        ' Uses the same filter as ScanCountSQL and returns the rows oldest first. The constant
        ' Version 0 gives every row a Version column, which isoversion maps to 0.
        strsql = strsql + "SELECT ReportID, SectorID, LclTime, Reference, OverallGrade, DecodedText, MeasureError, 0 as Version "
        strsql = strsql + "FROM Reports "
        strsql = strsql + "WHERE Reference like '%" & DeviceStrReplace(reffilter.Reference.Trim, DeviceDbms(DeviceId)) & "%' "
        strsql = strsql + "AND OverallGrade IS NOT NULL "
        strsql = strsql + "AND OverallGrade <> '' "
        strsql = strsql + "AND MeasureError = 0 "
        strsql = strsql + "ORDER BY LclTime "
        Return strsql
    End Function

    Private Function DeviceStrReplace(x As String, SQLTyp As DBMS) As String
        ' Escapes for a DBMS given by the caller. Every backend other than MySQL gets quote
        ' doubling, including OLE DB, which SQLStrReplace would leave unchanged.
        If x Is Nothing Then Return Nothing
        If SQLTyp = DBMS.MySQL Then Return x.Replace("\", "\\").Replace("'", "\'")
        Return x.Replace("'", "''")
    End Function

    Private Function DeviceDbms(DeviceId As Integer) As DBMS
        ' Falls back to maindbms when the device is unknown or its dbms is NULL, so the escaping
        ' then matches the main database.
        Dim devrow As DataRow = GetDeviceRow(DeviceId)
        If devrow Is Nothing OrElse IsDBNull(devrow("dbms")) Then Return maindbms
        Return CType(CInt(devrow("dbms")), DBMS)
    End Function

End Module
