' Stand-in for System.Data.OleDb with the Jet 4.0 provider (Mono's OleDb throws
' NotImplementedException and the Access engine can't be had): the OleDb members that 003, 005
' and 006 call, handed on to SQLite through Mono.Data.Sqlite. The .mdb file that "Data Source"
' names is a SQLite file; a missing one is created from the schema script of the same name (.sql)
' that ships beside the program, as the empty database shipped with it. JetSql translates only the
' Jet SQL forms that the project's SQL uses.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Only three of OleDb's type codes are declared here; the real enum has many more.
    ''' </summary>
    Public Enum OleDbType
        [Date] = 7
        [Boolean] = 11
        VarChar = 200
    End Enum

    ''' <summary>
    ''' Only the Columns schema GUID is given, unlike OleDb's class, which has a field for each
    ''' schema rowset.
    ''' </summary>
    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Columns As Guid = New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnection
        Inherits DbConnection

        Private _ConnectionString As String = ""
        Friend Inner As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _ConnectionString
            End Get
            Set(value As String)
                _ConnectionString = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' The database file of "Data Source", with the Windows separators turned round.
        ''' </summary>
        Public Overrides ReadOnly Property DataSource As String
            Get
                ' Unlike OleDb, which returns the Data Source value as written, backslashes come
                ' back here as forward slashes, and a string without Data Source gives an empty
                ' name.
                Return Regex.Match(_ConnectionString, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim.Replace("\", "/")
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return IO.Path.GetFileNameWithoutExtension(DataSource)
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' This gives the SQLite library's version and can be read on a closed connection.
                ' OleDb reports the provider's version and throws InvalidOperationException when
                ' the connection is closed.
                Return SqliteConnection.SQLiteVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Inner Is Nothing, ConnectionState.Closed, Inner.State)
            End Get
        End Property

        ''' <summary>
        ''' Opens the file as Jet would; a missing file is made from its schema script (SignDB.sql
        ''' for SignDB.mdb) in the program's folder, and without one it is missing as in Jet.
        ''' </summary>
        Public Overrides Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            Dim Script As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Database & ".sql")
            Dim Create As Boolean = Not IO.File.Exists(DataSource)
            ' Here a missing file with no script beside the program throws FileNotFoundException,
            ' where the Jet provider raises an OleDbException. When the script is there, the file
            ' is created instead of the call failing.
            If Create And Not IO.File.Exists(Script) Then Throw New IO.FileNotFoundException("Could not find file '" & DataSource & "'.", DataSource)
            Inner = New SqliteConnection("Data Source=" & DataSource)
            Inner.Open()
            If Create Then
                For Each Sql As String In Regex.Replace(IO.File.ReadAllText(Script), "--[^\n]*", "").Split(";"c)
                    If Sql.Trim <> "" Then Call New OleDbCommand(Sql, Me).ExecuteNonQuery()
                Next
            End If
        End Sub

        Public Overrides Sub Close()
            If Inner IsNot Nothing Then Inner.Close()
            Inner = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            ' As with OleDb, a disposed connection can be given a connection string and opened again.
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return BeginTransaction(IsolationLevel.ReadCommitted)
        End Function

        Public Shadows Function BeginTransaction(isolationLevel As IsolationLevel) As OleDbTransaction
            Return New OleDbTransaction(Me, Inner.BeginTransaction(isolationLevel))
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        ''' <summary>
        ''' "Tables" and "Columns" with the OleDb restrictions (catalog, schema, table, ...).
        ''' </summary>
        Public Overrides Function GetSchema(collectionName As String, restrictionValues As String()) As DataTable
            Return Inner.GetSchema(collectionName, restrictionValues)
        End Function

        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            ' Here any other schema GUID throws ArgumentException, though OleDb serves many schema
            ' rowsets. The restrictions go on to SQLite's GetSchema, so the result's columns are
            ' the ones SQLite returns.
            If schema <> OleDbSchemaGuid.Columns Then Throw New ArgumentException("Only OleDbSchemaGuid.Columns is served here.", "schema")
            Return GetSchema("Columns", Array.ConvertAll(restrictions, Function(R) If(R Is Nothing, Nothing, R.ToString)))
        End Function
    End Class

    Public Class OleDbTransaction
        Inherits DbTransaction

        Friend ReadOnly Inner As SqliteTransaction
        Private ReadOnly _Connection As OleDbConnection

        Friend Sub New(Connection As OleDbConnection, Inner As SqliteTransaction)
            _Connection = Connection
            Me.Inner = Inner
        End Sub

        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return _Connection
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _Connection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return Inner.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            Inner.Commit()
        End Sub

        Public Overrides Sub Rollback()
            Inner.Rollback()
        End Sub
    End Class

    Public Class OleDbCommand
        Inherits DbCommand

        Private ReadOnly _Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both
        Public Shadows Property Connection As OleDbConnection
        Public Shadows Property Transaction As OleDbTransaction

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _Parameters
            End Get
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Connection
            End Get
            Set(value As DbConnection)
                Connection = CType(value, OleDbConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Transaction
            End Get
            Set(value As DbTransaction)
                Transaction = CType(value, OleDbTransaction)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _Parameters
            End Get
        End Property

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter
        End Function

        ''' <summary>
        ''' Each statement runs to its end here, so there is nothing to cancel or prepare.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        ''' <summary>
        ''' The SQLite command for this one: the SQL in SQLite's form, the parameters by position as
        ''' Jet binds them, whatever their names.
        ''' </summary>
        Private Function Prepared(Sql As String) As SqliteCommand
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("ExecuteReader requires an open and available Connection.")
            Dim Cmd As New SqliteCommand(JetSql.Translate(If(CommandType = CommandType.TableDirect, "SELECT * FROM [" & Sql & "]", Sql)), Connection.Inner)
            ' OleDb throws InvalidOperationException when the connection has a pending transaction
            ' and the command's Transaction is not set; no such check is made here.
            If Transaction IsNot Nothing Then Cmd.Transaction = Transaction.Inner
            For Each P As OleDbParameter In _Parameters
                ' Only each parameter's Value is passed on. OleDbType, DbType, Size and Direction
                ' are ignored, where OleDb converts the value to the declared type and fills
                ' output parameters.
                Cmd.Parameters.Add(New SqliteParameter With {.Value = If(P.Value, DBNull.Value)})
            Next
            Return Cmd
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Dim M As Match = JetSql.AddCounter.Match(CommandText)
            If M.Success Then
                Using Cmd As SqliteCommand = Prepared(JetSql.RebuildWithCounter(Connection.Inner, M.Groups(1).Value, M.Groups(2).Value))
                    Return Cmd.ExecuteNonQuery()
                End Using
            End If
            Using Cmd As SqliteCommand = Prepared(CommandText)
                ExecuteNonQuery = Cmd.ExecuteNonQuery()
            End Using
            M = JetSql.AddColumn.Match(CommandText)
            If M.Success AndAlso JetSql.ColumnNames(Connection.Inner, M.Groups(1).Value).Contains(JetSql.NoColumns) Then
                Using Cmd As SqliteCommand = Prepared("ALTER TABLE [" & M.Groups(1).Value & "] DROP COLUMN " & JetSql.NoColumns)
                    Cmd.ExecuteNonQuery()
                End Using
            End If
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using Cmd As SqliteCommand = Prepared(CommandText)
                Using R As OleDbDataReader = New OleDbDataReader(Cmd.ExecuteReader())
                    Return If(R.Read(), R.GetValue(0), Nothing)
                End Using
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Return New OleDbDataReader(Prepared(CommandText).ExecuteReader(behavior))
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function
    End Class

    Public Class OleDbParameter
        Inherits DbParameter

        ''' <summary>
        ''' Setting OleDbType here leaves DbType as it is, and the reverse; in OleDb, setting either
        ''' one sets the other.
        ''' </summary>
        Public Property OleDbType As OleDbType = OleDbType.VarChar
        Public Overrides Property DbType As DbType = DbType.String
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
            DbType = DbType.String
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly Items As New List(Of OleDbParameter)

        Public Overloads Function Add(parameterName As String, oleDbType As OleDbType) As OleDbParameter
            Dim P As New OleDbParameter With {.ParameterName = parameterName, .OleDbType = oleDbType}
            Items.Add(P)
            Return P
        End Function

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Dim P As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Items.Add(P)
            Return P
        End Function

        ''' <summary>
        ''' A null, or a parameter already in another collection, is accepted here. OleDb throws
        ''' ArgumentNullException for the first and ArgumentException for the second.
        ''' </summary>
        Public Overloads Overrides Function Add(value As Object) As Integer
            Items.Add(CType(value, OleDbParameter))
            Return Items.Count - 1
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each V As Object In values
                Add(V)
            Next
        End Sub

        Public Overrides Sub Clear()
            Items.Clear()
        End Sub

        Public Overloads Overrides Function Contains(value As Object) As Boolean
            Return Items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(Items, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return CType(Items, ICollection).SyncRoot
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return Items.GetEnumerator()
        End Function

        Protected Overloads Overrides Function GetParameter(index As Integer) As DbParameter
            Return Items(index)
        End Function

        Protected Overloads Overrides Function GetParameter(parameterName As String) As DbParameter
            ' A name not in the collection makes IndexOf give -1, so the list throws
            ' ArgumentOutOfRangeException; OleDb throws IndexOutOfRangeException for an unknown
            ' name. RemoveAt and SetParameter by name act the same way.
            Return Items(IndexOf(parameterName))
        End Function

        Public Overloads Overrides Function IndexOf(value As Object) As Integer
            Return Items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function IndexOf(parameterName As String) As Integer
            Return Items.FindIndex(Function(P) String.Equals(P.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            Items.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            Items.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overloads Overrides Sub RemoveAt(index As Integer)
            Items.RemoveAt(index)
        End Sub

        Public Overloads Overrides Sub RemoveAt(parameterName As String)
            Items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overloads Overrides Sub SetParameter(index As Integer, value As DbParameter)
            Items(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overloads Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            Items(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub
    End Class

    ''' <summary>
    ''' The rows of a SQLite reader, with Jet's reading of text kept in a date or number column.
    ''' </summary>
    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly Inner As SqliteDataReader

        Friend Sub New(Inner As SqliteDataReader)
            Me.Inner = Inner
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return Inner.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return Inner.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return Inner.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return Inner.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return Inner.RecordsAffected
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        ''' <summary>
        ''' Jet turned text written into a date or number column into that type under the current
        ''' culture ('15/12/2026 17:08:09', '12,50'); SQLite keeps such text as it is, so it is turned
        ''' here when it is read.
        ''' </summary>
        Public Overrides Function GetValue(ordinal As Integer) As Object
            Dim T As Type = Inner.GetFieldType(ordinal)
            If (T Is GetType(DateTime) OrElse T Is GetType(Decimal) OrElse T Is GetType(Double)) AndAlso Not Inner.IsDBNull(ordinal) Then
                Try
                    Return Convert.ChangeType(Inner.GetString(ordinal), T, Globalization.CultureInfo.CurrentCulture)
                Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException
                    ' Stored as a number or in SQLite's own date form: read as SQLite gives it.
                End Try
            End If
            Return Inner.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(values As Object()) As Integer
            Dim N As Integer = Math.Min(values.Length, FieldCount)
            For I As Integer = 0 To N - 1
                values(I) = GetValue(I)
            Next
            Return N
        End Function

        ''' <summary>
        ''' Each typed getter converts GetValue with Convert, so an integer 1 reads as True and a
        ''' number can be read as text. OleDb's reader throws InvalidCastException when the column's
        ''' type is not the one asked for.
        ''' </summary>
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer As Byte(), bufferOffset As Integer, length As Integer) As Long
            Return Inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer As Char(), bufferOffset As Integer, length As Integer) As Long
            Return Inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return Inner.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetDateTime(ordinal As Integer) As DateTime
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return Inner.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return Inner.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return Inner.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return Inner.GetOrdinal(name)
        End Function

        Public Overrides Function GetString(ordinal As Integer) As String
            ' Here a Null column gives an empty string, because Convert.ToString turns DBNull into
            ' one, where OleDb's GetString throws.
            Return Convert.ToString(GetValue(ordinal))
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return Inner.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return Inner.GetSchemaTable()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return Inner.NextResult()
        End Function

        Public Overrides Function Read() As Boolean
            Return Inner.Read()
        End Function

        Public Overrides Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Inherits DbDataAdapter

        ''' <summary>
        ''' RowUpdating uses the general RowUpdatingEventArgs rather than OleDbRowUpdatingEventArgs,
        ''' and there is no RowUpdated event.
        ''' </summary>
        Public Event RowUpdating As EventHandler(Of RowUpdatingEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        ''' <summary>
        ''' Only SelectCommand and InsertCommand are retyped as OleDbCommand. Unlike OleDb's
        ''' adapter, UpdateCommand and DeleteCommand stay the DbCommand ones of DbDataAdapter.
        ''' </summary>
        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand As OleDbCommand
            Get
                Return CType(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Protected Overrides Sub OnRowUpdating(value As RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, value)
        End Sub

        ''' <summary>Jet's Yes/No columns are never Null: a new row of a filled schema starts at No.</summary>
        Protected Overrides Function FillSchema(dataSet As DataSet, schemaType As SchemaType, command As IDbCommand, srcTable As String, behavior As CommandBehavior) As DataTable()
            Dim Tables = MyBase.FillSchema(dataSet, schemaType, command, srcTable, behavior)
            For Each T In Tables
                For Each C As DataColumn In T.Columns
                    ' A plain FillSchema leaves a column's DefaultValue as DBNull. Here each
                    ' non-null Boolean column gets False, so new rows meet its NOT NULL rule.
                    If C.DataType Is GetType(Boolean) AndAlso Not C.AllowDBNull Then C.DefaultValue = False
                Next
            Next
            Return Tables
        End Function
    End Class

    ''' <summary>
    ''' Builds the adapter's INSERT, UPDATE and DELETE from its SELECT, with "?" parameters as OleDb.
    ''' </summary>
    Public Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New(adapter As OleDbDataAdapter)
            ' OleDb's builder starts with both quote marks empty. Here names are always bracketed,
            ' so names that need quoting work without setting QuotePrefix.
            QuotePrefix = "["
            QuoteSuffix = "]"
            DataAdapter = adapter
        End Sub

        Public Shadows Function GetInsertCommand() As OleDbCommand
            Return CType(MyBase.GetInsertCommand(), OleDbCommand)
        End Function

        ''' <summary>
        ''' SQLite takes each value's type from the value itself, so the schema row adds nothing.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(parameter As DbParameter, row As DataRow, statementType As StatementType, whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(parameterName As String) As String
            Return parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return "?"
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
            If adapter Is DataAdapter Then
                RemoveHandler CType(adapter, OleDbDataAdapter).RowUpdating, AddressOf OnRowUpdating
            Else
                AddHandler CType(adapter, OleDbDataAdapter).RowUpdating, AddressOf OnRowUpdating
            End If
        End Sub

        Private Sub OnRowUpdating(sender As Object, e As RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub
    End Class

    ''' <summary>
    ''' Jet SQL in SQLite's form, for the forms the project's SQL uses: "double-quoted" strings,
    ''' @name parameters (bound by position), COUNTER keys, NUMBER columns, YESNO columns (never
    ''' Null, No by default), "UPDATE T SET T.Col", a CREATE TABLE with no columns and an ADD
    ''' COLUMN of a COUNTER key.
    ''' </summary>
    Friend Module JetSql
        ''' <summary>
        ''' SQLite needs a column in every table: this one stands in until the first is added.
        ''' </summary>
        Friend Const NoColumns As String = "Jet_NoColumns"
        Friend ReadOnly AddCounter As New Regex("^\s*ALTER\s+TABLE\s+\[?(\w+)\]?\s+ADD\s+(?:COLUMN\s+)?\[?(\w+)\]?\s+COUNTER\b", RegexOptions.IgnoreCase)
        Friend ReadOnly AddColumn As New Regex("^\s*ALTER\s+TABLE\s+\[?(\w+)\]?\s+ADD\s", RegexOptions.IgnoreCase)

        Friend Function Translate(Sql As String) As String
            Dim S As New Text.StringBuilder
            Dim I As Integer = 0
            Do While I < Sql.Length
                Dim C As Char = Sql(I)
                If C = "'"c Or C = "["c Or C = """"c Then
                    ' A literal or a bracketed name, to its closing mark (a doubled mark stays inside).
                    Dim Close As Char = If(C = "["c, "]"c, C)
                    Dim J As Integer = I + 1
                    Do While J < Sql.Length AndAlso Not (Sql(J) = Close AndAlso Not (C <> "["c AndAlso J + 1 < Sql.Length AndAlso Sql(J + 1) = Close))
                        J += If(C <> "["c AndAlso Sql(J) = Close, 2, 1)
                    Loop
                    Dim Body As String = Sql.Substring(I + 1, Math.Min(J, Sql.Length) - I - 1)
                    If C = """"c Then
                        S.Append("'" & Body.Replace("""""", """").Replace("'", "''") & "'")
                    Else
                        S.Append(C & Body & Close)
                    End If
                    I = J + 1
                ElseIf C = "@"c AndAlso I + 1 < Sql.Length AndAlso (Char.IsLetterOrDigit(Sql(I + 1)) Or Sql(I + 1) = "_"c) Then
                    S.Append("?")
                    I += 1
                    Do While I < Sql.Length AndAlso (Char.IsLetterOrDigit(Sql(I)) Or Sql(I) = "_"c)
                        I += 1
                    Loop
                Else
                    S.Append(C)
                    I += 1
                End If
            Loop
            Dim R As String = S.ToString
            ' Only COUNTER followed by PRIMARY KEY becomes an autonumbered key; the ADD COLUMN
            ' case goes through RebuildWithCounter. Elsewhere COUNTER reaches SQLite as a plain
            ' type name, which SQLite accepts but does not number, unlike Jet.
            R = Regex.Replace(R, "\bCOUNTER(\s+CONSTRAINT\s+\w+)?\s+PRIMARY\s+KEY\b", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
            R = Regex.Replace(R, "(\bADD\s+(?:COLUMN\s+)?\[?\w+\]?\s+)NUMBER\b", "$1DOUBLE", RegexOptions.IgnoreCase)
            If Regex.IsMatch(R, "^\s*(CREATE|ALTER)\s+TABLE\b", RegexOptions.IgnoreCase) Then R = Regex.Replace(R, "\b(YESNO|BIT)\b", "BIT NOT NULL DEFAULT 0", RegexOptions.IgnoreCase)
            R = Regex.Replace(R, "^(\s*CREATE\s+TABLE\s+\[?\w+\]?)\s*;?\s*$", "$1 (" & NoColumns & ")", RegexOptions.IgnoreCase)
            Dim U As Match = Regex.Match(R, "^\s*UPDATE\s+\[?(\w+)\]?\s", RegexOptions.IgnoreCase)
            If U.Success Then R = Regex.Replace(R, "\b" & U.Groups(1).Value & "\.(?=\w)", "", RegexOptions.IgnoreCase)
            Return R
        End Function

        Friend Function ColumnNames(Conn As SqliteConnection, Table As String) As List(Of String)
            ColumnNames = New List(Of String)
            Using Cmd As New SqliteCommand("PRAGMA table_info([" & Table & "])", Conn), R As SqliteDataReader = Cmd.ExecuteReader()
                While R.Read()
                    ColumnNames.Add(R.GetString(1))
                End While
            End Using
        End Function

        ''' <summary>
        ''' SQLite adds no key column to a table: the table is built again with the COUNTER column
        ''' first, and its rows get their numbers as Jet gives them.
        ''' </summary>
        Friend Function RebuildWithCounter(Conn As SqliteConnection, Table As String, Column As String) As String
            Dim Cols As New List(Of String), Defs As New List(Of String)
            Using Cmd As New SqliteCommand("PRAGMA table_info([" & Table & "])", Conn), R As SqliteDataReader = Cmd.ExecuteReader()
                While R.Read()
                    If R.GetString(1) <> NoColumns Then
                        Cols.Add("[" & R.GetString(1) & "]")
                        Defs.Add(", [" & R.GetString(1) & "] " & R.GetString(2) & If(R.GetInt32(3) = 1, " NOT NULL", "") & If(R.IsDBNull(4), "", " DEFAULT " & R.GetString(4)))
                    End If
                End While
            End Using
            Dim Names As String = String.Join(", ", Cols)
            Return "CREATE TABLE [" & Table & "_Jet] ([" & Column & "] COUNTER PRIMARY KEY" & String.Join("", Defs) & ");" &
                If(Cols.Count > 0, "INSERT INTO [" & Table & "_Jet] (" & Names & ") SELECT " & Names & " FROM [" & Table & "];", "") &
                "DROP TABLE [" & Table & "];ALTER TABLE [" & Table & "_Jet] RENAME TO [" & Table & "]"
        End Function
    End Module
End Namespace
