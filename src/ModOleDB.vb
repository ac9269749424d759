Imports System.Data.OleDb

''' <summary>
''' Wraps OLE DB access in single-use helpers: each one builds a new connection, runs one SQL string
''' and closes the connection again, so no connection is kept between calls. When the connection
''' argument is empty, the helpers use the connection string from the application settings.
''' DBConnect and msTestDB only open and close a connection to check that the settings string or a
''' given string can reach the database. Most helpers turn failures into marker return values (-1,
''' an empty string or Nothing) instead of throwing. msSQLTable and DBConnect catch only
''' OleDbException. SchemaExists and CreateDB pass DBMS.None to SQLGetInt and SQLExec.
''' </summary>
Module ModOleDB

    ''' <summary>
    ''' Only assigns the connection string; the connection is returned unopened.
    ''' </summary>
    Public Function msSQLConn(Optional conn As String = "") As OleDbConnection
        Dim msConn As New OleDbConnection
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            msConn.ConnectionString = conn
            Return msConn
        Catch ex As Exception
            ' Setting a malformed connection string throws, so the caller gets Nothing instead of
            ' an unopened connection.
            Return Nothing
        End Try
    End Function

    Public Function msSQLExec(strSQL As String, Optional conn As String = "") As Long
        Dim oconn As New OleDbConnection

        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            Dim ocmd As New OleDbCommand(strSQL, oconn)
            ' ExecuteNonQuery can itself return -1, so -1 does not by itself mean failure.
            msSQLExec = ocmd.ExecuteNonQuery()

        Catch ex As Exception
            msSQLExec = -1
        End Try
        ' This runs after both success and failure; closing a connection that never opened does
        ' not throw, so the failure path is covered as well.
        oconn.Close()
    End Function

    Public Function msSQLGetStr(strSQL As String, Optional conn As String = "") As String
        Dim oconn As New OleDbConnection
        Dim ocmd As OleDbCommand
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            ocmd = New OleDbCommand(strSQL, oconn)
            Dim str = ocmd.ExecuteScalar()
            ' Convert.ToString turns both a missing row (Nothing) and a database NULL (DBNull)
            ' into an empty string, so an empty result can also mean that no value was found.
            msSQLGetStr = Convert.ToString(str)

        Catch ex As Exception
            msSQLGetStr = ""
        End Try
        oconn.Close()
    End Function

    Public Function msSQLGetInt(strSQL As String, Optional conn As String = "") As Integer
        Dim oconn As New OleDbConnection
        Dim ocmd As OleDbCommand
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            ocmd = New OleDbCommand(strSQL, oconn)
            Dim str = ocmd.ExecuteScalar()
            ' No row converts to 0, while a NULL value fails the conversion and yields -1, the
            ' same as a real -1 result.
            msSQLGetInt = Convert.ToInt32(str)
        Catch ex As Exception
            msSQLGetInt = -1
        End Try
        oconn.Close()
    End Function

    Public Function msSQLGetDate(strSQL As String, Optional conn As String = "") As DateTime
        Dim oconn As New OleDbConnection
        Dim ocmd As OleDbCommand
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            ocmd = New OleDbCommand(strSQL, oconn)
            Dim tmp = ocmd.ExecuteScalar()
            ' No row and a failure both end as DateTime.MinValue.
            msSQLGetDate = Convert.ToDateTime(tmp)
        Catch ex As Exception
            msSQLGetDate = Nothing
        End Try
        oconn.Close()
    End Function

    Public Function msSQLTable(strSQl As String, Optional conn As String = "") As DataTable
        Dim oconn As New OleDbConnection

        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            Dim da As OleDbDataAdapter = New OleDbDataAdapter(strSQl, oconn)
            Dim dT As New DataTable
            ' Fill keeps an already open connection open, so it has to be closed explicitly before
            ' returning.
            da.Fill(dT)
            oconn.Close()
            Return dT
        Catch ex As OleDbException
            MessageBox.Show(ex.Message)
            oconn.Close()
            Return Nothing
        End Try
    End Function

    Public Function DBConnect() As Boolean
        Dim ora As New OleDbConnection
        Try
            ora.ConnectionString = My.Settings.ConnectionString
            ora.Open()
            ' Opening and then closing straight away only shows that the settings string can
            ' connect; no query runs.
            ora.Close()
            Return True
        Catch ex As OleDbException
            Return False
        End Try
    End Function

    Function SchemaExists(SchemaName As String) As Boolean
        ' Quotes are doubled so the trimmed name stays inside the SQL literal.
        If SQLGetInt("SELECT COUNT(SCHEMA_NAME) FROM INFORMATION_SCHEMA.SCHEMATA WHERE SCHEMA_NAME = '" & SchemaName.Trim.Replace("'", "''") & "'", DBMS.None, "") > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Sub CreateDB()
        ' The path resolves against the current working directory.
        Dim f = IO.File.ReadAllText("sqldump.sql")

        ' The whole file is passed on as one SQL string; it is not split into separate statements
        ' here.
        SQLExec(f, DBMS.None, "")

    End Sub

    Public Function msTestDB(conn As String) As Boolean
        Dim ms As New OleDbConnection

        Try

            ms.ConnectionString = conn
            ms.Open()
            ms.Close()
            Return True
        Catch ex As Exception

            ' Unlike DBConnect, any exception counts as failure here, so a malformed string also
            ' returns False.
            Return False
        End Try
    End Function


End Module
