' Wraps ADO.NET access to SQL Server: opening connections, running commands, reading single values
' or tables, bulk-inserting a DataTable, and checking that a database can be reached. Most helpers
' take an optional connection string that falls back to My.Settings.ConnectionString when empty,
' and they open and close their own connection on each call. The overloads that take a
' SqlConnection use the caller's open connection and leave it open. Failures come back as sentinel
' values (-1, "", Nothing, False) instead of exceptions, except msSQLTable, which shows
' SqlException messages in a message box.
Imports System.Data.SqlClient

Module ModMSSQL
    Public gMSSQLConn As SqlConnection

    Public Function globalMSConn() As SqlConnection
        Dim msConn As New SqlConnection
        Try
            ' The shared field is cleared and the new connection is only returned, so a later
            ' GetMSSQLConn("") opens a fresh connection instead of reusing one.
            gMSSQLConn = Nothing
            msConn.ConnectionString = My.Settings.ConnectionString
            msConn.Open()
            Return msConn
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a connection that is not yet opened, so the caller must call Open; an invalid
    ''' connection string makes this return Nothing.
    ''' </summary>
    Public Function msSQLConn(Optional conn As String = "") As SqlConnection
        Dim msConn As New SqlConnection
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            msConn.ConnectionString = conn
            Return msConn
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetMSSQLConn(conn As String) As SqlConnection
        Try

            ' The shared gMSSQLConn is reused only when no explicit string is given; any other
            ' request gets a newly opened connection that the caller must close.
            If gMSSQLConn IsNot Nothing And conn = "" Then
                Return gMSSQLConn
            Else
                If conn = "" Then conn = My.Settings.ConnectionString
                ' create new connection
                Dim ms As New SqlConnection
                ms.ConnectionString = conn
                ms.Open()
                Return ms
            End If

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Only SqlException is caught, so a malformed connection string raises its exception to the
    ''' caller instead of returning False.
    ''' </summary>
    Function msDBConnect() As Boolean
        Dim ms As New SqlConnection
        Try
            ms.ConnectionString = My.Settings.ConnectionString
            ms.Open()
            ms.Close()
            Return True
        Catch ex As SqlException
            Return False
        End Try
    End Function

    Public Function msSQLExec(strSQL As String, Optional conn As String = "") As Long
        Dim oconn As New SqlConnection

        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            Dim ocmd As New SqlCommand(strSQL, oconn)
            ' The row count comes from ExecuteNonQuery, which itself returns -1 for statements
            ' such as DDL, so -1 does not by itself mean the command failed.
            msSQLExec = ocmd.ExecuteNonQuery()

        Catch ex As Exception

            msSQLExec = -1
        End Try
        ' Reached on both success and failure, so the connection is closed even after an error.
        oconn.Close()
    End Function

    ''' <summary>
    ''' The caller's connection must already be open and is not closed here.
    ''' </summary>
    Public Function msSQLExec(strSQL As String, conn As SqlConnection) As Long

        Try
            Dim ocmd As New SqlCommand(strSQL, conn)
            Return ocmd.ExecuteNonQuery()

        Catch ex As Exception

            Return -1
        End Try

    End Function

    Public Function msSQLBulkCopy(tablename As String, dt As DataTable, Optional conn As String = "") As Long
        Dim oconn As New SqlConnection

        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            Using bulkCopy As New SqlBulkCopy(oconn)
                ' The table name must be unqualified because the dbo schema is always prefixed:
                ' "Orders" becomes "dbo.Orders".
                bulkCopy.DestinationTableName = "dbo." & tablename
                ' Errors from WriteToServer are passed on to the outer handler, which returns -1.
                Try
                    bulkCopy.WriteToServer(dt)
                Catch ex As Exception
                    Throw
                End Try
            End Using
            ' Success returns 0 rather than the number of rows copied.
            msSQLBulkCopy = 0
        Catch ex As Exception

            msSQLBulkCopy = -1
        End Try
        oconn.Close()
    End Function

    Public Function msSQLGetStr(strSQL As String, Optional conn As String = "") As String
        Dim oconn As New SqlConnection
        Dim ocmd As SqlCommand
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            ocmd = New SqlCommand(strSQL, oconn)
            Dim str = ocmd.ExecuteScalar()
            ' Convert.ToString turns both no row (Nothing) and a NULL column (DBNull) into "", the
            ' same value returned on error.
            msSQLGetStr = Convert.ToString(str)

        Catch ex As Exception
            msSQLGetStr = ""
        End Try
        oconn.Close()
    End Function

    Public Function msSQLGetInt(strSQL As String, Optional conn As String = "") As Integer
        Dim oconn As New SqlConnection
        Dim ocmd As SqlCommand
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            ocmd = New SqlCommand(strSQL, oconn)
            Dim str = ocmd.ExecuteScalar()
            ' No row gives Nothing, which converts to 0, while a NULL column makes Convert.ToInt32
            ' throw and so yields -1.
            msSQLGetInt = Convert.ToInt32(str)
        Catch ex As Exception
            msSQLGetInt = -1
        End Try
        oconn.Close()
    End Function

    Public Function msSQLGetInt(strSQL As String, conn As SqlConnection) As Integer
        Dim ocmd As SqlCommand
        Try

            ocmd = New SqlCommand(strSQL, conn)
            Dim str = ocmd.ExecuteScalar()
            Return Convert.ToInt32(str)
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function msSQLGetDate(strSQL As String, Optional conn As String = "") As DateTime
        Dim oconn As New SqlConnection
        Dim ocmd As SqlCommand
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            ocmd = New SqlCommand(strSQL, oconn)
            Dim tmp = ocmd.ExecuteScalar()
            ' Both no row and an error yield DateTime.MinValue, since Nothing converts to, and
            ' equals, that value.
            msSQLGetDate = Convert.ToDateTime(tmp)
        Catch ex As Exception
            msSQLGetDate = Nothing
        End Try
        oconn.Close()
    End Function

    Public Function msSQLTable(strSQl As String, Optional conn As String = "") As DataTable
        Dim oconn As New SqlConnection

        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            Dim da As SqlDataAdapter = New SqlDataAdapter(strSQl, oconn)
            Dim dT As New DataTable
            da.Fill(dT)
            oconn.Close()
            Return dT
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
            oconn.Close()
            Return Nothing
        End Try
    End Function

    Public Function DBConnect() As Boolean
        Dim ora As New SqlConnection
        Try
            ora.ConnectionString = My.Settings.ConnectionString
            ora.Open()
            ora.Close()
            Return True
        Catch ex As SqlException
            Return False
        End Try
    End Function

    Function SchemaExists(SchemaName As String) As Boolean
        ' The name is trimmed and single quotes are doubled before being embedded, so O'Brien is
        ' sent as 'O''Brien'.
        If SQLGetInt("SELECT COUNT(SCHEMA_NAME) FROM INFORMATION_SCHEMA.SCHEMATA WHERE SCHEMA_NAME = '" & SchemaName.Trim.Replace("'", "''") & "'", DBMS.None, "") > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Sub CreateDB()
        ' The path is relative to the current working directory, and the whole script text goes to
        ' SQLExec in a single call.
        Dim f = IO.File.ReadAllText("sqldump.sql")

        SQLExec(f, DBMS.None, "")

    End Sub

    ''' <summary>
    ''' Tests exactly the given string, with no fallback to the saved settings, and maps any
    ''' exception to False.
    ''' </summary>
    Public Function msTestDB(conn As String) As Boolean
        Dim ms As New SqlConnection

        Try

            ms.ConnectionString = conn
            ms.Open()
            ms.Close()
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

End Module
