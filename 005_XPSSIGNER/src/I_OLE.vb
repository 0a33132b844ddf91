' Runs SQL against the Access file SignDB.mdb in the folder held in the txtSaveToDir setting,
' through the Jet OLE DB provider. Each call opens its own connection and closes it before
' returning. DB_ExecuteOLE runs one non-query statement inside a read-committed transaction.
' DB_GetFromOleStr fills a DataTable from a query, and DB_ExecuteScalar returns a single value.
Imports System.Data.OleDb

Module I_OLE
    Private Trans As OleDbTransaction
    Public Function DB_ExecuteOLE(ByVal Command As String) As Boolean
        Dim cn As New OleDbConnection
        Dim cmd As New OleDbCommand
        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtSaveToDir & "\SignDB.mdb;Persist Security Info=True"
        If cn.State = ConnectionState.Closed Then cn.Open()
        ' Commit and rollback both go through this transaction, so a failed statement leaves the
        ' database unchanged; every call overwrites the shared Trans field.
        Trans = cn.BeginTransaction(IsolationLevel.ReadCommitted)
        cmd = New OleDbCommand(Command, cn)
        cmd.Transaction = Trans
        Try
            cmd.ExecuteNonQuery()
            Trans.Commit()
            Return True
        Catch ex As Exception
            Trans.Rollback()
            ' Err.Description holds the same message as ex; the user sees a warning and the caller
            ' gets False.
            MessageBox.Show(Err.Description, ("I_OLE"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        Finally
            If cn.State = ConnectionState.Open Then cn.Close()
            cn.Dispose()
        End Try
    End Function
    Public Function DB_GetFromOleStr(ByVal Command As String) As DataTable
        Dim cn As New OleDbConnection()
        Dim cmd As New OleDbCommand()
        Dim dtrs As DataTable
        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtSaveToDir & "\SignDB.mdb;Persist Security Info=True"
        If cn.State = ConnectionState.Closed Then cn.Open()
        Try
            dtrs = New DataTable
            cmd = New OleDbCommand(Command, cn)
            Dim oleda As New OleDbDataAdapter()
            oleda.SelectCommand = cmd
            oleda.Fill(dtrs)
            Return dtrs
        Catch ex As Exception
            ' A failed query returns Nothing rather than an empty table, so callers must test for
            ' Nothing before reading rows.
            Return Nothing
        Finally
            cn.Close()
        End Try
    End Function
    Public Function DB_ExecuteScalar(ByVal Command As String) As Object
        Dim cn As New OleDbConnection
        Dim cmd As New OleDbCommand
        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtSaveToDir & "\SignDB.mdb;Persist Security Info=True"
        If cn.State = ConnectionState.Closed Then cn.Open()
        cmd = New OleDbCommand(Command, cn)
        Try
            ' ExecuteScalar yields the first column of the first row, or Nothing when the query
            ' returns no rows.
            Return cmd.ExecuteScalar
        Catch ex As Exception
            MessageBox.Show(Err.Description, ("I_OLE"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        Finally
            cn.Close()
        End Try
    End Function

End Module
