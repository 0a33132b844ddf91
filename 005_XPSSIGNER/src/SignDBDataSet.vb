''' <summary>
''' The typed DataSet of SignDB.mdb: the tables the signer reads and writes, with their columns,
''' so a binding source or grid can be laid out on them before the data is loaded.
''' </summary>
Partial Public Class SignDBDataSet
    Inherits DataSet

    Public Sub New()
        MyBase.New("SignDBDataSet")
        AddTable("SignData", "FileID", "Sign", "InvoiceType", "DateTime", "rawEncoding", "RowSizePosition", "SignSize", "SignPosition",
                 "InvNo", "PrinterName", "Z", "PortraitLandscape", "Ypos", "IsRollo", "FontRenderingEmSize")
        AddTable("CustomerData", "Company", "Ypefthinos", "Phone1", "Phone2", "AFM", "Email", "Sms")
        AddTable("PendingTraining", "FileName", "TrainingFileCaptured", "TrainingCompleted")
        AddTable("DAILY_FILES", "Filename", "DateAdded", "FileSent")
        AddTable("S_FILES", "S_FILE", "Z_NUMBER")
    End Sub

    Public ReadOnly Property SignData As DataTable
        Get
            Return Tables("SignData")
        End Get
    End Property

    Public ReadOnly Property CustomerData As DataTable
        Get
            Return Tables("CustomerData")
        End Get
    End Property

    ''' <summary>
    ''' A table with an auto-numbered ID key and text columns, as the Access tables keep them.
    ''' </summary>
    Private Sub AddTable(ByVal Name As String, ByVal ParamArray Columns As String())
        Dim Table As New DataTable(Name)
        Dim Id As DataColumn = Table.Columns.Add("ID", GetType(Integer))
        Id.AutoIncrement = True
        Id.AutoIncrementSeed = 1
        Table.PrimaryKey = {Id}
        For Each Column As String In Columns
            Table.Columns.Add(Column, GetType(String))
        Next
        Tables.Add(Table)
    End Sub

End Class
