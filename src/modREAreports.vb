Imports dashboard.ModSQL
Imports MySqlConnector
Imports System.Data.SqlClient
Imports System.Xml

Module ModREAreports
    ''' <summary>
    ''' Connection used for every statement of one REARead call when maindbms is MySQL;
    ''' GetREASQLConn fills it, and REARead closes it in its Finally block. REAReportInsertRow also
    ''' passes it to UpdateThumbnail.
    ''' </summary>
    Private MyREASQLConn As MySqlConnection
    ''' <summary>
    ''' Connection used instead of the MySQL one when maindbms is MSSQL; it is set and closed on the
    ''' same path as MyREASQLConn.
    ''' </summary>
    Private MSREASQLConn As SqlConnection
    ''' <summary>
    ''' Column offset shared by every parser below: 0 for the base layout, 2 when the CSV header has
    ''' "User Alias" in column 7. REARead sets it before any insert function runs, so those
    ''' functions depend on that call order.
    ''' </summary>
    Private vinc As Integer = 0
    Public Function REAXmlRead(DeviceID As Integer, XmlFilename As String)
        Dim xmlDoc As New XmlDocument
        Dim node As XmlNode

        xmlDoc.Load("C:\Users\mibevik\Documents\Visual Studio 2015\Projects\dashboard\rea\2017-09-04_#003.tws")
        node = xmlDoc.DocumentElement.SelectSingleNode("/VERIFIER/DOCUMENT/SYMBOLRESULT/DECODE")
        Dim Recs As Integer = 0
        REAXmlRead = Recs
    End Function

    ''' <summary>
    ''' Splits one CSV line on semicolons that lie outside double quotes, so a line a;"b;c";d gives
    ''' the three fields a, b;c and d. Quote characters are dropped while scanning, so no field
    ''' keeps its quotes.
    ''' </summary>
    Public Sub SplitCSVLine(ByRef fields() As String, ByVal line As String, ByVal delimiter As String, ByVal trimquotes As Boolean)
        Dim charat As String
        Dim x As Integer

        Dim tol As String = ""
        Dim isquote As Boolean = False
        ' Each double quote flips the inside-quotes state. Semicolons inside quotes are copied
        ' unchanged, and those outside are swapped for a marker character that the Split below
        ' cuts on.
        For Each charat In line
            If charat = Chr(34) Then
                isquote = Not isquote
            ElseIf isquote Then
                tol = tol & charat
            Else
                If charat = Chr(59) Then
                    tol = tol & ChrW(166)
                Else
                    tol = tol & charat
                End If
            End If
        Next

        ' Only the marker separates fields, so an empty line gives one empty field and a line
        ' ending in a semicolon gives an empty last field.
        fields = Split(tol, ChrW(166))

        ' Extra trimming runs only when trimquotes is False; every caller in this module passes
        ' True.
        If Not trimquotes Then
            For x = 0 To fields.Length - 1
                fields(x) = fields(x).TrimStart(Chr(34)).TrimEnd(Chr(34))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Imports one semicolon CSV export for a device and returns the number of Reports rows
    ''' written. It returns 0 when the file or the device is missing and -1 when any insert or parse
    ''' step failed. Rows sharing a non-blank key in column 32+vinc are grouped into one report, and
    ''' a row with a blank key becomes a report of its own.
    ''' </summary>
    Public Function REARead(DeviceID As Integer, CSVFilename As String)
        Dim lines() As String
        Dim fields() As String
        Dim lineCount As Integer

        Dim currid As String = ""
        Dim currfrom As Integer
        Dim currto As Integer
        Dim currrepid As Integer
        Dim failed As Boolean = False

        ' Early exits below return 0, not -1, because the return value is set before the checks.
        Dim Recs As Integer = 0
        REARead = Recs

        If Not System.IO.File.Exists(CSVFilename) Then
            Exit Function
        End If

        ' The device must match exactly one row of dtDevices; its dbconn value is then used to
        ' open the connection.
        If dtDevices.Select("id = " & DeviceID.ToString).Length <> 1 Then
            Exit Function
        End If

        Try
            'read all lines into array lines
            lines = System.IO.File.ReadAllLines(CSVFilename, System.Text.Encoding.UTF8)

            lineCount = lines.Length
            If lineCount > 1 Then

                GetREASQLConn(ModSQL.GetDeviceRow(DeviceID).Item("dbconn"))

                vinc = 0
                ' The header is split with plain Split and not SplitCSVLine, so a quoted header
                ' cell would not match. A header with fewer than 8 columns throws here, and the
                ' Catch turns that into -1.
                fields = Split(lines(0), ";")
                If fields(7).ToLower = "User Alias".ToLower() Then
                    vinc = 2
                End If

                Dim i As Integer
                For i = 1 To lineCount - 1
                    SplitCSVLine(fields, lines(i), ";", True)

                    ' Lines with fewer than 233 fields are skipped silently, which includes blank
                    ' trailing lines.
                    If fields.Length >= 233 Then
                        ' A blank key means the row's uuid is taken from column 31+vinc. A uuid
                        ' already in Reports skips the row, so importing the same file again adds
                        ' nothing.
                        If fields(32 + vinc).Trim.Length = 0 Then
                            ' this is a report with only overall results or no result at all
                            If Not CheckUuid(fields(31 + vinc), DeviceID) Then GoTo insertnew
                            Continue For
                        Else
                            ' For keyed rows the check runs per line, so every line of a group
                            ' that is already stored is skipped one by one.
                            If CheckUuid(fields(32 + vinc), DeviceID) Then Continue For
                        End If

' Reached either by the GoTo or by falling through when a keyed row's uuid is new.
insertnew:
                        ' A blank-key row first writes any pending keyed group and counts it at
                        ' once. It then inserts itself as a one-line report, and that report is
                        ' counted at the check below.
                        If fields(32 + vinc).Trim.Length = 0 Then
                            ' process report without multisymbol results (multiple overall grades)
                            If currid.Length > 0 Then
                                ' The first argument is replaced inside REAReportInsertRow by
                                ' MAX(ReportID)+1, so passing i does not set the id.
                                currrepid = REAReportInsertRow(i, lines, currfrom, currto, DeviceID)
                                If currrepid > 0 Then Recs = Recs + 1 Else failed = True
                                currid = ""
                            End If

                            currid = ""
                            currfrom = i
                            currto = i
                            ' currid stays empty, so this one-line report is not written again by
                            ' the end-of-loop flush.
                            currrepid = REAReportInsertRow(i, lines, currfrom, currto, DeviceID)
                        Else
                            'Start of and store new report
                            If fields(32 + vinc).Trim <> currid Then
                                'Save last report
                                If currid.Length > 0 Then
                                    currrepid = REAReportInsertRow(i, lines, currfrom, currto, DeviceID)
                                    currid = ""
                                End If

                                'init next report
                                currid = fields(32 + vinc).Trim
                                currfrom = i
                                currto = i
                            Else
                                'extend current report
                                currto = i
                            End If

                        End If

                        ' currrepid is 0 when nothing was inserted in this iteration. A positive
                        ' value adds one record, and a negative one marks the whole import as
                        ' failed without stopping the loop.
                        If currrepid <> 0 Then
                            If currrepid > 0 Then Recs = Recs + 1 Else failed = True
                            currrepid = 0
                        End If
                    End If
                Next

                'save last report which is not yet written
                If currid.Length > 0 Then
                    ' The last group is still pending because only a later key change or a
                    ' blank-key row writes a group. The first argument is ignored, as above.
                    currrepid = REAReportInsertRow(lineCount - 1, lines, currfrom, currto, DeviceID)
                    If currrepid > 0 Then Recs = Recs + 1 Else failed = True
                    currid = ""
                End If
            End If

        Catch ex As Exception
            ' Any exception, such as a short header, an unreadable file or a bad date, ends the
            ' import and gives -1. Rows already inserted stay in the database.
            failed = True
        Finally
            ' Both connections are closed whichever DBMS is used, so each REARead call opens its
            ' own connection through GetREASQLConn.
            If MyREASQLConn IsNot Nothing Then MyREASQLConn.Close()
            If MSREASQLConn IsNot Nothing Then MSREASQLConn.Close()
        End Try

        ' An import error gives -1, as the SQL functions do.
        If failed Then Recs = -1
        REARead = Recs
    End Function

    ''' <summary>
    ''' Counts Reports rows with the given uuid after escaping it with SQLStrReplace. Any non-zero
    ''' result returns True, so a -1 from an unsupported DBMS also makes the caller skip the row.
    ''' </summary>
    Public Function CheckUuid(uuid As String, DeviceID As Integer) As Boolean
        Dim rowdevice As DataRow
        rowdevice = ModSQL.GetDeviceRow(DeviceID)
        If REASQLGetInt("SELECT COUNT(uuid) FROM Reports WHERE uuid = '" & ModSQL.SQLStrReplace(uuid) & "'") = 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Writes one Reports row for the lines lstart to lstop, using only the lstart line for its
    ''' values, then writes the ReportData rows and the thumbnail. It returns the REASQLExec result,
    ''' which is 1 on success, or -1 if building or running the statement threw.
    ''' </summary>
    Public Function REAReportInsertRow(RepID As Integer, lines() As String, lstart As Integer, lstop As Integer, DeviceID As Integer)
        Dim rowdevice As DataRow
        rowdevice = ModSQL.GetDeviceRow(DeviceID)

        REAReportInsertRow = 0

        Dim SQLStmt As String

        ' The new id is the current maximum plus one. A negative result from REASQLGetInt starts
        ' at 1. Two imports running at once could read the same maximum.
        SQLStmt = "SELECT MAX(ReportID) FROM Reports"
        RepID = REASQLGetInt(SQLStmt)
        If RepID >= 0 Then
            RepID = RepID + 1
        Else
            RepID = 1
        End If

        'single line
        Dim fields() As String
        Try
            ' Values come from the group's first line. An index past the end of fields throws and
            ' ends in -1.
            SplitCSVLine(fields, lines(lstart), ";", True)

            SQLStmt = "INSERT INTO Reports"
            SQLStmt = SQLStmt & "(ReportID,"
            SQLStmt = SQLStmt & "SectorID,"
            SQLStmt = SQLStmt & "LclTime,"
            SQLStmt = SQLStmt & "GmtTime,"
            SQLStmt = SQLStmt & "X1,"
            SQLStmt = SQLStmt & "Y1,"
            SQLStmt = SQLStmt & "SizeX,"
            SQLStmt = SQLStmt & "SizeY,"
            SQLStmt = SQLStmt & "Thumbnail,"
            SQLStmt = SQLStmt & "Reference,"
            SQLStmt = SQLStmt & "OverallGrade,"
            SQLStmt = SQLStmt & "DecodedText,"
            SQLStmt = SQLStmt & "MeasureError,"
            SQLStmt = SQLStmt & "Uuid)"

            SQLStmt = SQLStmt & "VALUES"
            SQLStmt = SQLStmt & "(" & RepID.ToString & ","
            SQLStmt = SQLStmt & " 0,"
            ' Convert.ToDateTime parses with the current culture. LclTime keeps the parsed time,
            ' and GmtTime runs it through ConvertTimeToUtc, which treats an unspecified kind as
            ' local time. An unparseable date throws and the method returns -1.
            SQLStmt = SQLStmt & "'" & Convert.ToDateTime(fields(11 + vinc)).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
            SQLStmt = SQLStmt & "'" & TimeZoneInfo.ConvertTimeToUtc(Convert.ToDateTime(fields(11 + vinc))).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
            SQLStmt = SQLStmt & " 0, 0, 0, 0, '', "
            SQLStmt = SQLStmt & "'" & ModSQL.SQLStrReplace(fields(174 + vinc)) & "',"
            ' The overall grade column differs by case. A "None" symbology stores fixed text, a
            ' one-line report stores column 29 followed by column 30 in brackets, and a multi-line
            ' report stores column 28.
            If fields(13 + vinc) = "None" Then
                SQLStmt = SQLStmt & "'Balken Code Not Detected',"
            Else
                If lstart = lstop Then
                    SQLStmt = SQLStmt & "'" & ModSQL.SQLStrReplace(fields(29 + vinc) & " (" & fields(30 + vinc) & ")") & "',"
                Else
                    SQLStmt = SQLStmt & "'" & ModSQL.SQLStrReplace(fields(28 + vinc)) & "',"
                End If
            End If
            SQLStmt = SQLStmt & "'" & ModSQL.SQLStrReplace(fields(14 + vinc)) & "',"
            SQLStmt = SQLStmt & " 0,"
            ' The stored Uuid is the group key when it is present and column 31 otherwise, which
            ' matches the value CheckUuid looks up before import.
            If fields(32 + vinc).Trim.Length > 0 Then
                SQLStmt = SQLStmt & "'" & ModSQL.SQLStrReplace(fields(32 + vinc)) & "')"
            Else
                SQLStmt = SQLStmt & "'" & ModSQL.SQLStrReplace(fields(31 + vinc)) & "')"
            End If

            REAReportInsertRow = REASQLExec(SQLStmt)

            Dim thumb As System.Drawing.Image = Nothing
            Try
                ' The thumbnail path is column 100 joined with column 101. Any failure to load or
                ' store the image is ignored, so a missing picture never changes the return value.
                Dim thumbfile As Boolean = IO.File.Exists(IO.Path.Combine(fields(100 + vinc), fields(101 + vinc)))
                If thumbfile Then thumb = Image.FromFile(IO.Path.Combine(fields(100 + vinc), fields(101 + vinc)))
                If Not thumb Is Nothing Then UpdateThumbnail(DeviceID, RepID, thumb, MyREASQLConn)
            Catch ex As Exception
            Finally
                ' The image is disposed here whether UpdateThumbnail ran or threw.
                If Not thumb Is Nothing Then thumb.Dispose()
            End Try

            ' Detail rows are written only when the Reports insert affected exactly one row. Their
            ' own result is not used in the return value.
            If REAReportInsertRow = 1 Then
                If lstop > lstart Then
                    REAReportMultiDataInsertRow(RepID, lines, lstart, lstop, DeviceID)
                Else
                    REAReportSingleDataInsertRow(RepID, lines, lstart, lstop, DeviceID)
                End If
            End If
        Catch ex As Exception
            REAReportInsertRow = -1
        End Try

        Return REAReportInsertRow

    End Function

    ''' <summary>
    ''' Turns a test result into the text "PASS" or "FAIL" for the ReportData value.
    ''' </summary>
    Public Function PassFailTest(test As Boolean) As String
        If test Then
            Return "PASS"
        End If
        Return "FAIL"
    End Function

    ''' <summary>
    ''' Writes the ReportData rows for a report spread over several CSV lines. Numeric columns are
    ''' averaged over the lines, and text values are taken from the last line read (lstop).
    ''' Everything goes into one multi-row INSERT.
    ''' </summary>
    Public Function REAReportMultiDataInsertRow(RepID As Integer, lines() As String, lstart As Integer, lstop As Integer, DeviceID As String)
        Dim SQLStmt As String = ""
        Dim fields() As String
        Dim val As Integer
        Dim vald As Double

        Dim numsym As Integer
        Dim decodedCW As Integer
        Dim Rmin As Double
        Dim Rmax As Integer
        Dim Rg As Integer
        Dim GT As Integer
        Dim contrast As Double
        Dim contrastprz As Integer
        Dim modulation As Double
        Dim modulationprz As Integer
        Dim decodability As Double
        Dim decodabilityprz As Integer
        Dim defects As Double
        Dim defectsprz As Integer
        Dim i As Integer

        ' Number of lines in the group, used as the divisor. Callers only use this path when lstop
        ' > lstart, so it is at least 2.
        numsym = lstop - lstart + 1

        For i = lstart To lstop
            ' A field that does not parse adds nothing but still counts in numsym, which pulls the
            ' average down. Integer fields use the current culture, and Double fields use the
            ' invariant culture.
            SplitCSVLine(fields, lines(i), ";", True)

            If Double.TryParse(fields(82 + vinc), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, vald) Then
                ' Column 82 is divided by 1000 and later shown with the unit mm, so 350 becomes
                ' 0.35.
                Rmin = Rmin + (vald / 1000)
            End If

            If Integer.TryParse(fields(41 + vinc), val) Then
                decodedCW = decodedCW + val
            End If

            If Integer.TryParse(fields(40 + vinc), val) Then
                Rmax = Rmax + val
            End If

            If Integer.TryParse(fields(46 + vinc), val) Then
                Rg = Rg + val
            End If

            If Double.TryParse(fields(37 + vinc), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, vald) Then
                contrast = contrast + vald
            End If

            If Integer.TryParse(fields(36 + vinc), val) Then
                contrastprz = contrastprz + val
            End If

            If Double.TryParse(fields(39 + vinc), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, vald) Then
                modulation = modulation + vald
            End If

            If Integer.TryParse(fields(38 + vinc), val) Then
                modulationprz = modulationprz + val
            End If

            If Double.TryParse(fields(53 + vinc), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, vald) Then
                decodability = decodability + vald
            End If

            If Integer.TryParse(fields(52 + vinc), val) Then
                decodabilityprz = decodabilityprz + val
            End If


            If Double.TryParse(fields(51 + vinc), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, vald) Then
                defects = defects + vald
            End If

            If Integer.TryParse(fields(50 + vinc), val) Then
                defectsprz = defectsprz + val
            End If

        Next

        ' Dividing with / gives a Double, and assigning it to an Integer rounds it to the nearest
        ' even integer. For example, a sum of 25 over 2 lines gives 12.5, which is stored as 12.
        Rmin = Rmin / numsym
        decodedCW = decodedCW / numsym
        Rmax = Rmax / numsym
        Rg = Rg / numsym
        contrast = contrast / numsym
        contrastprz = contrastprz / numsym
        modulation = modulation / numsym
        modulationprz = modulationprz / numsym
        decodability = decodability / numsym
        decodabilityprz = decodabilityprz / numsym
        defects = defects / numsym
        defectsprz = defectsprz / numsym

        ' GTm is the midpoint between the averaged columns 41 and 40. For example, 10 and 80 give
        ' GT = 70 and GTm = 10 + 35 = 45.
        GT = Rmax - decodedCW
        Dim GTm As Integer = decodedCW + (GT / 2)

        SQLStmt = "INSERT INTO ReportData"
        SQLStmt = SQLStmt & "(ReportID, "
        SQLStmt = SQLStmt & "Category, "
        SQLStmt = SQLStmt & "Sequence, "
        SQLStmt = SQLStmt & "ParameterName,"
        SQLStmt = SQLStmt & "ParameterValue)"
        SQLStmt = SQLStmt & " VALUES "
        ' From here fields holds the lstop line, so every non-averaged value below comes from the
        ' group's last line.
        If fields(13 + vinc) = "None" Then
            SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 0, 1, "Overall grade", "Balken Code Not Detected", DeviceID)
        Else
            SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 0, 1, "Overall grade", fields(28 + vinc) & " (" & fields(30 + vinc) & ")", DeviceID)
        End If
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 0, 2, "Reference", fields(174 + vinc), DeviceID)

        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 3, "Symbology", fields(13 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 4, "Decoded text", fields(14 + vinc), DeviceID)
        ' Xdim is written only when column 82 of the last line is non-blank, even though the
        ' average used all lines.
        If fields(82 + vinc).Trim <> String.Empty Then SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 5, "Xdim", Rmin.ToString("G3", System.Globalization.CultureInfo.CurrentUICulture) & " mm", DeviceID)
        ' PASS when the averaged column 41 is at most half of the averaged column 40. For example,
        ' 12 against 80 passes and 45 against 80 fails.
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 7, "Min Reflect", PassFailTest(decodedCW <= 0.5 * Rmax), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 8, "Minimum EC", PassFailTest(Rg >= 15), DeviceID)
        ' Decode uses only the last line's column 35, which must be exactly "4".
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 9, "Decode", PassFailTest(fields(35 + vinc) = "4"), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 11, "Contrast", contrast.ToString("0.0") & " " & contrastprz.ToString & "%", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 12, "Modulation", modulation.ToString("0.0") & " " & modulationprz.ToString & "%", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 13, "Decodability", decodability.ToString("0.0") & " " & decodabilityprz.ToString & "%", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 14, "Defects", defects.ToString("0.0") & " " & defectsprz.ToString & "%", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 16, "Rmin", decodedCW.ToString & "%", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 17, "Rmax", Rmax.ToString & "%", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 18, "GT", GTm.ToString("#0") & "%", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 20, "NW ratio", fields(90 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 21, "Bar growth", fields(54 + vinc) & "%", DeviceID)

        ' Blank warning columns give an empty tuple from REAReportDataValueInsert and are left
        ' out.
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 1, 2, "Warning", fields(171 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 1, 3, "Warning", fields(172 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 1, 4, "Warning", fields(173 + vinc), DeviceID)

        ' Unlike the single-line path, the Uuid detail here is the group key from column 32.
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 23, "Uuid", fields(32 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 24, "Application standard", fields(12 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 25, "Effective aperture", fields(7 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 26, "Lighting", fields(9 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 27, "Field of view", fields(10 + vinc), DeviceID)

        ' Columns 6, 4 and 0 are read without the vinc offset.
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 28, "Operator", fields(6), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 29, "Date and time", Convert.ToDateTime(fields(11 + vinc)).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & " local; " & TimeZoneInfo.ConvertTimeToUtc(Convert.ToDateTime(fields(11 + vinc))).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & " GMT", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 32, "Serial numbers", "Unit: " & fields(4), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 33, "Software product and version", fields(0), DeviceID)

        'Insert default values for table to debug layout issue (wrong number of rows and cols)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 36, "Rows", "2", DeviceID)
        ' These fixed category 9 rows are the same in both detail methods. Only sequence 44 takes
        ' a value from the CSV, the decoded text.
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 37, "Cols", "3", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 38, "Text", "Eingebettete Daten", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 39, "Color", "0", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 40, "Text", "Beschreibung", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 41, "Color", "0", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 42, "Text", "Wert", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 43, "Color", "0", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 44, "Text", fields(14 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 45, "Color", "0", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 46, "Text", "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 47, "Color", "0", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 48, "Text", "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 49, "Color", "0", DeviceID)
        ' Each tuple ends with ", ". The last two characters are removed and a semicolon is added.
        ' The fixed rows above make sure at least one tuple exists.
        SQLStmt = SQLStmt.Substring(0, SQLStmt.Length - 2) & ";"

        Return REASQLExec(SQLStmt)

    End Function

    ''' <summary>
    ''' Writes the ReportData rows for a one-line report from the lstart line, with more category 3
    ''' measurements than the multi-line path. Values that are blank or unparseable are left out
    ''' instead of being written empty.
    ''' </summary>
    Public Function REAReportSingleDataInsertRow(RepID As Integer, lines() As String, lstart As Integer, lstop As Integer, DeviceID As String)
        Dim SQLStmt As String = ""
        Dim fields() As String

        Dim val As Integer = 0
        Dim vald As Double = 0

        SplitCSVLine(fields, lines(lstart), ";", True)

        SQLStmt = "INSERT INTO ReportData"
        SQLStmt = SQLStmt & "(ReportID, "
        SQLStmt = SQLStmt & "Category, "
        SQLStmt = SQLStmt & "Sequence, "
        SQLStmt = SQLStmt & "ParameterName,"
        SQLStmt = SQLStmt & "ParameterValue)"
        SQLStmt = SQLStmt & " VALUES "
        If fields(13 + vinc) = "None" Then
            SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 0, 1, "Overall grade", "Balken Code Not Detected", DeviceID)
        Else
            SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 0, 1, "Overall grade", fields(29 + vinc) & " (" & fields(30 + vinc) & ")", DeviceID)
        End If
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 0, 2, "Reference", fields(174 + vinc), DeviceID)

        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 3, "Symbology", fields(13 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 4, "Decoded text", fields(14 + vinc), DeviceID)

        ' Column 82 becomes Xdim in mm after dividing by 1000, formatted to three significant
        ' digits in the UI culture. A value that does not parse gives no row.
        If Double.TryParse(fields(82 + vinc), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, vald) Then
            SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 5, "Xdim", (vald / 1000).ToString("G3", System.Globalization.CultureInfo.CurrentUICulture) & " mm", DeviceID)
        End If
        ' Min Reflect here is PASS only when column 49 is exactly "4", and no row is written when
        ' the column is blank.
        If fields(49 + vinc).Trim.Length > 0 Then SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 7, "Min Reflect", PassFailTest(fields(49 + vinc) = "4"), DeviceID)
        ' Minimum EC is PASS when column 46 is at least 15. A non-integer value gives no row at
        ' all.
        If Integer.TryParse(fields(46 + vinc), val) Then SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 8, "Minimum EC", PassFailTest(val >= 15), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 9, "Decode", PassFailTest(fields(35 + vinc) = "4"), DeviceID)
        ' Each measure pairs a decimal value column with the percent column just before it, for
        ' example 37 with 36.
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 2, 11, "Contrast", fields(37 + vinc), fields(36 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 2, 12, "Modulation", fields(39 + vinc), fields(38 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 2, 13, "Decodability", fields(53 + vinc), fields(52 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 2, 14, "Defects", fields(51 + vinc), fields(50 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataPercentInsert(RepID, 2, 16, "Rmin", fields(41 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataPercentInsert(RepID, 2, 17, "Rmax", fields(40 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 2, 20, "NW ratio", fields(90 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataPercentInsert(RepID, 2, 21, "Bar growth", fields(54 + vinc), DeviceID)

        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 3, 14, "Unused EC", fields(103 + vinc), fields(102 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 3, 15, "Axial nonuniformity", fields(105 + vinc), fields(104 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 3, 16, "Grid nonuniformity", fields(107 + vinc), fields(106 + vinc), DeviceID)
        ' An empty percent argument fails Integer.TryParse, so these rows show only the decimal
        ' value.
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 3, 17, "Fixed pattern damage", fields(108 + vinc), "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 3, 18, "L1 (left of L finder)", fields(109 + vinc), "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 3, 19, "L2 (bottom of L finder)", fields(110 + vinc), "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 3, 20, "QZL1 (left quiet zone)", fields(111 + vinc), "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 3, 21, "QZL2 (bottom quiet zone)", fields(112 + vinc), "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 3, 22, "OCTASA (overall clock track and solid area)", fields(113 + vinc), "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataMeasureInsert(RepID, 3, 23, "Reflectance margin", fields(129 + vinc), "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataPercentInsert(RepID, 3, 24, "Contrast uniformity", fields(130 + vinc), DeviceID)

        ' Cell height, cell width and the print growth values follow the same divide-by-1000 and
        ' mm rule as Xdim.
        If Double.TryParse(fields(153 + vinc), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, vald) Then
            SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 3, 25, "Cell height", (vald / 1000).ToString("G3", System.Globalization.CultureInfo.CurrentUICulture) & " mm", DeviceID)
        End If
        If Double.TryParse(fields(152 + vinc), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, vald) Then
            SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 3, 26, "Cell width", (vald / 1000).ToString("G3", System.Globalization.CultureInfo.CurrentUICulture) & " mm", DeviceID)
        End If
        If Double.TryParse(fields(141 + vinc), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, vald) Then
            SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 3, 27, "X print growth", (vald / 1000).ToString("G3", System.Globalization.CultureInfo.CurrentUICulture) & " mm", DeviceID)
        End If
        If Double.TryParse(fields(144 + vinc), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, vald) Then
            SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 3, 28, "Y print growth", (vald / 1000).ToString("G3", System.Globalization.CultureInfo.CurrentUICulture) & " mm", DeviceID)
        End If
        ' The codeword counts and size are trimmed and stored as text, and are left out when
        ' blank.
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 3, 29, "Total CW", fields(93 + vinc).Trim, DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 3, 30, "Data CW", fields(94 + vinc).Trim, DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 3, 31, "Size", fields(92 + vinc).Trim, DeviceID)

        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 1, 2, "Warning", fields(171 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 1, 3, "Warning", fields(172 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 1, 4, "Warning", fields(173 + vinc), DeviceID)

        ' Uses column 31 even when the line had a group key, so a keyed one-line group stores its
        ' fallback uuid here.
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 23, "Uuid", fields(31 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 24, "Application standard", fields(12 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 25, "Effective aperture", fields(7 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 26, "Lighting", fields(9 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 27, "Field of view", fields(10 + vinc), DeviceID)

        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 28, "Operator", fields(6), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 29, "Date and time", Convert.ToDateTime(fields(11 + vinc)).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & " local; " & TimeZoneInfo.ConvertTimeToUtc(Convert.ToDateTime(fields(11 + vinc))).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & " GMT", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 32, "Serial numbers", "Unit: " & fields(4), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 6, 33, "Software product and version", fields(0), DeviceID)

        'Insert default values for table to debug layout issue (wrong number of rows and cols)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 36, "Rows", "2", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 37, "Cols", "3", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 38, "Text", "Eingebettete Daten", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 39, "Color", "0", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 40, "Text", "Beschreibung", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 41, "Color", "0", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 42, "Text", "Wert", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 43, "Color", "0", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 44, "Text", fields(14 + vinc), DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 45, "Color", "0", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 46, "Text", "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 47, "Color", "0", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 48, "Text", "", DeviceID)
        SQLStmt = SQLStmt & REAReportDataValueInsert(RepID, 9, 49, "Color", "0", DeviceID)
        ' Removes the trailing ", " left by the last tuple. The fixed category 9 rows make sure
        ' there is at least one.
        SQLStmt = SQLStmt.Substring(0, SQLStmt.Length - 2) & ";"

        Return REASQLExec(SQLStmt)

    End Function

    ''' <summary>
    ''' Builds a tuple whose value is the decimal rounded to one place in the current culture,
    ''' followed by the percent. For example, "3.456" and "80" give "3.5 80%", "3.456" alone gives
    ''' "3.5", and "80" alone gives "80%". When neither parses it returns an empty string, which
    ''' adds nothing to the INSERT.
    ''' </summary>
    Function REAReportDataMeasureInsert(id As Integer, category As Integer, sequence As Integer, ParameterName As String, ValueIso As String, ValuePrz As String, DeviceID As Integer) As String
        Dim val As String
        Dim iso As Double
        Dim prz As Integer

        val = ""
        If Double.TryParse(ValueIso, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, iso) Then
            val = iso.ToString("0.0")
        End If
        If Integer.TryParse(ValuePrz, prz) Then
            val = val & " " & prz.ToString & "%"
        End If

        ' Trim removes the leading space left when only the percent part parsed.
        val = val.Trim

        If val.Length > 0 Then
            REAReportDataMeasureInsert = REAReportDataValueInsert(id, category, sequence, ParameterName, val, DeviceID)
        Else
            REAReportDataMeasureInsert = ""
        End If

    End Function

    ''' <summary>
    ''' Turns an integer string into a tuple whose value is that number with a percent sign, so "80"
    ''' gives "80%". Input that is not an integer, such as "80.5" or blank, gives an empty string.
    ''' </summary>
    Function REAReportDataPercentInsert(id As Integer, category As Integer, sequence As Integer, ParameterName As String, ValuePrz As String, DeviceID As Integer) As String
        Dim prz As Integer
        Dim ReportDataPercent As String
        ReportDataPercent = ""
        If Integer.TryParse(ValuePrz, prz) Then
            ReportDataPercent = ReportDataPercent & prz.ToString & "%"
        End If

        ReportDataPercent = ReportDataPercent.Trim

        If ReportDataPercent.Length > 0 Then
            REAReportDataPercentInsert = REAReportDataValueInsert(id, category, sequence, ParameterName, ReportDataPercent, DeviceID)
        Else
            REAReportDataPercentInsert = ""
        End If

    End Function

    ''' <summary>
    ''' Returns one "(id,category,sequence,'name','value'), " tuple for a multi-row VALUES list. The
    ''' value is escaped with SQLStrReplace and the name is inserted as given. A blank or
    ''' whitespace-only value returns an empty string, so that parameter is left out.
    ''' </summary>
    Function REAReportDataValueInsert(id As Integer, category As Integer, sequence As Integer, ParameterName As String, ParameterValue As String, DeviceID As Integer) As String
        REAReportDataValueInsert = ""
        If ParameterValue.Trim.Length > 0 Then
            Return "(" & id.ToString & "," & category.ToString & "," & sequence.ToString & "," & "'" & ParameterName & "'," & "'" + ModSQL.SQLStrReplace(ParameterValue) + "'), "
        End If
    End Function

    ''' <summary>
    ''' Opens the REA connection for the DBMS selected by maindbms, filling either MyREASQLConn or
    ''' MSREASQLConn. It returns False for any other DBMS, in which case REASQLExec and REASQLGetInt
    ''' return -1.
    ''' </summary>
    Public Function GetREASQLConn(conn As String)
        Select Case maindbms
            Case DBMS.MySQL
                ModMySQL.GetMySQLConn(conn, MyREASQLConn)
            Case DBMS.MSSQL
                MSREASQLConn = ModMSSQL.GetMSSQLConn(conn)
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Runs a statement on the connection that matches maindbms and returns SQLExec's result. The
    ''' insert code treats 1 as success. It returns -1 for an unsupported DBMS.
    ''' </summary>
    Public Function REASQLExec(SQLStmt) As Integer
        Select Case maindbms
            Case DBMS.MySQL
                REASQLExec = SQLExec(SQLStmt, MyREASQLConn)
            Case DBMS.MSSQL
                REASQLExec = SQLExec(SQLStmt, MSREASQLConn)
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Runs a scalar query on the connection that matches maindbms, or returns -1 for an
    ''' unsupported DBMS. CheckUuid and the ReportID lookup both depend on that -1 value.
    ''' </summary>
    Public Function REASQLGetInt(SQLStmt) As Integer
        Select Case maindbms
            Case DBMS.MySQL
                REASQLGetInt = SQLGetInt(SQLStmt, MyREASQLConn)
            Case DBMS.MSSQL
                REASQLGetInt = SQLGetInt(SQLStmt, MSREASQLConn)
            Case Else
                Return -1
        End Select
    End Function

End Module
