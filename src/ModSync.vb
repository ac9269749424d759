Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports MySqlConnector

''' <summary>
''' Copies inspection reports and their parameter rows from each verifier device's own database into
''' the database reached by the SQL helpers when no connection is passed, plus audit trail and
''' calibration history for MICROSCAN devices. SyncDevices collects the ids of active devices
''' flagged for synchro into the module list l and hands it to a BackgroundWorker. DoWork calls
''' SyncDevice for each id and logs the count, and RunWorkerCompleted reads the same list to refresh
''' the device view. SyncDevice runs a manufacturer-specific import, then compares the highest
''' ReportID on both sides and copies only the gap. Inserts are built as literal SQL, with text
''' passed through SQLStrReplace and dates written in invariant culture.
''' </summary>
Module ModSync
    ''' <summary>
    ''' Filled by SyncDevices and read by RunWorkerCompleted, so it must not be replaced while the
    ''' worker runs; SyncDevices returns early when the worker is busy, which keeps it stable.
    ''' </summary>
    Private l As List(Of Integer)
    Private WithEvents BGWSyncDevices As New BackgroundWorker With {
        .WorkerReportsProgress = True,
        .WorkerSupportsCancellation = True
    }

    ''' <summary>
    ''' Runs on the worker thread, handling devices in list order and one at a time; each log line
    ''' reads like "Device: 5 Reports: 20 Press A", and the name is added only when the device row
    ''' is found.
    ''' </summary>
    Private Sub BGWSyncDevices_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGWSyncDevices.DoWork
        Dim iReports As Integer
        Dim row As DataRow
        Dim msg As String
        ' This local shadows the module field but holds the same list object, since SyncDevices
        ' passes l as the worker argument.
        Dim l As List(Of Integer) = DirectCast(e.Argument, List(Of Integer))
        For i As Integer = 0 To l.Count - 1
            frmStartup.MdiDevices.DeviceProgressVisible(l(i), True)
            ' A negative value here is the import error that SyncDevice returns in place of a row
            ' count.
            iReports = SyncDevice(l(i))
            msg = "Device: " & l(i).ToString & " Reports: " & iReports.ToString
            row = ModSQL.GetDeviceRow(l(i))
            If Not row Is Nothing Then msg += " " + row("name")
            LogAdd("Sync", msg)
            frmStartup.MdiDevices.DeviceProgressVisible(l(i), False)
        Next
    End Sub

    Private Sub BGWSyncDevices_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) _
        Handles BGWSyncDevices.ProgressChanged

    End Sub

    Private Sub BGWSyncDevices_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) _
        Handles BGWSyncDevices.RunWorkerCompleted
        ' The view is refreshed only after a normal finish while the Devices view is showing;
        ' after a cancel or an exception nothing is updated.
        If e.Cancelled OrElse (Not e.Error Is Nothing) OrElse Not ViewState = MainFormView.Devices Then Return
        For i As Integer = 0 To l.Count - 1
            frmStartup.MdiDevices.UpdateDevice(l(i))
        Next
    End Sub

    ''' <summary>
    ''' Reads the highest ReportID from the device's own database, using the dbms and dbconn stored
    ''' on its device row; that table is not filtered by DeviceID.
    ''' </summary>
    Public Function GetMaxReport(DeviceID As Integer) As Integer
        Dim row As DataRow = GetDeviceRow(DeviceID)
        Return SQLGetInt("Select MAX(ReportID) FROM Reports", CType(row("dbms"), DBMS), row("dbconn"))
    End Function

    ''' <summary>
    ''' Reads the highest ReportID already copied for this device from the default connection, where
    ''' rows of all devices share one Reports table.
    ''' </summary>
    Public Function GetMaxReportDash(DeviceID As Integer) As Integer
        Return SQLGetInt("Select MAX(ReportID) FROM Reports WHERE DeviceID = " & DeviceID.ToString)
    End Function

    ''' <summary>
    ''' Returns 0 whether or not a run was started, so callers cannot tell a skipped request from a
    ''' started one.
    ''' </summary>
    Public Function SyncDevices()
        If BGWSyncDevices.IsBusy Then Return 0
        l = New List(Of Integer)
        ' Called before dtDevices is scanned, so the flags read below are the ones in place after
        ' this call.
        GetSynchroUpdate()
        For Each r In dtDevices.Rows
            ' A device is queued only when dbactive equals 1 and synchro is true.
            If r("dbactive") = 1 And r("synchro") Then
                l.Add(r("id"))
                ' lastsync is stamped when the device is queued, not when its copy finishes, so a
                ' failed sync still shows the new time.
                r("lastsync") = Now
            End If
        Next
        BGWSyncDevices.RunWorkerAsync(l)
        Return 0
    End Function

    ''' <summary>
    ''' Returns the number of new reports copied, 0 for an unknown or non-verifier device, or the
    ''' negative import result when an import failed.
    ''' </summary>
    Public Function SyncDevice(DeviceID As Integer) As Integer

        Dim iRows As Integer = 0
        Dim iMax As Integer
        Dim iMaxDash As Integer
        Dim iImport As Integer = 0
        Dim row As DataRow = GetDeviceRow(DeviceID)

        If row Is Nothing Then Return 0
        If row("typ") <> Devicetyp.Verifier Then Return 0

        ' The Axicon 2D path imports from the sync folder alone, while the other paths read one
        ' file of syncpath plus syncfile; only the 2D and Rea imports feed iImport.
        If row("manid") = Manufacturer.Axicon Then
            If row("DevId") = DeviceType.BS15500 Then
                iImport = AxiconRead2D(DeviceID, Path.Combine(New String() {row("syncpath")}))
                AxiconReportInsert2D(DeviceID)
            Else
                AxiconRead(DeviceID, Path.Combine(row("syncpath"), row("syncfile")))
                AxiconReportInsert(DeviceID)
            End If
        End If

        If row("manid") = Manufacturer.Rea Then
            iImport = REARead(DeviceID, Path.Combine(row("syncpath"), row("syncfile")))
        End If

        iMax = GetMaxReport(DeviceID)
        iMaxDash = GetMaxReportDash(DeviceID)

        ' The latest report already copied is checked first, so a report whose parameter rows were
        ' only partly copied on an earlier run gets its rows copied again.
        If iMaxDash > 0 Then
            If CheckReportData(DeviceID, iMaxDash) = False Then
                CopyReportData(DeviceID, iMaxDash)
            End If
        End If

        ' Refreshes the Reference text of report iMax from the device database into both Reports
        ' and its 'Reference' parameter row.
        CopyReference(DeviceID, iMax)

        ' Only the gap is copied: with iMax 120 and iMaxDash 100, reports 101 to 120 are read and
        ' iRows becomes 20; with equal values nothing is read.
        If iMax > iMaxDash Then
            iRows = CopyReports(DeviceID, iMaxDash + 1, iMax)
        Else
            iRows = 0
        End If

        If row("manid") = Manufacturer.MICROSCAN Then
            CopyCalibrationHistory(DeviceID)
            CopyAuditTrail(DeviceID)
        End If

        SetDeviceUpdate(DeviceID)

        ' An import error (-1) shows in the sync log row in place of the count.
        If iImport < 0 Then Return iImport
        Return iRows

    End Function

    ''' <summary>
    ''' Counts the parameter rows of one report on the device side and on the copied side; unequal
    ''' counts return False, which makes SyncDevice copy them again.
    ''' </summary>
    Public Function CheckReportData(DeviceID As Integer, ReportID As Integer) As Boolean

        Dim sql As String
        Dim row As DataRow = GetDeviceRow(DeviceID)
        Dim iTally1 As Integer
        Dim iTally2 As Integer

        sql = "Select COUNT(Sequence)"
        sql += "FROM ReportData "
        sql += "WHERE ReportID = " & ReportID.ToString & " "
        iTally1 = SQLGetInt(sql, CType(row("dbms"), DBMS), row("dbconn"))

        sql = "Select COUNT(Sequence)"
        sql += "FROM ReportData "
        sql += "WHERE DeviceID = " & DeviceID.ToString & " "
        sql += "AND ReportID = " & ReportID.ToString & " "
        iTally2 = SQLGetInt(sql)

        If iTally1 <> iTally2 Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Replaces every copied parameter row of one report: existing rows are deleted first, so
    ''' running it twice leaves no duplicates.
    ''' </summary>
    Public Function CopyReportData(DeviceID As Integer, ReportID As Integer) As Integer

        Dim sql As String
        Dim tbl As DataTable
        Dim row As DataRow = GetDeviceRow(DeviceID)
        Dim i As Integer
        Dim iRows As Long

        sql = "DELETE FROM ReportData "
        sql += "WHERE DeviceID = " & DeviceID.ToString & " "
        sql += "AND ReportID = " & ReportID.ToString & " "
        SQLExec(sql)

        ' DeviceID is selected as a constant 0 because the device database keeps no real one; the
        ' insert below writes the real id in its place.
        sql = "Select 0 As DeviceID, ReportId, ParameterName, ParameterValue, Category, Sequence "
        sql += "FROM ReportData "
        sql += "WHERE ReportID = " & ReportID.ToString & " "
        sql += "ORDER BY Category, Sequence "

        tbl = SQLTable(sql, row("dbms"), row("dbconn"))

        Dim c As Integer = tbl.Rows.Count

        ' All rows go into a single multi-row INSERT, for example "(7, 101, 'Grade', 'A', 1, 1),
        ' (7, 101, ...)", with a comma added after every row but the last.
        sql = "INSERT INTO ReportData "
        sql += "(DeviceID, ReportId, ParameterName, ParameterValue, Category, Sequence) VALUES "

        For i = 0 To c - 1
            sql += "(" & DeviceID.ToString & ", "
            sql += ReportID.ToString & ", "
            sql += "'" & SQLStrReplace(tbl.Rows(i)("ParameterName").ToString) & "', "
            sql += "'" & SQLStrReplace(tbl.Rows(i)("ParameterValue")) & "', "
            sql += StrInt32(tbl.Rows(i)("Category").ToString).ToString & ", "
            sql += StrInt32(tbl.Rows(i)("Sequence").ToString).ToString & ")"
            If i < c - 1 Then sql += ", "
        Next

        ' Skipped when the source has no rows, since an INSERT with an empty VALUES list would be
        ' invalid.
        If c > 0 Then iRows = SQLExec(sql)
        ' The export name comes from the user's per-device setting and falls back to strExportName
        ' when that is empty; the export runs only when the device row's export flag is set.
        Dim report = GetUserSetting(userid, UserSections.Devices, UserKeys.Export, DeviceID)
        If report.Length = 0 Then report = strExportName
        If row("export") Then SaveReport(report, DeviceID, ReportID)
        Return iRows

    End Function

    ''' <summary>
    ''' Streams reports IdFrom to IdTo in ReportID order from the device database, inserts each one
    ''' with the given DeviceID, then copies its parameter rows; the return value counts the reports
    ''' read.
    ''' </summary>
    Public Function CopyReports(DeviceID As Integer, IdFrom As Integer, IdTo As Integer) As Integer

        Dim sql As String
        Dim row As DataRow = GetDeviceRow(DeviceID)
        Dim iRows As Integer
        Dim bytes() As Byte
        Dim iRID As Integer

        iRows = 0

        sql = "SELECT 0 AS DeviceID, re.ReportID, re.SectorID, re.LclTime, re.GmtTime, re.X1, re.Y1, re.SizeX, re.SizeY, " +
              "re.Thumbnail, re.Reference, re.OverallGrade, re.DecodedText "
        ' Rea devices carry an extra Uuid column, so the same manufacturer test shapes both the
        ' column list and the values below.
        If row("manid") = Manufacturer.Rea Then sql += ", re.Uuid "
        sql += "FROM Reports AS re "
        sql += "WHERE re.ReportID >= " & IdFrom.ToString & " And re.ReportID <= " & IdTo.ToString & " "
        sql += "ORDER BY re.ReportID"

        Using connSource As IDbConnection = SQLConn(row("dbms"), row("dbconn"))
            connSource.Open()
            Dim cmdSource As IDbCommand = connSource.CreateCommand
            cmdSource.CommandText = sql
            Dim rdr As IDataReader = cmdSource.ExecuteReader
            While rdr.Read
                sql = "INSERT INTO Reports "
                sql += "(DeviceID, ReportID, SectorID, LclTime, GmtTime, X1, Y1, SizeX, SizeY, Thumbnail, Reference, OverallGrade, DecodedText"
                If row("manid") = Manufacturer.Rea Then
                    sql += ", Uuid) VALUES "
                Else
                    sql += ") VALUES "
                End If
                iRID = rdr("ReportID")
                sql += "(" & DeviceID.ToString & ", "
                sql += iRID.ToString(CultureInfo.InvariantCulture) & ", "
                sql += "'" & SQLStrReplace(rdr("SectorID").ToString) & "', "

                ' A value that cannot be converted to a date, such as a database null, raises here
                ' and is written as NULL instead of stopping the copy.
                Try
                    sql += "'" & Convert.ToDateTime(rdr("LclTime")).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "', "
                Catch
                    sql += "NULL, "
                End Try

                Try
                    sql += "'" & Convert.ToDateTime(rdr("GmtTime")).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "', "
                Catch
                    sql += "NULL, "
                End Try

                sql += StrInt32(rdr("X1").ToString).ToString & ", "
                sql += StrInt32(rdr("Y1").ToString).ToString & ", "
                sql += StrInt32(rdr("SizeX").ToString).ToString & ", "
                sql += StrInt32(rdr("SizeY").ToString).ToString & ", "

                ' Resets the buffer to an empty array so no bytes from the previous report remain.
                ReDim bytes(-1)
                If Convert.IsDBNull(rdr("Thumbnail")) Then
                    sql += "NULL, "
                Else
                    bytes = rdr("Thumbnail")
                    ' The hex literal follows the target database type: bytes 1A 2B become "1A-2B"
                    ' from BitConverter and then "1A2B", written as x'1A2B' for MySQL or as
                    ' CONVERT with style 2 for MSSQL, which reads hex without a 0x prefix; any
                    ' other type gets NULL.
                    Select Case maindbms
                        Case DBMS.MySQL
                            sql += "x'" & BitConverter.ToString(bytes).Replace("-", "") & "', "
                        Case DBMS.MSSQL
                            sql += "CONVERT(varbinary(max), '" & BitConverter.ToString(bytes).Replace("-", "") & "', 2), "
                        Case Else
                            sql += "NULL, "
                    End Select
                End If

                sql += "'" & SQLStrReplace(rdr("Reference")) & "', "
                sql += "'" & SQLStrReplace(rdr("OverallGrade").ToString) & "', "
                sql += "'" & SQLStrReplace(rdr("DecodedText").ToString) & "' "
                If row("manid") = Manufacturer.Rea Then
                    sql += ", '" & SQLStrReplace(rdr("Uuid").ToString) & "' ) "
                Else
                    sql += " ) "
                End If

                SQLExec(sql)

                ' Each inserted report also gets its parameter rows and, when the export flag is
                ' set, an export, so one report costs several statements.
                CopyReportData(DeviceID, iRID)
                iRows += 1

            End While

            rdr.Close()

        End Using

        Return iRows

    End Function

    Public Function CopyReference(DeviceID As Integer, ReportId As Integer)

        Dim sql As String
        Dim row As DataRow = GetDeviceRow(DeviceID)

        sql = "SELECT Reference "
        sql += "FROM Reports "
        sql += "WHERE ReportID = " & ReportId.ToString & " "
        Dim s As String
        s = SQLGetStr(sql, CType(row("dbms"), DBMS), row("dbconn"))

        sql = "UPDATE Reports SET "
        sql += "Reference = '" & SQLStrReplace(s) & "' "
        sql += "WHERE DeviceID = " & DeviceID.ToString & " "
        sql += "AND ReportID = " & ReportId.ToString & " "
        SQLExec(sql)

        sql = "UPDATE ReportData SET "
        sql += "ParameterValue = '" & SQLStrReplace(s) & "' "
        sql += "WHERE DeviceID = " & DeviceID.ToString & " "
        sql += "AND ReportID = " & ReportId.ToString & " "
        sql += "AND ParameterName = 'Reference' "
        SQLExec(sql)

        Return 0

    End Function

    ''' <summary>
    ''' Copies audit entries newer than the latest one already stored for this device; entries with
    ''' exactly that time are not copied again because the filter is strictly greater.
    ''' </summary>
    Public Function CopyAuditTrail(DeviceID As Integer) As Integer

        Dim sql As String
        Dim CopyDate As Date = SQLGetDate("Select MAX(LclTime) FROM AuditTrail WHERE DeviceID = " & DeviceID.ToString)
        ' A year below 2000 is moved up to 2000 keeping month and day, for example year 1 plus
        ' 1999 years, so the lower bound stays a valid date for the source database.
        If CopyDate.Year < 2000 Then CopyDate = CopyDate.AddYears(2000 - CopyDate.Year)
        Dim row As DataRow = GetDeviceRow(DeviceID)

        sql = "SELECT LclTime, GmtTime, OperatorID, Message "
        sql += "FROM AuditTrail "
        sql += "WHERE LclTime > @CopyDate "
        sql += "ORDER BY LclTime"

        Using connSource As IDbConnection = SQLConn(row("dbms"), row("dbconn"))
            connSource.Open()
            Dim cmdSource As IDbCommand = connSource.CreateCommand
            cmdSource.CommandText = sql
            ' The lower bound goes in as a typed DateTime parameter, which avoids formatting the
            ' date into the query text.
            Dim p As IDbDataParameter = cmdSource.CreateParameter
            p.DbType = DbType.DateTime
            p.ParameterName = "CopyDate"
            p.Value = CopyDate
            cmdSource.Parameters.Add(p)
            Dim rdr As IDataReader = cmdSource.ExecuteReader

            While rdr.Read
                sql = "INSERT INTO AuditTrail "
                sql += "(DeviceID, LclTime, GmtTime, OperatorID, Message) VALUES "
                sql += "(" & DeviceID.ToString & ", "
                sql += "'" & Convert.ToDateTime(rdr("LclTime")).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "', "
                sql += "'" & Convert.ToDateTime(rdr("GmtTime")).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "', "
                sql += "'" & SQLStrReplace(rdr("OperatorID")) & "', "
                sql += "'" & SQLStrReplace(rdr("Message")) & "' ) "
                SQLExec(sql)
            End While

            rdr.Close()

        End Using

        Return 0

    End Function

    ''' <summary>
    ''' Works like CopyAuditTrail on the CalibrationHistory table, with the same strictly-later time
    ''' filter and the same year 2000 floor.
    ''' </summary>
    Public Function CopyCalibrationHistory(DeviceID As Integer) As Integer

        Dim sql As String
        Dim CopyDate As Date = SQLGetDate("Select MAX(LclTime) FROM CalibrationHistory WHERE DeviceID = " & DeviceID.ToString)
        If CopyDate.Year < 2000 Then CopyDate = CopyDate.AddYears(2000 - CopyDate.Year)
        Dim row As DataRow = GetDeviceRow(DeviceID)

        sql = "SELECT LclTime, GmtTime, OperatorID, OperatorName, Decodability, Contrast, Modulation, Rmax, SerialNumber, FieldOfView "
        sql += "FROM CalibrationHistory "
        sql += "WHERE LclTime > @CopyDate "
        sql += "ORDER BY LclTime"

        Using connSource As IDbConnection = SQLConn(row("dbms"), row("dbconn"))
            connSource.Open()
            Dim cmdSource As IDbCommand = connSource.CreateCommand
            cmdSource.CommandText = sql
            Dim p As IDbDataParameter = cmdSource.CreateParameter
            p.DbType = DbType.DateTime
            p.ParameterName = "CopyDate"
            p.Value = CopyDate
            cmdSource.Parameters.Add(p)
            Dim rdr As IDataReader = cmdSource.ExecuteReader

            While rdr.Read
                sql = "INSERT INTO CalibrationHistory "
                sql += "(DeviceID, LclTime, GmtTime, OperatorID, OperatorName, Decodability, Contrast, Modulation, Rmax, SerialNumber, FieldOfView) VALUES "
                sql += "(" & DeviceID.ToString & ", "
                sql += "'" & Convert.ToDateTime(rdr("LclTime")).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "', "
                sql += "'" & Convert.ToDateTime(rdr("GmtTime")).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "', "
                sql += "'" & SQLStrReplace(rdr("OperatorID")) & "', "
                sql += "'" & SQLStrReplace(rdr("OperatorName")) & "', "
                sql += "'" & SQLStrReplace(rdr("Decodability")) & "', "
                sql += "'" & SQLStrReplace(rdr("Contrast")) & "', "
                sql += "'" & SQLStrReplace(rdr("Modulation")) & "', "
                sql += "'" & SQLStrReplace(rdr("Rmax")) & "', "
                sql += "'" & SQLStrReplace(rdr("SerialNumber")) & "', "
                ' FieldOfView is read by ordinal as a float and written without quotes in
                ' invariant culture, so a decimal point is used on any locale.
                sql += rdr.GetFloat(9).ToString(CultureInfo.InvariantCulture) & " ) "
                SQLExec(sql)
            End While

            rdr.Close()

        End Using

        Return 0

    End Function

    ''' <summary>
    ''' Stores img as the report's thumbnail (PNG) over the caller's open connection to the device's
    ''' own database, whose Reports table has no DeviceID column.
    ''' </summary>
    Public Sub UpdateThumbnail(DeviceID As Integer, ReportID As Integer, img As Image, conn As MySqlConnection)
        ' The image is encoded to PNG in memory so the bytes can be bound as one binary parameter.
        Dim ms As New MemoryStream
        img.Save(ms, Imaging.ImageFormat.Png)
        ' Uses named parameters on the caller's connection, which stays open, instead of the hex
        ' literals that CopyReports builds.
        Using cmd As New MySqlCommand("UPDATE Reports SET Thumbnail = @thumb WHERE ReportID = @rep", conn)
            cmd.Parameters.AddWithValue("@thumb", ms.ToArray)
            cmd.Parameters.AddWithValue("@rep", ReportID)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
