' Runs SQL text against SignDB.mdb in the folder held in txtDBpath, which must be set before any
' call. Each function rebuilds the connection string on the shared module-level connection, opens
' it if closed, runs one command and closes it in Finally. DB_ExecuteOLE wraps writes in a
' ReadCommitted transaction and returns success as a Boolean; reads return a DataTable or a single
' value, with Nothing on failure.
Imports System.Data.OleDb

Module I_OLE
#Region "Vars"
    Dim Dt As New DataTable
    Dim myConn As New OleDbConnection
    Dim Cmd As OleDbCommand
    Dim Dr As OleDbDataReader
    Dim Da As OleDbDataAdapter
    Dim Trans As OleDbTransaction
    Public Property txtDBpath As String

#End Region


    Public Function DB_ExecuteOLE(ByVal Command As String) As Boolean
        myConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtDBpath & "\SignDB.mdb;Persist Security Info=True"
        If myConn.State = ConnectionState.Closed Then myConn.Open()
        Trans = myConn.BeginTransaction(IsolationLevel.ReadCommitted)
        Cmd = New OleDbCommand(Command, myConn)
        Cmd.Transaction = Trans
        Try
            ' Commit is reached only when the statement succeeds; any error rolls back, shows the
            ' message and returns False.
            Cmd.ExecuteNonQuery()
            Trans.Commit()
            Return True
        Catch ex As Exception
            Trans.Rollback()
            MessageBox.Show(Err.Description, "I_OLE", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        Finally
            If myConn.State = ConnectionState.Open Then myConn.Close()
            myConn.Dispose()
        End Try

    End Function
    Public Function DB_GetFromOleStr(ByVal Command As String) As DataTable
        myConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtDBpath & "\SignDB.mdb;Persist Security Info=True"
        If myConn.State = ConnectionState.Closed Then myConn.Open()
        Try
            Dim Dt As New DataTable
            Cmd = New OleDbCommand(Command, myConn)
            Dim adp As New OleDbDataAdapter
            adp.SelectCommand = Cmd
            adp.Fill(Dt)
            Return Dt
        Catch ex As Exception
            ' No message is shown here, so callers must check for Nothing.
            Return Nothing
        Finally
            myConn.Close()
        End Try
    End Function
    Public Function DB_ExecuteScalar(ByVal Command As String) As Object
        myConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtDBpath & "\SignDB.mdb;Persist Security Info=True"
        If myConn.State = ConnectionState.Closed Then myConn.Open()
        Cmd = New OleDbCommand(Command, myConn)
        Try
            ' Yields the first column of the first row, or Nothing when the result set is empty.
            Return Cmd.ExecuteScalar
        Catch ex As Exception
            MessageBox.Show(Err.Description, "I_OLE", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        Finally
            myConn.Close()
        End Try
    End Function


End Module
