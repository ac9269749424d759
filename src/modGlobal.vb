Imports System.Data.SqlTypes
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.Runtime.InteropServices.WindowsRuntime
Imports System.Threading
Imports PdfSharp
Imports PdfSharp.Drawing

''' <summary>
''' Holds the application's shared state in module-level fields and runs startup. Main finds and
''' reads the INI file, decodes the database password and connects to the database, creating or
''' upgrading it when needed. It then loads users, hints, device images and report parameter
''' definitions and runs the main form. The Report*, Analysis*, Validate*, Menu* and filter fields
''' are read and written by other code as global state, so their values last across views.
''' LicenseCheck claims a license row and arms a one-shot timer whose callback compares the stored
''' hashes again and re-arms itself. The other helpers look up report data rows by parameter name,
''' wrap the 3DES helper, convert Unix seconds, map device states to colors and suspend or resume
''' control painting through window messages.
''' </summary>
Module modGlobal
    ''' <summary>
    ''' The application version is parsed from Application.ProductVersion and the database version
    ''' from the stored db_version setting. Main compares the two triples to decide whether to call
    ''' UpdateDB. They stay 0 when the source string does not split into exactly three parts.
    ''' </summary>
    Public vermajor As Integer = 0
    Public verminor As Integer = 0
    Public verbuild As Integer = 0
    Public verdbmajor As Integer = 0
    Public verdbminor As Integer = 0
    Public verdbbuild As Integer = 0
    ''' <summary>
    ''' Default key for the single-argument encodeCipher and decodeCipher overloads, which
    ''' LicenseCheck uses for the license hashes. pwsql is the key Main uses to decode the database
    ''' password read from the INI file.
    ''' </summary>
    Public password As String = ""
    Public pwsql As String = ""
    ''' <summary>
    ''' Millimetres per inch.
    ''' </summary>
    Public Const inch As Double = 25.4
    ''' <summary>
    ''' IniFile is the full path Main chooses: either the per-user copy under localdir or the file
    ''' next to the executable.
    ''' </summary>
    Public IniFile, IniFileName, localdir As String
    ''' <summary>
    ''' Database settings read by InifileRead. strDBTyp is forced to "0" or "1", and strPW is the
    ''' plaintext obtained by decrypting strPWCipher.
    ''' </summary>
    Public strDBTyp, strServer, strPort, strUser, strPWCipher, strPW, strDB As String
    Public maindbms As DBMS
    ''' <summary>
    ''' Paths and options read from the INI file; empty export, template and product paths default
    ''' to strReportPath. strHost and strPID identify this machine and process and are part of the
    ''' license hash.
    ''' </summary>
    Public strReportPath, strExportPath, strTemplatePath, strProductPath, strExportName, strScanPath, strScanImage, strLang, strCulture, strPagesize, strSuffix, strHost, strPID, strLogin As String
    Public PageSize As PageSize
    Public OverallAnsi As Boolean
    Public gci As CultureInfo
    Public bDemo As Boolean
    Public ScanImageSave As Boolean = False

    Public AppRestart As Boolean = False
    Public AppLogo As Image = Nothing
    Public AppLogoPrint As Image = Nothing
    Private licensetxt As String
    Public license As License

    ''' <summary>
    ''' One-shot timer that checks the license again. LicenseTimeout is its delay in milliseconds
    ''' (180000 = 3 minutes).
    ''' </summary>
    Private ltimer As System.Threading.Timer
    Private LicenseTimeout As Integer = 180000
    ''' <summary>
    ''' These are read from the INI file in a chain, so later ones keep their defaults if an earlier
    ''' key is missing. Only ValidateTimeout has a nonzero default.
    ''' </summary>
    Public IdleTimeout, SyncTimeout, ConnTimeout, ProcessTimeout As Integer, ValidateTimeout As Integer = 5000
    Public ReportsTimeout As Integer = 0

    ''' <summary>
    ''' All but IdleTime start at the moment the module is initialized; IdleTime starts at the
    ''' default Date value.
    ''' </summary>
    Public IdleTime As Date, SyncTime As Date = Now, ConnTime As Date = Now, ProcessTime As Date = Now, ReportsTime As Date = Now
    Public ReportsTimeDeviceId, ReportsTimeId As Integer
    Public ValidateTime As Date = Now
    Public ProcessGrade As AnsiGrade
    Public DeviceManufatorer As Manufacturer = Manufacturer.ALL
    Public AllowReportUpdate As Boolean = True
    Public dtDateFormat As DataTable = New DataTable
    Public AnalysisConfig As Boolean = False
    Public AnalysisFile As String = ""
    Public AnalysisEncoding As Integer
    Public defaultDevice As Integer = 2
    Public ReportReference As String = "", ReportReference2 As String = "", CodeValue As String = ""
    Public ContentFilterChanged As Boolean = False
    Public UserEdit As Boolean

    ''' <summary>
    ''' Upper bound of ReportParams and index of its sentinel entry with an empty Name. A parameter
    ''' with ID 82 would be overwritten by the sentinel, so real parameters use 0 to 81.
    ''' </summary>
    Public Const ReportParamCount = 82

    ''' <summary>
    ''' Upper bound of ReportContentValue, giving 301 slots (0 to 300).
    ''' </summary>
    Public Const ContentValues = 300
    ''' <summary>
    ''' Indexed by the parameter ID from the database, not by load order.
    ''' </summary>
    Public ReportParams(ReportParamCount) As ReportParam
    ''' <summary>
    ''' The first index selects a counter row (0 to 7) and the second the parameter ID.
    ''' InitReportParam zeroes rows 1 to 6 for each loaded parameter.
    ''' </summary>
    Public ReportParamsFails(7, ReportParamCount) As Integer
    Public ReportContentValue(ContentValues) As String
    Public ReportParamList As List(Of ReportParam) = New List(Of ReportParam)

    Public ReportVersion As Integer
    Public ReportID, ReportDeviceID As Integer
    Public ReportSerial As String
    Public ReportImage As Image
    Public ReportTyp As SymbologyTyp
    Public ReportDPM As Boolean
    Public ReportSymbology As KnownSymbologies
    Public ReportMeasureError As Boolean
    Public ReportIDReference As String
    Public ReportIDANSI As String = ""

    Public ReportAnsi As AnsiSet = New AnsiSet
    Public ReportFilter As FilterSet = New FilterSet

    Public AnalysisAnsi As AnsiSet = New AnsiSet
    Public AnalysisFilter As FilterSet = New FilterSet

    Public ProcessFilter As FilterSet = New FilterSet

    Public DeviceFilter As FilterSet = New FilterSet

    Public ToolBoxState As ToolBoxView
    Public CodeWidthState As CodeWidthView
    Public GS1AIItem As Integer = 0
    Public ProductItem As Integer = 0

    Public MenuAct As ToolBoxMenu = Nothing
    Public MenuMain As Boolean = True, MenuReference As Boolean = True, MenuReport As Boolean = True, MenuAnalysis As Boolean = True
    Public MenuDevice As Boolean = True, MenuToolbox As Boolean = True
    Public logined As Boolean = False
    Public userid As Integer
    Public isadmin As Boolean
    Public trendall As Boolean = False, trend1, trend30, trend365, trendNR As Boolean
    Public actDate As Boolean
    Public MeasureError As Boolean
    Public ReportShowGrades As Boolean
    Public ReportsReload As Boolean = False
    Public ReportsProducts As Boolean = False
    Public Show1D As Boolean = True, Show2D As Boolean = True

    Public ViewState, ActiveView As MainFormView
    ''' <summary>
    ''' Window message that turns redrawing off (wParam 0) or on (wParam 1); see BeginControlUpdate
    ''' and EndControlUpdate.
    ''' </summary>
    Public Const WM_SETREDRAW = 11
    Public ValidateMinDate As Date = Now, ValidateMaxDate As Date = Now
    Public ValidateValues As List(Of Single) = New List(Of Single), ValidateErrors As List(Of Single) = New List(Of Single), ValidateCount, ValidateOldCount As Integer
    Public ValidateValuesQuality As Double

    Public VerifyGrades As Grades = New Grades
    Public ValidateGrades As Grades = New Grades
    Public frmStartup As FormMain

    ''' <summary>
    ''' Startup entry point. The order of steps matters because each stage depends on globals set by
    ''' the one before: the INI file gives language, culture and database settings, and the database
    ''' connection is needed by the version check and the loaders. strPID must also be set before
    ''' LicenseCheck builds the license hash. A missing INI file or an unreachable or declined
    ''' database returns before the main form is created.
    ''' </summary>
    Public Sub Main(ByVal commandLineArgs() As String)
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        ' Exceptions on the UI thread go to dashboard_UIThreadException; others reach
        ' MyExceptionHandler through the AppDomain event.
        AddHandler Application.ThreadException, AddressOf dashboard_UIThreadException
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf MyExceptionHandler

        Dim values() As String
        Dim myrow As DataRow
        IniFileName = "dashboard.ini"

        ' Prefer a per-user copy of the INI file in a folder under Documents. On first run it is
        ' copied from the executable's folder, so later writes by InifileRead go to the user's
        ' copy.
        localdir = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\CQmas"
        password = "<CIPHER_KEY>"
        pwsql = "<DB_CIPHER_KEY>"
        If IO.Directory.Exists(My.Computer.FileSystem.SpecialDirectories.MyDocuments) Then
            IniFile = localdir & "\" & IniFileName
            Try
                System.IO.Directory.CreateDirectory(localdir)
                If Not IO.File.Exists(IniFile) Then
                    System.IO.File.Copy(Application.StartupPath & "\" & IniFileName, IniFile)
                End If
            Catch ex As Exception
                ' If the folder or the copy cannot be made, fall back to the shared INI file next
                ' to the executable and tell the user.
                IniFile = Application.StartupPath & "\" & IniFileName
                MsgBox(ex.Message & Environment.NewLine & "Using global INI-File")
            End Try
        Else
            IniFile = Application.StartupPath & "\" & IniFileName
        End If
        ' Without an INI file there are no database settings, so startup stops here.
        If Not IO.File.Exists(IniFile) Then
            ErrorMessage(My.Resources.ErrorTxt.IniFileOpen & Environment.NewLine & IniFile, My.Resources.ErrorTxt.CQMASInit)
            Exit Sub
        End If

        InifileRead()

        strSuffix = ""
        ' Only English gets a suffix; every other language leaves strSuffix empty.
        If strLang = "en" Then
            strSuffix = "_en"
        End If

        ' A4 unless the INI value is exactly "Letter".
        PageSize = PdfSharp.PageSize.A4
        If strPagesize = "Letter" Then
            PageSize = PdfSharp.PageSize.Letter
        End If

        loadLang(strLang, strCulture)
        gci = New CultureInfo(strCulture)

        ' Needs strPWCipher from InifileRead. decodeCipher returns an empty string when decryption
        ' fails, so a cipher that cannot be decrypted yields an empty password instead of an
        ' exception.
        strPW = decodeCipher(strPWCipher, pwsql)

        ' Each folder is created if missing. A failure only shows a message, and startup goes on
        ' with the configured path.
        Try
            If Not System.IO.Directory.Exists(strReportPath) Then
                System.IO.Directory.CreateDirectory(strReportPath)
            End If
        Catch ex As Exception
            MessageBox.Show("Kann Reportpfad nicht erstellen: " & strReportPath, "Reportpfad", MessageBoxButtons.OK)
        End Try

        Try
            If Not System.IO.Directory.Exists(strExportPath) Then
                System.IO.Directory.CreateDirectory(strExportPath)
            End If
        Catch ex As Exception
            MessageBox.Show("Kann Exportpfad nicht erstellen: " & strExportPath, "Exportpfad", MessageBoxButtons.OK)
        End Try

        Try
            If Not System.IO.Directory.Exists(strTemplatePath) Then
                System.IO.Directory.CreateDirectory(strTemplatePath)
            End If
        Catch ex As Exception
            MessageBox.Show("Kann Vorlagenpfad nicht erstellen: " & strTemplatePath, "Vorlagenpfad", MessageBoxButtons.OK)
        End Try

        Try
            If Not System.IO.Directory.Exists(strProductPath) Then
                System.IO.Directory.CreateDirectory(strProductPath)
            End If
        Catch ex As Exception
            MessageBox.Show("Kann Produktpfad nicht erstellen: " & strProductPath, "Produktpfad", MessageBoxButtons.OK)
        End Try

        bDemo = False
        ' strDBTyp "1" selects MSSQL; the normalized "0" from InifileRead selects MySQL.
        maindbms = ModSQL.DBMS.MySQL
        If strDBTyp = "1" Then maindbms = ModSQL.DBMS.MSSQL
        My.Settings.ConnectionString = ""
        ' The first connection string leaves out the database name, so the server can be reached
        ' even when the schema does not exist yet. Once the schema exists, the string is rebuilt
        ' with strDB.
        My.Settings.Item("ConnectionString") = ModSQL.GetDbConn(maindbms, strServer.Trim, strPort.Trim, "", strUser.Trim, strPW.Trim)
        If ModSQL.DBConnect(maindbms) Then
            If Not ModMSSQL.SchemaExists(strDB) Then
                If MsgBox(My.Resources.SystemDBCreateQ, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Resources.mainTitle) = MsgBoxResult.Yes Then
                    ModMSSQL.CreateDB()
                Else
                    MsgBox(My.Resources.SystemDBNotFound, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Resources.NoConnect)
                    Exit Sub
                End If
            End If
            My.Settings.Item("ConnectionString") = ModSQL.GetDbConn(maindbms, strServer.Trim, strPort.Trim, strDB.Trim, strUser.Trim, strPW.Trim)
        Else
            MsgBox(My.Resources.SystemDBNoConnect, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Resources.NoConnect)
            Exit Sub
        End If
        ModSQL.globalconn(maindbms)

        ' The stored version and the product version are each split on dots and parsed only when
        ' there are exactly three parts, for example "2.1.0".
        values = Split(ModSQL.GetUserSetting(0, UserSections.db_version, 0, 0), ".")
        If values.GetUpperBound(0) = 2 Then
            Integer.TryParse(values(0), verdbmajor)
            Integer.TryParse(values(1), verdbminor)
            Integer.TryParse(values(2), verdbbuild)
        End If
        values = Split(Application.ProductVersion, ".")
        If values.GetUpperBound(0) = 2 Then
            Integer.TryParse(values(0), vermajor)
            Integer.TryParse(values(1), verminor)
            Integer.TryParse(values(2), verbuild)
        End If
        ' Upgrade when the program is newer, comparing major first, then minor, then build. For
        ' example, program 2.1.0 against database 2.0.5 updates because minor 1 > 0; equal or
        ' older program versions leave the database alone.
        If vermajor > verdbmajor Or (vermajor = verdbmajor And verminor > verdbminor) Or (vermajor = verdbmajor And verminor = verdbminor And verbuild > verdbbuild) Then
            ModSQL.UpdateDB()
        End If

        ' Host and process ID go into hash3 in LicenseCheck.
        strHost = Environment.MachineName
        strPID = System.Diagnostics.Process.GetCurrentProcess().Id.ToString

        ' These loaders need the database connection set up above; InitReportParam also needs
        ' strLang.
        ModSQL.LoadUsers()
        ModSQL.LoadHints()
        ModSQL.LoadDeviceImages()
        SetColors()
        InitReportParam()


        ' Lookup table of supported date formats: id is the DateLocale value, name the display
        ' text and ci the culture name, matching GetDateLocale.
        dtDateFormat.Columns.Add("id", GetType(Integer))
        dtDateFormat.Columns.Add("name", GetType(String))
        dtDateFormat.Columns.Add("ci", GetType(String))
        dtDateFormat.Rows.Clear()
        myrow = dtDateFormat.NewRow
        myrow("id") = DateLocale.DE
        myrow("name") = "TT.MM.JJJJ"
        myrow("ci") = "de-DE"
        dtDateFormat.Rows.Add(myrow)
        myrow = dtDateFormat.NewRow
        myrow("id") = DateLocale.US
        myrow("name") = "MM/DD/YYYY"
        myrow("ci") = "en-US"
        dtDateFormat.Rows.Add(myrow)
        myrow = dtDateFormat.NewRow
        myrow("id") = DateLocale.NL
        myrow("name") = "DD-MM-YYYY"
        myrow("ci") = "nl-NL"
        dtDateFormat.Rows.Add(myrow)
        myrow = dtDateFormat.NewRow
        myrow("id") = DateLocale.GB
        myrow("name") = "DD/MM/YYYY GB"
        myrow("ci") = "en-GB"
        dtDateFormat.Rows.Add(myrow)
        myrow = dtDateFormat.NewRow
        myrow("id") = DateLocale.FR
        myrow("name") = "DD/MM/YYYY FR"
        myrow("ci") = "fr-FR"
        dtDateFormat.Rows.Add(myrow)


        Try
            ' A business_logo.png next to the executable replaces the built-in screen logo. The
            ' print logo prefers business_print.png, then the business logo, then the built-in
            ' print logo.
            Dim LogoExist As Boolean = IO.File.Exists(Application.StartupPath & "\business_logo.png")
            If LogoExist Then
                AppLogo = Image.FromFile(Application.StartupPath & "\business_logo.png")
            Else
                AppLogo = My.Resources.dashboard_logo_white
            End If
            If IO.File.Exists(Application.StartupPath & "\business_print.png") Then
                AppLogoPrint = Image.FromFile(Application.StartupPath & "\business_print.png")
            ElseIf LogoExist Then
                AppLogoPrint = AppLogo
            Else
                AppLogoPrint = My.Resources.dashboard_logo
            End If
        Catch ex As Exception
            MessageBox.Show("Kann Logo nicht laden: " & ex.Message, "Logo", MessageBoxButtons.OK)
            ' Any logo not loaded before the error falls back to its built-in resource.
            If AppLogo Is Nothing Then AppLogo = My.Resources.dashboard_logo_white
            If AppLogoPrint Is Nothing Then AppLogoPrint = My.Resources.dashboard_logo
        End Try


        frmStartup = New FormMain()
        ' Blocks until the main form closes; settings are saved after that.
        Application.Run(frmStartup)
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Fills the global settings from the INI file. For paths and the export name that are empty,
    ''' it writes defaults back into the file so later starts read them.
    ''' </summary>
    Private Sub InifileRead()
        Dim value, group, key As String

        group = "Application"
        key = "Language"
        IniRead(group, key, IniFile, strLang)
        group = "Application"
        key = "Culture"
        IniRead(group, key, IniFile, strCulture)
        group = "Application"
        key = "PageSize"
        IniRead(group, key, IniFile, strPagesize)
        group = "Database"
        key = "DBTyp"
        IniRead(group, key, IniFile, strDBTyp)
        ' Any value other than "0" or "1" is treated as "0", which Main maps to MySQL.
        If strDBTyp <> "0" And strDBTyp <> "1" Then
            strDBTyp = "0"
        End If
        group = "Database"
        key = "Server"
        IniRead(group, key, IniFile, strServer)
        group = "Database"
        key = "Port"
        IniRead(group, key, IniFile, strPort)
        group = "Database"
        key = "User"
        IniRead(group, key, IniFile, strUser)
        group = "Database"
        key = "Password"
        IniRead(group, key, IniFile, strPWCipher)
        group = "Database"
        key = "Database"
        IniRead(group, key, IniFile, strDB)

        group = "Application"
        key = "Login"
        IniRead(group, key, IniFile, strLogin)

        group = "Application"
        key = "Reports"
        IniRead(group, key, IniFile, strReportPath)
        ' An empty report path gets a fixed default, which is stored in the INI file.
        If strReportPath.Length = 0 Then
            group = "Application"
            key = "Reports"
            value = "C:\CQmas\Berichte"
            strReportPath = value
            INI_Write(group, key, value, IniFile)
        End If
        group = "Application"
        key = "Exports"
        IniRead(group, key, IniFile, strExportPath)
        ' Exports, templates and products default to the report path, which is already non-empty
        ' at this point.
        If strExportPath.Length = 0 Then
            strExportPath = strReportPath
            group = "Application"
            key = "Exports"
            INI_Write(group, key, strExportPath, IniFile)
        End If
        group = "Application"
        key = "ExportName"
        IniRead(group, key, IniFile, strExportName)
        If strExportName.Length = 0 Then
            strExportName = "Autoexport"
            group = "Application"
            key = "ExportName"
            INI_Write(group, key, strExportName, IniFile)
        End If
        group = "Application"
        key = "Templates"
        IniRead(group, key, IniFile, strTemplatePath)
        If strTemplatePath.Length = 0 Then
            strTemplatePath = strReportPath
            group = "Application"
            key = "Templates"
            INI_Write(group, key, strTemplatePath, IniFile)
        End If
        group = "Application"
        key = "Products"
        IniRead(group, key, IniFile, strProductPath)
        If strProductPath.Length = 0 Then
            strProductPath = strReportPath
            group = "Application"
            key = "Products"
            INI_Write(group, key, strProductPath, IniFile)
        End If

        ' Each timeout key is read only if the previous read returned True, so a missing Idle key
        ' leaves all later timeouts and OverallAnsi at their defaults.
        group = "Application"
        key = "Idle"
        If IniRead(group, key, IniFile, IdleTimeout) = True Then
            group = "Application"
            key = "Synchronize"
            If IniRead(group, key, IniFile, SyncTimeout) = True Then
                group = "Application"
                key = "Connection"
                If IniRead(group, key, IniFile, ConnTimeout) = True Then
                    group = "Application"
                    key = "Process"
                    If IniRead(group, key, IniFile, ProcessTimeout) = True Then
                        group = "Application"
                        key = "Reportstime"
                        If IniRead(group, key, IniFile, ReportsTimeout) = True Then
                            group = "Application"
                            key = "AnsiGrade"
                            IniRead(group, key, IniFile, OverallAnsi)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub ErrorMessage(ByVal ErrMsg As String, ByVal ErrTitle As String)
        MessageBox.Show(ErrMsg, ErrTitle)
    End Sub

    ''' <summary>
    ''' Writes the stack trace to a file named st plus a timestamp in the current working directory,
    ''' then exits. If the file cannot be written, a dialog is shown before exiting.
    ''' </summary>
    Private Sub dashboard_UIThreadException(ByVal sender As Object, ByVal t As ThreadExceptionEventArgs)
        Try
            IO.File.WriteAllText("st" & Now.ToString("yyyyMMdd_hhmmss") & ".txt", t.Exception.StackTrace)
        Catch
            Try
                MessageBox.Show("Fatal Windows Forms Error", "Fatal Windows Forms Error", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Stop)
            Finally
                Application.Exit()
            End Try
        End Try

        Application.Exit()
    End Sub

    ''' <summary>
    ''' Writes the message and stack trace to a timestamped st file in the current working
    ''' directory. If that fails, including when the exception object is not an Exception, the
    ''' application exits.
    ''' </summary>
    Private Sub MyExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Try
            Dim ex As Exception = DirectCast(e.ExceptionObject, Exception)
            Dim errorMsg As String = "An application error occurred. Please contact the adminstrator with the following information:" & vbLf & vbLf
            errorMsg = errorMsg + ex.Message & vbLf + ControlChars.Lf + "Stack Trace:" + ControlChars.Lf + ex.StackTrace
            IO.File.WriteAllText("st" & Now.ToString("yyyyMMdd_hhmmss") & ".txt", errorMsg)
            Dim strDate As String = Now.ToShortDateString()

        Catch ex As Exception
            Try

            Finally
                Application.Exit()
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same text as MyExceptionHandler and returns the button the user picks: Abort,
    ''' Retry or Ignore.
    ''' </summary>
    Private Function ShowThreadExceptionDialog(ByVal title As String, ByVal e As Exception) As DialogResult
        Dim errorMsg As String = "An application error occurred. Please contact the adminstrator " & "with the following information:" & vbLf & vbLf
        errorMsg = errorMsg + e.Message & vbLf + ControlChars.Lf + "Stack Trace:" + ControlChars.Lf + e.StackTrace
        Return MessageBox.Show(errorMsg, title, MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Stop)
    End Function


    ''' <summary>
    ''' Claims a license for this user and machine and returns True only when every step succeeds.
    ''' Each refusal shows a message and returns False.
    ''' </summary>
    Public Function LicenseCheck() As Boolean
        Dim res As Integer, txt As String

        LicenseCheck = False
        LoadLicenses()
        ' Licensetable is set on the License type, so NextFree chooses from the rows LoadLicenses
        ' has just read into dtlicenses.
        License.Licensetable = dtlicenses
        License.licensed = False
        ' NextFree reads the stored keys too, so a stored key that cannot be read is refused here
        ' like an unreadable free one.
        Try
            txt = License.NextFree
            license = New License(txt)
        Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is FormatException
            LogAdd(My.Resources.Licenses, My.Resources.LicenseFileWrong)
            MsgBox(My.Resources.LicenseWrong, MsgBoxStyle.Critical, My.Resources.LicenseError)
            Exit Function
        End Try
        ' The license text must describe exactly one license.
        If license.Count <> 1 Then
            MsgBox(My.Resources.LicenseNotValid, MsgBoxStyle.Critical, My.Resources.LicenseNotFound)
            Exit Function
        End If
        ' A license already in use may only be taken over by the same Windows user on the same
        ' machine. Its stored hash2 and hash3 are copied from its row before that check.
        If license.Free = False Then
            Dim license1 As DataRow() = dtlicenses.Select("id = " & license.Id.ToString)
            license.hash2 = license1(0)("lhash2")
            license.hash3 = license1(0)("lhash3")
            If license.User <> Security.Principal.WindowsIdentity.GetCurrent().Name Or license.Host <> Environment.MachineName Then
                MsgBox(My.Resources.LicenseNotFree & Environment.NewLine & Environment.NewLine & license.User & Environment.NewLine & license.Host & Environment.NewLine & license.LoginTime.ToString & Environment.NewLine, MsgBoxStyle.Critical, My.Resources.LicenseNotFound)
                Exit Function
            End If
        End If
        ' Expiry is checked against the current local time.
        If license.Expired(Now) = True Then
            MsgBox(My.Resources.LicenseExpired, MsgBoxStyle.Critical, My.Resources.LicenseNotFound)
            Exit Function
        End If
        ' New hashes mark the claim: hash2 encodes the time and Windows user, and hash3 the
        ' process ID and machine name, both with the default key. The timer later compares them
        ' with the stored row.
        license.hash2 = encodeCipher(Now.ToString("HHmmssyyyyMMdd") & ":" & Security.Principal.WindowsIdentity.GetCurrent().Name)
        license.hash3 = encodeCipher(strPID & ":" & Environment.MachineName)
        res = UpdateLicense(license)
        ' UpdateLicense must report 1; any other result rejects the claim.
        If res <> 1 Then
            MsgBox(My.Resources.LicenseNotValid, MsgBoxStyle.Critical, My.Resources.LicenseNotFound)
            Exit Function
        End If
        ' A period of -1 makes the timer fire once after LicenseTimeout; ltimer_Elapsed re-arms
        ' it.
        ltimer = New System.Threading.Timer(AddressOf ltimer_Elapsed, Nothing, LicenseTimeout, -1)
        LicenseCheck = True
    End Function
    ''' <summary>
    ''' Runs on a thread-pool thread each time the timer fires and reloads the license rows. The
    ''' application exits if any of the row's three hashes no longer matches the values held in
    ''' memory, for instance after another LicenseCheck wrote new hashes.
    ''' </summary>
    Public Sub ltimer_Elapsed(state As Object)
        Dim id As Integer
        Dim lh1, lh2, lh3 As String
        lh1 = ""
        lh2 = ""
        lh3 = ""
        LoadLicenses()
        id = license.Id
        For Each row As DataRow In dtlicenses.Rows
            If row("id") = id Then
                lh1 = row("lhash1")
                lh2 = row("lhash2")
                lh3 = row("lhash3")
                Exit For
            End If
        Next
        ' A missing row leaves lh1 to lh3 empty, which differs from any non-empty hash in memory.
        If lh1 <> license.hash1 Or lh2 <> license.hash2 Or lh3 <> license.hash3 Then
            MsgBox(My.Resources.LicenseNotValid, MsgBoxStyle.Critical, My.Resources.LicenseNotFound)
            Application.Exit()
        End If
        ' Re-arms the one-shot timer for the next check.
        ltimer.Change(LicenseTimeout, -1)

    End Sub

    ''' <summary>
    ''' Converts Unix seconds to .NET ticks: one second is 10,000,000 ticks of 100 ns, added to the
    ''' tick count of 1 January 1970. For example, 60 becomes the epoch ticks plus 600,000,000.
    ''' </summary>
    Public Function UnixTicksToDotNetTicks(ByVal ticks As Long) As Long
        Dim date1970 As Long = DateTime.Parse("01/01/1970 00:00:00").Ticks
        Return date1970 + ticks * 10000000
    End Function
    ''' <summary>
    ''' Inverse of UnixTicksToDotNetTicks. Int floors the quotient, so a partial second is dropped:
    ''' the epoch ticks plus 15,000,000 gives 1.
    ''' </summary>
    Public Function DotNetTicksToUnixTicks(ByVal ticks As Long) As Long
        Dim date1970 As Long = DateTime.Parse("01/01/1970 00:00:00").Ticks
        Return CLng(Int((ticks - date1970) / 10 ^ 7))
    End Function

    ''' <summary>
    ''' For example, Right("ABCDEF", 2) gives "EF"; a value no longer than Length comes back whole.
    ''' </summary>
    Public Function Right(ByVal Value As String, ByVal Length As Integer) As String
        'Returns the rightmost characters of the value
        If String.IsNullOrEmpty(Value) Then Return String.Empty
        If Value.Length <= Length Then Return Value
        Return Value.Substring(Value.Length - Length)
    End Function
    ''' <summary>
    ''' Makes line breaks visible: "a" &amp; vbCrLf &amp; "b" &amp; vbLf becomes
    ''' "a&lt;CR&gt;&lt;LF&gt;b&lt;LF&gt;".
    ''' </summary>
    Public Function ReplaceNewline(ByVal x As String) As String
        Return x.Replace(vbCrLf, "<CR><LF>").Replace(vbLf, "<LF>").Replace(vbCr, "<CR>")
    End Function


    ''' <summary>
    ''' Acts only on the first MdiClient among the form's direct controls, hiding its scroll bars
    ''' and adding or removing the sunken client edge. Returns False when the form has no MDI
    ''' client.
    ''' </summary>
    Public Function SetBevel(ByVal myform As Form, ByVal show As Boolean) As Boolean
        Dim style As Integer
        For Each ctl As Control In myform.Controls
            If TypeOf (ctl) Is MdiClient Then
                Dim client As MdiClient = DirectCast(ctl, MdiClient)
                ' SB_BOTH
                Call ShowScrollBar(ctl.Handle, 3, False)
                ' GWL_EXSTYLE
                style = GetWindowLong(ctl.Handle, -20)

                ' WS_EX_CLIENTEDGE
                If show Then
                    style = style Or &H200
                Else
                    style = style And Not &H200
                End If
                ' set the style
                SetWindowLong(ctl.Handle, -20, style)
                ' force the MDI client to redraw
                SetWindowPos(client.Handle, IntPtr.Zero, 0, 0, 0, 0, &H237UI)
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Removes the client edge from any window handle. The SetWindowPos flags keep size, position
    ''' and Z-order and only make the frame change take effect.
    ''' </summary>
    Public Sub ThinBorder(ByVal hWnd As IntPtr)
        Dim style As Integer
        style = GetWindowLong(hWnd, -20)
        style = style And Not &H200
        SetWindowLong(hWnd, -20, style)
        SetWindowPos(hWnd, IntPtr.Zero, 0, 0, 0, 0, &H227UI)
    End Sub

    Public Sub SetColors()

    End Sub


    ''' <summary>
    ''' Text color for a device entry: white in every case except an Active device whose active flag
    ''' is False, which gets dark gray.
    ''' </summary>
    Public Function GetDeviceForeColor(ByVal dbactive As Integer, ByVal active As Boolean) As Color
        GetDeviceForeColor = Color.White
        Select Case dbactive
            Case Dbdevactive.Stored
                GetDeviceForeColor = Color.White
            Case Dbdevactive.Inactive
                GetDeviceForeColor = Color.White
            Case Dbdevactive.Active
                If active = True Then
                    GetDeviceForeColor = Color.White
                Else
                    GetDeviceForeColor = myColor.db_darkgray
                End If
            Case Else
                GetDeviceForeColor = Color.White
        End Select

    End Function
    ''' <summary>
    ''' Background by stored device state: Stored is red, Inactive gold, and Active green or mid
    ''' gray depending on the active flag; any other value is dark gray.
    ''' </summary>
    Public Function GetDeviceBackColor(ByVal dbactive As Integer, ByVal active As Boolean) As Color
        GetDeviceBackColor = myColor.db_darkgray
        Select Case dbactive
            Case Dbdevactive.Stored
                GetDeviceBackColor = myColor.db_red
            Case Dbdevactive.Inactive
                GetDeviceBackColor = Color.Gold
            Case Dbdevactive.Active
                If active = True Then
                    GetDeviceBackColor = myColor.db_green
                Else
                    GetDeviceBackColor = myColor.db_midgray
                End If
            Case Else
                GetDeviceBackColor = myColor.db_darkgray
        End Select
    End Function

    ''' <summary>
    ''' Loads the report parameter definitions into ReportParams, choosing the table by language.
    ''' "de" uses ReportParam. Other languages use, for example, ReportParam_en for "en" when that
    ''' name is a single word and the table exists; otherwise they fall back to ReportParam.
    ''' </summary>
    Public Sub InitReportParam()
        Dim row As DataRow
        Dim id As Integer
        Dim table As String

        If strLang = "de" Then
            table = "ReportParam"
        Else
            table = "ReportParam_" & strLang
            ' The table name is concatenated into the SQL, so the regex allows only word
            ' characters from the language setting into it.
            If Not System.Text.RegularExpressions.Regex.IsMatch(table, "^\w+$") OrElse TestTable(strDB, table) = False Then table = "ReportParam"
        End If
        Dim dt As DataTable = SQLTable("SELECT ID, ParameterName, ParameterCaption, ParameterShort, ParameterLong, ParameterTooltip, Show1D, Show2D, AnsiColor, Section, ValueTyp, PrintWidth FROM " & table, DBMS.None, "")
        For Each row In dt.Rows
            ' The database ID is used as the array index, so it must lie within 0 to
            ' ReportParamCount.
            id = CInt(row("ID"))
            ReportParams(id) = New ReportParam
            ReportParams(id).ID = id
            ReportParams(id).Name = row("ParameterName")
            ReportParams(id).Caption = row("ParameterCaption")
            ReportParams(id).ShortName = row("ParameterShort")
            ReportParams(id).LongName = row("ParameterLong")
            ReportParams(id).ToolTip = row("ParameterTooltip")
            If row("Show1D") = 1 Then
                ReportParams(id).Show1D = True
            Else
                ReportParams(id).Show1D = False
            End If
            ReportParams(id).Show2D = row("Show2D")
            If row("AnsiColor") = 1 Then
                ReportParams(id).ANSI = True
            Else
                ReportParams(id).ANSI = False
            End If
            ReportParams(id).Section = row("Section")
            ' Enum.Parse accepts either a ParamValueTyp member name or a numeric string.
            ReportParams(id).ValueTyp = [Enum].Parse(GetType(ParamValueTyp), row("ValueTyp").ToString)
            ReportParams(id).ValueList.Clear()
            ReportParams(id).Width = row("PrintWidth")
            ReportParams(id).selected = False
            ReportParamsFails(1, id) = 0
            ReportParamsFails(2, id) = 0
            ReportParamsFails(3, id) = 0
            ReportParamsFails(4, id) = 0
            ReportParamsFails(5, id) = 0
            ReportParamsFails(6, id) = 0
        Next
        ' Sentinel with an empty Name, written after the loop so it replaces any row with ID
        ' ReportParamCount; ReportParamIndex stops at it.
        ReportParams(ReportParamCount) = New ReportParam
        ReportParams(ReportParamCount).Name = ""
    End Sub
    ''' <summary>
    ''' Linear search by Name from index 0 up to the first empty name; returns -1 if not found.
    ''' Every slot up to that point must be filled, because the loop reads Name from each one.
    ''' </summary>
    Public Function ReportParamIndex(ByVal Name As String) As Integer
        Dim index As Integer = 0

        ReportParamIndex = -1
        While ReportParams(index).Name <> ""
            If ReportParams(index).Name = Name Then
                ReportParamIndex = index
                Exit While
            End If
            index += 1
        End While
    End Function
    ''' <summary>
    ''' Returns the row indexes in dtReportdata whose ParameterName equals Name, either whole or
    ''' with a trailing " (...)" part cut off. For example, "Contrast (SC)" matches "Contrast". A "
    ''' (" at position 0 is not cut.
    ''' </summary>
    Public Function GetReportRows(ByVal Name As String) As List(Of Integer)
        Dim data As List(Of Integer) = New List(Of Integer)
        Dim index As Integer
        Dim ParameterName As String
        Dim delimit As Integer

        For index = 0 To dtReportdata.Rows.Count - 1
            ParameterName = dtReportdata.Rows(index).Item("ParameterName")
            If ParameterName = Name Then
                data.Add(index)
                Continue For
            End If
            delimit = ParameterName.IndexOf(" (")
            If delimit > 0 Then ParameterName = ParameterName.Substring(0, delimit)
            If ParameterName = Name Then
                data.Add(index)
                Continue For
            End If
        Next
        Return data
    End Function
    ''' <summary>
    ''' Same matching as GetReportRows, but returns only the first hit at or after start, or -1.
    ''' </summary>
    Public Function GetReportRow(ByVal Name As String, Optional ByVal start As Integer = 0) As Integer
        Dim data As Integer = -1
        Dim i As Integer = start
        Dim delimit As Integer
        Dim ParameterName As String
        For i = start To dtReportdata.Rows.Count - 1
            ParameterName = dtReportdata.Rows(i).Item("ParameterName")
            If ParameterName = Name Then
                data = i
                Exit For
            Else
                delimit = ParameterName.IndexOf(" (")
                If delimit > 0 Then ParameterName = ParameterName.Substring(0, delimit)
                If ParameterName = Name Then
                    data = i
                    Exit For
                End If
            End If
        Next
        Return data
    End Function
    ''' <summary>
    ''' Returns an empty string both when no row matches and when the value is DBNull.
    ''' </summary>
    Public Function GetReportRowValue(ByVal Name As String, Optional ByVal start As Integer = 0) As String
        Dim row As Integer
        Dim value As String = ""
        row = GetReportRow(Name, start)
        If row >= 0 Then
            If Not IsDBNull(dtReportdata.Rows(row).Item("ParameterValue")) Then
                value = dtReportdata.Rows(row).Item("ParameterValue")
            Else
                value = ""
            End If
        End If
        Return value
    End Function

    ''' <summary>
    ''' Returns the first row index for the given ReportID whose ParameterName starts with Param, or
    ''' -1 if none. For "Decode" the name must match exactly, so longer names beginning with
    ''' "Decode" are skipped.
    ''' </summary>
    Public Function FindReportData(ByVal id As Integer, ByVal Param As String) As Integer
        Dim i, em As Integer
        em = dtReportdata.Rows.Count

        FindReportData = -1
        For i = 0 To em - 1
            If dtReportdata.Rows(i).Item("ReportID") = id Then
                If Param = "Decode" Then
                    If dtReportdata.Rows(i).Item("ParameterName").ToString = Param Then
                        FindReportData = i
                        Exit For
                    End If
                ElseIf dtReportdata.Rows(i).Item("ParameterName").ToString.StartsWith(Param) Then
                    FindReportData = i
                    Exit For
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Empty string when FindReportData finds no row.
    ''' </summary>
    Public Function GetReportValue(ByVal id As Integer, ByVal Param As String) As String
        Dim found As Integer
        found = FindReportData(id, Param)
        If found >= 0 Then
            GetReportValue = dtReportdata.Rows(found).Item("ParameterValue").ToString
        Else
            GetReportValue = ""
        End If
    End Function

    Public Function decodeCipher(ByVal cipherText As String) As String
        Return decodeCipher(cipherText, password)
    End Function
    ''' <summary>
    ''' Returns an empty string when decryption raises a CryptographicException; other exceptions
    ''' from the 3DES helper pass through.
    ''' </summary>
    Public Function decodeCipher(ByVal cipherText As String, password As String) As String
        Dim dataObj As simple3des = New simple3des(password)
        Try
            decodeCipher = dataObj.DecryptData(cipherText)
        Catch ex As System.Security.Cryptography.CryptographicException
            decodeCipher = ""
        End Try
    End Function
    ''' <summary>
    ''' Uses the module's default key.
    ''' </summary>
    Public Function encodeCipher(ByVal plainText As String) As String
        Return encodeCipher(plainText, password)
    End Function
    Public Function encodeCipher(ByVal plainText As String, password As String) As String
        Dim dataObj As simple3des = New simple3des(password)
        Dim cipherText As String = dataObj.EncryptData(plainText)
        Return cipherText
    End Function

    ''' <summary>
    ''' Colors the label with the selected or unselected color pair from myColor.
    ''' </summary>
    Public Sub SetLabelCheckBox(ByVal myLabel As Label, ByVal checked As Boolean)

        Dim labelName As String = myLabel.Name
        Dim lastChar As String = labelName.Substring(labelName.Length - 1, 1)

        If checked = True Then
            myLabel.BackColor = myColor.LabelSelectBackColor
            myLabel.ForeColor = myColor.LabelSelectForeColor
        Else
            myLabel.BackColor = myColor.LabelNoSelectBackColor
            myLabel.ForeColor = myColor.LabelNoSelectForeColor
        End If
        Select Case ViewState
            Case MainFormView.Chart
            Case MainFormView.Reports
            Case MainFormView.Analyses
            Case MainFormView.Devices
            Case MainFormView.Users
            Case MainFormView.Settings
            Case MainFormView.Toolbox
            Case MainFormView.Process
        End Select

    End Sub
    ''' <summary>
    ''' Parses a device date. With a ";" the first field is taken, " local" or " lokal" is removed,
    ''' and en-US is tried before de-DE. Without one, de-DE is tried first. For example, "03/04/2021
    ''' 10:00 local;x" parses as March 4, 2021 via en-US.
    ''' </summary>
    Public Function ReportDeviceDate(ByVal Value As String, ByRef ParseDate As Date) As Boolean
        Dim Parse() As String = Value.Split(";")
        Dim valid As Boolean = False
        If Parse.GetUpperBound(0) >= 1 Then
            Dim pvalue As String = Parse(0)
            pvalue = pvalue.Replace(" local", "")
            pvalue = pvalue.Replace(" lokal", "")

            valid = Date.TryParse(pvalue, CultureInfo.CreateSpecificCulture("en-US"), DateTimeStyles.None, ParseDate)
            If valid = False Then valid = Date.TryParse(pvalue, CultureInfo.CreateSpecificCulture("de-DE"), DateTimeStyles.None, ParseDate)
        Else
            valid = Date.TryParse(Value, CultureInfo.CreateSpecificCulture("de-DE"), DateTimeStyles.None, ParseDate)
            If valid = False Then valid = Date.TryParse(Value, CultureInfo.CreateSpecificCulture("en-US"), DateTimeStyles.None, ParseDate)
        End If

        Return valid
    End Function
    ''' <summary>
    ''' Adds the ANSI grade to the first part of a grade when OverallAnsi is on and ansi is not
    ''' empty. For example, "A/B" with "3.5" gives "A(3.5)/B", while a single "B" gives "B (3.5)"
    ''' with a space.
    ''' </summary>
    Public Function OverallAnsiText(ByVal grade As String, ByVal ansi As String) As String
        If OverallAnsi = False Then Return grade
        If ansi.Length > 0 Then
            Dim g As String = grade
            Dim parse() As String = grade.Split("/")
            If parse.Length > 1 Then
                g = parse(0) & "(" & ansi & ")"
                For i = 1 To parse.Length - 1
                    g = g & "/" & parse(i)
                Next
            Else
                g = parse(0) & " (" & ansi & ")"
            End If
            Return g
        Else
            Return grade
        End If
    End Function
    ''' <summary>
    ''' Culture name for a DateLocale value, matching the ci column of dtDateFormat; DE and any
    ''' unknown value give "de-DE".
    ''' </summary>
    Public Function GetDateLocale(ByVal dateformat As Integer) As String
        If dateformat = DateLocale.US Then
            Return "en-US"
        ElseIf dateformat = DateLocale.NL Then
            Return "nl-NL"
        ElseIf dateformat = DateLocale.GB Then
            Return "en-GB"
        ElseIf dateformat = DateLocale.FR Then
            Return "fr-FR"
        Else
            Return "de-DE"
        End If
    End Function

    ''' <summary>
    ''' Stops painting of the control by sending WM_SETREDRAW with wParam 0 to its default window
    ''' procedure. Must be paired with EndControlUpdate, or the control stays unpainted.
    ''' </summary>
    Public Sub BeginControlUpdate(ByVal control As Control)
        Dim msgSuspendUpdate As Message = Message.Create(control.Handle, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
        Dim window As NativeWindow = NativeWindow.FromHandle(control.Handle)
        window.DefWndProc(msgSuspendUpdate)
    End Sub

    ''' <summary>
    ''' Turns painting back on and forces a repaint, because changes made while redraw was off were
    ''' never drawn.
    ''' </summary>
    Public Sub EndControlUpdate(ByVal control As Control)
        Dim wParam As New IntPtr(1)
        Dim msgResumeUpdate As Message = Message.Create(control.Handle, WM_SETREDRAW, wParam, IntPtr.Zero)
        Dim window As NativeWindow = NativeWindow.FromHandle(control.Handle)
        window.DefWndProc(msgResumeUpdate)
        control.Invalidate()
        control.Refresh()
    End Sub

End Module
