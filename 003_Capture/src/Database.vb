' Makes sure SignDB.mdb, an Access database in a given folder, has a table with one column per
' public field of FieldName, through Jet OLE DB and plain SQL. CreateDatabaseFields stores the
' folder and table name and creates the table if TableExists finds none. Test and Repeat then walk
' FieldName and its nested _VAT or _Details fields by reflection, calling ColumnExists before each
' AddColumnV2. Each helper opens and closes its own connection, and the column helpers read the
' stored folder and table name. GetCustomerData appends one row whose String columns are filled
' from a FieldName.
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Drawing.Imaging
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar


Public Class Database


    ''' <summary>
    ''' Field names that never become columns. AddField compares each reflected name against this
    ''' list.
    ''' </summary>
    Private Exclude As String() = {"Description", "Tooltip", "PasswordEkdoti", "ClrName"}

    ''' <summary>
    ''' Only Da, Ds and builder are assigned, all in GetCustomerData. The table and column helpers
    ''' build local connections instead.
    ''' </summary>
    Dim Cmd As OleDbCommand
    Dim Dr As OleDbDataReader
    Dim Da As OleDbDataAdapter
    Dim Ds As DataSet
    Dim Dt As DataTable = New DataTable()
    Dim myConn As OleDbConnection = New OleDbConnection()
    Dim builder As OleDbCommandBuilder


    Sub New()
    End Sub

    Sub New(DL As FieldName, _FieldInfo() As FieldInfo, _VatFieldInfo() As FieldInfo, DatabasePath As String)

    End Sub


    ' variables
    Dim _SaveXPSToDir As String
    ''' <summary>
    ''' Target table for Test and Repeat. The FileSent check in CreateDatabaseFields names
    ''' CaptureDataV2 directly instead.
    ''' </summary>
    Dim _TableName As String
    Sub CreateDatabaseFields(SaveXPSToDir As String, TableName As String, Fname As FieldName)

        ' Both values must be stored before Test runs, because ColumnExists and AddColumnV2 build
        ' their connection string and SQL from these fields.
        _SaveXPSToDir = SaveXPSToDir
        _TableName = TableName
        'Create the table if it does not exist (e.g CaptureData)
        If TableExists(SaveXPSToDir, _TableName) = False Then
            ' The CREATE TABLE has no column list, because Test adds the columns afterwards. A
            ' False result is not checked here, so a failed create only shows up as later column
            ' adds returning False.
            AddTable(SaveXPSToDir, _TableName)
        End If
        'Test
        Test()
        'Now Test other Field
        If ColumnExists("CaptureDataV2", "FileSent") = False Then
            ' FileSent is always checked in CaptureDataV2, whatever table name was passed. YESNO
            ' is Jet's yes/no type, e.g. the SQL becomes "ALTER TABLE CaptureDataV2 ADD COLUMN
            ' FileSent YESNO".
            AddColumnV2("CaptureDataV2", "FileSent", "YESNO", False)
        End If
    End Sub

    ''' <summary>
    ''' Returns False for any name in Exclude and True otherwise. For example, PasswordEkdoti gives
    ''' False, so that field never gets a column.
    ''' </summary>
    Private Function AddField(ByVal ColumnName As String) As Boolean

        For Each Fl As String In Exclude
            If ColumnName = Fl Then
                'Do not Add
                Return False
            End If
        Next
        'Must add Field
        Return True


    End Function
    ''' <summary>
    ''' Maps each FieldName field to a column by type. Hmerominia (String) becomes TEXT(250),
    ''' Z_NUMBER (Integer) and GenikoSynoloForologikouStoixeiou (Decimal) become Number, and Vat
    ''' (_VAT) is expanded into its own fields. Fields of other types, such as Byte() or _VATRates,
    ''' match no case and get no column.
    ''' </summary>
    Private Sub Test()

        Dim Obj As Type = GetType(FieldName)
        Dim _FieldInfo() As FieldInfo = Obj.GetFields()


        For Each FieldInfo As FieldInfo In _FieldInfo

            Dim FieldType As Type = Nothing
            Dim FieldInfoLoop() As FieldInfo = Nothing

            If AddField(FieldInfo.Name) Then

                ' Every case checks ColumnExists first, so running again on an existing database
                ' adds only the columns still missing.
                Select Case FieldInfo.FieldType.FullName
                    Case GetType(String).FullName
                        If ColumnExists(_TableName, FieldInfo.Name) = False Then
                            AddColumnV2(_TableName, FieldInfo.Name, "TEXT(250)", False)
                        End If
                    Case GetType(Integer).FullName
                        If ColumnExists(_TableName, FieldInfo.Name) = False Then
                            AddColumnV2(_TableName, FieldInfo.Name, "Number", False)
                        End If
                    Case GetType(Decimal).FullName
                        If ColumnExists(_TableName, FieldInfo.Name) = False Then
                            AddColumnV2(_TableName, FieldInfo.Name, "Number", False)
                        End If
                    Case GetType(Boolean).FullName
                        If ColumnExists(_TableName, FieldInfo.Name) = False Then
                            AddColumnV2(_TableName, FieldInfo.Name, "Bit", False)
                        End If
                    ' Nested fields become columns of the same table under their own names, e.g.
                    ' KatharoA sits beside the FieldName columns. A name used in both nested types
                    ' ends up as one shared column.
                    Case GetType(_VAT).FullName

                        FieldType = GetType(_VAT)
                        FieldInfoLoop = FieldType.GetFields()
                        'Now Run the loop
                        Repeat(FieldInfoLoop)


                    Case GetType(_Details).FullName
                        FieldType = GetType(_Details)
                        FieldInfoLoop = FieldType.GetFields()
                        'Now Run the loop
                        Repeat(FieldInfoLoop)
                End Select

            End If
        Next


    End Sub
    ''' <summary>
    ''' Uses the same type mapping as Test, but goes only one level deep. A class-typed field inside
    ''' _VAT or _Details falls into Case Else and gets no column.
    ''' </summary>
    Private Sub Repeat(FieldInfo() As FieldInfo)
        For Each FieldInfoLoop As FieldInfo In FieldInfo

            Select Case FieldInfoLoop.FieldType.FullName
                Case GetType(String).FullName
                    If ColumnExists(_TableName, FieldInfoLoop.Name) = False Then
                        AddColumnV2(_TableName, FieldInfoLoop.Name, "TEXT(250)", False)
                    End If
                Case GetType(Integer).FullName
                    If ColumnExists(_TableName, FieldInfoLoop.Name) = False Then
                        AddColumnV2(_TableName, FieldInfoLoop.Name, "Number", False)
                    End If
                Case GetType(Decimal).FullName
                    If ColumnExists(_TableName, FieldInfoLoop.Name) = False Then
                        AddColumnV2(_TableName, FieldInfoLoop.Name, "Number", False)
                    End If
                Case GetType(Boolean).FullName
                    If ColumnExists(_TableName, FieldInfoLoop.Name) = False Then
                        AddColumnV2(_TableName, FieldInfoLoop.Name, "Bit", False)
                    End If
                Case Else

            End Select

        Next

    End Sub
    ''' <summary>
    ''' Compares each COLUMN_NAME of the table with the wanted name. Any error, such as a missing
    ''' database file, comes back as False, which leads the caller to try adding the column.
    ''' </summary>
    Private Function ColumnExists(ByVal TableName As String, ByVal ColumnName As String) As Boolean


        Dim myConn As New OleDbConnection
        myConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _SaveXPSToDir & "\SignDB.mdb" & ";Persist Security Info=True"
        Try

            If myConn.State = ConnectionState.Closed Then
                myConn.Open()
            End If


            ' The restriction entries are catalog, schema and table. Only the table is fixed, so
            ' every column of that table is returned.
            Dim oleTab As DataTable = myConn.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, TableName})


            For iRowLoop = 0 To oleTab.Rows.Count - 1
                Dim column_name As String = oleTab.Rows(iRowLoop)("COLUMN_NAME").ToString
                If column_name = ColumnName Then
                    Return True
                End If
            Next

        Catch ex As Exception
            Return False
        Finally
            myConn.Close()
        End Try
        ' Reached when the table has no column of that name, or no columns at all. The Finally
        ' block has already closed the connection.
        Return False

    End Function
    ''' <summary>
    ''' Concatenates the names into the SQL as given. With IsID, DataType is ignored and a COUNTER
    ''' column with a primary key constraint named PrimaryKey is added. Any error, such as a column
    ''' that already exists, gives False.
    ''' </summary>
    Private Function AddColumnV2(ByVal TableName As String, ByVal ColumnName As String, ByVal DataType As String, Optional IsID As Boolean = False) As Boolean

        Dim _ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _SaveXPSToDir & "\SignDB.mdb" & ";Persist Security Info=True"
        Dim _Sql As String
        If IsID Then
            _Sql = "ALTER TABLE " & TableName & " ADD COLUMN " & ColumnName & " COUNTER CONSTRAINT PrimaryKey PRIMARY KEY"
        Else
            _Sql = "ALTER TABLE " & TableName & " ADD COLUMN " & ColumnName & " " & DataType
        End If


        Dim con As OleDbConnection = New OleDbConnection(_ConnectionString)
        Dim cmd As OleDbCommand = New OleDbCommand(_Sql, con)

        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            cmd.ExecuteNonQuery()

            Return True


        Catch ex As Exception
            Return False
        Finally

            con.Close()

        End Try


    End Function
    ''' <summary>
    ''' Uses the folder passed in rather than _SaveXPSToDir. Unlike the other helpers, it does not
    ''' catch errors, so a failed Open reaches the caller.
    ''' </summary>
    Private Function TableExists(ByVal SaveXPSToDir As String, ByVal TableName As String) As Boolean

        Dim _ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SaveXPSToDir & "\SignDB.mdb" & ";Persist Security Info=True"
        Using myConn As OleDbConnection = New OleDbConnection(_ConnectionString)

        If myConn.State = ConnectionState.Closed Then
            myConn.Open()
        End If
        ' Four restriction slots (0 to 3), and slot 2 is the table name. The schema table
        ' therefore has a row only if that table exists.
        Dim restrict(3) As String
        restrict(2) = TableName
        Dim schemaTable As DataTable
        schemaTable = myConn.GetSchema("Tables", restrict)


        If schemaTable.Rows.Count = 0 Then
            Return False
        End If
        ' Returning inside Using still disposes the connection.
        Return True
        End Using
    End Function
    ''' <summary>
    ''' Returns True when the CREATE TABLE runs and False on any error, including a table that
    ''' already exists. The connection is closed and disposed either way.
    ''' </summary>
    Private Function AddTable(ByVal SaveXPSToDir As String, ByVal TableName As String) As Boolean
        Dim _Sql As String = "CREATE TABLE " & TableName
        Dim con As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & SaveXPSToDir & "\SignDB.mdb" & ";Persist Security Info=True")

        Dim cmd As OleDbCommand = New OleDbCommand(_Sql, con)

        Try
            If con.State = ConnectionState.Closed Then
                con.Open()
            End If
            cmd.ExecuteNonQuery()

            Return True


        Catch ex As Exception
            Return False
        Finally

            con.Close()
            con.Dispose()

        End Try


    End Function
    ''' <summary>
    ''' Appends one row to the named table. Fill loads the existing rows into myDataTable only to
    ''' list its columns, while FillSchema gives Ds the same columns with no rows.
    ''' </summary>
    Private Sub GetCustomerData(ByVal DL As FieldName, ByVal dataTableName As String, ByVal DatabasePath As String)
        Using myDataTable As New DataTable(dataTableName), myConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DatabasePath & "\SignDB.mdb" & ";Persist Security Info=True")
            Da = New OleDbDataAdapter("SELECT * FROM " & dataTableName, myConnection)
            myConnection.Open()
            Ds = New DataSet()

            ' The command builder supplies the INSERT command that Da.Update needs for the new
            ' row.
            builder = New OleDbCommandBuilder(Da)
            Da.FillSchema(Ds, SchemaType.Source, dataTableName)
            Da.Fill(myDataTable)
            Dim DrNewRow As DataRow = Ds.Tables(dataTableName).NewRow()


            ' Only String columns are copied, each from the DL member with the column's name.
            ' Other columns keep their defaults, and a String column with no matching member makes
            ' CallByName throw.
            For Each col As DataColumn In myDataTable.Columns
                Select Case col.DataType.FullName
                    Case GetType(String).FullName
                        DrNewRow(col.ColumnName) = CallByName(DL, col.ColumnName, CallType.Get)
                End Select
            Next
            Ds.Tables(dataTableName).Rows.Add(DrNewRow)
            ' Ds holds no rows but the new one, so only that row is inserted.
            Da.Update(Ds, dataTableName)



        End Using


    End Sub


End Class
