' Declares the field state of the main Windows Forms window as one part of a partial class. Every
' field here is visible to every method of frmMain, whichever part of the class it is in. The
' fields cover configuration flags and constants, handles into an XPS package and its page XML,
' lists of outputs, signatures and QR strings, OleDb data objects, and the controls of the form's
' tabs. Plain fields prefixed v_ sit beside controls of matching names, so some setting values
' exist both on screen and as ordinary typed values. Controls are declared WithEvents so that
' Handles clauses can attach to their events.
Imports System.IO
Imports System.IO.Packaging
Imports System.Windows.Documents
Imports System.Windows.Xps
Imports System.Windows.Xps.Packaging
Imports System.Data.OleDb
Imports Capture
Imports ClassLib

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public _AB As AB
    Public MARKET As _Markt
    Private SIGN_WITHOUT_TRAINING As _SIGN_WITHOUT_TRAINING
    Public TIMOLOGISI As Boolean
    ''' <summary>
    ''' It has no As clause, so its type is Object: it can hold any value, and operations on it are
    ''' resolved late, at run time. THE_TV2_PRINTER and I_NEED_TRAINING further down are declared
    ''' the same way.
    ''' </summary>
    Public TimologisiTraining
    Public THE_CONNECTOR As Boolean

    Public THE_SEND_FEATURE As Boolean
    ''' <summary>
    ''' This is an auto-implemented String property, not a TextBox despite its txt prefix. It is
    ''' Nothing until something assigns it.
    ''' </summary>
    Public Property txtInstalledEMFPrinters As String
    Public ALWAYS_SIGN As Boolean
    ''' <summary>
    ''' It is Shared, so one CUSTOMER reference is common to every frmMain instance and can be
    ''' reached as frmMain.CUST without an instance. VALID_LICENCE further down is shared in the
    ''' same way and starts as False.
    ''' </summary>
    Public Shared CUST As CUSTOMER
    Private TrainingFileCaptured As _TrainingFileCaptured
    Public Locale As Capture.Capture.Language
    Private S_Method As SignMethod
    Private SPos As SignaturePosition
    Public LATEST_Z_COUNT As Integer
    Private Menu As ContextMenuStrip

    ''' <summary>
    ''' These private constants carry the same literals as the public XPS_EXT, PDF_EXT and TXT_EXT
    ''' below. Const values are copied into calling code at compile time, so other assemblies see a
    ''' change to a public constant only after they are rebuilt.
    ''' </summary>
    Const XPS_Extension As String = ".xps"
    Const TXT_extension As String = ".txt"
    Const PDF_extension As String = ".pdf"
    ''' <summary>
    ''' Unlike the constants, FILE_Extension and the public FILE_EXT can be reassigned. Both start
    ''' as Nothing, so comparing either with ".xps" before assignment yields False.
    ''' </summary>
    Private FILE_Extension As String
    Public Const XPS_EXT As String = ".xps"
    Public Const PDF_EXT As String = ".pdf"
    Public Const TXT_EXT As String = ".txt"
    Public FILE_EXT As String
    Private OutputParse As FieldName
    Private UpShchema As UpdateSchemaDB
    Public WorkAsTypeB As Boolean
    Public IsGreekCulture As Boolean
    Public OLD_PORT_NAME As String
    Private SiDoc As String
    Private LatestSpool As Integer
    Private IsMATPrinter As Boolean
    Private IsRawData As Boolean
    Private PhysicalPrinterPort As String
    Private XPSFileName As String

    ''' <summary>
    ''' Joined after FontsDirectory, this name ends a package path: FontsDirectory &amp;
    ''' ZenlavexFont gives "\Documents\1\Resources\Fonts\" followed by this file name.
    ''' </summary>
    Private Const ZenlavexFont As String = "547B9B52-1992-40E2-BBAA-0D815B2C6215.odttf"
    Private Const FontsDirectory As String = "\Documents\1\Resources\Fonts\"
    Private Const FontWidth As Integer = 3
    Private Const FontHeigh As Integer = 12
    Private Const DummySignature As String = "XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX XXXX XXXXXXXX XXXXXXXXXX XXXXXXXXXXX"
    Private SelectCondensed As String
    Private CancelCondensed As String
    Private IndexOfList As Short
    Private Copies As Short
    Private CurDir As String
    Private FilePath As String
    Private SignGlyph As String
    ''' <summary>
    ''' None of the List fields in this class has an initializer. Each is Nothing until a New List
    ''' is assigned, and calling Add or Count on it before then throws NullReferenceException.
    ''' </summary>
    Private SignGlyphDoublePrintingArray As List(Of String)
    Private Signature As String
    Private QR As String
    Private QR_IMAGE As String
    Private Prototipo As String
    Private CharactersPerLine As Double
    ''' <summary>
    ''' It is typed Object rather than an XPS type, so every member call on it binds late. The same
    ''' holds for Ixps, IReader and the fixedDocumentSequence, docReference, doc, content, fixedPage
    ''' and writter fields. A misspelled member on any of them fails only when that call runs.
    ''' </summary>
    Private XpsDocument As Object
    Private PackageUri As Uri
    ''' <summary>
    ''' A System.IO.Packaging.Package keeps its source file open until Close or Dispose is called.
    ''' Until then the file cannot be deleted or replaced.
    ''' </summary>
    Private XpsPackage As Package
    Private Ixps As Object
    Private PagesInXPSFile As Integer
    Private IReader As Object
    ''' <summary>
    ''' PageUri and PagePkg address a single part of the package. A PackagePart can only be read
    ''' while the Package it came from is still open.
    ''' </summary>
    Private PageUri As Uri
    Private PagePkg As PackagePart
    ''' <summary>
    ''' An XmlReader moves forward only once through its input. XDoc keeps a loaded tree that can be
    ''' queried repeatedly.
    ''' </summary>
    Private XRead As Xml.XmlReader
    Private XDoc As XDocument
    ''' <summary>
    ''' These XName fields are named after attributes of XPS fixed-page markup, such as OriginX,
    ''' UnicodeString, Indices, RenderTransform and Clip. XName values are atomized: the same
    ''' namespace and local name always give one instance, so equality tests on them compare
    ''' references.
    ''' </summary>
    Private OriginX As XName
    Private OriginY As XName
    Private PageW As XName
    Private PageH As XName
    Private UniStr As XName
    Private Indices As XName
    Private FontEmSize As XName
    Private RenderTransform As XName
    Private ImageSource As XName
    Private Clip As XName
    Private MinimumY As Decimal
    ''' <summary>
    ''' It is Public, so other classes can use this OleDb connection. The private connection field
    ''' further down is a separate field. Any command run on either connection needs that connection
    ''' to be open first.
    ''' </summary>
    Public myConn As OleDbConnection
    Private sX As XName ' XPOS
    Private sY As XName 'YPOS
    Private oldxoffset As Integer
    Private xmlpar As xmlparse
    Private oldxmlpar As xmlparse
    Private MyFileProperties As FileProperties
    Private DocumentsInBuffer As List(Of FileProperties)
    Private CRLFList As List(Of Crlf)
    Private DefEmSize As String
    Private DefEmBaseSize As String

    Public IsDemo As Boolean
    Public MasterKeywordFound As Boolean
    Public MasterEksagwgi As Boolean

    Public MasterFirstLine As Boolean

    ''' <summary>
    ''' It is a String, so whatever is kept here is serialized XML text, not a live XDocument.
    ''' Getting a tree back from it means parsing it again, for example with XDocument.Parse.
    ''' </summary>
    Private XDocBackUp As String
    Private LatestSpl As Integer
    Private ProccessedList As List(Of String)
    Private SetDefaultPrinterV1 As String
    Private OriginalKeyword As String
    Private OriginalDescr As String
    Private ComboList As List(Of Priters)
    Private Plist As List(Of Priters)

    ''' <summary>
    ''' printFont and streamToPrint are both IDisposable. The Font holds a GDI handle and the
    ''' StreamReader holds an open file until each is disposed.
    ''' </summary>
    Private printFont As Font
    Private streamToPrint As StreamReader

    ''' <summary>
    ''' This is the only non-constant field with an initializer. Str therefore starts as a
    ''' zero-length String rather than Nothing, so instance members such as Length work on it before
    ''' any assignment.
    ''' </summary>
    Private Str As String = ""
    ''' <summary>
    ''' The value 96 equals Keys.NumPad0 and 48 equals Keys.D0, which is also the character code of
    ''' "0". Subtracting NumPadDifference from a keypad key code gives the top-row digit. For
    ''' example, NumPad7 is 103, and 103 − 48 = 55, which is Keys.D7 and ChrW(55) = "7".
    ''' </summary>
    Private Const NumPadDifference As Integer = 48
    Private Const NumPadNumber0 As Integer = 96
    Private ZRS As ZReportSettings

    ''' <summary>
    ''' These are ordinary typed fields, not controls, so they can be read or written from any
    ''' thread. Controls such as spSignPositionY or chkLandscape may only be touched on the UI
    ''' thread.
    ''' </summary>
    Private Paranomi As Boolean
    Private v_CmbRawEncoding As String
    Private v_spSignPositionY As Integer
    ''' <summary>
    ''' The final letter of this name is the Greek capital Chi, not the Latin X. Code that types the
    ''' name with a Latin X does not refer to this field.
    ''' </summary>
    Public v_spQRPositionΧ As Integer
    Public v_spQRPositionY As Integer
    Private v_spSignPositionX As Integer
    Private v_spSignSize As Integer
    Private v_spRawSizePosition As Integer
    Private v_SignatureLines As Integer
    Private v_PaperChemical As Boolean
    Private v_Rollo As Boolean
    Private v_CondensedMode As String
    Private v_EscapeToLaser As Boolean
    Private v_ForwardPort As String
    Private v_CapturePort As String
    Private v_ForwardPrinter As String
    ''' <summary>
    ''' The offsets are Decimal, while PageWidth and PageHeight further down are Double. Arithmetic
    ''' that mixes them converts between decimal and binary floating point.
    ''' </summary>
    Private v_RolloOffsetY As Decimal
    Private v_RolloOffsetX As Decimal
    Private v_MasterKeyword As String
    Private v_MasterExtract As String
    Private v_MasterFirstLine As String
    Private v_chkLandscape As Boolean
    Private v_chkUsePrinterDriverPort As Boolean
    Private v_chkUsePrinterDriverPortRAW As Boolean
    Private v_cmbRawEncodingADV As String
    ''' <summary>
    ''' This field is an Integer, while v_CmbRawEncoding and v_cmbRawEncodingADV are Strings. Visual
    ''' Basic names are case-insensitive, so those two string fields differ only by their ADV
    ''' suffix.
    ''' </summary>
    Private v_RawEncoding As Integer


    ''' <summary>
    ''' EMF_DPI starts at 0. If it is used as a divisor before assignment, Integer division (\)
    ''' throws DivideByZeroException, while the / operator returns Infinity.
    ''' </summary>
    Private emem As EMF.EMF
    Private EMFDataString As String

    Private PrintSignedDataPositionArray As List(Of Integer)
    Private Co As Coala
    Private V As VAT
    Private S As List(Of TyposP)
    Private SL As SuperListFiller

    ''' <summary>
    ''' Like Extensions, Table, Exclude, ZeroBytes and Ports, these arrays are declared without
    ''' bounds. They are Nothing until ReDim or an assignment gives them storage.
    ''' </summary>
    Private OldSetts() As String
    Private NewSetts() As String


    Public Shared VALID_LICENCE As Boolean
    Public Const IDD As Byte = 210
    Public BLACK_LIST As List(Of String)

    ''' <summary>
    ''' A line such as "a;b;c" split on this character gives three values. Any value that itself
    ''' contains ";" would split as well.
    ''' </summary>
    Const CsvChar As String = ";"
    Private Extensions() As String

    Private di As DirectoryInfo
    Private InvoicesInBuffer As List(Of String)
    Private connection As OleDbConnection
    Private adapter As OleDbDataAdapter
    Private dataSet1 As DataSet

    ''' <summary>
    ''' It is not declared WithEvents, so its events need AddHandler. A FileSystemWatcher raises
    ''' events on thread-pool threads unless SynchronizingObject is set, so handlers that touch
    ''' controls must marshal to the UI thread with Invoke.
    ''' </summary>
    Private watcher As FileSystemWatcher

    Private THE_TV2_PRINTER

    Private DoSign As Boolean
    Private ZipSignature As String
    Private BYTESCOUNT As Integer
    ''' <summary>
    ''' ListofOutputs, ListofSignatures, ListOfQRs and ListofXDocs are separate lists with nothing
    ''' linking them. Any code that pairs their items by index has to add to them and clear them
    ''' together.
    ''' </summary>
    Private ListofOutputs As List(Of String)
    Private ListofSignatures As List(Of String)
    Private ListOfQRs As List(Of String)
    Private ListofXDocs As List(Of Xml.Linq.XDocument)
    Private MASTERListOfOutputs As List(Of String)
    Private PageNumber As Integer
    Private PagesInPdfDocument As Integer
    Private PagesForSign As Integer
    Private PagesForSignNOT As Integer


    Private HelpList As List(Of Help)

    Public MASTERKEYWORDINDEX As Integer

    Private SignDocByKeywordList As List(Of SignDocByKeyword)
    Private ISDOUBLEPRINTING As Boolean
    Private DoublePrintingSplitLine As Integer

    Private LatestTmpPrintListTv3 As Integer

    Private MessFile As String
    Private MASTERFOUND As Boolean

    Private E_LIGN_GLYPH As String

    Private TV2 As Boolean

    Private PreviousKkkk As Integer
    Private fixedDocumentSequence As Object
    Private docReference As Object
    Private doc As Object
    Private content As Object
    Private fixedPage As Object
    Private writter As Object
    Private Ypos As Integer
    Private QR_LATEST_YPOS As Integer
    Private Var As Integer
    Private PrototipoPrinted As Boolean
    Private EMF_DPI As Integer

    Private FailZipFileName As String
    Private Table() As Integer
    ''' <summary>
    ''' MaxiY is a String, while Ypos and QR_LATEST_YPOS are Integers. Comparing or adding it to
    ''' them requires a numeric conversion first.
    ''' </summary>
    Private MaxiY As String
    Private XTempList As List(Of XmlParseC)

    Private Ratio As Decimal
    Private GlyphRenderTransform As Decimal
    Private PlaceSignatureInPosition As Decimal
    Private RenderTrans As String
    Public FullSignature As String

    Private Exclude() As String

    Private Cap As Capture.Capture
    Private Par As Capture.Parser
    Private I_NEED_TRAINING

    Private INV As Invoices
    Private DoNotUpload As Boolean
    Private FilesToUPLOADList As List(Of FilesToUPLOAD)

    Private dq As Char
    Private SQR As SuperQR
    Private OutputPdfsForMerge As List(Of String)
    ''' <summary>
    ''' While a data reader opened from a command is still open, its connection cannot run any other
    ''' command. The reader has to be closed before the next one.
    ''' </summary>
    Private Cmd As OleDbCommand
    Private Dr As OleDbDataReader

    Private PageWidth As Double
    Private PageHeight As Double
    Private LAST_Z_NAME As String
    Private dIR As String
    Private daily_e As String
    Private daily_s As String
    Private FileContents As String
    Private LastDSignature As String
    ''' <summary>
    ''' The type is nested as ErrorLogger.ErrorLogger, so the first part is a namespace or outer
    ''' class and the second part declares ErrorCode.
    ''' </summary>
    Private RetCode As ErrorLogger.ErrorLogger.ErrorCode

    Private ZeroBytes() As Byte
    Private CURRENT_MACHINE As String
    Private NodeFound As Boolean
    Private HALT As Boolean
    Private Ports() As String

    ''' <summary>
    ''' A DataGridViewRow reference stays valid after its row leaves the grid, but its Index then
    ''' becomes -1. Clearing or reloading gridCustomers therefore leaves this field pointing at a
    ''' detached row.
    ''' </summary>
    Private CurrentCustomerRow As DataGridViewRow
    Private ListOfFilesToSent As List(Of String)
    Private Noww As String
    Private CUSTOMER_ID As Integer

    ''' <summary>
    ''' This container holds the non-visual components created with it. Disposing it disposes
    ''' everything that was added.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls through Handles clauses. Assigning a
    ''' different control to one of these fields moves those handlers from the old control to the
    ''' new one.
    ''' </summary>
    Friend WithEvents tabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabSettings As System.Windows.Forms.TabPage
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents fdDialog As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' A NotifyIcon stays in the notification area until Visible is set to False or it is disposed.
    ''' </summary>
    Friend WithEvents ntIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents tabEktiposeis As System.Windows.Forms.TabPage
    Friend WithEvents lblMatTech As System.Windows.Forms.Label
    Friend WithEvents chkPrintThem As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread. A Tick handler that runs long blocks the
    ''' form, and the next Tick waits until it returns.
    ''' </summary>
    Friend WithEvents TimerRename As System.Windows.Forms.Timer
    Friend WithEvents TimerSign As System.Windows.Forms.Timer
    Friend WithEvents btnUnlock As System.Windows.Forms.Button
    Friend WithEvents cmbSignatureLines As System.Windows.Forms.ComboBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents btnAddNode As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnDeleteNode As System.Windows.Forms.Button
    Friend WithEvents grpPrinterSettings As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrinterCopyDescription As System.Windows.Forms.Label
    Friend WithEvents btnSetDefault As System.Windows.Forms.Button
    Friend WithEvents grpPaper As System.Windows.Forms.GroupBox
    Friend WithEvents rdRollo As System.Windows.Forms.RadioButton
    Friend WithEvents rdA4 As System.Windows.Forms.RadioButton
    Friend WithEvents chkCarbonPaper As System.Windows.Forms.CheckBox
    Friend WithEvents chkLandscape As System.Windows.Forms.CheckBox
    Friend WithEvents btnChangeLanguage As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents grpCustomGraphic As System.Windows.Forms.GroupBox
    Friend WithEvents tabAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents grpCustomCopiesDescription As System.Windows.Forms.GroupBox
    Friend WithEvents txtCopiesAdvanced1 As System.Windows.Forms.TextBox
    Friend WithEvents grpCustomGraphic1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblEktipotisKatalipsis1 As System.Windows.Forms.Label
    Friend WithEvents txtFiliki1 As System.Windows.Forms.TextBox
    Friend WithEvents lblEktipotisProothisis1 As System.Windows.Forms.Label
    Friend WithEvents cmbFwdPrinterCust1 As System.Windows.Forms.ComboBox
    Friend WithEvents grpCustGraphic As System.Windows.Forms.GroupBox
    Friend WithEvents lblCustSignaturePositionX As System.Windows.Forms.Label
    ''' <summary>
    ''' A NumericUpDown's Value is a Decimal limited by its Minimum and Maximum. Integer settings
    ''' such as v_spSignPositionY need a conversion, for example CInt(spSignPositionCust1Y.Value).
    ''' </summary>
    Friend WithEvents spSignPositionCust1Y As System.Windows.Forms.NumericUpDown
    Friend WithEvents spSignSizeCust1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCustSignaturePositionY As System.Windows.Forms.Label
    Friend WithEvents lblCustSignSize As System.Windows.Forms.Label
    Friend WithEvents btnRemoveCustomPrinter1 As System.Windows.Forms.Button
    Friend WithEvents btnAddCustomPrinter1 As System.Windows.Forms.Button
    Friend WithEvents grpTyposXartiou1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkXimiko1 As System.Windows.Forms.CheckBox
    Friend WithEvents rdRoloCust1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdA4Cust1 As System.Windows.Forms.RadioButton
    Friend WithEvents grpCustomRaw1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblRawSignPosition As System.Windows.Forms.Label
    Friend WithEvents spRawSizePositionCust1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbCondensedCust1 As System.Windows.Forms.ComboBox
    Friend WithEvents chkEscapeToLaserCust1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFwdPortCust1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblThiraProothisis1 As System.Windows.Forms.Label
    Friend WithEvents cmbCapturePortCust1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblThiraKatalipsis1 As System.Windows.Forms.Label
    Friend WithEvents gridPrinters1 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' RadioButtons that share a parent container uncheck one another automatically. At most one of
    ''' those in the same group box is checked at a time.
    ''' </summary>
    Friend WithEvents rdSignByKeyword As System.Windows.Forms.RadioButton
    Friend WithEvents rdSignDocument As System.Windows.Forms.RadioButton
    Friend WithEvents rdSignEveryPage As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' An ErrorProvider shows its icon beside a control after SetError is given a non-empty
    ''' message. Passing an empty message clears that icon.
    ''' </summary>
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tabStatus As System.Windows.Forms.TabPage
    Friend WithEvents grpKleidi As System.Windows.Forms.GroupBox
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents grpTraining As System.Windows.Forms.GroupBox
    Friend WithEvents rdTrainingNOT As System.Windows.Forms.RadioButton
    Friend WithEvents rdTraining As System.Windows.Forms.RadioButton
    Friend WithEvents tabDeviceSettings As System.Windows.Forms.TabPage
    Friend WithEvents grpZReport As System.Windows.Forms.GroupBox
    Friend WithEvents btnIssueZReport As System.Windows.Forms.Button
    Friend WithEvents grpESDFiles As System.Windows.Forms.GroupBox
    Friend WithEvents btnESDFilesBackup As System.Windows.Forms.Button
    Friend WithEvents txtESDFiles As System.Windows.Forms.TextBox
    Friend WithEvents btnESDFiles As System.Windows.Forms.Button
    Friend WithEvents lblYpografes As System.Windows.Forms.Label
    Friend WithEvents txtESDFilesBackup As System.Windows.Forms.TextBox
    Friend WithEvents lblAntigrafa As System.Windows.Forms.Label
    Friend WithEvents grpSentTo As System.Windows.Forms.GroupBox
    Friend WithEvents chkSentTo As System.Windows.Forms.CheckBox
    Friend WithEvents btnSentTo As System.Windows.Forms.Button
    Friend WithEvents txtSentTo As System.Windows.Forms.TextBox
    Friend WithEvents lblSentTo As System.Windows.Forms.Label
    Friend WithEvents grpXPSFiles As System.Windows.Forms.GroupBox
    Friend WithEvents btnReadFrom As System.Windows.Forms.Button
    Friend WithEvents txtReadFromDir As System.Windows.Forms.TextBox
    Friend WithEvents lblReadFrom As System.Windows.Forms.Label
    Friend WithEvents btnSaveTo As System.Windows.Forms.Button
    Friend WithEvents txtSaveToDir As System.Windows.Forms.TextBox
    Friend WithEvents lblSaveTo As System.Windows.Forms.Label
    Friend WithEvents grpESDSettings As System.Windows.Forms.GroupBox
    Friend WithEvents chkESDDebugMode As System.Windows.Forms.CheckBox
    Friend WithEvents chkESDShowMessages As System.Windows.Forms.CheckBox
    Friend WithEvents grpConnectionType As System.Windows.Forms.GroupBox
    Friend WithEvents btnChangeHeader As System.Windows.Forms.Button
    Friend WithEvents txtIpAddress As System.Windows.Forms.TextBox
    Friend WithEvents rdSerial As System.Windows.Forms.RadioButton
    Friend WithEvents rdEthernet As System.Windows.Forms.RadioButton
    Friend WithEvents cmbComPort As System.Windows.Forms.ComboBox
    Friend WithEvents lblIpAddress As System.Windows.Forms.Label
    Friend WithEvents rdProxy As System.Windows.Forms.RadioButton
    Friend WithEvents grpOperationType As System.Windows.Forms.GroupBox
    Friend WithEvents chkXPS As System.Windows.Forms.CheckBox
    Friend WithEvents chkPDF As System.Windows.Forms.CheckBox
    Friend WithEvents rdText As System.Windows.Forms.RadioButton
    Friend WithEvents rdGraphic As System.Windows.Forms.RadioButton
    Friend WithEvents tabGraphicSettings As System.Windows.Forms.TabPage
    Friend WithEvents grpDoubleSided As System.Windows.Forms.GroupBox
    Friend WithEvents spPrototypeDistance As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblApostasiDoubleSided As System.Windows.Forms.Label
    Friend WithEvents grpGraphic As System.Windows.Forms.GroupBox
    Friend WithEvents spSignPositionX As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkItalic As System.Windows.Forms.CheckBox
    Friend WithEvents chkBold As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsePrinterDriverPort As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintAsRaw As System.Windows.Forms.CheckBox
    Friend WithEvents spSignPositionY As System.Windows.Forms.NumericUpDown
    Friend WithEvents spSignSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblThesiY As System.Windows.Forms.Label
    Friend WithEvents grpSpoolFiles As GroupBox
    Friend WithEvents cmbRawEncodingADV As ComboBox
    Friend WithEvents lblKodikopoiisiADV As Label
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents grpGeneralKeywords As GroupBox
    Friend WithEvents TreeView2 As TreeView
    Friend WithEvents lblCopyDescription As Label
    Friend WithEvents lblKeyword As Label
    Friend WithEvents btnRemove As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents txtCopyDescriptions As TextBox
    Friend WithEvents txtKeyword As TextBox
    Friend WithEvents grpPriority As GroupBox
    Friend WithEvents cmbPriority As ComboBox
    Friend WithEvents grpSendDataMASTER As GroupBox
    Friend WithEvents grpSendSettings As GroupBox
    Friend WithEvents tabSendSettings As TabControl
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents txtEmailAddress As TextBox
    Friend WithEvents lblEmailAddress As Label
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents grpSendSettingsAT As GroupBox
    ''' <summary>
    ''' A MaskedTextBox returns the mask's literal characters in Text by default, because
    ''' TextMaskFormat is IncludeLiterals. txtTime.Text therefore includes separators as well as the
    ''' digits typed.
    ''' </summary>
    Friend WithEvents txtTime As MaskedTextBox
    Friend WithEvents txtEmailPassword As TextBox
    Friend WithEvents lblEmailPassword As Label
    ''' <summary>
    ''' The port values come back as Decimal. For a control showing 21, CInt(cmbFtpPort.Value) gives
    ''' the Integer 21. cmbEmailPort and cmbGGPSPort work the same way.
    ''' </summary>
    Friend WithEvents cmbFtpPort As NumericUpDown
    Friend WithEvents lblFtpPort As Label
    Friend WithEvents txtFtpPassword As TextBox
    Friend WithEvents lblFtpPassword As Label
    Friend WithEvents txtFtpUserName As TextBox
    Friend WithEvents lblFtpUserName As Label
    Friend WithEvents txtFtpAddress As TextBox
    Friend WithEvents lblFtpAddress As Label
    Friend WithEvents btnSendNowElectronic As Button
    Friend WithEvents cmbEmailPort As NumericUpDown
    Friend WithEvents lblEmailPort As Label
    Friend WithEvents txtEmailAddressReceiver As TextBox
    Friend WithEvents lblEmailAddressReceiver As Label
    Friend WithEvents chkSendElectronic As CheckBox
    Friend WithEvents chkSentAtTimeElectronic As CheckBox
    Friend WithEvents rdViaFTP As RadioButton
    Friend WithEvents rdViaEmail As RadioButton
    Friend WithEvents TimerSendFiles As Timer
    Friend WithEvents lblSmtp As Label
    Friend WithEvents txtSmtpIP As MaskedTextBox
    Friend WithEvents Label7 As Label
    ''' <summary>
    ''' BackgroundWorker runs DoWork on a thread-pool thread. When RunWorkerAsync is called from the
    ''' UI thread, ProgressChanged and RunWorkerCompleted are raised back on the UI thread, so only
    ''' those two handlers can touch controls directly.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkWin8Compatibility As CheckBox
    Friend WithEvents txtPass As TextBox
    Friend WithEvents lblPass As Label
    Friend WithEvents grpParametroi As GroupBox
    Friend WithEvents txtGGPSAddress As TextBox
    Friend WithEvents lblGGPSAddress As Label
    Friend WithEvents lblGGPSPort As Label
    Friend WithEvents cmbGGPSPort As NumericUpDown
    Friend WithEvents chkUpLoadFiles As CheckBox
    Friend WithEvents btnAddPass As Button
    Friend WithEvents grpEksagogi As GroupBox
    Friend WithEvents txtEksagogi As TextBox
    Friend WithEvents lblEksagogi As Label
    Friend WithEvents chkExtractFromFirstLine As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents chkExtractFromFile As CheckBox
    Friend WithEvents btnExtractFromFile As Button
    Friend WithEvents txtExtractFromFile As TextBox
    Friend WithEvents grpAFMEKDOTINEW As GroupBox
    Friend WithEvents lblAFMEKDOTINEW As Label
    Friend WithEvents txtAFMEKDOTINEW As MaskedTextBox
    Friend WithEvents spEsm As NumericUpDown
    Friend WithEvents spDsm As NumericUpDown
    Friend WithEvents spCsm As NumericUpDown
    Friend WithEvents spBsm As NumericUpDown
    Friend WithEvents spAsm As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents rdLoadSimple As RadioButton
    Friend WithEvents rdLoadFromTemplate As RadioButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents grpCustomer As GroupBox
    Friend WithEvents chkCheckCustomerVat As CheckBox
    Friend WithEvents SignDBDataSetBindingSource As BindingSource
    ''' <summary>
    ''' The typed DataSet comes from the XPS_SIGNER namespace. Through SignDBDataSetBindingSource,
    ''' bound controls see its rows and the current position.
    ''' </summary>
    Friend WithEvents SignDBDataSet As XPS_SIGNER.SignDBDataSet
    Friend WithEvents tabCustomersAFM As TabPage
    Friend WithEvents grpCUST As GroupBox
    Friend WithEvents btnBlackRemove As Button
    Friend WithEvents btnBlackEdit As Button
    Friend WithEvents btnBlackAdd As Button
    Friend WithEvents lblAFM As Label
    Friend WithEvents txtAFM As TextBox
    ''' <summary>
    ''' Rows shown in this grid can be kept in CurrentCustomerRow, and CUSTOMER_ID holds a separate
    ''' Integer that starts at 0.
    ''' </summary>
    Friend WithEvents gridCustomers As DataGridView
    Friend WithEvents chkDisableTraining As CheckBox
    Friend WithEvents lblPageScalingFactor As Label
    Friend WithEvents spPageScalingFactor As NumericUpDown
    Friend WithEvents spRolloXOffset As NumericUpDown
    Friend WithEvents lblRolloOffsetX As Label
    Friend WithEvents chkRestartSpooler As CheckBox
    Friend WithEvents Label9 As Label
    Friend WithEvents chkPrintUsingAcrobat As CheckBox
    Friend WithEvents chkPDFAmmesiEktypwsi As CheckBox
    Friend WithEvents grpSap As GroupBox
    Friend WithEvents chkSap As CheckBox
    Friend WithEvents spRolloOffsetAdvancedY As NumericUpDown
    Friend WithEvents lblRolloOffsetAdvancedY As Label
    Friend WithEvents cmbDiaspora As NumericUpDown
    Friend WithEvents Label10 As Label
    Friend WithEvents chkAnadimiourgiaArxeiwn As CheckBox
    Friend WithEvents lblProxySn As Label
    Friend WithEvents txtProxySn As TextBox
    ''' <summary>
    ''' spQRPositionX and spQRPositionY sit beside the public v_spQRPositionΧ and v_spQRPositionY
    ''' fields. Those plain copies can be read by other classes without touching the controls.
    ''' </summary>
    Friend WithEvents spQRPositionY As NumericUpDown
    Friend WithEvents Label11 As Label
    Friend WithEvents spQRPositionX As NumericUpDown
    Friend WithEvents Label13 As Label
    Friend WithEvents btnService As Button
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    ''' <summary>
    ''' The Advanced tab has its own pair of QR position controls, separate from spQRPositionX and
    ''' spQRPositionY. Each pair keeps its own Value.
    ''' </summary>
    Friend WithEvents spQRPositionAdvancedY As NumericUpDown
    Friend WithEvents spQRPositionAdvancedX As NumericUpDown
End Class
