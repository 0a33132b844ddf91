' Describes one capture field: its text label, the document section it belongs to, its on-screen
' state (checked, enabled, visible, image, tooltip, colour), where it sits in a text selection,
' and the invoice line items and document settings linked to it. Setting Parent also refreshes the
' readable section label ParentDescr, so the two stay in step. The helper classes below are plain
' data holders; only _FieldType works anything out, picking a Greek or English type label from its
' enum value and a locale. Under field-based serialization only Description is saved, and
' everything else must be filled in again after loading.
Option Explicit On
Imports System.ComponentModel

''' <summary>
''' Every field except Description is NonSerialized, and that includes the _Parent backing field. An
''' OC rebuilt by field-based deserialization therefore has Parent at its default and ParentDescr as
''' Nothing, because no setter runs during that process.
''' </summary>
<Serializable> Public Class OC
    Public Description As String
    <NonSerialized()> Public Checked As Boolean
    <NonSerialized()> Public Enabled As Boolean
    <NonSerialized()> Public Visible As Boolean
    <NonSerialized()> Public Skipped As Boolean
    <NonSerialized()> Public Enu As EnumFields
    <NonSerialized()> Public Properties As _FieldProperties
    <NonSerialized()> Public Img As Image
    <NonSerialized()> Public Tooltip As String
    <NonSerialized()> Public Clr As Color
    <NonSerialized()> Public ClrName As String
    <NonSerialized()> Public Toolstrip As Boolean
    <NonSerialized()> Public FieldType As _FieldType
    ''' <summary>
    ''' These initializers run only when the object is constructed. They do not run when field-based
    ''' deserialization rebuilds it, so after loading, Details and DetailsList are Nothing until
    ''' code assigns them again.
    ''' </summary>
    <NonSerialized()> Public Details As _Details = New _Details
    <NonSerialized()> Public DetailsList As List(Of _Details) = New List(Of _Details)
    <NonSerialized()> Public DocProperties As _DocProperties
    <NonSerialized()> Public ParentDescr As String
    ''' <summary>
    ''' The setter writes ParentDescr before storing the new value. Assign through this property,
    ''' not through _Parent, or the label and the value will drift apart.
    ''' </summary>
    Public Property Parent() As _DataType
        Get
            Return _Parent
        End Get
        Set(ByVal NewParent As _DataType)
            SetParentDescription(NewParent)
            _Parent = NewParent
        End Set
    End Property
    Private Sub SetParentDescription(ByVal P As _DataType)
        ' There is no Case Else, so a _DataType value that matches none of these cases leaves
        ' ParentDescr holding whatever it held before.
        Select Case P
            Case _DataType.DataAgorasti
                ParentDescr = "Στοιχεία Αγοραστή"
            Case _DataType.DataEkdoti
                ParentDescr = "Στοιχεία Εκδότη"
            Case _DataType.NULL
                ParentDescr = ""
            Case _DataType.VasikaStoixeia
                ParentDescr = "Βασικά Στοιχεία"
        End Select
    End Sub
    <NonSerialized()> Dim _Parent As _DataType
    <NonSerialized()> Public Required As Boolean
    <NonSerialized()> Public Order As Integer
    <NonSerialized()> Public A_FILE As String
    <NonSerialized()> Public Invoices As List(Of Invoices.InvoiceType)
    <NonSerialized()> Public Currency As List(Of Currency.CurrencyStruct)

    ''' <summary>
    ''' No explicit values are given, so they count up from 0 in order: Keyword is 0 and START_BLOCK
    ''' is 1. Inserting or reordering a member shifts the number of every member after it, which
    ''' breaks any integer stored from an earlier layout.
    ''' </summary>
    Public Enum EnumFields
        Keyword
        START_BLOCK
        END_BLOCK
        EAFDSS_SN
        KartaSillogisApodeiksewn
        Hmerominia
        AA_HmerisiwnApodeiksewn
        AA_ProodeftikwnApodeiksewn
        EidosForologikouStoixeiou
        SeiraTheorisis
        HmerisiosArithmosForologikouStoixeiou
        ProodeftikosArithmosForologikouStoixeiou
        VatAAmount
        VatBAmount
        VatCAmount
        VatDAmount
        VatEAmount
        VatA
        VatB
        VatC
        VatD
        VatE
        VatASm
        VatBSm
        VatCSm
        VatDSm
        VatESm
        VatPercent
        GenikoSynoloForologikouStoixeiou
        PAHPS
        ItmIndex
        ItmCode
        ItmQuantity
        ItmDescription
        ItmPrice
        ItmVat
        ItmVatPercent
        ReceiverEmail
        vas_Version_1
        vas_UniqueHashValue_2
        vas_CurrencyName_5
        vas_DocumentTypeName_7
        vas_InvoicingMethodName_10
        vas_DocumentCopyCopyTypeNamePurpose_11
        vas_DocumentSeriesNr_12
        vas_DocumentSequentialNr_13
        vas_DocumentIssueDate_21
        ekd_TaxRegistryVATNumberDataRegName_24
        ekd_TaxRegistryVATNumberDataVATNr_27
        ekd_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_29
        ekd_TaxRegistryVATNumberDataActivityProfessionMainActivityNameDescription_30
        ekd_GeneralTradersRegistryNumber_32
        ekd_BranchOfficeAddressMunicipalityMunicipalityName_51
        ago_TaxRegistryVATNumberDataRegName_60
        ago_TaxRegistryVATNumberDataVATNr_66
        ago_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_68
        ago_TaxRegistryMainActivityNameDescription_72
        dia_DispatchPurpose_86
        dia_DispatchStartTimeDeliveryTime_87
        dia_VehiclePlateNr_88
        par_TaxRegistryVATNumberDataRegName_113
        par_TaxRegistryVATNumberDataVATNr_114
        par_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_116
        ana_ContractDataContractDescription_130
        ana_ContractDataContractNr_130
        ana_ContractDataContractDate_130
        ana_TaxRegistryVATNumberDataRegName_131
        ana_TaxRegistryVATNumberDataVATNr_132
        ana_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeCode_134
        ana_TaxRegistryMainActivityNameDescription_135
        ent_TaxRegistryVATNumberDataRegName_149
        ent_TaxRegistryVATNumberDataVATNr_150
        ent_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_152
        ent_TaxRegistryMainActivityNameDescription_153
        apo_TaxRegistryVATNumberDataRegName_166
        apo_TaxRegistryVATNumberDataVATNr_167
        apo_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_169
        apo_TaxRegistryMainActivityNameDescription_170
        TotalAmountWithoutDiscount_221
        TotalDiscountAmount_222
        TotalAmount_223
        TotalVATAmountAfterDiscount_224
        TotalDueAmountIncludedVAT_225
        GeneralGrandPayableTotal_245
        InvoiceType
        Currency
        ArithmosApallagis
        PosoParakratisis
        Z_NUMBER
        PosoEkptwsis
    End Enum
End Class

    ''' <summary>
    ''' This class has no logic. Nothing here keeps SelectionEnd equal to SelectionStart +
    ''' SelectionLength, or Row no greater than RowEnd, so callers must set these fields
    ''' consistently.
    ''' </summary>
    Public Class _FieldProperties
        Public Row As Integer
        Public RowEnd As Integer
        Public TotalLinesSelected As Integer
        Public SelectionStart As Integer
        Public SelectionLength As Integer
        Public SelectionEnd As Integer
        Public SelectedText As String
        Public SelectionOffset As Integer
        Public InvoiceCode As Integer
    End Class

    ''' <summary>
    ''' Price, VAT and discount are Decimal and are ready for arithmetic. The quantity, index, code
    ''' and VAT percent stay as text, so any parsing is left to the code that reads them.
    ''' </summary>
    Public Class _Details
        Public ItmAA As String
        Public ItmCode As String
        Public ItmQuantity As String
        Public ItmDescription As String
        Public ItmPrice As Decimal
        Public ItmVat As Decimal
        Public ItmVatPercent As String
        Public ItmPosoEkptwsis As Decimal
    End Class

    Public Class _FieldType
        Implements IDisposable
        Private Disposed As Boolean = False
        Sub New()
        End Sub
        ''' <summary>
        ''' This default constructor always gives AlphaNumeric with a localized label, for example
        ''' "Alphanumerical" for any locale other than Greek. FieldImage stays Nothing.
        ''' </summary>
        Sub New(Locale As Capture.Language)
            FieldTyEnu = _FieldType.FTypeEnum.AlphaNumeric
            ' IIf evaluates both branches and returns Object, so storing the result in a String
            ' relies on implicit conversion. That would fail to compile under Option Strict On.
            FieldTyStr = IIf(Locale = Capture.Language.Greek, "Αλφαριθμητικό", "Alphanumerical")
        End Sub
        Sub New(Locale As Capture.Language, _FieldTyEnu As _FieldType.FTypeEnum, Optional ByRef _FieldTyStr As String = "", Optional ByRef _FieldImage As Image = Nothing)
            ' Each named member matches one of these three cases, including the Type* aliases,
            ' because they share the values 0–2. The supplied text and image are therefore always
            ' replaced; since the parameters are ByRef, the caller's variables change too. For
            ' example, Numeric with an English locale gives "Numerical" and Nothing. A caller's
            ' own text survives only for a cast value outside 0–2.
            Select Case _FieldTyEnu
                Case _FieldType.FTypeEnum.NULL
                    _FieldTyStr = ""
                    _FieldImage = Nothing
                Case _FieldType.FTypeEnum.AlphaNumeric
                    _FieldTyStr = IIf(Locale = Capture.Language.Greek, "Αλφαριθμητικό", "Alphanumerical")
                    _FieldImage = Nothing
                Case _FieldType.FTypeEnum.Numeric
                    _FieldTyStr = IIf(Locale = Capture.Language.Greek, "Αριθμητικό", "Numerical")
                    _FieldImage = Nothing
            End Select
            ' The fields are assigned after the Select so that they hold the normalized text and
            ' image, not the raw arguments.
            FieldImage = _FieldImage
            FieldTyEnu = _FieldTyEnu
            FieldTyStr = _FieldTyStr
        End Sub
        Public FieldTyStr As String
        Enum FTypeEnum
            NULL
            AlphaNumeric
            Numeric
            ' The names Capture's field table uses; templates are written with the names above.
            TypeString = NULL
            TypeAlphaNumeric = AlphaNumeric
            TypeNumeric = Numeric
        End Enum
        Public FieldTyEnu As FTypeEnum
        Public FieldImage As Image
