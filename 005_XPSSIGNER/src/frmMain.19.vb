Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One captured document waiting in DocumentsInBuffer. A structure, so MyFileProperties can be
    ''' filled and added again for the next document without changing the entries already queued.
    ''' </summary>
    Public Structure FileProperties
        Dim SPLFileName As String
        Dim Name As String
        Dim FullPath As String
        Dim ForwardPrinter As String
        Dim SourceFileName As String
        ''' <summary>
        ''' The "Paranomi" fields come from a 9-part file name (GetSettingsFromFileName).
        ''' </summary>
        Dim ParanomiYpografi As String
        Dim ParanomiHmerominia As String
        Dim rawEncoding As String
        Dim RawSignPosition As Integer
        Dim SignSize As Integer
        Dim SignPositionY As Integer
        Dim SignPositionX As Integer
        Dim ParanomoFileName As String
        ''' <summary>
        ''' The printers.xml entry of the capture printer that wrote the document.
        ''' </summary>
        Dim Advanced As Priters
        Dim ElectronicInvoiceTraining As Boolean
        Dim TypeBOriginalFilename As String
        Dim TypeBOriginalFilenameExtention As String
        ''' <summary>
        ''' The single-page files of the last batch split, shared by every entry.
        ''' </summary>
        Public Shared BatchFiles As New List(Of String)
    End Structure

    ''' <summary>
    ''' One page of a document signed by keyword or batch. A class, so an entry read from the list
    ''' can be marked SignatureAdded in place.
    ''' </summary>
    Public Class SignDocByKeyword
        Public PageNumber As Integer
        Public PerformSign As Boolean
        Public XDoc As XDocument
        Public SignatureAdded As Boolean
    End Class

    ''' <summary>
    ''' Receipt totals sent to the device before signing (Zimbabwe), as text with a dot decimal.
    ''' </summary>
    Public SYNOLOAPODEIKSIS As String = "0.00"
    Public VAT_TOTAL As String = "0.00"

    ''' <summary>
    ''' The VAT rates of the settings (normal and reduced), which Training compares with a rate read
    ''' from an invoice line.
    ''' </summary>
    Public ReadOnly Property VatsList As List(Of Double)
        Get
            With My.Settings
                Return New List(Of Double) From {.decVATAPercent, .decVATBPercent, .decVATCPercent, .decVATDPercent, .decVATEPercent,
                                                 .decVATAPercentSm, .decVATBPercentSm, .decVATCPercentSm, .decVATDPercentSm, .decVATEPercentSm}
            End With
        End Get
    End Property

    ''' <summary>
    ''' The capture printers of printers.xml; the forward-printer trees leave them out.
    ''' </summary>
    Private ReadOnly Property AdVPrinters As List(Of String)
        Get
            Dim PrintersFile As String = Application.StartupPath & "\printers.xml"
            If Not File.Exists(PrintersFile) Then Return New List(Of String)
            Return (From q In XElement.Load(PrintersFile).Elements("setup") Where q.Element("CapturePrinter") IsNot Nothing Select q.Element("CapturePrinter").Value).ToList
        End Get
    End Property

End Class
