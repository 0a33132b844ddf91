' Brings the Access database SignDB.mdb in the configured save folder up to the current schema by
' adding missing tables and columns through the Jet OLE DB provider. The constructor that takes a
' version drives everything. It parses the version text, runs a one-time block for versions up to
' 2.5 that is guarded by a versioned backup file, and then checks a fixed list of tables and
' columns on every run. Each check and each add opens and closes its own connection, so no
' connection is held between steps. The reflection routine maps the fields of FieldName and _VAT
' onto CaptureData columns and keeps both field lists in the public properties.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports Capture
Imports System.Globalization

Public Class UpdateSchemaDB

#Region "Properties"
    ''' <summary>
    ''' Public fields of FieldName, filled by UpdateSchemaByClassProperties so later code can walk
    ''' the same field list that shaped the CaptureData columns.
    ''' </summary>
    Public Property FieldInfo As System.Reflection.FieldInfo()
    ''' <summary>
    ''' Public fields of _VAT; set only when FieldName has a field of type _VAT, otherwise left
    ''' Nothing.
    ''' </summary>
    Public Property VatFieldInfo As System.Reflection.FieldInfo()
#End Region

    ''' <summary>
    ''' Touches no database; only the overload taking a version string runs the schema update.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' V is the version text, such as "V2.5". Every step commits on its own, so an exception stops
    ''' the run with the earlier changes kept.
    ''' </summary>
    Sub New(V As String)
        Dim Db = New Database
        ' Database.CreateDatabaseFields receives the save folder, the CaptureDataV2 table name and
        ' a new FieldName before any check here runs; the FileSentEfile check below targets that
        ' same table.
        Db.CreateDatabaseFields(My.Settings.txtSaveToDir, "CaptureDataV2", New FieldName)

        Dim CurrentVersion = GetVersion(V)
        ' Marker file name for this version: the decimal separator becomes a dash, so 2.5 under a
        ' culture using "." gives "SignDB.2-5.bak" in the save folder.
        Dim BackupFileName As String = My.Settings.txtSaveToDir & "SignDB." & CurrentVersion.ToString.Replace(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, "-") & ".bak"
        Select Case CurrentVersion
            ' Only versions at or below 2.5 get this block, and only once: RestoreDb leaves the
            ' marker file behind, so a later run with that version finds it and skips the block.
            Case Is <= 2.5
                If File.Exists(BackupFileName) = False Then
                    ' Copies SignDB.mdb to SignDB.bak before any change; File.Copy throws if
                    ' SignDB.bak already exists.
                    BackupDb()

                    If ColumnExists("SignData", "PrinterName") = False Then AddColumnV2("SignData", "PrinterName", "TEXT(250)")
                    If ColumnExists("SignData", "Sent") = False Then AddColumnV2("SignData", "Sent", "YESNO")

                    If ColumnExists("Training", "IsVATBlock") = False Then AddColumnV2("Training", "IsVATBlock", "YESNO")
                    If ColumnExists("Training", "VATBlockIdx") = False Then AddColumnV2("Training", "VATBlockIdx", "TEXT(250)")

                    If ColumnExists("Training", "InvIncludesVAT") = False Then AddColumnV2("Training", "InvIncludesVAT", "YESNO")
                    If ColumnExists("Training", "SalesTaxRate") = False Then AddColumnV2("Training", "SalesTaxRate", "DOUBLE")
                    If ColumnExists("Training", "PureVAT") = False Then AddColumnV2("Training", "PureVAT", "YESNO")
                    If ColumnExists("Training", "chkParseRight") = False Then AddColumnV2("Training", "chkParseRight", "YESNO")
                    If ColumnExists("Training", "cmbVatRate") = False Then AddColumnV2("Training", "cmbVatRate", "TEXT(5)")

                    If ColumnExists("Training", "PureVAT") = False Then AddColumnV2("Training", "PureVAT", "YESNO")
                    If ColumnExists("Training", "chkParseRight") = False Then AddColumnV2("Training", "chkParseRight", "YESNO")
                    If ColumnExists("Training", "cmbVatRate") = False Then AddColumnV2("Training", "cmbVatRate", "TEXT(5)")

                    ' Despite the name, this renames SignDB.bak to the versioned marker file
                    ' rather than copying data back, so the pre-upgrade copy is kept under that
                    ' name.
                    RestoreDb(CurrentVersion)
                End If
            Case Else

        End Select

        ' These checks run for every version. The result of AddColumnV2 is ignored, so a failed
        ' ALTER TABLE goes unreported, and it is tried again on the next run because the column is
        ' still missing.
        If ColumnExists("SignData", "PrinterName") = False Then AddColumnV2("SignData", "PrinterName", "TEXT(250)")
        If ColumnExists("SignData", "PortraitLandscape") = False Then AddColumnV2("SignData", "PortraitLandscape", "TEXT(250)")
        If ColumnExists("SignData", "Ypos") = False Then AddColumnV2("SignData", "Ypos", "Integer")
        If ColumnExists("SignData", "IsRollo") = False Then AddColumnV2("SignData", "IsRollo", "YESNO")
        If ColumnExists("SignData", "FontRenderingEmSize") = False Then AddColumnV2("SignData", "FontRenderingEmSize", "Integer")
        If ColumnExists("SignData", "Z") = False Then AddColumnV2("SignData", "Z", "TEXT(50)")

        If ColumnExists("Training", "txtInvoiceEnd") = False Then AddColumnV2("Training", "txtInvoiceEnd", "TEXT(250)")
        If ColumnExists("Training", "PureVAT") = False Then AddColumnV2("Training", "PureVAT", "YESNO")
        If ColumnExists("Training", "chkParseRight") = False Then AddColumnV2("Training", "chkParseRight", "YESNO")
        If ColumnExists("Training", "cmbVatRate") = False Then AddColumnV2("Training", "cmbVatRate", "TEXT(5)")

        ' CustomerData columns are added only in the same run that creates the table; if the table
        ' already exists, none of its columns are checked.
        If TableExists("CustomerData") = False Then
            AddTable("CustomerData")
            If ColumnExists("CustomerData", "ID") = False Then AddColumnV2("CustomerData", "ID", "Integer", True)
            If ColumnExists("CustomerData", "Company") = False Then AddColumnV2("CustomerData", "Company", "TEXT(250)")
            If ColumnExists("CustomerData", "Ypefthinos") = False Then AddColumnV2("CustomerData", "Ypefthinos", "TEXT(250)")
            If ColumnExists("CustomerData", "Phone1") = False Then AddColumnV2("CustomerData", "Phone1", "TEXT(250)")
            If ColumnExists("CustomerData", "Phone2") = False Then AddColumnV2("CustomerData", "Phone2", "TEXT(250)")
            If ColumnExists("CustomerData", "AFM") = False Then AddColumnV2("CustomerData", "AFM", "TEXT(250)")
            If ColumnExists("CustomerData", "Email") = False Then AddColumnV2("CustomerData", "Email", "TEXT(250)")
            If ColumnExists("CustomerData", "Sms") = False Then AddColumnV2("CustomerData", "Sms", "TEXT(250)")
        End If

        ' Unlike CustomerData, the PendingTraining and DAILY_FILES columns are checked on every
        ' run, so a table created earlier without some of them gets them later.
        If TableExists("PendingTraining") = False Then
            AddTable("PendingTraining")
        End If
        ' With IsID True, ID becomes an autonumber primary key, and the "Integer" type passed here
        ' is not used.
        If ColumnExists("PendingTraining", "ID") = False Then AddColumnV2("PendingTraining", "ID", "Integer", True)
        If ColumnExists("PendingTraining", "Filename") = False Then AddColumnV2("PendingTraining", "Filename", "TEXT(250)")
        If ColumnExists("PendingTraining", "TrainingFileCaptured") = False Then AddColumnV2("PendingTraining", "TrainingFileCaptured", "Integer")
        If ColumnExists("PendingTraining", "TrainingCompleted") = False Then AddColumnV2("PendingTraining", "TrainingCompleted", "YESNO")
        If ColumnExists("PendingTraining", "InvoiceName") = False Then AddColumnV2("PendingTraining", "InvoiceName", "TEXT(250)")
        If ColumnExists("PendingTraining", "TrainingCompletedDate") = False Then AddColumnV2("PendingTraining", "TrainingCompletedDate", "DATETIME")
        ' Marks the rows whose e-files went out by FTP or e-mail (GetFilesToSEND); FileSent marks the mail to the customer.
        If ColumnExists("CaptureDataV2", "FileSentEfile") = False Then AddColumnV2("CaptureDataV2", "FileSentEfile", "YESNO")

        If TableExists("DAILY_FILES") = False Then
            AddTable("DAILY_FILES")
        End If
        If ColumnExists("DAILY_FILES", "ID") = False Then AddColumnV2("DAILY_FILES", "ID", "Integer", True)
        If ColumnExists("DAILY_FILES", "Filename") = False Then AddColumnV2("DAILY_FILES", "Filename", "TEXT(250)")
        If ColumnExists("DAILY_FILES", "DateAdded") = False Then AddColumnV2("DAILY_FILES", "DateAdded", "DATETIME")
        If ColumnExists("DAILY_FILES", "FileSent") = False Then AddColumnV2("DAILY_FILES", "FileSent", "YESNO")
        If ColumnExists("DAILY_FILES", "DateSent") = False Then AddColumnV2("DAILY_FILES", "DateSent", "DATETIME")

        ' LastD gets a TEXT(77) column D, then an autonumber ID that is added after D.
        If TableExists("LastD") = False Then AddTable("LastD")
        If ColumnExists("LastD", "D") = False Then AddColumnV2("LastD", "D", "TEXT(77)")
        If ColumnExists("LastD", "ID") = False Then AddColumnV2("LastD", "ID", "Integer", True)

        ' E_Files is built only when the parsed version equals exactly 2.6; versions such as 2.61
        ' or 2.7 skip the whole block.
        If CurrentVersion = 2.6 Then
            If TableExists("E_Files") = False Then AddTable("E_Files")
            If ColumnExists("E_Files", "ID") = False Then AddColumnV2("E_Files", "ID", "Integer", True)
            If ColumnExists("E_Files", "ekd_TaxRegistryVATVATNr_27") = False Then AddColumnV2("E_Files", "ekd_TaxRegistryVATVATNr_27", "TEXT(250)")
            If ColumnExists("E_Files", "ago_TaxRegistryVATVATNr_66") = False Then AddColumnV2("E_Files", "ago_TaxRegistryVATVATNr_66", "TEXT(250)")
            If ColumnExists("E_Files", "SN_EAFDSS") = False Then AddColumnV2("E_Files", "SN_EAFDSS", "TEXT(250)")
            If ColumnExists("E_Files", "KartaSillogisApodeiksewn") = False Then AddColumnV2("E_Files", "KartaSillogisApodeiksewn", "TEXT(250)")
            If ColumnExists("E_Files", "Hmerominia") = False Then AddColumnV2("E_Files", "Hmerominia", "TEXT(250)")
            If ColumnExists("E_Files", "AA_HmerisiwnApodeiksewn") = False Then AddColumnV2("E_Files", "AA_HmerisiwnApodeiksewn", "TEXT(250)")
            If ColumnExists("E_Files", "AA_ProodeftikwnApodeiksewn") = False Then AddColumnV2("E_Files", "AA_ProodeftikwnApodeiksewn", "TEXT(250)")
            If ColumnExists("E_Files", "LATEST_Z_COUNT") = False Then AddColumnV2("E_Files", "LATEST_Z_COUNT", "TEXT(250)")
            If ColumnExists("E_Files", "InvoiceCode") = False Then AddColumnV2("E_Files", "InvoiceCode", "TEXT(250)")
            If ColumnExists("E_Files", "SeiraTheorisis") = False Then AddColumnV2("E_Files", "SeiraTheorisis", "TEXT(250)")
            If ColumnExists("E_Files", "vas_DocumentSequentialNr_13") = False Then AddColumnV2("E_Files", "vas_DocumentSequentialNr_13", "TEXT(250)")
            ' Amounts use DECIMAL(18,2), which keeps two decimal places, while codes, dates and
            ' flags in this table are stored as text.
            If ColumnExists("E_Files", "KatharoA") = False Then AddColumnV2("E_Files", "KatharoA", "DECIMAL(18,2)")
            If ColumnExists("E_Files", "KatharoB") = False Then AddColumnV2("E_Files", "KatharoB", "DECIMAL(18,2)")
            If ColumnExists("E_Files", "KatharoC") = False Then AddColumnV2("E_Files", "KatharoC", "DECIMAL(18,2)")
            If ColumnExists("E_Files", "KatharoD") = False Then AddColumnV2("E_Files", "KatharoD", "DECIMAL(18,2)")
            If ColumnExists("E_Files", "KatharoE") = False Then AddColumnV2("E_Files", "KatharoE", "DECIMAL(18,2)")
            If ColumnExists("E_Files", "FpaA") = False Then AddColumnV2("E_Files", "FpaA", "DECIMAL(18,2)")
            If ColumnExists("E_Files", "FpaB") = False Then AddColumnV2("E_Files", "FpaB", "DECIMAL(18,2)")
            If ColumnExists("E_Files", "FpaC") = False Then AddColumnV2("E_Files", "FpaC", "DECIMAL(18,2)")
            If ColumnExists("E_Files", "FpaD") = False Then AddColumnV2("E_Files", "FpaD", "DECIMAL(18,2)")
            If ColumnExists("E_Files", "GenikoSynoloForologikouStoixeiou") = False Then AddColumnV2("E_Files", "GenikoSynoloForologikouStoixeiou", "DECIMAL(18,2)")
            If ColumnExists("E_Files", "CurrencyCode") = False Then AddColumnV2("E_Files", "CurrencyCode", "TEXT(250)")
            If ColumnExists("E_Files", "HmerominiaDateTime") = False Then AddColumnV2("E_Files", "HmerominiaDateTime", "TEXT(250)")
            If ColumnExists("E_Files", "InvoiceDescr") = False Then AddColumnV2("E_Files", "InvoiceDescr", "TEXT(250)")
            If ColumnExists("E_Files", "CurrencyCodeDescr") = False Then AddColumnV2("E_Files", "CurrencyCodeDescr", "TEXT(250)")
            If ColumnExists("E_Files", "E_FILE_PATH") = False Then AddColumnV2("E_Files", "E_FILE_PATH", "TEXT(250)")
            If ColumnExists("E_Files", "Uploaded") = False Then AddColumnV2("E_Files", "Uploaded", "TEXT(250)")
            If ColumnExists("E_Files", "ByteYpografis") = False Then AddColumnV2("E_Files", "ByteYpografis", "TEXT(250)")
            If ColumnExists("E_Files", "ArithmosApallagis") = False Then AddColumnV2("E_Files", "ArithmosApallagis", "TEXT(250)")
            If ColumnExists("E_Files", "PosoParakratisis") = False Then AddColumnV2("E_Files", "PosoParakratisis", "DECIMAL(18,2)")

        End If

        ' CUSTOMERS gets its AFM text column and then an autonumber ID on any run where they are
        ' missing.
        If TableExists("CUSTOMERS") = False Then AddTable("CUSTOMERS")
        If ColumnExists("CUSTOMERS", "AFM") = False Then AddColumnV2("CUSTOMERS", "AFM", "TEXT(100)")
        If ColumnExists("CUSTOMERS", "ID") = False Then AddColumnV2("CUSTOMERS", "ID", "Integer", True)

    End Sub

    ''' <summary>
    ''' Maps the public fields of FieldName to CaptureData columns by reflection. String fields
    ''' become TEXT(250) columns, and a _VAT field expands into one Currency column for each field
    ''' of _VAT. Fields of any other type add nothing.
    ''' </summary>
    Private Sub UpdateSchemaByClassProperties()

        Dim instance As Type = GetType(FieldName)
        Dim fields() = instance.GetFields()
        FieldInfo = fields  'Assign local field to public property of class

        If TableExists("CaptureData") = False Then
            AddTable("CaptureData")
        End If

        For Each field As System.Reflection.FieldInfo In fields
            Select Case field.FieldType.FullName
                Case GetType(String).FullName
                    If Me.ColumnExists("CaptureData", field.Name) = False Then
                        AddColumnV2("CaptureData", field.Name, "TEXT(250)")
                    End If
                ' Column names come from the _VAT fields themselves, not from the FieldName field.
                ' If FieldName had two _VAT fields, both would map to the same columns, and the
                ' second pass would find them already present.
                Case GetType(_VAT).FullName
                    Dim VatInstance As Type = GetType(_VAT)
                    Dim tmpVatFieldInfo = VatInstance.GetFields
                    VatFieldInfo = tmpVatFieldInfo
                    For Each VatField As System.Reflection.FieldInfo In tmpVatFieldInfo
                        If Me.ColumnExists("CaptureData", VatField.Name) = False Then
                            AddColumnV2("CaptureData", VatField.Name, "Currency")
                        End If
                    Next
                Case Else

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Asks the provider's Columns schema for TableName and compares each COLUMN_NAME with
    ''' ColumnName. Any exception, such as a missing database file, returns False, which sends
    ''' callers on to AddColumnV2.
    ''' </summary>
    Private Function ColumnExists(ByVal TableName As String, ByVal ColumnName As String) As Boolean
        Dim oleCon = New OleDbConnection
        oleCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtSaveToDir & "\SignDB.mdb;Persist Security Info=True"

        Try
            If oleCon.State = ConnectionState.Closed Then
                oleCon.Open()
            End If

            ' The restrictions are catalog, schema and table. Leaving the first two Nothing
            ' matches the table in any schema, and an unknown table yields zero rows, so the
            ' result is False.
            Dim dt As DataTable = oleCon.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, TableName})
            Dim Row As Integer
            Dim drow As String

            For Row = 0 To dt.Rows.Count - 1
                drow = dt.Rows(Row)("COLUMN_NAME").ToString()
                If drow = ColumnName Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Return False
        Finally
            ' Closes the connection on every path, including the early Return True inside the
            ' loop.
            oleCon.Close()
        End Try

        Return False
    End Function

    ''' <summary>
    ''' This helper has no Try, so a failed Open or schema query throws out to the constructor and
    ''' stops the upgrade.
    ''' </summary>
    Private Function TableExists(ByVal TableName As String) As Boolean
        Dim oleCon = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtSaveToDir & "\SignDB.mdb;Persist Security Info=True")
        If oleCon.State = ConnectionState.Closed Then
            oleCon.Open()
        End If

        ' GetSchema "Tables" takes four restrictions (catalog, schema, table name, table type),
        ' and New String(3) holds indexes 0 to 3. Only index 2 is set, so a table of any type with
        ' that name counts.
        Dim restrictions() As String = New String(3) {}
        restrictions(2) = TableName
        Dim schema As DataTable

        schema = oleCon.GetSchema("Tables", restrictions)

        If (schema.Rows.Count = 0) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds and runs one ALTER TABLE. It returns True on success and False on any exception, such
    ''' as a column or table that already exists.
    ''' </summary>
    Private Function AddColumnV2(ByVal TableName As String, ByVal ColumnName As String, ByVal DataType As String, Optional IsID As Boolean = False) As Boolean

        Dim connection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtSaveToDir & "\SignDB.mdb;Persist Security Info=True"
        Dim commandNonQuery As String
        ' DataType is ignored here; for example, ("LastD","ID") yields "ALTER TABLE LastD ADD
        ' COLUMN ID COUNTER CONSTRAINT PrimaryKey PRIMARY KEY", an autonumber primary key.
        If IsID Then
            commandNonQuery = "ALTER TABLE " & TableName & " ADD COLUMN " & ColumnName & " COUNTER CONSTRAINT PrimaryKey PRIMARY KEY"
        Else
            ' Table, column and type are concatenated into the SQL as given, so they must be plain
            ' identifiers and Jet type names such as TEXT(250) or YESNO.
            commandNonQuery = "ALTER TABLE " & TableName & " ADD COLUMN " & ColumnName & " " & DataType
        End If

        Dim oleCon As New OleDbConnection(connection)
        Dim OleCom As New OleDbCommand(commandNonQuery, oleCon)

        Try
            If oleCon.State = ConnectionState.Closed Then
                oleCon.Open()
            End If
            OleCom.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        Finally
            oleCon.Close()
        End Try

    End Function

    ''' <summary>
    ''' Runs a bare CREATE TABLE, and AddColumnV2 adds all columns afterwards. Any exception returns
    ''' False instead of throwing.
    ''' </summary>
    Private Function AddTable(ByVal TableName As String) As Boolean

        Dim commandNonQuery As String = "CREATE TABLE " & TableName
        Dim oleCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtSaveToDir & "\SignDB.mdb;Persist Security Info=True")
        Dim OleCom As New OleDbCommand(commandNonQuery, oleCon)

        Try
            If oleCon.State = ConnectionState.Closed Then
                oleCon.Open()
            End If
            OleCom.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        Finally
            oleCon.Close()
            oleCon.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Copies the live database to SignDB.bak in the save folder. That name carries no version, so
    ''' RestoreDb must rename it before another backup can be made.
    ''' </summary>
    Private Sub BackupDb()

        File.Copy(My.Settings.txtSaveToDir & "SignDB.mdb", My.Settings.txtSaveToDir & "SignDB.bak")

    End Sub

    ''' <summary>
    ''' Renames SignDB.bak to the versioned marker name. Any file already at that name is deleted
    ''' first, because File.Move will not overwrite.
    ''' </summary>
    Private Sub RestoreDb(Version As String)

        ' Version is the constructor's Double turned into text, so replacing the separator with a
        ' dash produces the same name as BackupFileName.
        File.Delete(My.Settings.txtSaveToDir & "SignDB." & Version.Replace(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, "-") & ".bak")

        File.Move(My.Settings.txtSaveToDir & "SignDB.bak", My.Settings.txtSaveToDir & "SignDB." & Version.Replace(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, "-") & ".bak")

    End Sub


    ''' <summary>
    ''' Parses version text into a Double under the current culture: group separators become decimal
    ''' separators and "V" is dropped. With "," as the group separator and "." as the decimal
    ''' separator, both "V2,6" and "V2.6" give 2.6.
    ''' </summary>
    Private Function GetVersion(V As String) As Double
        ' Text that is still not a number after the replacements makes Double.Parse throw, and the
        ' exception leaves the constructor before any schema step runs.
        Dim CurrentVersion As Double = Double.Parse(V.Replace(CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator).Replace("V", ""))
        Return CurrentVersion
    End Function


End Class
