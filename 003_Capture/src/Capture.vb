' Builds a table of 74 capture field definitions, with Greek or English labels, and then either
' passes that table to a training form or runs a parser over the input text. The parameterized
' constructor does all of the work in a fixed order. It stores two shared path values, checks that
' a parsing run has a SuperList, fills ListArray slot by slot, and finally branches on DoTrain.
' Only the parsing branch copies results (DoNotUpload, DebugOutput, DocProperties) from the Parser
' into the instance. The shared values are overwritten by every construction, so all instances see
' those of the most recent call.
Imports System.Xml

''' <summary>
''' Implements IDisposable with the standard two-method pattern. The shown code releases no
''' resources, so disposing an instance only sets the Disposed flag. The class can still be used in
''' a Using block.
''' </summary>
Public Class Capture
    Implements IDisposable
    ''' <summary>
    ''' False until Dispose(Boolean) runs. After that it stays True, so later Dispose calls pass the
    ''' outer check without entering the disposing branch again.
    ''' </summary>
    Private Disposed As Boolean = False

    ''' <summary>
    ''' The XML training directory
    ''' </summary>
    Public Const TrainingDirectory As String = "Training"

    ''' <summary>
    ''' The XML Training file name
    ''' </summary>
    Public Shared Property txtDBpath As String
    ''' <summary>
    ''' Shared, like txtDBpath above, so there is one value for the whole process rather than one
    ''' per instance. The constructor assigns both from its optional arguments on every call, using
    ''' an empty string when the caller omits them. An instance created earlier therefore reads
    ''' whatever the latest construction stored. The training branch passes both values on to
    ''' frmTraining.
    ''' </summary>
    Public Shared Property FileName As String

    Private _DebugOutput As String ' Debug information
    ''' <summary>
    ''' Debug information
    ''' </summary>
    Public Property DebugOutput() As String
        Get
            ' Returns whatever the parsing branch copied from Parser.DebugOutput, or a value a
            ' caller set directly. It is Nothing after a training run or an early exit.
            Return _DebugOutput
        End Get
        Set(ByVal value As String)
            ' The setter lets callers replace the parser's debug text after construction. The
            ' constructor itself writes the backing field directly.
            _DebugOutput = value
        End Set
    End Property
    Private _DoNotUpload As Boolean
    ''' <summary>
    ''' The constructor fills this from Parser.DoNotUpload at the end of a non-training run. After a
    ''' training run, or when the constructor exits early because Output is Nothing, it keeps the
    ''' Boolean default False.
    ''' </summary>
    Public Property DoNotUpload() As Boolean
        Get
            Return _DoNotUpload
        End Get
        Set(ByVal value As Boolean)
            _DoNotUpload = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the constructor's IsSynevan argument. The constructor forwards the parameter itself,
    ''' not this field, to frmTraining and Parser, so changing this field afterwards does not affect
    ''' a run that has already happened.
    ''' </summary>
    Private _IsSynevan As Boolean

    ''' <summary>
    ''' The field-definition table built by the parameterized constructor, with slots 0 through 73.
    ''' It remains Nothing after the parameterless constructor. Assigning a new array replaces the
    ''' reference stored in _ListArray; it does not copy the elements.
    ''' </summary>
    Public Property ListArray() As OC()
        Get
            Return _ListArray
        End Get
        Set(ByVal value As OC())
            _ListArray = value
        End Set
    End Property
    Private _ListArray As OC()

    ''' <summary>
    ''' Assigned only on the parsing branch, from Parser.DocProperties. It is a separate value from
    ''' the _DocProperties objects attached to ListArray entries 0, 1 and 2 during table
    ''' construction.
    ''' </summary>
    Public Property DocProperties As _DocProperties

    Private Field As FieldName
    Private Description As String
    Private RowColStart As Integer
    Private RowColStop As Integer
    Private Properties As _FieldProperties
    Private StoreFileName As String

    ''' <summary>
    ''' Every label in the table is chosen with Locale = Language.Greek. Greek (0) gets the Greek
    ''' text, and any other value, including English (1), gets the second string. For example, with
    ''' Locale = English, entry 2 gets "Currency", and entries whose second string is empty get no
    ''' English label.
    ''' </summary>
    Public Enum Language
        Greek = 0
        English = 1
    End Enum
    ''' <summary>
    ''' Leaves ListArray as Nothing and does not touch the shared txtDBpath and FileName. No parsing
    ''' or training happens, so the result properties keep their defaults.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Public Constructor
    ''' </summary>
    ''' <param name="Input">The input string that we want to parse</param>
    ''' <param name="Output">The Output FieldName structure. This will be set by the function to the parsed data</param>
    ''' <param name="Locale">The supplied language</param>
    ''' <param name="TrainingPath">The suplied xml output file when training is needed</param>
    ''' <param name="DoTrain">Indicates if we are training or performing normal parsing</param>
    ''' <param name="SuperList">The output list to store the new expressions</param>
    Public Sub New(ByVal Input As String, _
                   ByRef Output As FieldName, _
                   ByVal Locale As Language, _
                   ByVal TrainingPath As String, _
                   ByVal DoTrain As Boolean, _
                   Optional ByVal SuperList As List(Of XmlFileLoad) = Nothing, _
                   Optional ByVal _txtDBpath As String = "", _
                   Optional ByVal _Filename As String = "", _
                   Optional ByVal Original As Boolean = False,
                   Optional ByVal ReadFromStream As Boolean = False, _
                   Optional ByVal chkCheckCustomerVat As Boolean = False, _
                   Optional ByVal IsSynevan As Boolean = False)

        ' These shared assignments happen before the SuperList check. A call that then throws
        ' ArgumentOutOfRangeException has still replaced the shared values seen by every other
        ' instance.
        txtDBpath = _txtDBpath
        FileName = _Filename

        ' Kept only for the instance's own reference. Everything called later in this constructor
        ' receives the IsSynevan parameter directly.
        _IsSynevan = IsSynevan

        ' Parsing needs the SuperList of expressions, while training may start without one.
        ' Example: DoTrain = False with SuperList omitted throws ArgumentOutOfRangeException
        ' naming "SuperList", and nothing after this point runs. DoTrain = True with SuperList
        ' omitted continues to build the table. The plain And evaluates both operands, which here
        ' are only a Boolean and a Nothing test.
        If DoTrain = False And SuperList Is Nothing Then
            Throw New ArgumentOutOfRangeException("SuperList", "The SuperList should not be empty on Live environments.")
        End If

        ' VB array bounds are inclusive, so an upper bound of 73 gives 74 slots, 0 to 73. Each
        ' SetValue call below fills exactly one slot, and every index from 0 to 73 is used once.
        ' Adding an entry means raising this bound and giving the new entry the next free index,
        ' otherwise SetValue throws for an index out of range.
        ReDim ListArray(73)
        ' Inside each "New OC With {...}" initializer, the leading dot refers to the new object's
        ' members, not to ListArray. Only .SetValue at the start of each statement belongs to this
        ' outer With. Array.SetValue takes the value first and the index second, which is why each
        ' index appears at the end of its statement.
        With ListArray
            ' Entry 0 is the only one whose DocProperties carries settings: the locale, a minimum
            ' details length of 50, VatIncluded False and the ReadFromStream argument. It is also
            ' the only entry with the key image. It is required with Order 0, the lowest Order in
            ' the table. The index and the Order are independent; for example, entry 13 has Order
            ' 1 and entry 44 has Order 3.
            .SetValue(New OC With {.Clr = Color.DeepPink, .Description = IIf(Locale = Language.Greek, "Λέξη κλειδί (Είδος φορολογικού στοιχείου)", "Keyword (Invoice data type)"), _
                                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.Keyword, .Required = True, .Order = 0, _
                                   .Img = My.Resources.key, .DocProperties = New _DocProperties With {._Locale = Locale, ._MinimumDetailsLength = 50, ._VatIncluded = False, ._ReadFromStream = ReadFromStream}, _
                                   .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeString), .Toolstrip = True, .Parent = _DataType.NULL}, _
                      0)
            ' Entry 1 is required with Order 7. It starts with an empty Invoices list and a
            ' default _DocProperties. Entries 0 to 2 are the only ones given a DocProperties
            ' object at all.
            .SetValue(New OC With {.Clr = Color.DarkViolet, .Description = IIf(Locale = Language.Greek, "Είδος φορολογικού στοιχείου", "Invoice type)"), _
                                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.InvoiceType, .Required = True, .Order = 7, _
                                   .DocProperties = New _DocProperties, _
                                   .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeString), .Toolstrip = True, .Parent = _DataType.NULL, _
                                   .Invoices = New List(Of Invoices.InvoiceType)}, _
                      1)
            ' Entry 2 is required with Order 4. It is the only entry given a Currency list, which
            ' starts empty. Like entry 1, it appears on the toolstrip.
            .SetValue(New OC With {.Clr = Color.DodgerBlue, .Description = IIf(Locale = Language.Greek, "Νόμισμα", "Currency"), _
                                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.Currency, .Required = True, .Order = 4, _
                                   .DocProperties = New _DocProperties, _
                                   .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeString), .Toolstrip = True, .Parent = _DataType.NULL, _
                                   .Currency = New List(Of Currency.CurrencyStruct)}, _
                      2)

            ' Entries 3 and 4 are the start and end markers of the sales block, with Order 8 and
            ' 9. Only the end marker sets Toolstrip = True. This start marker leaves Toolstrip at
            ' its default and, unlike its neighbours, has no Img or DocProperties.
            .SetValue(New OC With {.Clr = Color.DarkSalmon, .Description = IIf(Locale = Language.Greek, "Έναρξη γραμμής πωλήσεων", "Start Sales block"), _
                                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.START_BLOCK, .Required = True, .Order = 8, _
                                   .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeString), .Parent = _DataType.NULL}, _
                      3)

            ' Same layout as entry 3, differing only in colour, label, Enu, Order 9 and the
            ' explicit Toolstrip flag.
            .SetValue(New OC With {.Clr = Color.Coral, .Description = IIf(Locale = Language.Greek, "Τέλος γραμμής πωλήσεων", "End Sales Block"), _
                                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.END_BLOCK, .Required = True, .Order = 9, _
                                   .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeString), .Toolstrip = True, .Parent = _DataType.NULL}, _
                      4)

            'vas_Currency
            .SetValue(New OC With {.Clr = Color.Brown, .Description = IIf(Locale = Language.Greek, "Ονομασία νομίσματος", ""), _
                              .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.vas_CurrencyName_5, _
                              .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.VasikaStoixeia}, _
                 5)
            'vas_DocumentType
            .SetValue(New OC With {.Clr = Color.Brown, .Description = IIf(Locale = Language.Greek, "Ονομασία παραστατικού", ""), _
                       .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.vas_DocumentTypeName_7, _
                       .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.VasikaStoixeia}, _
          6)
            'bas_InvoicingMethod
            .SetValue(New OC With {.Clr = Color.Brown, .Description = IIf(Locale = Language.Greek, "Ονομασία είδους τιμολόγησης", ""), _
                       .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.vas_InvoicingMethodName_10, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.VasikaStoixeia}, _
          7)
            'vas_DocumentCopyCopyType
            .SetValue(New OC With {.Clr = Color.Brown, .Description = IIf(Locale = Language.Greek, "Ονομασία προορισμού αντιτύπου", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.vas_DocumentCopyCopyTypeNamePurpose_11, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.VasikaStoixeia}, _
          8)
            'vas_DocumentSeries
            .SetValue(New OC With {.Clr = Color.Brown, .Description = IIf(Locale = Language.Greek, "Σειρά παραστατικού", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.vas_DocumentSeriesNr_12, .Required = True, .Order = 5, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.VasikaStoixeia}, _
          9)

            ' Entry 10 (document sequential number, Order 6) and entry 9 (series, Order 5) are the
            ' only required entries in the VasikaStoixeia group. Entries 5 to 42 are all hidden,
            ' enabled, alphanumeric and labelled only in Greek. Their Parent groups them by party:
            ' VasikaStoixeia 5–11, DataEkdoti 12–17, DataAgorasti 18–21, DataDiakininsis 22–24,
            ' DataParalipti 25–27, DataAnadoxos 28–34, DataEntolea 35–38 and DataApostolea 39–42.
            ' Within that span, only entries 13 and 19 (Order 1 and 2) are required, and only
            ' entry 30 sets Toolstrip.
            .SetValue(New OC With {.Clr = Color.Brown, .Description = IIf(Locale = Language.Greek, "Α/Α παραστατικού", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.vas_DocumentSequentialNr_13, .Required = True, .Order = 6, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.VasikaStoixeia}, _
          10)
            'vas_DocumentIssueDate
            .SetValue(New OC With {.Clr = Color.Brown, .Description = IIf(Locale = Language.Greek, "Ημερομηνία έκδοσης παραστατικού", ""), _
                       .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.vas_DocumentIssueDate_21, _
                             .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.VasikaStoixeia}, _
              11)
            '[Εκδότης] Επωνυμία επιχείρησης [TaxRegistryName] 
            .SetValue(New OC With {.Clr = Color.Black, .Description = IIf(Locale = Language.Greek, "Επωνυμία επιχείρησης", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ekd_TaxRegistryVATNumberDataRegName_24, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataEkdoti}, _
          12)
            '[Εκδότης] Α.Φ.Μ. [TaxRegistryVATNumber]
            .SetValue(New OC With {.Clr = Color.Black, .Description = IIf(Locale = Language.Greek, "Α.Φ.Μ.", ""), _
                       .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ekd_TaxRegistryVATNumberDataVATNr_27, .Required = True, .Order = 1, _
                             .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataEkdoti}, _
              13)
            '[Εκδότης] Ονομασία Δ.Ο.Υ. [TaxRegistryLocalTaxOfficeName]
            .SetValue(New OC With {.Clr = Color.Black, .Description = IIf(Locale = Language.Greek, "Ονομασία Δ.Ο.Υ.", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ekd_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_29, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataEkdoti}, _
                                   14)
            '  [Εκδότης] Ονομασία - Περιγραφή κύριας δραστηριότητας 
            .SetValue(New OC With {.Clr = Color.Black, .Description = IIf(Locale = Language.Greek, "Δραστηριότητα - Επάγγελμα. Ονομασία - Περιγραφή κύριας δραστηριότητας", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ekd_TaxRegistryVATNumberDataActivityProfessionMainActivityNameDescription_30, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataEkdoti}, _
          15)
            '[Εκδότης] Αριθμός ΓΕΜΗ [GeneralTradersRegistryNumber]
            .SetValue(New OC With {.Clr = Color.Black, .Description = IIf(Locale = Language.Greek, "Αριθμός ΓΕΜΗ", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ekd_GeneralTradersRegistryNumber_32, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataEkdoti}, _
          16)
            '[Εκδότης] Διεύθυνση -> Δήμος - ονομασία δήμου [MunicipalityName]
            .SetValue(New OC With {.Clr = Color.Black, .Description = IIf(Locale = Language.Greek, "[Υποκατάστημα] Διεύθυνση -> Δήμος - ονομασία δήμου", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ekd_BranchOfficeAddressMunicipalityMunicipalityName_51, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataEkdoti}, _
          17)


            '[Αγορασύτης] Επωνυμία επιχείρησης [TaxRegistryName] 
            .SetValue(New OC With {.Clr = Color.Blue, .Description = IIf(Locale = Language.Greek, "Επωνυμία επιχείρησης", ""), _
                       .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ago_TaxRegistryVATNumberDataRegName_60, _
                                              .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAgorasti}, _
                          18)
            '[Αγορασύτης] Α.Φ.Μ. [TaxRegistryVATNumber]
            .SetValue(New OC With {.Clr = Color.Blue, .Description = IIf(Locale = Language.Greek, "Α.Φ.Μ.", ""), _
                               .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ago_TaxRegistryVATNumberDataVATNr_66, .Required = True, .Order = 2, _
                                                     .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAgorasti}, _
                                  19)
            '[Αγορασύτης] Ονομασία Δ.Ο.Υ. [TaxRegistryLocalTaxOfficeName]
            .SetValue(New OC With {.Clr = Color.Blue, .Description = IIf(Locale = Language.Greek, "Ονομασία Δ.Ο.Υ.", ""), _
                               .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ago_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_68, _
                                                     .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAgorasti}, _
                                  20)
            '[Αγορασύτης] Ονομασία - Περιγραφή κύριας δραστηριότητας [MainActivityNameDescription]
            .SetValue(New OC With {.Clr = Color.Blue, .Description = IIf(Locale = Language.Greek, "Ονομασία - Περιγραφή κύριας δραστηριότητας", ""), _
                               .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ago_TaxRegistryMainActivityNameDescription_72, _
                                                     .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAgorasti}, _
                                  21)
            '[Δια] Σκοπός διακίνηση ΔιαΣκοπός διακίνησης
            .SetValue(New OC With {.Clr = Color.Red, .Description = IIf(Locale = Language.Greek, "Σκοπός διακίνησης", ""), _
                       .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.dia_DispatchPurpose_86, _
                                             .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataDiakininsis}, _
                         22)
            '[Δια] Ώρα παράδωσης ή έναρξης αποστολής ΔιαΏρα παράδωσης ή έναρξης αποστολής
            .SetValue(New OC With {.Clr = Color.Red, .Description = IIf(Locale = Language.Greek, "Ώρα παράδωσης ή έναρξης αποστολής", ""), _
                               .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.dia_DispatchStartTimeDeliveryTime_87, _
                                                     .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataDiakininsis}, _
                                  23)
            '[Δια] Αρ. Κυκλοφορίας 1ου οχήματος ΔιαΑριθμός Κυκλοφορίας οχήματος
            .SetValue(New OC With {.Clr = Color.Red, .Description = IIf(Locale = Language.Greek, "Αρ. Κυκλοφορίας 1ου οχήματος", ""), _
                                 .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.dia_VehiclePlateNr_88, _
                                                       .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataDiakininsis}, _
                       24)
            '[Παραλήπτης] Επωνυμία επιχείρησης [TaxRegistryName] 
            .SetValue(New OC With {.Clr = Color.Green, .Description = IIf(Locale = Language.Greek, "Επωνυμία επιχείρησης", ""), _
                                 .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.par_TaxRegistryVATNumberDataRegName_113, _
                                                       .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataParalipti}, _
                       25)
            '[Παραλήπτης] Α.Φ.Μ. [TaxRegistryVATNumber]
            .SetValue(New OC With {.Clr = Color.Green, .Description = IIf(Locale = Language.Greek, "Α.Φ.Μ.", ""), _
                                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.par_TaxRegistryVATNumberDataVATNr_114, _
                                                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataParalipti}, _
                          26)
            '[Παραλήπτης] Ονομασία Δ.Ο.Υ. DATA APOLOGISTIKIS TaxRegistryLocalTaxOfficeName
            .SetValue(New OC With {.Clr = Color.Green, .Description = IIf(Locale = Language.Greek, "Ονομασία Δ.Ο.Υ.", ""), _
                                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.par_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_116, _
                                                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataParalipti}, _
                          27)

            '[Αντηδρών] Στοιχεία σύμβασης - Περιγραφή σύμβασης                AntideontasDataContractContractDescription
            .SetValue(New OC With {.Clr = Color.HotPink, .Description = IIf(Locale = Language.Greek, "Στοιχεία σύμβασης - Περιγραφή σύμβασης", ""), _
                                  .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ana_ContractDataContractDescription_130, _
                                                        .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAnadoxos}, _
                          28)

            '[Αντηδρών] Στοιχεία σύμβασης - Αριθμός σύμβασης 
            .SetValue(New OC With {.Clr = Color.HotPink, .Description = IIf(Locale = Language.Greek, "Στοιχεία σύμβασης - Αριθμός σύμβασης", ""), _
                                  .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ana_ContractDataContractNr_130, _
                                                        .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAnadoxos}, _
                          29)

            '[Αντηδρών] Στοιχεία σύμβασης - Ημερομηνία σύμβασης [ContractDateContractDate]
            .SetValue(New OC With {.Clr = Color.HotPink, .Description = IIf(Locale = Language.Greek, "Στοιχεία σύμβασης - Ημερομηνία σύμβασης", ""), _
                                  .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ana_ContractDataContractDate_130, _
                                                        .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAnadoxos, .Toolstrip = True}, _
                          30)
            ' [Αντηδρών] Επωνυμία επιχείρησης [TaxRegistryName] 
            .SetValue(New OC With {.Clr = Color.HotPink, .Description = IIf(Locale = Language.Greek, "Επωνυμία επιχείρησης", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ana_TaxRegistryVATNumberDataRegName_131, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAnadoxos}, _
          31)
            '[Αντηδρών] Α.Φ.Μ. [TaxRegistryVATNumber]
            .SetValue(New OC With {.Clr = Color.HotPink, .Description = IIf(Locale = Language.Greek, "Α.Φ.Μ.", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ana_TaxRegistryVATNumberDataVATNr_132, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAnadoxos}, _
          32)
            '[Αντηδρών] Ονομασία Δ.Ο.Υ. [TaxRegistryLocalTaxOfficeCode]
            .SetValue(New OC With {.Clr = Color.HotPink, .Description = IIf(Locale = Language.Greek, "Ονομασία Δ.Ο.Υ.", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ana_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeCode_134, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAnadoxos}, _
          33)
            '[Αντηδρών] Ονομασία - Περιγραφή κύριας δραστηριότητας [AntideontasMainActivityNameDescription]
            .SetValue(New OC With {.Clr = Color.HotPink, .Description = IIf(Locale = Language.Greek, "Ονομασία - Περιγραφή κύριας δραστηριότητας", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ana_TaxRegistryMainActivityNameDescription_135, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataAnadoxos}, _
          34)


            '[Εντολέας] Επωνυμία επιχείρησης [TaxRegistryName] 
            .SetValue(New OC With {.Clr = Color.DarkViolet, .Description = IIf(Locale = Language.Greek, "Επωνυμία επιχείρησης", ""), _
                               .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ent_TaxRegistryVATNumberDataRegName_149, _
                                                     .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataEntolea}, _
                          35)

            ' [Εντολέας] Α.Φ.Μ. [TaxRegistryVATNumber]
            .SetValue(New OC With {.Clr = Color.DarkViolet, .Description = IIf(Locale = Language.Greek, "Α.Φ.Μ.", ""), _
                               .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ent_TaxRegistryVATNumberDataVATNr_150, _
                                                     .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataEntolea}, _
                              36)
            '[Εντολέας] Ονομασία Δ.Ο.Υ.   
            .SetValue(New OC With {.Clr = Color.DarkViolet, .Description = IIf(Locale = Language.Greek, "Ονομασία Δ.Ο.Υ.", ""), _
                                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ent_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_152, _
                                                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataEntolea}, _
                          37)

            ' [Εντολέας] Ονομασία - Περιγραφή κύριας δραστηριότητας [MainActivityNameDescription - is the same]
            .SetValue(New OC With {.Clr = Color.DarkViolet, .Description = IIf(Locale = Language.Greek, "Ονομασία - Περιγραφή κύριας δραστηριότητας", ""), _
                                    .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ent_TaxRegistryMainActivityNameDescription_153, _
                                                          .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataEntolea}, _
                           38)

            '[Αποστολέας] Επωνυμία επιχείρησης [TaxRegistryName] 
            .SetValue(New OC With {.Clr = Color.Lime, .Description = IIf(Locale = Language.Greek, "Επωνυμία επιχείρησης", ""), _
                               .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.apo_TaxRegistryVATNumberDataRegName_166, _
                                                     .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataApostolea}, _
                          39)
            ' 								[Αποστολέας] Α.Φ.Μ. [TaxRegistryVATNumber]
            .SetValue(New OC With {.Clr = Color.Lime, .Description = IIf(Locale = Language.Greek, "Α.Φ.Μ.", ""), _
                               .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.apo_TaxRegistryVATNumberDataVATNr_167, _
                                                     .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataApostolea}, _
                              40)
            '[Αποστολέας] Ονομασία Δ.Ο.Υ.   
            .SetValue(New OC With {.Clr = Color.Lime, .Description = IIf(Locale = Language.Greek, "Ονομασία Δ.Ο.Υ.", ""), _
                               .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.apo_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_169, _
                                                     .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataApostolea}, _
                          41)
            '[Αποστολέας] Ονομασία - Περιγραφή κύριας δραστηριότητας[MainActivityNameDescription]
            .SetValue(New OC With {.Clr = Color.Lime, .Description = IIf(Locale = Language.Greek, "Ονομασία - Περιγραφή κύριας δραστηριότητας", ""), _
                               .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.apo_TaxRegistryMainActivityNameDescription_170, _
                                                     .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.DataApostolea}, _
                          42)

            ' From entry 43 onward, every Parent is _DataType.NULL again, as for entries 0 to 4.
            ' This serial-number entry is hidden and has both Greek and English labels.
            .SetValue(New OC With {.Clr = Color.Maroon, .Description = IIf(Locale = Language.Greek, "S/N ΕΑΦΔΣΣ", "ESD Serial number"), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.EAFDSS_SN, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
          43)

            ' Entry 44 is visible and required with Order 3. Together with entries 13 and 19
            ' (Order 1 and 2), it falls between the keyword's Order 0 and the currency's Order 4.
            .SetValue(New OC With {.Clr = Color.IndianRed, .Description = IIf(Locale = Language.Greek, "Αριθμός Πιστοποίησης πελάτη (Κάρτα Συλλογής Αποδείξεων)", "Customer Certification Number (Card or Receipts Collection)"), _
                    .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.KartaSillogisApodeiksewn, .Required = True, .Order = 3, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                          44)

            ' Entry 45 is visible and on the toolstrip but not required. It is the only entry from
            ' 43 onward that is visible without also being required or being an item-line column.
            .SetValue(New OC With {.Clr = Color.LemonChiffon, .Description = IIf(Locale = Language.Greek, "Διεύθυνση email πελάτη", "Receiver email address"), _
                  .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.ReceiverEmail, _
                        .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Toolstrip = True, .Parent = _DataType.NULL}, _
                        45)

            ' Entries 46 to 52 are hidden, enabled, alphanumeric and not required. They differ
            ' only in colour, label and Enu, apart from the flags noted on entries 48 and 49.
            .SetValue(New OC With {.Clr = Color.OrangeRed, .Description = IIf(Locale = Language.Greek, "Ημερομηνία και ώρα", "Date and Time"), _
                      .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.Hmerominia, _
                            .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                          46)

            ' Colour DarkOrange is also used by entries 63 and 72. Colours in this table are not
            ' unique per entry, so code that needs to identify an entry must use Enu or the index,
            ' not Clr.
            .SetValue(New OC With {.Clr = Color.DarkOrange, .Description = IIf(Locale = Language.Greek, "Α/Α Ημερήσιων αποδείξεων", "Daily receipts serial number"), _
                  .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.AA_HmerisiwnApodeiksewn, _
                        .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                          47)

            ' Entry 48 is the one entry that sets Toolstrip = False explicitly. This has the same
            ' value as leaving it unset, as most entries do.
            .SetValue(New OC With {.Clr = Color.Gold, .Description = IIf(Locale = Language.Greek, "A/A Προοδευτικών αποδείξεων", "Progressive receipts serial number"), _
                  .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.AA_ProodeftikwnApodeiksewn, .Toolstrip = False, _
                        .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                          48)

            ' Entry 49 is the only entry in the table with Enabled = False. Every other entry sets
            ' Enabled = True.
            .SetValue(New OC With {.Clr = Color.Olive, .Description = IIf(Locale = Language.Greek, "Είδος φορολογικού στοιχείου", "Tax information type"), _
                  .Properties = New _FieldProperties, .Enabled = False, .Visible = False, .Enu = OC.EnumFields.EidosForologikouStoixeiou, _
                        .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                          49)

            .SetValue(New OC With {.Clr = Color.Green, .Description = IIf(Locale = Language.Greek, "Σειρά θεώρησης", "TODO"), _
                       .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.SeiraTheorisis, _
                            .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                          50)

            .SetValue(New OC With {.Clr = Color.Lime, .Description = IIf(Locale = Language.Greek, "Ημερήσιος Αριθμός Φορολογικού Στοιχείου", "Daily Number of Tax Information"), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.HmerisiosArithmosForologikouStoixeiou, _
                         .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                           51)

            .SetValue(New OC With {.Clr = Color.Aqua, .Description = IIf(Locale = Language.Greek, "Προοδευτικός Αριθμός Φορολογικού Στοιχείου", "Progressive Number of Tax Information"), _
                 .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.ProodeftikosArithmosForologikouStoixeiou, _
                       .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                         52)

            ' Entries 53 to 57 are the net amounts A to E. They are the only numeric-typed entries
            ' with the euro image, all hidden and not required. Of the five, only entry 57 sets
            ' Toolstrip.
            .SetValue(New OC With {.Clr = Color.SteelBlue, .Description = IIf(Locale = Language.Greek, "Καθαρό ποσό Α", "Net Amount A"), _
                                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.VatAAmount, .Img = My.Resources.euro, _
                                   .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Parent = _DataType.NULL}, _
            53)

            .SetValue(New OC With {.Clr = Color.MidnightBlue, .Description = IIf(Locale = Language.Greek, "Καθαρό ποσό Β", "Net Amount B"), _
                      .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.VatBAmount, .Img = My.Resources.euro, _
                          .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Parent = _DataType.NULL}, _
            54)

            .SetValue(New OC With {.Clr = Color.DarkViolet, .Description = IIf(Locale = Language.Greek, "Καθαρό ποσό Γ", "Net Amount C"), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.VatCAmount, .Img = My.Resources.euro, _
                        .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Parent = _DataType.NULL}, _
            55)

            .SetValue(New OC With {.Clr = Color.Fuchsia, .Description = IIf(Locale = Language.Greek, "Καθαρό ποσό Δ", "Net Amount D"), _
                       .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.VatDAmount, .Img = My.Resources.euro, _
                            .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Parent = _DataType.NULL}, _
            56)

            ' Entry 57 (net amount E) is the only net-amount entry shown on the toolstrip.
            .SetValue(New OC With {.Clr = Color.Crimson, .Description = IIf(Locale = Language.Greek, "Καθαρό ποσό Ε", "Net Amount E"), _
                       .Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.VatEAmount, .Img = My.Resources.euro, _
                              .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Toolstrip = True, .Parent = _DataType.NULL}, _
              57)

            ' Entries 58 to 64 are the visible item-line columns. Entries 58, 59, 60, 61, 62 and
            ' 64 each get a fresh _Details object, while entry 63 (VAT percent) gets none. Entries
            ' 61 to 64 are required with Order 10, 11, 12 and 15. Entry 58 is the only item column
            ' with a numeric field type; the quantity, VAT and price columns are typed
            ' alphanumeric.
            .SetValue(New OC With {.Clr = Color.DarkGreen, .Description = IIf(Locale = Language.Greek, "Αύξων αριθμός", "Index"), _
                  .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.ItmIndex, _
                        .Img = Nothing, .Details = New _Details, _
                              .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Parent = _DataType.NULL}, _
                    58)
            'ItmCode
            .SetValue(New OC With {.Clr = Color.DarkSlateBlue, .Description = IIf(Locale = Language.Greek, "Κωδικός είδους", "Product ID"), _
                       .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.ItmCode, _
                                       .Img = Nothing, .Details = New _Details, _
                                              .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                                  59)
            'ItmDescription
            .SetValue(New OC With {.Clr = Color.Green, .Description = IIf(Locale = Language.Greek, "Περιγραφή", "Description"), _
                  .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.ItmDescription, _
                        .Img = Nothing, .Details = New _Details, _
                              .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                    60)
            'ItmQuantity
            .SetValue(New OC With {.Clr = Color.DimGray, .Description = IIf(Locale = Language.Greek, "Πoσότητα", "Quantity"), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.ItmQuantity, .Required = True, .Order = 10, _
                         .Img = Nothing, .Details = New _Details, _
                             .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                  61)
            'ItmVat
            .SetValue(New OC With {.Clr = Color.Gold, .Description = IIf(Locale = Language.Greek, "Φ.Π.Α. (Αξία)", "V.A.T."), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.ItmVat, .Required = True, .Order = 11, _
                         .Img = Nothing, .Details = New _Details, _
                             .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                    62)
            'ItmVatPercent
            .SetValue(New OC With {.Clr = Color.DarkOrange, .Description = IIf(Locale = Language.Greek, "Συντελεστής ΦΠΑ (%)", "Vat (%)"), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.VatPercent, .Required = True, .Order = 12, _
                     .Img = Nothing, .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                        63)
            'ItmPrice
            .SetValue(New OC With {.Clr = Color.LightCyan, .Description = IIf(Locale = Language.Greek, "Τιμή", "Price"), _
                          .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.ItmPrice, .Required = True, .Order = 15, _
                                .Img = Nothing, .Details = New _Details, _
                                      .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                            64)

            'VatA
            .SetValue(New OC With {.Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.VatA, .Description = IIf(Locale = Language.Greek, "ΦΠΑ Α", "VAT A"), _
                                   .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Parent = _DataType.NULL}, _
            65)
            'VatB
            .SetValue(New OC With {.Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.VatB, .Description = IIf(Locale = Language.Greek, "ΦΠΑ Β", "VAT B"), _
                                  .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Parent = _DataType.NULL}, _
            66)
            'VatC
            .SetValue(New OC With {.Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.VatC, .Description = IIf(Locale = Language.Greek, "ΦΠΑ Γ", "VAT C"), _
                                   .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Parent = _DataType.NULL}, _
            67)
            'VatD
            .SetValue(New OC With {.Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.VatD, .Description = IIf(Locale = Language.Greek, "ΦΠΑ Δ", "VAT D"), _
                                   .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Parent = _DataType.NULL}, _
            68)
            'Γενικό σύνολο - GenikoSynoloForologikouStoixeiou
            .SetValue(New OC With {.Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.GenikoSynoloForologikouStoixeiou, .Description = IIf(Locale = Language.Greek, "Γενικό Σύνολο Φορολογικού Στοιχείου", "General Total of Tax Information"), _
                                  .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeNumeric), .Parent = _DataType.NULL}, _
            69)

            'PAHPS (ESDNONW B+)
            .SetValue(New OC With {.Properties = New _FieldProperties, .Enabled = True, .Visible = False, .Enu = OC.EnumFields.PAHPS, .Description = IIf(Locale = Language.Greek, "ΠΑΗΨΣ (ψηφιακή υπογραφή)", "ESD Digital signature"), _
                                  .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
            70)

            ' Entries 71 to 73 are visible, required and labelled only in Greek, with Order 13, 14
            ' and 15. Entries 65 to 70 just above set no Clr, so they keep Color's default value,
            ' and they are hidden and not required.
            .SetValue(New OC With {.Clr = Color.DarkMagenta, .Description = IIf(Locale = Language.Greek, "Αριθμός απαλλαγής", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.ArithmosApallagis, .Required = True, .Order = 13, _
                         .Img = Nothing, .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                           71)
            'PosoParakratisis
            .SetValue(New OC With {.Clr = Color.DarkOrange, .Description = IIf(Locale = Language.Greek, "Ποσό παρακράτησης", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.PosoParakratisis, .Required = True, .Order = 14, _
                         .Img = Nothing, .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                           72)
            'PosoEkptwsis
            .SetValue(New OC With {.Clr = Color.DarkMagenta, .Description = IIf(Locale = Language.Greek, "Ποσό έκπτωσης", ""), _
                   .Properties = New _FieldProperties, .Enabled = True, .Visible = True, .Enu = OC.EnumFields.PosoEkptwsis, .Required = True, .Order = 15, _
                         .Img = Nothing, .FieldType = New _FieldType(Locale, _FieldType.FTypeEnum.TypeAlphaNumeric), .Parent = _DataType.NULL}, _
                           73)
        End With

        ListArray = ListArray

        ' On the training branch, the freshly built ListArray goes to frmTraining along with the
        ' input, locale, training path, SuperList, Output and the shared path values. DoNotUpload,
        ' DebugOutput and DocProperties are not assigned here, so they keep their defaults.
        If DoTrain = True Then
            ' The argument order must match frmTraining's constructor. A literal False is passed
            ' in the position just before chkCheckCustomerVat, so the training form does not
            ' receive this constructor's Original or ReadFromStream arguments.
            Dim Simpa As New frmTraining(Input, ListArray, Locale, TrainingPath, SuperList, _
                                         Output, txtDBpath, FileName, False, chkCheckCustomerVat, IsSynevan)
        Else
            ' With no Output to fill, parsing is skipped and the constructor returns with the
            ' table built but no results copied. SuperList has already been confirmed to be
            ' non-Nothing, because DoTrain is False on this branch.
            If Output Is Nothing Then Exit Sub

            ' The parser receives SuperList and the raw input but not ListArray, so the field
            ' table built above is used only by the training branch in this constructor. DoTrain
            ' is always False at this point, and Original, ReadFromStream, chkCheckCustomerVat and
            ' IsSynevan are passed through unchanged.
            Dim Parser As New Parser(Input, SuperList, Output, Locale, DoTrain, Original, ReadFromStream, _
                                     chkCheckCustomerVat, IsSynevan)

            ' These three reads must come after the Parser constructor has run, since they copy
            ' its results into this instance. DebugOutput is written to the backing field,
            ' bypassing the public setter.
            DoNotUpload = Parser.DoNotUpload()
            _DebugOutput = Parser.DebugOutput()
            ' Replaces any earlier DocProperties value with the parser's own. Entry 0's
            ' DocProperties in ListArray is not touched.
            DocProperties = Parser.DocProperties
        End If
    End Sub

    Private Sub GetParentDesvription()

    End Sub
#Region " IDisposable Support "

    ''' <summary>
    ''' This code added by Visual Basic to correctly implement the disposable pattern.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The first call enters this block and later calls skip it. Because the disposing branch
        ' contains no release steps, the only lasting effect is the flag set below.
        If Not Me.Disposed Then
            If disposing Then
            End If
        End If
        ' Set whether or not disposing is True, so a finalizer-driven call (disposing = False)
        ' also marks the instance as disposed.
        Me.Disposed = True
    End Sub

    ''' <summary>
    ''' This code added by Visual Basic to correctly implement the disposable pattern.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this instance, including one a derived
        ' class might add. Dispose(True) has already done all the cleanup the pattern expects.
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
