''' <summary>
''' Holds the values captured for one document as public fields, with the net and tax amounts nested
''' in Vat. Database.Test turns its public String, Integer, Decimal and Boolean fields into columns,
''' so a new field of those types gets a column the next time CreateDatabaseFields runs.
''' NonSerialized fields are left out of serialization but not out of that mapping: EmailEkdoti,
''' RTPATH and TJson still get columns, and PasswordEkdoti is kept out only by Database's exclude
''' list.
''' </summary>
<Serializable()>
Public Class FieldName
#Region "Nothing"
    Inherits OC

#End Region

    Public SN_EAFDSS As String
    Public KartaSillogisApodeiksewn As String
    Public Hmerominia As String
    Public AA_HmerisiwnApodeiksewn As String 'Title,DocRef
    Public AA_ProodeftikwnApodeiksewn As String
    Public EidosForologikouStoixeiou As String
    Public SeiraTheorisis As String
    Public HmerisiosArithmosForologikouStoixeiou As String
    Public ProodeftikosArithmosForologikouStoixeiou As String
    ''' <summary>
    ''' Created with the object, so its amounts read zero until set. Database expands its fields
    ''' into separate columns rather than one column for Vat.
    ''' </summary>
    Public Vat As New _VAT
    ''' <summary>
    ''' Decimal maps to a Number column, unlike most fields here, which are text.
    ''' </summary>
    Public GenikoSynoloForologikouStoixeiou As Decimal
    Public PAHPS As String
    Public PosoEkptwsis As String

    'FILED ADDED AFTER STH BLEPSI CHANGE (DOCUMENTS CLASS)
    Public InvoiceCode As String
    ''' <summary>
    ''' Integer maps to a Number column.
    ''' </summary>
    Public CurrencyCode As Integer
    <NonSerialized()> Public EmailEkdoti As String
    <NonSerialized()> Public PasswordEkdoti As String
    Public PublisherData As String
    <NonSerialized()> Public RTPATH As String
    Public ReceiverEmail As String
    ''' <summary>
    ''' No case in Database matches _VATRates, so this field gets no column.
    ''' </summary>
    <NonSerialized()> Public VATRates As _VATRates

    'NEW FIELD NAMES
    Public vas_Version_1 As String
    Public vas_UniqueHashValue_2 As String
    Public vas_CurrencyName_5 As String
    Public vas_DocumentTypeName_7 As String
    Public vas_InvoicingMethodName_10 As String
    Public vas_DocumentCopyCopyTypeNamePurpose_11 As String
    Public vas_DocumentSeriesNr_12 As String
    Public vas_DocumentSequentialNr_13 As String
    Public vas_DocumentIssueDate_21 As String

    Public ekd_TaxRegistryVATRegName_24 As String
    Public ekd_TaxRegistryVATVATNr_27 As String
    Public ekd_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_29 As String
    Public ekd_TaxRegistryVATMainActivityNameDescription_30 As String
    Public ekd_GeneralTradersRegistryNumber_32 As String
    Public ekd_BranchOfficeAddressMunicipalityMunicipalityName_51 As String

    Public ago_TaxRegistryVATRegName_60 As String
    Public ago_TaxRegistryVATVATNr_66 As String
    Public ago_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_68 As String
    Public ago_TaxRegistryMainActivityNameDescription_72 As String


    Public dia_DispatchPurpose_86 As String
    Public dia_DispatchStartTimeDeliveryTime_87 As String
    Public dia_VehiclePlateNr_88 As String

    Public par_TaxRegistryVATRegName_113 As String
    Public par_TaxRegistryVATVATNr_114 As String
    Public par_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_116 As String
    Public ana_ContractDataContractDescription_130 As String
    Public ana_ContractDataContractNr_130 As String
    Public ana_ContractDataContractDate_130 As String

    Public ana_TaxRegistryVATRegName_131 As String
    ''' <summary>
    ''' Text, as the other VAT numbers, so a leading zero is kept.
    ''' </summary>
    Public ana_TaxRegistryVATVATNr_132 As String
    Public ana_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeCode_134 As String
    Public ana_TaxRegistryMainActivityNameDescription_135 As String

    Public ent_TaxRegistryVATRegName_149 As String
    Public ent_TaxRegistryVATVATNr_150 As String
    Public ent_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_152 As String
    Public ent_TaxRegistryMainActivityNameDescription_153 As String

    Public apo_TaxRegistryVATRegName_166 As String
    Public apo_TaxRegistryVATVATNr_167 As String
    Public apo_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_169 As String
    Public apo_TaxRegistryMainActivityNameDescription_170 As String


    <NonSerialized()> Public TJson As String
    Public DocDataFileName As String
    ''' <summary>
    ''' Integer maps to a Number column. The other counters above are held as text.
    ''' </summary>
    Public Z_NUMBER As Integer
    Public INVOICE_DESCR As String
    Public E_FILE_PATH As String
    ''' <summary>
    ''' A Byte() field matches no case in Database, so it gets no column.
    ''' </summary>
    <NonSerialized()> Public ByteYpografis As Byte()
    Public ArithmosApallagis As String
    ''' <summary>
    ''' Decimal maps to a Number column, while PosoEkptwsis is stored as text.
    ''' </summary>
    Public PosoParakratisis As Decimal

End Class
