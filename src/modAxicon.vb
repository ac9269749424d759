''' <summary>
''' Imports measurement CSV files from a barcode verifier into the device's axicon table, then turns
''' axicon rows into Reports header rows plus per-parameter ReportData rows. There are two chains.
''' The 2D chain runs AxiconRead2D, AxiconFile2D and AxiconInsert2D, then AxiconReportInsert2D,
''' AxiconReportInsertRow2D and AxiconReportDataInsertRow2D. The 57-column chain runs AxiconRead or
''' AxiconReadUpdate with AxiconInsert, then AxiconReportInsert, AxiconReportInsertRow and
''' AxiconReportDataInsertRow. Each method looks up the device's database through GetDeviceRow or
''' dtDevices and sends hand-built SQL text through SQLExec, SQLTable and SQLGetInt, escaping values
''' with SQLStrReplace. Reports are only built from rows already in axicon, so the import step has
''' to run before the report step.
''' </summary>
Module ModAxicon

    ''' <summary>
    ''' Takes every .csv file directly in CSVPath, moves it into the process subfolder and imports
    ''' it. It then moves the file to reports when AxiconFile2D returns a positive value, or to
    ''' error otherwise. The process, reports and error subfolders must already exist, because
    ''' File.Move does not create folders. Returns 0 when every file went through without an
    ''' exception, and -1 if any file threw or the directory itself could not be listed.
    ''' </summary>
    Public Function AxiconRead2D(ByVal DeviceID As Integer, ByVal CSVPath As String)
        AxiconRead2D = 0
        Try
            Dim CSVFile As String
            ' Read all files in the directory with csv extension
            For Each CSVFile In System.IO.Directory.GetFiles(CSVPath, "*.csv")
                Dim f As String
                f = System.IO.Path.GetFileName(CSVFile)
                ' A file that fails goes to error like one that does not parse, and the next file follows; -1 tells the caller.
                Try
                    ' Once moved, the file no longer matches a later listing of CSVPath. If a file
                    ' of the same name already sits in process, Move throws and the catch below
                    ' handles it.
                    System.IO.File.Move(CSVFile, System.IO.Path.Combine(CSVPath, "process", f))
                    ' AxiconFile2D has no declared return type, so CInt converts its Object
                    ' result. That value comes from the last line tried, so a 0 or -1 on any line
                    ' sends the whole file to error even though earlier lines were already
                    ' inserted.
                    If (CInt(AxiconFile2D(DeviceID, System.IO.Path.Combine(CSVPath, "process", f))) > 0) Then
                        System.IO.File.Move(System.IO.Path.Combine(CSVPath, "process", f), System.IO.Path.Combine(CSVPath, "reports", f))
                    Else
                        System.IO.File.Move(System.IO.Path.Combine(CSVPath, "process", f), System.IO.Path.Combine(CSVPath, "error", f))
                    End If
                Catch ex As Exception
                    AxiconRead2D = -1
                    ' The file is moved only when it is still in process and error has no file of
                    ' that name. If the first Move into process failed, the file stays in CSVPath
                    ' and is tried again on the next call.
                    If System.IO.File.Exists(System.IO.Path.Combine(CSVPath, "process", f)) And Not System.IO.File.Exists(System.IO.Path.Combine(CSVPath, "error", f)) Then System.IO.File.Move(System.IO.Path.Combine(CSVPath, "process", f), System.IO.Path.Combine(CSVPath, "error", f))
                End Try
            Next
        Catch ex As Exception
            AxiconRead2D = -1
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole file as ISO-8859-1, skips the first line as a header and inserts each later
    ''' line through AxiconInsert2D. It stops at the first line whose result is 0 or less. The
    ''' return value is the result of the last line tried, so a file with no lines or only a header
    ''' returns 0. A read failure is not caught here and reaches the per-file catch in AxiconRead2D.
    ''' </summary>
    Public Function AxiconFile2D(ByVal DeviceID As Integer, ByVal CSVFile As String)
        Dim rows As Integer = 0
        Dim csvLines() As String
        csvLines = System.IO.File.ReadAllLines(CSVFile, System.Text.Encoding.GetEncoding("iso-8859-1"))

        For line As Integer = 1 To csvLines.Length - 1

            rows = AxiconInsert2D(DeviceID, CSVFile, csvLines(line))
            If (rows <= 0) Then
                Exit For
            End If

        Next line
        Return rows
    End Function

    ''' <summary>
    ''' Splits a line in which every field is wrapped in double quotes. A field ends only where a
    ''' closing quote is directly followed by a comma, so commas inside quotes stay in the field. A
    ''' line that does not both start and end with a quote gives a one-element array holding
    ''' Nothing, which AxiconInsert2D rejects as too short. A closing quote followed by anything
    ''' other than a comma, as with a doubled quote inside a field, aborts the same way.
    ''' </summary>
    Function CSVsplit(ByVal line As String, ByVal delim As String) As String()
        CSVsplit = {}
        ' Leaves room for 256 fields, indexes 0 to 255. A line with more fields throws when
        ' SetValue reaches index 256.
        ReDim CSVsplit(255)


        Dim li As Integer
        Dim i As Integer
        Dim j As Integer
        Dim length As Integer
        Dim field As String

        Dim QuoteFlag As Boolean
        Dim CharFlag As Boolean
        Dim AbortFlag As Boolean

        field = ""
        li = 0
        QuoteFlag = False
        CharFlag = False
        AbortFlag = False

        length = line.Length
        If (length > 0 AndAlso line(0) = """" AndAlso line(length - 1) = """") Then

            ' Trace for "a","b" (length 7). The quote at 0 opens, a goes to field 0, and the quote
            ' at 2 closes. The comma at 3 starts field 1. The quotes at 4 and 6 are not below
            ' length-3 and are ignored. b goes to field 1, giving a and b.
            While i < length
                If line(i) = """" Then
                    CharFlag = False
                    ' Quotes at index length-3 or later never toggle and are never appended. That
                    ' is how the last field's quotes are dropped without requiring a comma after
                    ' the final quote.
                    If (i < length - 3) Then

                        QuoteFlag = Not QuoteFlag 'toggle
                        If Not QuoteFlag Then
                            ' i moves onto the required comma here and past it at the bottom of
                            ' the loop, so the comma is never appended to a field.
                            i = i + 1
                            If line(i) <> "," Then
                                AbortFlag = True
                                Exit While
                            Else
                                li = li + 1
                                ' Each new field starts as an empty string. Field 0 starts as
                                ' Nothing, which the & operator treats as empty on the first
                                ' append.
                                CSVsplit.SetValue("", li)
                            End If
                        End If
                    End If
                Else
                    CharFlag = True
                End If

                If CharFlag Then
                    CSVsplit.SetValue(CStr(CSVsplit.GetValue(li)) & line(i), li)
                End If

                i = i + 1
            End While
        Else
            AbortFlag = True
        End If

        If Not AbortFlag Then
            ' Shrinks the array to the fields actually found, so Length is the field count that
            ' AxiconInsert2D tests.
            ReDim Preserve CSVsplit(li)
        Else
            ReDim CSVsplit(0)
        End If
    End Function

    ''' <summary>
    ''' Inserts one data line of a 2D file as a new axicon row and returns the SQLExec result, or -1
    ''' when the line yields fewer than 36 fields. ReportID is read as MAX+1 from axicon before each
    ''' line, so numbering relies on the previous line's insert already being visible.
    ''' </summary>
    Public Function AxiconInsert2D(ByVal DeviceID As Integer, ByVal CSVFile As String, ByVal CSVRow As String)
        Dim SQL As String
        Dim i As Integer
        Dim ReportID As Integer
        Dim insertDB As DataRow
        Dim l As String()
        insertDB = GetDeviceRow(DeviceID)
        ReportID = SQLGetInt("SELECT MAX(ReportID) FROM axicon", insertDB("dbms"), insertDB("dbconn"))
        ' Any maximum below 1 restarts numbering, so the first row gets ReportID 1.
        If ReportID < 1 Then
            ReportID = 0
        End If
        ReportID = ReportID + 1
        l = CSVsplit(CSVRow, "$DELIM$")
        ' Fields 0 to 35 fill the 36 columns Code through Version in order. Only a line with
        ' exactly 39 fields also supplies Softwareversion, Serialnumber and Lastcalibration. With
        ' 36 to 38 fields, or 40 or more, those three are written empty.
        If (l.Length >= 36) Then
            SQL = "INSERT INTO axicon"
            SQL = SQL & "(ReportID, Code, Symbology, SymbologyExt, Date, Grade, XDim,"
            SQL = SQL & "BarGrowth, BarGrowthX, Ydim, BarGrothY, Height,"
            SQL = SQL & "QRVersion, QRError, GradeSimple, Rmin, Rmax, Contrast,"
            SQL = SQL & "ECmin, Modulation, Defects, Decodability, Decode,"
            SQL = SQL & "ANU, GNU, RM, unEC, CU, FPD, L1, L2, QZL1, QZL2,"
            SQL = SQL & "CTD, AG, Format, Version, "
            SQL = SQL & "Softwareversion ,Serialnumber, Lastcalibration, "
            SQL = SQL & "Scanfile ) VALUES( "
            SQL = SQL + ReportID.ToString() + ","
            For i = 0 To 35
                ' Each value has its double quotes removed, is escaped with SQLStrReplace and is
                ' trimmed. It ends with a comma because Scanfile always follows.
                SQL = SQL + "'" + SQLStrReplace(l(i).Replace("""", "")).Trim() + "',"
            Next
            If (l.Length = 39) Then
                For i = 36 To 38
                    SQL = SQL + "'" + SQLStrReplace(l(i).Replace("""", "")).Trim() + "',"
                Next
            Else
                SQL = SQL + "'', '', '',"
            End If

            ' Scanfile is the file name without its extension, so process\X.csv gives X.
            SQL = SQL + "'" + SQLStrReplace(System.IO.Path.GetFileNameWithoutExtension(CSVFile)) + "')"
            Return SQLExec(SQL, insertDB("dbms"), insertDB("dbconn"))
        Else
            Return -1
        End If

    End Function


    ''' <summary>
    ''' Creates a Reports row for every axicon row whose ReportID is above the highest ReportID in
    ''' Reports, reusing the axicon ReportID as is, so both tables share ID values. The de-DE
    ''' culture matches the dd.mm.yyyy text that CSVDate produces. Returns 0 whenever it completes;
    ''' a date that cannot be parsed throws out of the loop.
    ''' </summary>
    Public Function AxiconReportInsert2D(ByVal DeviceID As Integer) As Integer
        Dim insertDB As DataRow
        Dim maxReportID As Integer
        Dim dtReports As DataTable
        insertDB = GetDeviceRow(DeviceID)
        maxReportID = SQLGetInt("SELECT MAX(ReportID) FROM Reports", insertDB("dbms"), insertDB("dbconn"))
        ' A negative maximum is clamped to 0, and then every axicon row with a positive ReportID
        ' qualifies.
        If maxReportID < 0 Then
            maxReportID = 0
        End If
        If maxReportID >= 0 Then
            ' The query has no ORDER BY, so rows are processed in whatever order the database
            ' returns them.
            dtReports = SQLTable("SELECT * FROM axicon WHERE ReportID > " + maxReportID.ToString(), insertDB("dbms"), insertDB("dbconn"))
            Dim culture As New System.Globalization.CultureInfo("de-DE")
            If dtReports.Rows.Count > 0 Then
                For Each repRow As DataRow In dtReports.Rows
                    AxiconReportInsertRow2D(repRow, DeviceID, culture)
                Next
            End If

        End If
        Return 0
    End Function

    ''' <summary>
    ''' Rewrites a device timestamp into dd.mm.yyyy hh:mm:ss by fixed character positions. A '.' at
    ''' index 2 selects the day-first layout dd.mm.yyyy hh:mm:ss, whose digits are copied in place.
    ''' Anything else is read as mm/dd/yy hh:mm:ss: day and month swap places and "20" is put before
    ''' the two-digit year. Shorter input throws ArgumentOutOfRangeException, which
    ''' AxiconReportDataInsertRow2D catches and AxiconReportInsertRow2D does not.
    ''' </summary>
    Function CSVDate(ByVal x As String) As String
        If x.Substring(2, 1) = "." Then
            CSVDate = (x.Substring(0, 2) + "." + x.Substring(3, 2) + "." + x.Substring(6, 4) + " " + x.Substring(11, 2) + ":" + x.Substring(14, 2) + ":" + x.Substring(17, 2))
        Else
            CSVDate = (x.Substring(3, 2) + "." + x.Substring(0, 2) + ".20" + x.Substring(6, 2) + " " + x.Substring(9, 2) + ":" + x.Substring(12, 2) + ":" + x.Substring(15, 2))
        End If

    End Function


    ''' <summary>
    ''' Writes the Reports header for one 2D axicon row and returns the SQLExec result. It adds the
    ''' ReportData rows only when that result is exactly 1. GmtTime comes from the same parsed value
    ''' passed through ConvertTimeToUtc, which treats it as local machine time. Position and size
    ''' are fixed at 0, and Reference is empty because the 2D axicon columns have no Reference.
    ''' </summary>
    Public Function AxiconReportInsertRow2D(ByVal RepRow As DataRow, ByVal DeviceID As Integer, ByVal ci As System.Globalization.CultureInfo)
        Dim SQL, s As String
        Dim insertdb As DataRow
        insertdb = GetDeviceRow(DeviceID)
        SQL = "INSERT INTO Reports"
        SQL &= "(ReportID,"
        SQL &= "SectorID,"
        SQL &= "LclTime,"
        SQL &= "GmtTime,"
        SQL &= "X1,"
        SQL &= "Y1,"
        SQL &= "SizeX,"
        SQL &= "SizeY,"
        SQL &= "Reference,"
        SQL &= "OverallGrade,"
        SQL &= "DecodedText)"
        SQL &= "VALUES"
        SQL &= "(" & RepRow.Item("ReportID").ToString() & ","
        SQL &= " 0,"
        s = CSVDate(RepRow.Item("Date"))
        ' Parsing with ci and formatting as yyyy-MM-dd HH:mm:ss turns the dd.mm.yyyy text into the
        ' form stored in LclTime. A value that cannot be parsed throws and is not caught here.
        SQL &= "'" & Convert.ToDateTime(s, ci).ToString("yyyy-MM-dd HH:mm:ss") + "',"
        SQL &= "'" & TimeZoneInfo.ConvertTimeToUtc(Convert.ToDateTime(s, ci)).ToString("yyyy-MM-dd HH:mm:ss") + "',"
        SQL &= " 0, 0, 0, 0,"
        SQL &= "'',"
        ' This 'Not decoded' test matches the one in AxiconReportDataInsertRow2D, so the header
        ' grade and the Overall grade detail row carry the same text.
        If (RepRow.Item("Symbology") = "Not decoded") Then
            SQL &= "'Balken Code Not Detected',"
        Else
            SQL += "'" + SQLStrReplace(RepRow.Item("Grade").ToString()) + "',"
        End If

        SQL += "'" + SQLStrReplace(RepRow.Item("Code").ToString()) + "')"
        Dim i As Object = SQLExec(SQL, insertdb("dbms"), insertdb("dbconn"))
        ' When this result is not 1, no detail rows are written for this header.
        ' AxiconReportInsert2D does not pick that header up again, because its ReportID is no
        ' longer above the Reports maximum.
        If i = 1 Then
            AxiconReportDataInsertRow2D(RepRow, DeviceID, ci)
        End If
        Return i
    End Function

    ''' <summary>
    ''' Reads the percentage from a value made of exactly three space-separated parts whose last
    ''' part ends with %, so "x y 82%" gives 82. Any other shape, an empty last part, or a number
    ''' that Convert.ToSingle cannot parse under the current culture returns -1.
    ''' </summary>
    Public Function GradePercent2D(ByVal gradestring As String) As Single
        Dim gradesplit As String()
        Dim l As String = ""
        gradesplit = gradestring.Split(" "c)

        Try
            If (gradesplit.Length = 3) Then
                l = gradesplit(2)
                l = l.Trim()
                If (l(l.Length - 1) = "%") Then
                    l = l.Substring(0, l.Length - 1)
                    Return Convert.ToSingle(l)
                Else
                    Return -1
                End If

            End If
            Return -1
        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Reads a bare percentage: "82%" gives 82. A value without a trailing % gives -1, and an empty
    ''' string throws on index -1 and is also caught as -1.
    ''' </summary>
    Public Function Percent2D(ByVal gradestring As String) As Single
        Dim l As String = gradestring
        Try
            If (l(l.Length - 1) = "%") Then
                l = l.Substring(0, l.Length - 1)
                Return Convert.ToSingle(l)
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try

    End Function


    ''' <summary>
    ''' Builds one batch of ReportData inserts for a 2D axicon row and runs it with a single
    ''' SQLExec, returning that result. Each AxiconReportDataValueInsert call adds one statement
    ''' ending in ';', or nothing for an empty value, so empty columns simply produce no row.
    ''' Category 0 holds the overall grade, 2 the measured parameters, 6 the device and scan
    ''' details, and 9 the layout of a two-row, three-column table.
    ''' </summary>
    Public Function AxiconReportDataInsertRow2D(ByVal RepRow As DataRow, ByVal DeviceID As String, ByVal culture As Globalization.CultureInfo)
        Dim insertDB As DataRow
        Dim RMINPERCENT As Single
        Dim RMAXPERCENT As Single
        Dim RMAXMINPERCENT As Single
        Dim GT As Single
        ' RMin is expected in the three-part form that GradePercent2D reads, while RMax is a bare
        ' percentage. A value that fails to parse enters the arithmetic below as -1.
        RMINPERCENT = GradePercent2D(RepRow.Item("RMin"))
        RMAXPERCENT = Percent2D(RepRow.Item("RMax"))
        RMAXMINPERCENT = RMAXPERCENT - RMINPERCENT
        ' GT is the midpoint between Rmin and Rmax. Rmin 5 and Rmax 80 give 5 + 75/2 = 42.5,
        ' written as "42.5%".
        GT = RMINPERCENT + (RMAXMINPERCENT / 2)
        Dim SQL As String = ""
        If (RepRow.Item("Symbology") = "Not decoded") Then
            SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 0, 1, "Overall grade", "Balken Code Not Detected", DeviceID)
        Else
            SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 0, 1, "Overall grade", RepRow.Item("Grade"), DeviceID)
        End If
        ' For Linear symbols the specific symbology name is taken from SymbologyExt; otherwise
        ' Symbology itself is stored.
        If (RepRow.Item("Symbology") = "Linear") Then
            SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 3, "Symbology", RepRow.Item("SymbologyExt"), DeviceID)
        Else
            SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 3, "Symbology", RepRow.Item("Symbology"), DeviceID)
        End If

        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 4, "Decoded text", RepRow.Item("Code"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 5, "Xdim", RepRow.Item("XDim"), DeviceID)
        ' PASS when Rmin is at most half of Rmax: 5 against 80 passes, 45 against 80 fails.
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 7, "Min Reflect", PassFailTest((RMINPERCENT <= (0.5 * RMAXPERCENT))), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 8, "Minimum EC", RepRow.Item("ECmin"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 11, "Contrast", RepRow.Item("Contrast"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 12, "Modulation", RepRow.Item("Modulation"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 13, "Decodability", RepRow.Item("Decodability"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 14, "Defects", RepRow.Item("Defects"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 15, "Reflectance margin", RepRow.Item("RM"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 16, "Rmin", RepRow.Item("RMin"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 17, "Rmax", RepRow.Item("RMax"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 18, "GT", GT.ToString("#0.0") + "%", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 21, "Bar growth", RepRow.Item("BarGrowth"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 22, "Cell width", RepRow.Item("Xdim"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 23, "Cell height", RepRow.Item("Ydim"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 24, "Axial nonuniformity", RepRow.Item("ANU"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 25, "Grid nonuniformity", RepRow.Item("GNU"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 26, "Unused EC", RepRow.Item("unEC"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 27, "Contrast uniformity", RepRow.Item("CU"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 28, "Fixed pattern damage", RepRow.Item("FPD"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 29, "L1 (left of L finder)", RepRow.Item("L1"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 30, "L2 (bottom of L finder)", RepRow.Item("L2"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 31, "QZL1 (left quiet zone)", RepRow.Item("QZL1"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 32, "QZL2 (bottom quiet zone)", RepRow.Item("QZL2"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 2, 33, "CTD (clock track damage)", RepRow.Item("CTD"), DeviceID)
        Dim dateTest As String
        Try
            ' CSVDate throws on a short or empty value. Here that only drops the row, since an
            ' empty string makes AxiconReportDataValueInsert return no statement.
            dateTest = CSVDate(RepRow.Item("Date"))
        Catch ex As Exception
            dateTest = ""
        End Try

        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 6, 27, "Date and time", dateTest, DeviceID)
        Try
            dateTest = CSVDate(RepRow.Item("Lastcalibration"))
        Catch ex As Exception
            dateTest = ""
        End Try

        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 6, 30, "Last calibration", dateTest, DeviceID)

        ' The "Unit: " prefix keeps this value non-empty, so this row is written even when
        ' Serialnumber is empty.
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 6, 32, "Serial numbers", "Unit: " + RepRow.Item("Serialnumber"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 6, 33, "Software product and version", RepRow.Item("Softwareversion"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 6, 35, "Scan file", RepRow.Item("ScanFile"), DeviceID)
        ' Category 9 describes a 2 by 3 table as Text and Color pairs in sequences 38 to 49. The
        ' pairs with empty Text, 44, 46 and 48, keep only their Color row, because the empty Text
        ' yields no statement.
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 36, "Rows", "2", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 37, "Cols", "3", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 38, "Text", "Eingebettete Daten", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 39, "Color", "0", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 40, "Text", "Beschreibung", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 41, "Color", "0", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 42, "Text", "Wert", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 43, "Color", "0", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 44, "Text", "", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 45, "Color", "0", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 46, "Text", "", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 47, "Color", "0", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 48, "Text", "", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("ReportID"), 9, 49, "Color", "0", DeviceID)
        insertDB = GetDeviceRow(DeviceID)

        Return SQLExec(SQL, insertDB("dbms"), insertDB("dbconn"))
    End Function

    ''' <summary>
    ''' Imports one 57-column CSV file into axicon, skipping lines whose Date and Time pair already
    ''' exists, and returns how many lines were inserted. It returns 0 without reading anything when
    ''' the file does not exist or DeviceID does not match exactly one row of dtDevices.
    ''' </summary>
    Public Function AxiconRead(ByVal DeviceID As Integer, ByVal CSVFilename As String) As Object
        Dim repCount As Integer
        Dim i As Integer
        Dim l As Integer
        Dim whereStr As String
        Dim test As DataTable
        repCount = 0
        If (System.IO.File.Exists(CSVFilename)) Then
            Dim insertdevice As DataRow
            Dim insertDevices() As DataRow
            Dim csvLines() As String
            insertDevices = dtDevices.Select("id = " & DeviceID.ToString())
            If insertDevices.Length = 1 Then
                insertdevice = insertDevices(0)
                csvLines = System.IO.File.ReadAllLines(CSVFilename, System.Text.Encoding.GetEncoding("iso-8859-1"))
                Dim csvVals As String()
                Dim d As String
                Dim t As String
                ' The existing Date and Time pairs are loaded once, before the loop, and not
                ' refreshed. Two lines in the same file with the same pair are therefore both
                ' inserted.
                test = SQLTable("SELECT Date, Time FROM axicon", insertdevice.Item("dbms"), insertdevice.Item("dbconn"))
                For i = 1 To csvLines.Length - 1
                    ' Semicolon splitting is tried first. A "; Stop" inside a value is masked as
                    ' "<SEMI> Stop" so it does not split the value, and it is restored afterwards.
                    ' When this gives other than 57 fields, the raw line is split on commas with
                    ' no quote handling.
                    csvVals = Split(csvLines(i).Replace("; Stop", "<SEMI> Stop"), ";")
                    If (csvVals.Length <> 57) Then
                        csvVals = Split(csvLines(i), ",")
                    End If
                    If (csvVals.Length = 57) Then
                        For l = 0 To 56
                            If (csvVals(l).Contains("<SEMI> Stop")) Then
                                csvVals(l) = csvVals(l).Replace("<SEMI> Stop", "; Stop")
                            End If
                        Next
                        ' Columns 4 and 5 hold Date and Time in AxiconInsert's column order. They
                        ' are cleaned as AxiconInsert cleans them and wrapped in single quotes to
                        ' form the DataTable.Select filter.
                        d = "'" + SQLStrReplace(csvVals(4).Replace("""", "")).Trim() + "'"
                        t = "'" + SQLStrReplace(csvVals(5).Replace("""", "")).Trim() + "'"
                        whereStr = "Date = " & d & " AND Time = " & t
                        If (test.Select(whereStr).Length = 0) Then
                            If (AxiconInsert(csvVals, DeviceID) > 0) Then
                                repCount = repCount + 1
                            End If
                        End If
                    End If
                Next
            End If
        End If
        Return repCount
    End Function

    ''' <summary>
    ''' Copies into axicon, in one INSERT ... SELECT, every import row with a non-empty date and
    ''' time whose Date and Time pair has no match in axicon, and returns the SQLExec result. The
    ''' unlisted i.* means import must have the same columns, in the same order, as axicon. A match
    ''' is detected through a.code after the LEFT JOIN, so an axicon row with a NULL code counts as
    ''' no match.
    ''' </summary>
    Public Function AxiconReadUpdate(ByVal DeviceID As Integer) As Object
        Dim SQL As String
        Dim insertDB As DataRow
        insertDB = GetDeviceRow(DeviceID)
        SQL = "INSERT INTO axicon " & _
                "Select i.* FROM import As i " & _
                "LEFT JOIN axicon As a On a.Date=i.Date And a.Time = i.Time " & _
                "WHERE a.code Is NULL AND i.date <> '' AND i.time <> ''"
        Return SQLExec(SQL, insertDB("dbms"), insertDB("dbconn"))
    End Function

    ''' <summary>
    ''' Inserts a 57-value line as one axicon row, mapping v(0) to Code through v(56) to DecodeANSI
    ''' in the listed order. Returns the SQLExec result, or -1 for any other length. Every value,
    ''' numbers included, is sent as a quoted string after quote removal, SQLStrReplace and
    ''' trimming.
    ''' </summary>
    Public Function AxiconInsert(ByVal v() As String, ByVal DeviceID As Integer) As Integer
        Dim SQL As String
        Dim i As Integer
        Dim insertDB As DataRow
        insertDB = GetDeviceRow(DeviceID)
        If (v.Length = 57) Then
            SQL = "INSERT INTO axicon"
            SQL &= "(Code, "
            SQL &= "Product, "
            SQL &= "Reference, "
            SQL &= "ScanFile, "
            SQL &= "Date, "
            SQL &= "Time, "
            SQL &= "UIVersion, "
            SQL &= "SerialNumber, "
            SQL &= "Aperture, "
            SQL &= "Wavelength, "
            SQL &= "LastCalISO, "
            SQL &= "Grade, "
            SQL &= "GradeANSI, "
            SQL &= "ApertureRefNum, "
            SQL &= "NumScans, "
            SQL &= "Symbology, "
            SQL &= "XDim, "
            SQL &= "Ratio, "
            SQL &= "Encodation, "
            SQL &= "NumElements_1, "
            SQL &= "PCS, "
            SQL &= "Gain, "
            SQL &= "Tolerance, "
            SQL &= "MAgOrRatio, "
            SQL &= "StructureOKPass, "
            SQL &= "StructureOKFail, "
            SQL &= "CDOKPass, "
            SQL &= "CDOKFail, "
            SQL &= "LeftMarginOKPass, "
            SQL &= "LeftMarginOKFail, "
            SQL &= "RightMarginOKPass, "
            SQL &= "RightMarginOKFail, "
            SQL &= "GradeInfo, "
            SQL &= "RMin, "
            SQL &= "RMax, "
            SQL &= "SymbolContrast, "
            SQL &= "MinEdgeContrast, "
            SQL &= "Modulation, "
            SQL &= "Defects, "
            SQL &= "Decodability, "
            SQL &= "Decode, "
            SQL &= "RMinPercent, "
            SQL &= "RMaxPercent, "
            SQL &= "Threshold_1, "
            SQL &= "SymbolContrastPercent, "
            SQL &= "MinEdgeContrastPercent, "
            SQL &= "ModulationPercent, "
            SQL &= "DefectsPercent, "
            SQL &= "DecodabilityPercent, "
            SQL &= "DecodePercent, "
            SQL &= "RMinANSI, "
            SQL &= "SymbolContrastANSI, "
            SQL &= "MinEdgeContrastANSI, "
            SQL &= "ModulationANSI, "
            SQL &= "DefectsANSI, "
            SQL &= "DecodabilityANSI, "
            SQL &= "DecodeANSI)"
            SQL &= "VALUES ("

            For i = 0 To 56
                SQL += "'" + SQLStrReplace(v(i).Replace("""", "")).Trim() + "',"
            Next
            ' Drops the comma left after the last value before closing the list.
            SQL = SQL.Substring(0, SQL.Length - 1) + ")"
            Return SQLExec(SQL, insertDB("dbms"), insertDB("dbconn"))
        Else
            Return -1
        End If

    End Function

    ''' <summary>
    ''' Creates Reports rows for axicon rows that have no report at the same local time, numbering
    ''' them upward from GetMaxReport, and returns 0 when done. The device's date format setting
    ''' decides both how .NET parses the axicon Date text and how the SQL join and sort key rebuild
    ''' it.
    ''' </summary>
    Public Function AxiconReportInsert(ByVal DeviceID As Integer) As Integer
        Dim RepRow As DataRow
        Dim insertDB As DataRow
        Dim maxReportID As Integer
        Dim dtReports As DataTable
        Dim RepTime As DateTime
        insertDB = GetDeviceRow(DeviceID)
        maxReportID = GetMaxReport(DeviceID)
        If maxReportID < 0 Then
            maxReportID = 0
        End If
        Dim DateFormat As Integer
        DateFormat = GetUserSetting(0, UserSections.Devices, 7, DeviceID)
        Dim culture As New Globalization.CultureInfo(GetDateLocale(DateFormat))
        Dim sqlString As String = ""
        ' Month and day of the order key and the join as the device writes them (US: mm/dd/yyyy, else dd.mm.yyyy).
        Dim monthday As String = If(DateFormat = DateLocale.US, "SUBSTRING(a.Date,1,2), SUBSTRING(a.Date,4,2)", "SUBSTRING(a.Date,4,2), SUBSTRING(a.Date,1,2)")
        ' orderdate joins year, month, day, hour, minute and second as digits. A date MM/DD/YYYY
        ' with time hh:mm:ss gives YYYYMMDDhhmmss, so sorting it as text is chronological.
        sqlString = "SELECT a.*, CONCAT(substring(a.Date,7,4), " & monthday & ", SUBSTRING(a.time,1,2), SUBSTRING(a.Time,4,2), SUBSTRING(a.Time,7,2)) AS orderdate FROM axicon AS a LEFT JOIN Reports AS r "
        ' The join rebuilds a datetime from the Date and Time text so it can be compared with
        ' Reports.LclTime. SQL Server uses CONVERT style 101 for mm/dd/yyyy and 104 for
        ' dd.mm.yyyy; any other DBMS value gets the str_to_date form with the matching pattern.
        If (insertDB("dbms") = DBMS.MSSQL) Then
            If DateFormat = DateLocale.US Then
                sqlString = sqlString & " ON r.LclTime = CONVERT(DATETIME, CONCAT(CONVERT(CHAR ,CONVERT(DATE, a.Date,101)),a.Time)) "
            Else
                sqlString = sqlString & " ON r.LclTime = CONVERT(DATETIME, CONCAT(CONVERT(CHAR ,CONVERT(DATE, a.Date,104)),a.Time)) "
            End If

        Else
            sqlString = sqlString & " ON r.LclTime = timestamp(str_to_date(concat(a.Date,' ',a.Time),'" & If(DateFormat = DateLocale.US, "%m/%d/%Y", "%d.%m.%Y") & " %H:%i:%s')) "
        End If

        sqlString = sqlString & " WHERE r.LclTime IS NULL AND a.date <> '' AND a.time <> ''"
        dtReports = SQLTable(sqlString, insertDB("dbms"), insertDB("dbconn"))

        If dtReports.Rows.Count > 0 Then
            ' id is a new in-memory column that carries the ReportID assigned below into
            ' AxiconReportInsertRow and AxiconReportDataInsertRow.
            dtReports.Columns.Add("id", Type.GetType("System.Int32"))
            For Each RepRow In dtReports.Select("", "orderdate ASC")

                RepTime = Convert.ToDateTime(RepRow("Date") + " " + RepRow("Time"), culture)
                ' Checks Reports again for the same moment, formatted with InvariantCulture. Once
                ' the first of several axicon rows sharing one timestamp has its report, the
                ' others find a count of 1 and are skipped.
                If SQLGetInt("SELECT COUNT(ReportID) FROM Reports WHERE LclTime = '" & RepTime.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "'", insertDB("dbms"), insertDB("dbconn")) = 0 Then
                    ' IDs are handed out in orderdate order, so later measurements get higher
                    ' ReportIDs.
                    maxReportID = maxReportID + 1
                    RepRow("id") = maxReportID
                    AxiconReportInsertRow(RepRow, DeviceID, culture)
                End If
            Next
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Writes the Reports header for one 57-column axicon row using the id from AxiconReportInsert,
    ''' and returns the SQLExec result. It adds the ReportData rows only when that result is 1. Date
    ''' and Time are joined and parsed with the device culture, and GmtTime converts that value as
    ''' local machine time. The grade comes from GradeInfo, with the same 'Not decoded' text as the
    ''' detail rows.
    ''' </summary>
    Public Function AxiconReportInsertRow(ByVal RepRow As DataRow, ByVal DeviceID As Integer, ByVal culture As Globalization.CultureInfo)
        Dim insertdb As DataRow
        Dim SQL As String
        insertdb = GetDeviceRow(DeviceID)
        SQL = "INSERT INTO Reports"
        SQL &= "(ReportID,"
        SQL &= "SectorID,"
        SQL &= "LclTime,"
        SQL &= "GmtTime,"
        SQL &= "X1,"
        SQL &= "Y1,"
        SQL &= "SizeX,"
        SQL &= "SizeY,"
        SQL &= "Reference,"
        SQL &= "OverallGrade,"
        SQL &= "DecodedText)"
        SQL &= "VALUES"
        SQL &= "(" & RepRow.Item("id").ToString() & ","
        SQL &= " 0,"
        SQL &= "'" & Convert.ToDateTime(RepRow.Item("Date") + " " + RepRow.Item("Time"), culture).ToString("yyyy-MM-dd HH:mm:ss") + "',"
        SQL &= "'" & TimeZoneInfo.ConvertTimeToUtc(Convert.ToDateTime(RepRow.Item("Date") + " " + RepRow.Item("Time"), culture)).ToString("yyyy-MM-dd HH:mm:ss") + "',"
        SQL &= " 0, 0, 0, 0,"
        SQL += "'" + SQLStrReplace(RepRow.Item("Reference").ToString()) + "',"
        If (RepRow.Item("Symbology") = "Not decoded") Then
            SQL &= "'Balken Code Not Detected',"
        Else
            SQL += "'" + SQLStrReplace(RepRow.Item("GradeInfo").ToString()) + "',"
        End If

        SQL += "'" + SQLStrReplace(RepRow.Item("Code").ToString()) + "')"
        Dim i As Object = SQLExec(SQL, insertdb("dbms"), insertdb("dbconn"))
        If i = 1 Then
            AxiconReportDataInsertRow(RepRow, DeviceID, culture)
        End If
        Return i
    End Function

    Function PassFailTest(ByVal test As Boolean) As String
        If (test) Then
            Return "PASS"
        Else
            Return "FAIL"
        End If
    End Function

    ''' <summary>
    ''' Builds the ReportData batch for a 57-column axicon row and runs it in one SQLExec, with the
    ''' same categories and table layout as the 2D version. Pass/fail values are derived from the
    ''' stored percentage and ANSI columns. When RMinPercent, RMaxPercent or MinEdgeContrastPercent
    ''' arrive as text they must be whole numbers, because Convert.ToInt32 throws on a value like
    ''' "45.5" and nothing here catches it.
    ''' </summary>
    Public Function AxiconReportDataInsertRow(ByVal RepRow As DataRow, ByVal DeviceID As String, ByVal culture As Globalization.CultureInfo)
        Dim RMinPercent As Integer
        Dim RMaxPercent As Integer
        Dim RmaxMin As Integer
        Dim GT As Integer
        RMinPercent = Convert.ToInt32(RepRow.Item("RMinPercent"))
        RMaxPercent = Convert.ToInt32(RepRow.Item("RMaxPercent"))
        RmaxMin = RMaxPercent - RMinPercent
        ' / yields a Double, and assigning it to the Integer GT rounds half to even. Rmin 5 and
        ' Rmax 80 give 5 + 37.5 = 42.5, stored as 42.
        GT = RMinPercent + (RmaxMin / 2)
        Dim SQL As String = ""
        If (RepRow.Item("Symbology") = "Not decoded") Then
            SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 0, 1, "Overall grade", "Balken Code Not Detected", DeviceID)
        Else
            SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 0, 1, "Overall grade", RepRow.Item("GradeInfo"), DeviceID)
        End If

        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 0, 2, "Reference", RepRow.Item("Reference"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 3, "Symbology", RepRow.Item("Symbology"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 4, "Decoded text", RepRow.Item("Code"), DeviceID)
        ' XDim is divided by 1000 and shown with three significant digits in the UI culture, so
        ' 330 becomes "0.33 mm".
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 5, "Xdim", (Convert.ToDouble(RepRow.Item("XDim")) / 1000).ToString("G3", Globalization.CultureInfo.CurrentUICulture) + " mm", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 7, "Min Reflect", PassFailTest(RMinPercent <= 0.5 * RMaxPercent), DeviceID)
        ' PASS from 15 upward: 15 passes and 14 fails.
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 8, "Minimum EC", PassFailTest(Convert.ToInt32(RepRow.Item("MinEdgeContrastPercent")) >= 15), DeviceID)
        ' Only an ANSI decode grade of exactly "A" passes.
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 9, "Decode", PassFailTest(RepRow.Item("DecodeANSI") = "A"), DeviceID)
        ' Both LeftMarginOKFail and RightMarginOKFail must be the text "0" for the quiet zone to
        ' pass.
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 10, "Quiet zone", PassFailTest(RepRow.Item("LeftMarginOKFail") = "0" And RepRow.Item("RightMarginOKFail") = "0"), DeviceID)
        ' Reads as value, ANSI grade in brackets, then percentage; parts x, B and 70 give "x (B)
        ' 70%".
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 11, "Contrast", RepRow.Item("SymbolContrast") + " (" + RepRow.Item("SymbolContrastANSI") + ") " + RepRow.Item("SymbolContrastPercent") + "%", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 12, "Modulation", RepRow.Item("Modulation") + " (" + RepRow.Item("ModulationANSI") + ") " + RepRow.Item("ModulationPercent") + "%", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 13, "Decodability", RepRow.Item("Decodability") + " (" + RepRow.Item("DecodabilityANSI") + ") " + RepRow.Item("DecodabilityPercent") + "%", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 14, "Defects", RepRow.Item("Defects") + " (" + RepRow.Item("DefectsANSI") + ") " + RepRow.Item("DefectsPercent") + "%", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 16, "Rmin", RepRow.Item("RMinPercent") + "%", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 17, "Rmax", RepRow.Item("RMaxPercent") + "%", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 18, "GT", GT.ToString("#0") + "%", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 20, "NW ratio", RepRow.Item("MagOrRatio"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 2, 21, "Bar growth", RepRow.Item("Gain") + "%", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 6, 24, "Application standard", "ISO/IEC 15416", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 6, 25, "Effective aperture", RepRow.Item("ApertureRefNum"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 6, 26, "Lighting", RepRow.Item("WaveLength"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 6, 27, "Date and time", Convert.ToDateTime(RepRow.Item("Date") + " " + RepRow.Item("Time"), culture).ToString(), DeviceID)
        ' A noon time is appended to LastCalISO, and the result is parsed with the thread's
        ' current culture rather than the device culture used for Date and Time.
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 6, 30, "Last calibration", Convert.ToDateTime(RepRow.Item("LastCalISO") + " 12:00:00").ToString(), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 6, 32, "Serial numbers", "Unit: " + RepRow.Item("SerialNumber"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 6, 33, "Software product and version", RepRow.Item("UIVersion"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 6, 35, "Scan file", RepRow.Item("ScanFile"), DeviceID)

        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 36, "Rows", "2", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 37, "Cols", "3", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 38, "Text", "Eingebettete Daten", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 39, "Color", "0", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 40, "Text", "Beschreibung", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 41, "Color", "0", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 42, "Text", "Wert", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 43, "Color", "0", DeviceID)
        ' Here the first cell of the second table row carries Encodation, so its Text row is
        ' written whenever Encodation is non-empty.
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 44, "Text", RepRow.Item("Encodation"), DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 45, "Color", "0", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 46, "Text", "", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 47, "Color", "0", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 48, "Text", "", DeviceID)
        SQL &= AxiconReportDataValueInsert(RepRow.Item("id"), 9, 49, "Color", "0", DeviceID)

        Dim insertDB As DataRow
        insertDB = GetDeviceRow(DeviceID)

        Return SQLExec(SQL, insertDB("dbms"), insertDB("dbconn"))
    End Function

    ''' <summary>
    ''' Returns one ReportData INSERT statement ending in ';', ready to be joined into a batch, or
    ''' an empty string when ParameterValue is empty, so no row is created. Only ParameterValue goes
    ''' through SQLStrReplace; ParameterName is quoted as given, and every caller in this module
    ''' passes a literal without apostrophes.
    ''' </summary>
    Function AxiconReportDataValueInsert(ByVal id As Integer, ByVal category As Integer, ByVal sequence As Integer, ByVal ParameterName As String, ByVal ParameterValue As String, ByVal DeviceID As Integer) As String
        Dim insertDB As DataRow
        insertDB = GetDeviceRow(DeviceID)
        If (ParameterValue.Length > 0) Then
            Return "INSERT INTO ReportData" & _
                    "(ReportID, " & _
                    "Category, " & _
                    "Sequence, " & _
                    "ParameterName," & _
                    "ParameterValue)" & _
                    "VALUES" & _
                    "(" & id.ToString() & "," & _
                    category.ToString() & "," & _
                    sequence.ToString() & "," & _
                    "'" & ParameterName & "'," & _
                    "'" & SQLStrReplace(ParameterValue) & "');"
        Else
            Return ""
        End If
    End Function

End Module
