' Wraps SQLite access in helpers that each open their own connection, run one SQL text and close
' it again, so no connection is held between calls. Each helper falls back to the module-wide
' connection string when its conn argument is empty. Errors are turned into fixed results instead
' of exceptions: -1, an empty string, the default Date, or Nothing for tables.
Imports System.Data.SQLite

Module ModSqliteDB

    ''' <summary>
    ''' This is the default database for every helper whose conn argument is empty, and the only one
    ''' DBConnect checks.
    ''' </summary>
    Public SqliteConnStr = "Data Source=C:\Program Files\V275\data\JobRepository\clientjob_12345678\logs\ClientJob_12345678_RunLog_Run5.db"

    ''' <summary>
    ''' Returns a configured connection that is not yet open, so the caller must open and close it.
    ''' </summary>
    Public Function SqliteConn(Optional conn As String = "") As SQLiteConnection
        Dim tmp As New SQLiteConnection
        Try
            If conn = "" Then conn = SqliteConnStr
            tmp.ConnectionString = conn
            Return tmp
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Function SqliteExec(strSQL As String, Optional conn As String = "") As Long
        Dim c As New SQLiteConnection
        Try
            If conn = "" Then conn = SqliteConnStr
            c.ConnectionString = conn
            c.Open()
            Dim cmd As New SQLiteCommand(strSQL, c)
            ' This is the count returned by ExecuteNonQuery, while any exception makes the result
            ' -1.
            SqliteExec = cmd.ExecuteNonQuery
        Catch ex As Exception
            SqliteExec = -1
        End Try
        c.Close()
    End Function

    Function SqliteGetStr(strSQL As String, Optional conn As String = "") As String
        Dim c As New SQLiteConnection
        Try
            If conn = "" Then conn = SqliteConnStr
            c.ConnectionString = conn
            c.Open()
            Dim cmd As New SQLiteCommand(strSQL, c)
            ' No row or a NULL value both come back as an empty string, the same result as an
            ' error.
            SqliteGetStr = Convert.ToString(cmd.ExecuteScalar)
        Catch ex As Exception
            SqliteGetStr = ""
        End Try
        c.Close()
    End Function

    Function SqliteGetInt(strSQL As String, Optional conn As String = "") As Integer
        Dim c As New SQLiteConnection
        Try
            If conn = "" Then conn = SqliteConnStr
            c.ConnectionString = conn
            c.Open()
            Dim cmd As New SQLiteCommand(strSQL, c)
            ' An empty result converts to 0, but a NULL value throws on conversion and so returns
            ' -1.
            SqliteGetInt = Convert.ToInt32(cmd.ExecuteScalar)
        Catch ex As Exception
            SqliteGetInt = -1
        End Try
        c.Close()
    End Function

    Function SqliteGetDate(strSQL As String, Optional conn As String = "") As Date
        Dim c As New SQLiteConnection
        Try
            If conn = "" Then conn = SqliteConnStr
            c.ConnectionString = conn
            c.Open()
            Dim cmd As New SQLiteCommand(strSQL, c)
            SqliteGetDate = Convert.ToDateTime(cmd.ExecuteScalar)
        Catch ex As Exception
            ' Nothing for a Date is Date.MinValue, which callers must test for to spot a failure.
            SqliteGetDate = Nothing
        End Try
        c.Close()
    End Function

    Function SqliteTable(strSQl As String, Optional conn As String = "") As DataTable
        Dim c As New SQLiteConnection
        Dim t As DataTable


        Try
            If conn = "" Then conn = SqliteConnStr
            c.ConnectionString = conn
            c.Open()
            Dim q As New SQLiteDataAdapter(strSQl, c)
            t = New DataTable
            q.Fill(t)
            c.Close()
        Catch ex As Exception
            ' Unlike the other helpers, a failure here shows the message to the user, and the
            ' Nothing result must be checked before reading rows.
            MessageBox.Show(ex.Message)
            c.Close()
            t = Nothing
        End Try
        Return t
    End Function

    Function DBConnect() As Boolean
        Dim c As New SQLiteConnection

        Try
            c.ConnectionString = SqliteConnStr
            ' A successful Open is the whole test.
            c.Open()
            'Hopefully connection works for a basic execution
            c.Close()
            Return True
        Catch ex As Exception
            'something went wrong with the connect.
            Return False
        End Try
    End Function

    Function SchemaExists(SchemaName As String) As Boolean
        Return False
    End Function

    Sub CreateDB()
        ' The script path is relative, so it resolves against the current working directory.
        SQLExec(IO.File.ReadAllText("sqldump.sql"), ModSQL.DBMS.None, "")
    End Sub

    ''' <summary>
    ''' This runs the same check as DBConnect, but against the given connection string instead of
    ''' the default.
    ''' </summary>
    Function SqliteTestDB(conn As String) As Boolean
        Dim c As New SQLiteConnection

        Try
            c.ConnectionString = conn
            c.Open()
            'Hopefully connection works for a basic execution
            c.Close()
            Return True
        Catch ex As Exception
            'something went wrong with the connect.
            Return False
        End Try
    End Function

End Module
