' Runs OLE DB commands on the shared frmMain.Conn, opening it when closed and closing it in each
' Finally block, so no call leaves it open. DB_ExecuteOLE wraps its command in a transaction and
' reports command failures in a message box instead of throwing. DB_GetFromOleStr returns Nothing
' after reporting a failure, and DB_ExecuteScalar rethrows. GetSchema opens a connection passed by
' the caller.
Imports System.Data
Imports System.Data.OleDb

Module I_OLE
    ''' <summary>
    ''' Module-level command and transaction, replaced by each call rather than kept between calls.
    ''' </summary>
    Dim Cmd As OleDbCommand
    Dim Dr As OleDbDataReader
    Dim Da As OleDbDataAdapter
    Dim Trans As OleDbTransaction
    Dim Dt As DataTable
    Dim Ds As DataSet

    Public Sub DB_ExecuteOLE(Command As String)
        If frmMain.Conn.State = ConnectionState.Closed Then
            frmMain.Conn.Open()
        End If

        ' Read-committed transaction: the command's changes are committed only when
        ' ExecuteNonQuery succeeds, otherwise rolled back.
        Trans = frmMain.Conn.BeginTransaction(IsolationLevel.ReadCommitted)
        Cmd = New OleDbCommand(Command, frmMain.Conn)
        Cmd.Transaction = Trans

        Try
            Cmd.ExecuteNonQuery()
            Trans.Commit()
        Catch ex As Exception
            Trans.Rollback()
            MessageBox.Show(Err.Description, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Callers get no signal of failure beyond the message box.
            Exit Sub
        Finally
            frmMain.Conn.Close()
        End Try
    End Sub

    Public Function DB_GetFromOleStr(Command As String, TableName As String) As DataTable
        Try

            If frmMain.Conn.State = ConnectionState.Closed Then
                frmMain.Conn.Open()
            End If

            Cmd = New OleDbCommand(Command, frmMain.Conn)
            Dim Adapter As OleDbDataAdapter = New OleDbDataAdapter()
            Dim DataSetResult As DataSet = New DataSet()
            Adapter.SelectCommand = Cmd
            ' The result table is named TableName inside the DataSet and fetched back by that
            ' name.
            Adapter.Fill(DataSetResult, TableName)
            Dim Table As DataTable = DataSetResult.Tables(TableName)

            Return Table
        Catch ex As Exception
            MessageBox.Show(Err.Description, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Nothing
        Finally
            frmMain.Conn.Close()
        End Try
    End Function

    Public Function DB_ExecuteScalar(Command As String) As Object
        If frmMain.Conn.State = ConnectionState.Closed Then
            frmMain.Conn.Open()
        End If

        Cmd = New OleDbCommand(Command, frmMain.Conn)

        Try
            ' The first column of the first row, or Nothing when no rows come back.
            Return Cmd.ExecuteScalar
        Catch ex As Exception
            ' Errors are passed on to the caller after the connection is closed.
            Throw
        Finally
            frmMain.Conn.Close()
        End Try
    End Function

    ' http://stackoverflow.com/questions/34117479/is-it-possible-to-get-sql-server-data-types-using-vb-net
    Public Function GetSchema(TableName As String, Connection As OleDbConnection) As DataTable

        Dim OleDb As OleDbCommand = Nothing
        Dim OleDr As OleDbDataReader = Nothing

        With Connection
            OleDb = New OleDbCommand(TableName, Connection)
            ' TableDirect makes the command text a table name, and SchemaOnly returns column
            ' metadata without rows, one schema row per column.
            OleDb.CommandType = CommandType.TableDirect
            Dim SchemaData As DataTable = Nothing
            ' Connection must be closed on entry, since Open on an open connection throws; it is
            ' closed again before returning.
            .Open()
            Try
                OleDr = OleDb.ExecuteReader(CommandBehavior.SchemaOnly)

                SchemaData = OleDr.GetSchemaTable()
            Finally
                If OleDr IsNot Nothing Then OleDr.Close()
                .Close()
            End Try


            Dim SchemaTable As DataTable
            SchemaTable = SchemaData.Clone()

            Dim NewDataRow As DataRow = SchemaTable.NewRow()
            Dim ColCount As Integer = SchemaData.Columns.Count

            For Each SchemaRow As DataRow In SchemaData.Rows
                SchemaTable.ImportRow(SchemaRow)
            Next

            Return SchemaData


        End With
    End Function

End Module