#Region "IDisposable Support"
        ''' <summary>
        ''' No resources are held. Dispose only sets the flag, and no other member checks it, so the
        ''' object stays usable after disposal.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Disposed Then
                If disposing Then
                End If
            End If
            Disposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class

    Public Class _DocProperties
        Implements IDisposable
        Private Disposed As Boolean = False
        Sub New()
        End Sub
        ''' <summary>
        ''' The arguments are copied one-for-one into the public fields. The parameterless
        ''' constructor leaves them at their defaults: 0, False, and Nothing or zeroed structures.
        ''' </summary>
        Sub New(Locale As Capture.Language, MinimumDetailsLength As Integer, VatIncluded As Boolean, Invoice As Invoices.InvoiceType, Currency As Currency.CurrencyStruct, ReadFromStream As Boolean)
            _Locale = Locale
            _MinimumDetailsLength = MinimumDetailsLength
            _VatIncluded = VatIncluded
            _Invoice = Invoice
            _Currency = Currency
            _ReadFromStream = ReadFromStream
        End Sub
        Public _Locale As Language
        Public _MinimumDetailsLength As Integer
        Public _VatIncluded As Boolean
        Public _Invoice As Invoices.InvoiceType
        Public _Currency As Currency.CurrencyStruct
        Public _ReadFromStream As Boolean
#Region "IDisposable Support"
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Disposed Then
                If disposing Then
                End If
            End If
            Disposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class
