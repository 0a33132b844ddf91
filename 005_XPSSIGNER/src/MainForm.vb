' Form-level type declarations: enums that give integer codes to customers, code pages, signing
' methods, signature positions and file kinds, and value structures that group printer, copy,
' glyph-page and report settings. Every enum member has an explicit value, so code that stores or
' converts these as integers keeps the same meaning even if members are reordered.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Enum AB As Integer
        A = 0
        AB = 1
    End Enum

    Public Enum AdvancedOperation As Integer
        Add = 0
        Edit = 1
    End Enum

    Public Enum CUSTOMER As Integer
        RBS = 0
        DAS = 1
        KAR = 2
        CYPOS = 3
        LILL = 4
        RALLETRA = 5
        BRIRENIX = 6
        LANRERO = 7
    End Enum

    ''' <summary>
    ''' The members are code page numbers of the kind Encoding.GetEncoding accepts, as the I_FILE
    ''' helpers take them; CType(CodePg.Ansi, Integer) gives 1253.
    ''' </summary>
    Public Enum CodePg As Integer
        Ansi = 1253
        Dos = 737
    End Enum

    ''' <summary>
    ''' Per-copy print settings: the target printer, the copy's description and keyword, and flags
    ''' for signing it and printing it twice.
    ''' </summary>
    Public Structure CopiesPrinting
        Dim PrinterName As String
        Dim Description As String
        Dim Keyword As String
        Dim SignIt As Boolean
        Dim DoublePrinting As Boolean
    End Structure

    Public Structure Crlf
        Dim Characters As String
        Dim Length As Short
        Dim Position As Integer
    End Structure

    Public Enum Cult As Integer
        Greek = 0
        Other = 1
    End Enum

    Public Enum FileType As Integer
        E_File = 0
        Daily_File = 1
        CustomerFile = 2
    End Enum

    Public Structure FilesToUPLOAD
        Dim FileName As String
        Dim Z_NUMBER As Integer
    End Structure

    Public Structure Help
        ''' <summary>
        ''' Help is a structure, so assigning it copies the page and copy counters, while XDoc still
        ''' refers to the same XDocument in both copies.
        ''' </summary>
        Dim XDoc As XDocument
        Dim CurrentPage As Integer
        Dim SignGlyph As String
        Dim v_rollo As Boolean
        Dim var As Integer
        Dim Copies As Integer
        Dim CurrentCopy As Integer
        Dim PrototipoStr As String
        Dim kkkk As Integer
    End Structure

    Public Structure ImagesInFile
        Dim idx As Integer
        Dim X As String
        Dim Y As String
    End Structure

    Public Enum NodeLevel As Integer
        EktypotesProothisis = 0
        PrinterName = 1
        LeksiKleidi = 2
        Keyword = 3
        Description = 4
    End Enum

    ''' <summary>
    ''' Printer configuration record. Copying it copies every scalar field, but CopiesDescription is
    ''' a List reference shared by both copies, and it stays Nothing until a list is assigned.
    ''' </summary>
    Public Structure Priters
        Dim CapturePrinter As String
        Dim ForwardPrinter As String
        Dim OutputFile As String
        Dim CopiesDescription As List(Of String)
        Dim SignatureLines As Integer
        Dim SignSize As Integer
        Dim SignPositionY As Integer
        Dim SignPositionX As Integer
        Dim CapturePort As String
        Dim ForwardPort As String
        Dim EscapeToLaser As Boolean
        Dim CondensedMode As String
        Dim RawPosition As Integer
        Dim PaperKindA4 As Boolean
        Dim PaperChemical As Boolean
        Dim PrivateKey As String
        Dim RolloOffsetY As Integer
        Dim RolloOffsetX As Integer
        Dim RolloOffsetActiveX As Boolean
        Dim UseExtraDevice As Boolean
        Dim ConnectionType As String
        Dim Port As String
        Dim IpAddress As String
        Dim DeviceSn As String
        Dim ApplicationSn As String
        Dim SpecialKeyword As String
        Dim chkLandscape As Boolean
        Dim UsePrinterDriverPort As Boolean
        Dim UsePrinterDriverPortRAW As Boolean
        Dim cmbRawEncodingADV As String
        Dim spQRPositionAdvancedX As Integer
        Dim spQRPositionAdvancedY As Integer
    End Structure

    ''' <summary>
    ''' Eight signing strategies numbered 0 to 7; the explicit values keep any stored selection
    ''' stable.
    ''' </summary>
    Public Enum SignMethod As Integer
        SignDocument = 0
        SignEveryPage = 1
        SignByKeyword = 2
        SignByBatch = 3
        KeywordThenSpString = 4
        KeywordThenSpChar = 5
        SpecialKeywordPrefix = 6
        SpecialKeywordBetween = 7
    End Enum

    Public Enum SignaturePosition As Integer
        A4 = 0
        Rollo = 1
        SpecialKeyword = 2
    End Enum

    Public Enum Switch As Integer
        TurnOff = 0
        TurnOn = 1
    End Enum

    Public Enum TrainType As Integer
        Keyword = 0
        FirstLine = 1
        Training = 2
    End Enum

    Public Structure TyposP
        Dim TyposPar As String
        Dim TyposParIdx As String
    End Structure

    Public Structure ZReportSettings
        Dim cmbComPortText As String
        Dim rdProxyChecked As Boolean
        Dim txtIpAddressText As String
        Dim rdSerialChecked As Boolean
        Dim txtSerialNumber As String
    End Structure

    Public Enum _Markt As Integer
        GREEK = 0
        ZIMBABUE = 1
    End Enum

    Public Enum _SIGN_WITHOUT_TRAINING As Integer
        Yes = 0
        No = 1
    End Enum

    Public Enum _TrainingFileCaptured As Integer
        Normal = 0
        Deamon = 1
    End Enum

    ''' <summary>
    ''' Value record of a position, text and indices; XmlParseC carries the same fields as a class
    ''' and adds Ratio.
    ''' </summary>
    Public Structure xmlparse
        Dim x As Double
        Dim y As Double
        Dim txt As String
        Dim indices As String
    End Structure

End Class

''' <summary>
''' Reference-type holder for values taken from a glyph element. The three XAttribute fields point
''' at attribute objects, while the origins and RenderTransformRead are held as Decimal numbers.
''' </summary>
Public Class GlyphRead
    Public UniStrRead As XAttribute
    Public OriginXRead As Decimal
    Public OriginYRead As Decimal
    Public IndicesRead As XAttribute
    Public FontEmRead As XAttribute
    Public RenderTransformRead As Decimal
    Public RenderTrans As String
    Public Ratio As Decimal
    Public ImageSource As String
End Class
