Imports MySqlConnector

Module ModMySQL
    ''' <summary>
    ''' GetMySQLConn hands this shared connection to callers that pass no connection string, for as
    ''' long as it is set. globalMyConn sets it to Nothing.
    ''' </summary>
    Public gMySQLConn As MySqlConnection

    ''' <summary>
    ''' Clears the shared gMySQLConn and returns a newly opened connection that the caller must
    ''' close, or Nothing if opening fails.
    ''' </summary>
    Public Function globalMyConn() As MySqlConnection
        Dim myConn As New MySqlConnection
        Try
            ' The shared connection is cleared before the open is tried, so it is Nothing even
            ' when the open fails and Nothing is returned.
            gMySQLConn = Nothing
            myConn.ConnectionString = My.Settings.ConnectionString
            myConn.Open()
            Return myConn
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Only assigns the connection string. The returned connection is not opened.
    ''' </summary>
    Public Function mySQLConn(Optional conn As String = "") As MySqlConnection
        Dim myConn As New MySqlConnection
        Try
            ' An empty string stands for the configured connection string. Any exception from
            ' assigning the string gives Nothing.
            If conn = "" Then conn = My.Settings.ConnectionString
            myConn.ConnectionString = conn
            Return myConn
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Opens the connection into target: the shared one when no string is passed, else a new one
    ''' that the caller owns.
    ''' </summary>
    Public Sub GetMySQLConn(conn As String, ByRef target As MySqlConnection)
        Try
            ' The shared connection is returned as it is, without any check of its state, and
            ' other callers hold the same object. Any failure to open a new one sets target to
            ' Nothing.
            If gMySQLConn IsNot Nothing And conn = "" Then
                target = gMySQLConn
            Else
                If conn = "" Then conn = My.Settings.ConnectionString
                Dim myc As New MySqlConnection(conn)
                myc.Open()
                target = myc
            End If
        Catch ex As Exception
            target = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The configured connection is opened and closed only as a test; any exception gives False.
    ''' </summary>
    Function myDBConnect() As Boolean
        Dim myc As New MySqlConnection
        Try
            myc.ConnectionString = My.Settings.ConnectionString
            myc.Open()
            myc.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' This returns the affected row count, or -1 on any exception. ExecuteNonQuery itself can also
    ''' return -1 for statements that change no rows, so -1 alone does not prove failure.
    ''' </summary>
    Public Function mySQLExec(strSQL As String, Optional conn As String = "") As Long
        Dim oconn As New MySqlConnection
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            Dim ocmd As New MySqlCommand(strSQL, oconn)
            mySQLExec = ocmd.ExecuteNonQuery()
        Catch ex As Exception
            mySQLExec = -1
        End Try
        ' The connection is closed on both paths, since this line follows the Try block.
        oconn.Close()
    End Function

    ''' <summary>
    ''' Uses the caller's connection as it is. It must already be open, and it is left open.
    ''' </summary>
    Public Function mySQLExec(strSQL As String, conn As MySqlConnection) As Long
        Try
            Dim ocmd As New MySqlCommand(strSQL, conn)
            Return ocmd.ExecuteNonQuery()
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function mySQLGetStr(strSQL As String, Optional conn As String = "") As String
        Dim oconn As New MySqlConnection
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            Dim ocmd As New MySqlCommand(strSQL, oconn)
            ' Convert.ToString turns both a missing row and a NULL into "", so no row, NULL and an
            ' error all look the same to the caller.
            mySQLGetStr = Convert.ToString(ocmd.ExecuteScalar())
        Catch ex As Exception
            mySQLGetStr = ""
        End Try
        oconn.Close()
    End Function

    Public Function mySQLGetInt(strSQL As String, Optional conn As String = "") As Integer
        Dim oconn As New MySqlConnection
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            Dim ocmd As New MySqlCommand(strSQL, oconn)
            ' A missing row gives Nothing, and Convert.ToInt32 turns that into 0. A NULL makes it
            ' throw, so NULL returns -1, the same as an error.
            mySQLGetInt = Convert.ToInt32(ocmd.ExecuteScalar())
        Catch ex As Exception
            mySQLGetInt = -1
        End Try
        oconn.Close()
    End Function

    Public Function mySQLGetInt(strSQL As String, conn As MySqlConnection) As Integer
        Try
            Dim ocmd As New MySqlCommand(strSQL, conn)
            ' This runs on the caller's connection, which must already be open and is left open.
            Return Convert.ToInt32(ocmd.ExecuteScalar())
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function mySQLGetDate(strSQL As String, Optional conn As String = "") As DateTime
        Dim oconn As New MySqlConnection
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            Dim ocmd As New MySqlCommand(strSQL, oconn)
            mySQLGetDate = Convert.ToDateTime(ocmd.ExecuteScalar())
        Catch ex As Exception
            ' Nothing as a Date is DateTime.MinValue, which is also what a missing row converts
            ' to, so the two cases cannot be told apart.
            mySQLGetDate = Nothing
        End Try
        oconn.Close()
    End Function

    Public Function mySQLTable(strSQL As String, Optional conn As String = "") As DataTable
        Dim oconn As New MySqlConnection
        Try
            If conn = "" Then conn = My.Settings.ConnectionString
            oconn.ConnectionString = conn
            oconn.Open()
            Dim da As New MySqlDataAdapter(strSQL, oconn)
            Dim dT As New DataTable
            da.Fill(dT)
            ' The table is returned after the connection is closed. A MySqlException shows its
            ' message and returns Nothing, so callers must check for Nothing.
            oconn.Close()
            Return dT
        Catch ex As MySqlException
            MessageBox.Show(ex.Message)
            oconn.Close()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This tests the given string without touching the configured setting; any exception gives
    ''' False.
    ''' </summary>
    Public Function myTestDB(conn As String) As Boolean
        Dim myc As New MySqlConnection
        Try
            myc.ConnectionString = conn
            myc.Open()
            myc.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
