' Holds the main viewer form's state: OLE DB connections, a DataTable with header captions, two
' EMF helper objects, XPS attribute names and page-size values. The form is a DevExpress XtraForm
' that also imports XPS packaging, XML LINQ and OLE DB support.
Imports DevExpress.Utils


Imports DevExpress.XtraEditors
Imports System.Xml.Linq
Imports System.Windows.Xps.Packaging
Imports System.Data.OleDb
Imports PDFTechLib

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Dim myConn As New OleDbConnection()
    ''' <summary>
    ''' Shared members, so this connection and ZipAsFilename are one value seen by every frmMain
    ''' instance, unlike the per-instance myConn above.
    ''' </summary>
    Public Shared Conn As New OleDbConnection()
    Public Shared ZipAsFilename As String = ""

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit Dispose call; when disposing is
        ' False, managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    Public TIMOLOGISI As Boolean = True
    ''' <summary>
    ''' Header captions kept in a fixed order, the first being ID.
    ''' </summary>
    Private ColumnNames As String() = New String() {"ID", "ΑΦΜ Εκδότη", "ΑΦΜ Παραλήπτη", "S/N ΕΑΦΔΣΣ", "Αριθμός Κάρτας Συλλογής Αποδείξεων Πελάτη", "Ημερομηνία και Ώρα", "Α/Α Ημερήσιων Σημάνσεων", "Α/Α Προοδευτικών Σημάνσεων", "Αριθμός Ζ", "Είδος Παρ/κού", "Σειρά Θεώρησης", "Αριθμός Παραστατικού", "Καθαρό Ποσό Α", "Καθαρό Ποσό Β", "Καθαρό Ποσό Γ", "Καθαρό Ποσό Δ", "Καθαρό Ποσό Ε", "ΦΠΑ Α", "ΦΠΑ Β", "ΦΠΑ Γ", "ΦΠΑ Δ", "Γενικό Σύνολο Παρ/κού", "Κωδικός Νομίσματος", "Ημερομηνία", "Περιγραφή Παραστατικού", "Νόμισμα", "Διαδρομή Αρχείου Ε", "Αριθμός Απαλλαγής", "Ποσό παρακράτησης"}
    Private Dt As New DataTable
    Public FileToPrint As String = ""

    ''' <summary>
    ''' Both em-size defaults are held as strings rather than numbers.
    ''' </summary>
    Private DefEmSize As String = "327.68"
    Private DefEmBaseSize As String = "270"
    Private ert As EMF.EMF = New EMF.EMF()
    Private emem As EMF.EMF = New EMF.EMF()

    Private EMFDataString As String = ""

    Private PrintSignedDataPositionArray As New List(Of Integer)
    Private Invoices As New InvoicesList

    ''' <summary>
    ''' Stays LANRERO until a caller assigns another customer.
    ''' </summary>
    Public CUST As CUSTOMER = CUSTOMER.LANRERO

    Private PageWidth As Double = 0
    Private PageHeight As Double = 1056

    ''' <summary>
    ''' The implicit String-to-XName conversion yields names with no namespace; XPS markup
    ''' attributes are unqualified, so these match them as written.
    ''' </summary>
    Dim UniStr As XName = "UnicodeString"
    Dim Indices As XName = "Indices"
    Dim FontEmSize As XName = "FontRenderingEmSize"

    Dim RenderTransform As XName = "RenderTransform"
    Dim Clip As XName = "Clip"

    Dim OriginX As XName = "OriginX"
    Dim OriginY As XName = "OriginY"


    ''' <summary>
    ''' Both counters start at zero for each form instance.
    ''' </summary>
    Dim CountBefore As Integer = 0
    Dim CountAfter As Integer = 0

End Class
