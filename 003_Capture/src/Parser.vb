' Parses captured document text into a FieldName record by matching it against a list of
' XmlFileLoad templates, each a list of OC fields that give a 1-based row, a column offset and a
' length. The main constructor picks the first template whose first field's text sits at its
' recorded position, then either reads a semicolon-separated first line or walks the template's
' fields, copying each cut value into Output and appending a labelled line to DebugOutput. Rows
' between the START_BLOCK and END_BLOCK markers become _Details items in ExtractDetails, and
' Summarize folds them into per-rate net and VAT totals whose signs UpdateProsima then adjusts.
' Failed checks set DoNotUpload, and most of them also show a message box. A second constructor
' fills the signature fields of a FieldName from a space-separated signature string.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization
''' <summary>
''' Inherits OC, so a parser carries the same field members as the template fields it reads. Fields
''' marked NonSerialized hold per-parse state; PaperKind, DoNotUpload, _IsRollo, VatIncludedInPrice
''' and DocProperties are the parts kept when an instance is serialized.
''' </summary>
<Serializable()> _
Public Class Parser
    Inherits OC
    Implements IDisposable
    ''' <summary>
    ''' Set by Dispose(Boolean) on its first call; nothing else in the class reads it.
    ''' </summary>
    Private Disposed As [Boolean] = False
    ''' <summary>
    ''' Chosen in the main constructor from the IsRollo argument; Rollo lets an END_BLOCK field be
    ''' taken as the end marker even when its text is not found at its recorded position.
    ''' </summary>
    Public Property PaperKind As frmTraining.PaperKin
    <NonSerialized()> Private _FName As FieldName
    <NonSerialized()> Private _DebugOutput As String
    ''' <summary>
    ''' Marker for "no line or no value": GetLineByIndex returns it for a missing row, and Extract
    ''' and DO_F return an empty result when handed it.
    ''' </summary>
    Private Const Dummy As String = ""
    ''' <summary>
    ''' Default padding character that Kagkela uses to build the section title lines in DebugOutput.
    ''' </summary>
    Private Const KChar As String = "#"
    <NonSerialized()> Private _Locale As Language
    ''' <summary>
    ''' Per-call copy of the ten rates held in Output.VATRates, taken in the main constructor;
    ''' Summarize compares each item's percentage against these values to pick a bucket A to E.
    ''' </summary>
    <NonSerialized()> Private VATRates As _VATRates
    ''' <summary>
    ''' _DoTrain makes DO_F return nothing, so no header-field lines reach DebugOutput;
    ''' _ReadFromStream is stored here, but the stream branch is chosen by
    ''' DocProperties._ReadFromStream instead.
    ''' </summary>
    <NonSerialized()> Private _DoTrain, _ReadFromStream As Boolean
    ''' <summary>
    ''' Starts False in the main constructor and is set True by any failed check; nothing in the
    ''' class sets it back to False after that.
    ''' </summary>
    Private _DoNotUpload As Boolean
    Private _IsRollo As Boolean
    ''' <summary>
    ''' Set True by the template search as soon as a template's first field matches a line of the
    ''' input.
    ''' </summary>
    <NonSerialized()> Private Found As Boolean
    ''' <summary>
    ''' Taken from DocProperties._VatIncluded at the start of Summarize; when True, item prices are
    ''' treated as gross and split into net and VAT, and when False they are treated as net.
    ''' </summary>
    Private VatIncludedInPrice As Boolean = False

    Public Property FName As FieldName
        Get
            Return _FName
        End Get
        Set(value As FieldName)
            _FName = value
        End Set
    End Property

    ''' <summary>
    ''' Human-readable report of everything parsed, built up piece by piece across the constructor,
    ''' DO_F, ExtractDetails and DisplayTotalAmountsInDebug; the constructor resets it before each
    ''' parse pass.
    ''' </summary>
    Public Property DebugOutput As String
        Get
            Return _DebugOutput
        End Get
        Set(value As String)
            _DebugOutput = value
        End Set
    End Property

    Public Property DoNotUpload() As Boolean
        Get
            Return _DoNotUpload
        End Get
        Set(value As Boolean)
            _DoNotUpload = value
        End Set
    End Property

    ''' <summary>
    ''' Properties of the matched template, copied from its first field; they decide stream mode,
    ''' whether VAT is included in prices, and the minimum length a detail row must have.
    ''' </summary>
    Public Property DocProperties As _DocProperties

    ''' <summary>
    ''' Cuts one field value out of a single input line. ExOffset moves the cut right to skip the
    ''' leading line-break characters that GetLineByIndex leaves on a line.
    ''' </summary>
    Private Function Extract(LineByIndex As String, Item As OC, ExOffset As Int32) As String
        If LineByIndex = Dummy Then
            Return ""
        Else

            Dim result As String
            Try
                ' Example: SelectionOffset 10, ExOffset 1 and SelectionLength 5 take characters 11
                ' to 15, trimmed. If that range runs past the end of the line, Substring throws
                ' and the catch returns an empty string, so a short line yields an empty value and
                ' never an error.
                result = LineByIndex.Substring(Item.Properties.SelectionOffset + ExOffset, Item.Properties.SelectionLength).Trim
            Catch ex As Exception
                Return ""
            End Try
            Return result
        End If

    End Function
    ''' <summary>
    ''' Formats one header field for DebugOutput as "Description:&lt;tab&gt;value". The first field
    ''' of a given section kind also gets that section's padded title line above it.
    ''' </summary>
    Private Function DO_F(OP As OC, Output As String, Parent As _DataType) As String

        ' In training mode no report lines are produced at all.
        If _DoTrain = True Then Return ""

        If Output.Length = 0 Then Return ""

        If Output <> Dummy Then
            Dim TitleHeader As String = ""

            ' A title is added only while its text is not yet in DebugOutput, so each section
            ' heading appears once however many fields belong to it. Parents outside these four
            ' cases get no heading.
            Select Case Parent
                Case _DataType.DataAgorasti
                    If Not DebugOutput.Contains(C_DataAgorasti) Then
                        TitleHeader = Kagkela(C_DataAgorasti) & vbNewLine
                    End If

                Case _DataType.DataEkdoti
                    If Not DebugOutput.Contains(C_DataEkdoti) Then
                        TitleHeader = Kagkela(C_DataEkdoti) & vbNewLine
                    End If

                Case _DataType.NULL
                    If Not DebugOutput.Contains(C_NULL) Then
                        TitleHeader = Kagkela(C_NULL) & vbNewLine
                    End If

                Case _DataType.VasikaStoixeia
                    If Not DebugOutput.Contains(C_VasikaStoixeia) Then
                        TitleHeader = Kagkela(C_VasikaStoixeia) & vbNewLine
                    End If

            End Select
            Return TitleHeader & OP.Description & ":" & vbTab & Output & vbNewLine
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Section titles. DO_F uses four of them both as heading text and as the marker it searches
    ''' DebugOutput for to see whether the heading is already there.
    ''' </summary>
    Public Const C_DataAgorasti As String = "Στοιχεία Αγοραστή"
    Public Const C_DataAnadoxos As String = "Στοιχεία Αναδόχου Τιμολόγησης"
    Public Const C_DataApostolea As String = "Στοιχεία Αποστολέα"
    Public Const C_DataDiakininsis As String = "Στοιχεία Διακίνησης"
    Public Const C_DataEkdoti As String = "Στοιχεία Εκδότη"
    Public Const C_DataEntolea As String = "Στοιχεία Εντολέα"
    Public Const C_DataParalipti As String = "Στοιχεία παραλήπτη"
    Public Const C_NULL As String = "Γενικά Στοιχεία"
    Public Const C_VasikaStoixeia As String = "Βασικά Στοιχεία"

    ''' <summary>
    ''' Creates a parser that has parsed nothing; every field keeps its default value.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Main parse entry. Output is filled in place. Xml lists candidate templates, tried in order.
    ''' DoTrain suppresses the header report, Original decides between the template's invoice code
    ''' and a fixed copy code, chkCheckCustomerVat turns on the customer VAT-number check, and
    ''' IsRollo sets the paper kind. Callers read DoNotUpload afterwards to learn whether any check
    ''' failed.
    ''' </summary>
    Sub New(Input As String, Xml As List(Of XmlFileLoad), ByRef Output As FieldName, _
            Locale As Language,
            DoTrain As [Boolean],
            Original As [Boolean],
            ReadFromStream As [Boolean],
            chkCheckCustomerVat As Boolean,
            IsRollo As Boolean)

        DoNotUpload = False
        _Locale = Locale
        _DoTrain = DoTrain
        _ReadFromStream = ReadFromStream
        _IsRollo = IsRollo

        If _IsRollo = True Then
            PaperKind = frmTraining.PaperKin.Rollo
        Else
            PaperKind = frmTraining.PaperKin.A4
        End If

        ' Copies the ten rates, the normal A to E rates and their "sm" variants, so that Summarize
        ' can bucket each item by comparing its percentage against them.
        VATRates = New _VATRates(Output.VATRates.VATA, _
                                 Output.VATRates.VATB, _
                                 Output.VATRates.VATC, _
                                 Output.VATRates.VATD, _
                                 Output.VATRates.VATE, _
                                 Output.VATRates.VATAsm, _
                                 Output.VATRates.VATBsm, _
                                 Output.VATRates.VATCsm, _
                                 Output.VATRates.VATDsm, _
                                 Output.VATRates.VATEsm)

        Dim oListC() As OC = Nothing
        ' Clears any items left from a previous parse, so reusing the same Output does not add the
        ' old rows into the new totals.
        Output.DetailsList.Clear()

        ' Splitting on CR alone leaves the LF of each CR LF pair at the start of the next element,
        ' which is why the loops below shift column offsets by one for lines that begin with LF.
        Dim EachLine() As String = Input.Split(vbCr)
        Dim ShiftOffset As Int32 = 0
        Found = False

        ' Template selection: each template's first field acts as an anchor. It matches when its
        ' SelectedText appears at its exact offset in any input line, and the first template that
        ' matches wins. Later templates are not examined once Found is True.
        For x As Int32 = 0 To Xml.Count - 1
            If Found = True Then Exit For
            Dim NCP As Int32 = x
            oListC = (From c In Xml(NCP).List Select c).ToArray
            For Each el As String In EachLine
                ' Example: the element LF followed by "ABC", with an anchor at offset 0 and length
                ' 3, is compared from index 1, so the comparison sees "ABC".
                If el.ToString.StartsWith(vbNewLine) Or el.ToString.StartsWith(vbLf) Then
                    ShiftOffset = 1
                Else
                    ShiftOffset = 0
                End If

                ' Bounds guard so that Substring cannot throw. Example: offset 5, length 4 and
                ' shift 1 need a line of at least 10 characters; shorter lines are skipped.
                If Not oListC(0).Properties.SelectionOffset + ShiftOffset + oListC(0).Properties.SelectionLength > el.Length Then
                    ' An anchor without SelectedText can never match, so a template whose first
                    ' field has no text is never chosen.
                    If Not oListC(0).Properties.SelectedText Is Nothing AndAlso el.Substring(oListC(0).Properties.SelectionOffset + ShiftOffset, oListC(0).Properties.SelectionLength) = oListC(0).Properties.SelectedText Then
                        oListC = (From c In Xml(NCP).List Select c).ToArray
                        Found = True
                        Exit For
                    End If
                End If
            Next
        Next

        ' No template fits the input: the parse stops here with Output holding only the cleared
        ' details list and DoNotUpload set.
        If Found = False Then
            DoNotUpload = True
            Exit Sub
        End If

        DocProperties = oListC(0).DocProperties

        ' Stream mode reads the first line as semicolon-separated values instead of using
        ' positions. It needs more than 21 fields; otherwise control falls through to positional
        ' parsing below. Field 2 is not read.
        If DocProperties._ReadFromStream = True Then
            Dim EachLine1() As String = Input.Split(vbCr)
            If EachLine1(0).Contains(";") Then
                Dim Fields() As String = EachLine1(0).Split(";")
                DebugOutput = ""
                If Fields.Length > 21 Then
                    ' The label is Greek only for the Greek locale; every other locale gets a
                    ' single space in its place.
                    DebugOutput &= If(Locale = Language.Greek, "Α.Φ.Μ. Εκδότη: ", " ") & vbTab & Fields(0) & vbNewLine
                    Output.ekd_TaxRegistryVATVATNr_27 = Fields(0)

                    DebugOutput &= If(Locale = Language.Greek, "Α.Φ.Μ. Παραλήπτη: ", " ") & vbTab & Fields(1) & vbNewLine
                    Output.ago_TaxRegistryVATVATNr_66 = Fields(1)

                    DebugOutput &= If(Locale = Language.Greek, "Αριθμός κάρτας Αποδείξεων πελάτη: ", " ") & vbTab & Fields(3) & vbNewLine
                    Output.KartaSillogisApodeiksewn = Fields(3)

                    DebugOutput &= If(Locale = Language.Greek, "Ημερομηνία και ώρα: ", " ") & vbTab & Fields(4) & vbNewLine
                    Output.Hmerominia = Fields(4)

                    DebugOutput &= If(Locale = Language.Greek, "Α/Α Ημερήσιων σημάνσεων: ", " ") & vbTab & Fields(5) & vbNewLine
                    Output.AA_HmerisiwnApodeiksewn = Fields(5)

                    DebugOutput &= If(Locale = Language.Greek, "Α/Α Προοδευτικών σημάνσεων: ", " ") & vbTab & Fields(6) & vbNewLine
                    Output.AA_ProodeftikwnApodeiksewn = Fields(6)

                    DebugOutput &= If(Locale = Language.Greek, "Αριθμός Ζ: ", " ") & vbTab & Fields(7) & vbNewLine
                    Output.Z_NUMBER = Fields(7)

                    DebugOutput &= If(Locale = Language.Greek, "Είδος Παραστατικού: ", " ") & vbTab & Fields(8) & vbNewLine
                    Output.EidosForologikouStoixeiou = Fields(8)

                    DebugOutput &= If(Locale = Language.Greek, "Σειρά θεώρησης: ", " ") & vbTab & Fields(9) & vbNewLine
                    Output.SeiraTheorisis = Fields(9)

                    DebugOutput &= If(Locale = Language.Greek, "Αριθμός παραστατικού: ", " ") & vbTab & Fields(10) & vbNewLine
                    Output.vas_DocumentSequentialNr_13 = Fields(10)

                    ' Amounts are assigned straight from the text fields into Output.Vat, with no
                    ' rounding and no sign adjustment, because stream mode returns before
                    ' Summarize runs.
                    DebugOutput &= If(Locale = Language.Greek, "Καθαρό ποσό Α: ", " ") & vbTab & Fields(11) & vbNewLine
                    Output.Vat.KatharoA = Fields(11)

                    DebugOutput &= If(Locale = Language.Greek, "Καθαρό ποσό Β: ", " ") & vbTab & Fields(12) & vbNewLine
                    Output.Vat.KatharoB = Fields(12)

                    DebugOutput &= If(Locale = Language.Greek, "Καθαρό ποσό Γ: ", " ") & vbTab & Fields(13) & vbNewLine
                    Output.Vat.KatharoC = Fields(13)

                    DebugOutput &= If(Locale = Language.Greek, "Καθαρό ποσό Δ: ", " ") & vbTab & Fields(14) & vbNewLine
                    Output.Vat.KatharoD = Fields(14)

                    DebugOutput &= If(Locale = Language.Greek, "Καθαρό ποσό Ε: ", " ") & vbTab & Fields(15) & vbNewLine
                    Output.Vat.KatharoE = Fields(15)

                    DebugOutput &= If(Locale = Language.Greek, "Φ.Π.Α. Α: ", " ") & vbTab & Fields(16) & vbNewLine
                    Output.Vat.FpaA = Fields(16)

                    DebugOutput &= If(Locale = Language.Greek, "Φ.Π.Α. Β: ", " ") & vbTab & Fields(17) & vbNewLine
                    Output.Vat.FpaB = Fields(17)

                    DebugOutput &= If(Locale = Language.Greek, "Φ.Π.Α. Γ: ", " ") & vbTab & Fields(18) & vbNewLine
                    Output.Vat.FpaC = Fields(18)

                    DebugOutput &= If(Locale = Language.Greek, "Φ.Π.Α. Δ: ", " ") & vbTab & Fields(19) & vbNewLine
                    Output.Vat.FpaD = Fields(19)

                    DebugOutput &= If(Locale = Language.Greek, "Γενικό Σύνολο παραστατικού: ", " ") & vbTab & Fields(20) & vbNewLine
                    Output.GenikoSynoloForologikouStoixeiou = Fields(20)


                    ' The last report line has no trailing newline, unlike the ones above it.
                    DebugOutput &= If(Locale = Language.Greek, "Κωδικός νομίσματος: ", " ") & vbTab & Fields(21)
                    Output.CurrencyCode = Fields(21)

                    ' Stream mode ends the parse here, so no detail rows, totals or sign rules
                    ' apply to it.
                    Exit Sub
                End If
            End If
        End If

        ' Filled with the template fields that mark the first and last rows of the item table; the
        ' detail extraction and the row-length measure both depend on their Row values.
        Dim STARTBLOCK_OC As OC = Nothing
        Dim ENDBLOCK_OC As OC = Nothing

        DebugOutput = ""
        ' Starts the report from scratch with a padded general-information title.
        DebugOutput &= Kagkela(If(Locale = Language.Greek, "ΓΕΝΙΚΕΣ ΠΛΗΡΟΦΟΡΙΕΣ ", "GENERAL INFORMATION ")) & vbTab & vbNewLine

        Dim sBuffer As String = Dummy
        Dim oBuffer As String = Dummy
        Dim BufferShift As Int32 = 0
        Try
            If IsNothing(oListC) = False Then
                ' Header pass: every template field is cut from its own row in turn. The detail
                ' fields are visited here as well, but they match none of the cases below.
                For Each XFields As OC In oListC
                    BufferShift = 0
                    ' Row is 1-based; row 0 or a row past the end of the input gives Dummy and so
                    ' an empty value.
                    sBuffer = GetLineByIndex(EachLine, XFields.Properties.Row)

                    If sBuffer <> Dummy Then
                        ' The checks run in this order so that a line starting with CR LF ends
                        ' with a shift of 2 and not 1.
                        If sBuffer.StartsWith(vbLf) Then BufferShift = 1
                        If sBuffer.StartsWith(vbCr) Then BufferShift = 1
                        If sBuffer.StartsWith(vbCrLf) Then BufferShift = 2
                    End If

                    oBuffer = Extract(sBuffer, XFields, BufferShift)

                    ' These two cases run even when nothing was cut, because their values come
                    ' from the template's document properties and not from the text.
                    Select Case XFields.Enu
                        Case OC.EnumFields.InvoiceType
                            ' When the document is not an original, a fixed code of 502 and a
                            ' fixed description are written instead, and no report line is added
                            ' for them.
                            If Original = True Then
                                Output.InvoiceCode = XFields.DocProperties._Invoice.Code.ToString
                                Output.INVOICE_DESCR = XFields.DocProperties._Invoice.Descr
                                DebugOutput &= DO_F(XFields, XFields.DocProperties._Invoice.Descr, XFields.Parent)
                            Else
                                Output.InvoiceCode = 502
                                Output.INVOICE_DESCR = "ΑΝΤΙΤΥΠΟ"
                            End If
                        Case OC.EnumFields.Currency
                            Output.CurrencyCode = XFields.DocProperties._Currency.Cur
                            DebugOutput &= DO_F(XFields, XFields.DocProperties._Currency.Descr, XFields.Parent)
                    End Select

                    ' Every case below needs non-empty text at the field's position; a field whose
                    ' position is blank leaves its Output member as it was.
                    If oBuffer <> Dummy Then
                        Select Case XFields.Enu

                            Case OC.EnumFields.EAFDSS_SN
                                ' Does not use the cut text. It only trims the SN_EAFDSS value
                                ' already in Output, such as the one the signature constructor
                                ' writes, and reports it.
                                Output.SN_EAFDSS = Output.SN_EAFDSS.Trim
                                DebugOutput &= DO_F(XFields, Output.SN_EAFDSS, XFields.Parent)

                            Case OC.EnumFields.KartaSillogisApodeiksewn
                                Output.KartaSillogisApodeiksewn = oBuffer
                                DebugOutput &= DO_F(XFields, Output.KartaSillogisApodeiksewn, XFields.Parent)

                            ' Matches and does nothing; the document-kind member is filled from
                            ' the Keyword field below.
                            Case OC.EnumFields.EidosForologikouStoixeiou


                            Case OC.EnumFields.Keyword
                                Output.EidosForologikouStoixeiou = oBuffer
                                DebugOutput &= DO_F(XFields, Output.EidosForologikouStoixeiou, XFields.Parent)
                            ' The block markers are recorded only when their text area is
                            ' non-empty; the rollo case further down relaxes this for the end
                            ' marker.
                            Case OC.EnumFields.START_BLOCK
                                STARTBLOCK_OC = XFields
                            Case OC.EnumFields.END_BLOCK
                                ENDBLOCK_OC = XFields
                            Case OC.EnumFields.ReceiverEmail
                                Output.ReceiverEmail = oBuffer
                                DebugOutput &= DO_F(XFields, Output.ReceiverEmail, XFields.Parent)
                            Case OC.EnumFields.HmerisiosArithmosForologikouStoixeiou
                                Output.HmerisiosArithmosForologikouStoixeiou = oBuffer
                                DebugOutput &= DO_F(XFields, Output.HmerisiosArithmosForologikouStoixeiou, XFields.Parent)
                            Case OC.EnumFields.ProodeftikosArithmosForologikouStoixeiou
                                Output.ProodeftikosArithmosForologikouStoixeiou = oBuffer
                                DebugOutput &= DO_F(XFields, Output.ProodeftikosArithmosForologikouStoixeiou, XFields.Parent)


                            Case OC.EnumFields.vas_Version_1 : Output.vas_Version_1 = oBuffer : DebugOutput &= DO_F(XFields, Output.vas_Version_1, XFields.Parent)
                            Case OC.EnumFields.vas_UniqueHashValue_2 : Output.vas_UniqueHashValue_2 = oBuffer : DebugOutput &= DO_F(XFields, Output.vas_UniqueHashValue_2, XFields.Parent)
                            Case OC.EnumFields.vas_CurrencyName_5 : Output.vas_CurrencyName_5 = oBuffer : DebugOutput &= DO_F(XFields, Output.vas_CurrencyName_5, XFields.Parent)
                            Case OC.EnumFields.vas_DocumentTypeName_7 : Output.vas_DocumentTypeName_7 = oBuffer : DebugOutput &= DO_F(XFields, Output.vas_DocumentTypeName_7, XFields.Parent)
                            Case OC.EnumFields.vas_InvoicingMethodName_10 : Output.vas_InvoicingMethodName_10 = oBuffer : DebugOutput &= DO_F(XFields, Output.vas_InvoicingMethodName_10, XFields.Parent)
                            Case OC.EnumFields.vas_DocumentCopyCopyTypeNamePurpose_11 : Output.vas_DocumentCopyCopyTypeNamePurpose_11 = oBuffer : DebugOutput &= DO_F(XFields, Output.vas_DocumentCopyCopyTypeNamePurpose_11, XFields.Parent)
                            Case OC.EnumFields.vas_DocumentSeriesNr_12 : Output.vas_DocumentSeriesNr_12 = oBuffer : DebugOutput &= DO_F(XFields, Output.vas_DocumentSeriesNr_12, XFields.Parent)
                            Case OC.EnumFields.vas_DocumentSequentialNr_13 : Output.vas_DocumentSequentialNr_13 = oBuffer : DebugOutput &= DO_F(XFields, Output.vas_DocumentSequentialNr_13, XFields.Parent)
                            Case OC.EnumFields.vas_DocumentIssueDate_21 : Output.vas_DocumentIssueDate_21 = IIf(oBuffer = "", "", oBuffer) : DebugOutput &= DO_F(XFields, Output.vas_DocumentIssueDate_21, XFields.Parent)

                            'ΣΤΟΙΧΕΙΑ ΕΚΔΟΤΗ
                            Case OC.EnumFields.ekd_TaxRegistryVATNumberDataRegName_24 : Output.ekd_TaxRegistryVATRegName_24 = oBuffer : DebugOutput &= DO_F(XFields, Output.ekd_TaxRegistryVATRegName_24, XFields.Parent)
                            Case OC.EnumFields.ekd_TaxRegistryVATNumberDataVATNr_27 : Output.ekd_TaxRegistryVATVATNr_27 = oBuffer : DebugOutput &= DO_F(XFields, Output.ekd_TaxRegistryVATVATNr_27, XFields.Parent)
                            Case OC.EnumFields.ekd_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_29 : Output.ekd_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_29 = oBuffer : DebugOutput &= DO_F(XFields, Output.ekd_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_29, XFields.Parent)
                            Case OC.EnumFields.ekd_TaxRegistryVATNumberDataActivityProfessionMainActivityNameDescription_30 : Output.ekd_TaxRegistryVATMainActivityNameDescription_30 = IIf(oBuffer = "", "", oBuffer) : DebugOutput &= DO_F(XFields, Output.ekd_TaxRegistryVATMainActivityNameDescription_30, XFields.Parent)
                            Case OC.EnumFields.ekd_GeneralTradersRegistryNumber_32 : Output.ekd_GeneralTradersRegistryNumber_32 = oBuffer : DebugOutput &= DO_F(XFields, Output.ekd_GeneralTradersRegistryNumber_32, XFields.Parent)
                            Case OC.EnumFields.ekd_BranchOfficeAddressMunicipalityMunicipalityName_51 : Output.ekd_BranchOfficeAddressMunicipalityMunicipalityName_51 = oBuffer : DebugOutput &= DO_F(XFields, Output.ekd_BranchOfficeAddressMunicipalityMunicipalityName_51, XFields.Parent)

                            'ΣΤΟΙΧΕΙΑ ΑΓΟΡΑΣΤΗ
                            Case OC.EnumFields.ago_TaxRegistryVATNumberDataRegName_60 : Output.ago_TaxRegistryVATRegName_60 = oBuffer : DebugOutput &= DO_F(XFields, Output.ago_TaxRegistryVATRegName_60, XFields.Parent)
                            Case OC.EnumFields.ago_TaxRegistryVATNumberDataVATNr_66
                                Output.ago_TaxRegistryVATVATNr_66 = IIf(oBuffer = "", "", oBuffer)
                                DebugOutput &= DO_F(XFields, Output.ago_TaxRegistryVATVATNr_66, XFields.Parent)
                                ' Customer VAT numbers are checked only when asked. A failure
                                ' flags the document and warns, except for invoice code 173, but
                                ' parsing goes on.
                                If chkCheckCustomerVat = True Then
                                    If CheckAFM(Output.ago_TaxRegistryVATVATNr_66) = False And DocProperties._Invoice.Code <> 173 Then
                                        DoNotUpload = True
                                        MessageBox.Show("Το πεδίο του ΑΦΜ πελάτη δεν είναι έγκυρο", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    End If
                                End If


                            Case OC.EnumFields.ago_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_68 : Output.ago_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_68 = oBuffer : DebugOutput &= DO_F(XFields, Output.ago_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_68, XFields.Parent)
                            Case OC.EnumFields.ago_TaxRegistryMainActivityNameDescription_72 : Output.ago_TaxRegistryMainActivityNameDescription_72 = oBuffer : DebugOutput &= DO_F(XFields, Output.ago_TaxRegistryMainActivityNameDescription_72, XFields.Parent)

                            'ΣΤΟΙΧΕΙΑ ΔΙΑΚΙΝΗΣΗΣ
                            Case OC.EnumFields.dia_DispatchPurpose_86 : Output.dia_DispatchPurpose_86 = oBuffer : DebugOutput &= DO_F(XFields, Output.dia_DispatchPurpose_86, XFields.Parent)
                            Case OC.EnumFields.dia_DispatchStartTimeDeliveryTime_87 : Output.dia_DispatchStartTimeDeliveryTime_87 = IIf(oBuffer = "", "", oBuffer) : DebugOutput &= DO_F(XFields, Output.dia_DispatchStartTimeDeliveryTime_87, XFields.Parent)
                            Case OC.EnumFields.dia_VehiclePlateNr_88 : Output.dia_VehiclePlateNr_88 = oBuffer : DebugOutput &= DO_F(XFields, Output.dia_VehiclePlateNr_88, XFields.Parent)

                            'ΣΤΟΙΧΕΙΑ ΠΑΡΑΛΗΠΤΗ
                            Case OC.EnumFields.par_TaxRegistryVATNumberDataRegName_113 : Output.par_TaxRegistryVATRegName_113 = oBuffer : DebugOutput &= DO_F(XFields, Output.par_TaxRegistryVATRegName_113, XFields.Parent)
                            Case OC.EnumFields.par_TaxRegistryVATNumberDataVATNr_114 : Output.par_TaxRegistryVATVATNr_114 = IIf(oBuffer = "", "", oBuffer) : DebugOutput &= DO_F(XFields, Output.par_TaxRegistryVATVATNr_114, XFields.Parent)
                            Case OC.EnumFields.par_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_116 : Output.par_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_116 = oBuffer : DebugOutput &= DO_F(XFields, Output.par_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_116, XFields.Parent)

                            'ΣΤΟΙΧΕΙΑ ΑΝΑΔΟΧΟΥ ΤΙΜΟΛΟΓΗΣΗΣ
                            Case OC.EnumFields.ana_ContractDataContractDescription_130 : Output.ana_ContractDataContractDescription_130 = oBuffer : DebugOutput &= DO_F(XFields, Output.ana_ContractDataContractDescription_130, XFields.Parent)
                            Case OC.EnumFields.ana_ContractDataContractNr_130 : Output.ana_ContractDataContractNr_130 = oBuffer : DebugOutput &= DO_F(XFields, Output.ana_ContractDataContractNr_130, XFields.Parent)
                            Case OC.EnumFields.ana_ContractDataContractDate_130 : Output.ana_ContractDataContractDate_130 = oBuffer : DebugOutput &= DO_F(XFields, Output.ana_ContractDataContractDate_130, XFields.Parent)
                            Case OC.EnumFields.ana_TaxRegistryVATNumberDataRegName_131 : Output.ana_TaxRegistryVATRegName_131 = oBuffer : DebugOutput &= DO_F(XFields, Output.ana_TaxRegistryVATRegName_131, XFields.Parent)
                            Case OC.EnumFields.ana_TaxRegistryVATNumberDataVATNr_132 : Output.ana_TaxRegistryVATVATNr_132 = IIf(oBuffer = "", "", oBuffer) : DebugOutput &= DO_F(XFields, Output.ana_TaxRegistryVATVATNr_132, XFields.Parent)
                            Case OC.EnumFields.ana_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeCode_134 : Output.ana_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeCode_134 = oBuffer : DebugOutput &= DO_F(XFields, Output.ana_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeCode_134, XFields.Parent)
                            Case OC.EnumFields.ana_TaxRegistryMainActivityNameDescription_135 : Output.ana_TaxRegistryMainActivityNameDescription_135 = oBuffer : DebugOutput &= DO_F(XFields, Output.ana_TaxRegistryMainActivityNameDescription_135, XFields.Parent)

                            'ΣΤΟΙΧΕΙΑ ΕΝΤΟΛΕΑ
                            Case OC.EnumFields.ent_TaxRegistryVATNumberDataRegName_149 : Output.ent_TaxRegistryVATRegName_149 = oBuffer : DebugOutput &= DO_F(XFields, Output.ent_TaxRegistryVATRegName_149, XFields.Parent)
                            Case OC.EnumFields.ent_TaxRegistryVATNumberDataVATNr_150 : Output.ent_TaxRegistryVATVATNr_150 = IIf(oBuffer = "", "", oBuffer) : DebugOutput &= DO_F(XFields, Output.ent_TaxRegistryVATVATNr_150, XFields.Parent)
                            Case OC.EnumFields.ent_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_152 : Output.ent_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_152 = oBuffer : DebugOutput &= DO_F(XFields, Output.ent_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_152, XFields.Parent)
                            Case OC.EnumFields.ent_TaxRegistryMainActivityNameDescription_153 : Output.ent_TaxRegistryMainActivityNameDescription_153 = oBuffer : DebugOutput &= DO_F(XFields, Output.ent_TaxRegistryMainActivityNameDescription_153, XFields.Parent)

                            'ΣΤΟΙΧΕΙΑ ΑΠΟΣΤΟΛΕΑ
                            Case OC.EnumFields.apo_TaxRegistryVATNumberDataRegName_166 : Output.apo_TaxRegistryVATRegName_166 = oBuffer : DebugOutput &= DO_F(XFields, Output.apo_TaxRegistryVATRegName_166, XFields.Parent)
                            Case OC.EnumFields.apo_TaxRegistryVATNumberDataVATNr_167 : Output.apo_TaxRegistryVATVATNr_167 = IIf(oBuffer = "", "", oBuffer) : DebugOutput &= DO_F(XFields, Output.apo_TaxRegistryVATVATNr_167, XFields.Parent)
                            Case OC.EnumFields.apo_TaxRegistryVATNumberDataLocalTaxOfficeLocalTaxOfficeName_169 : Output.apo_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_169 = oBuffer : DebugOutput &= DO_F(XFields, Output.apo_TaxRegistryVATLocalTaxOfficeLocalTaxOfficeName_169, XFields.Parent)
                            Case OC.EnumFields.apo_TaxRegistryMainActivityNameDescription_170 : Output.apo_TaxRegistryMainActivityNameDescription_170 = oBuffer : DebugOutput &= DO_F(XFields, Output.apo_TaxRegistryMainActivityNameDescription_170, XFields.Parent)

                            Case OC.EnumFields.ArithmosApallagis : Output.ArithmosApallagis = oBuffer : DebugOutput &= DO_F(XFields, Output.ArithmosApallagis, XFields.Parent)
                            ' PosoParakratisis is converted with ToString before being handed to
                            ' DO_F.
                            Case OC.EnumFields.PosoParakratisis : Output.PosoParakratisis = oBuffer : DebugOutput &= DO_F(XFields, Output.PosoParakratisis.ToString, XFields.Parent)

                            ' Date and counter fields are listed so that they match and do nothing
                            ' here; the signature constructor is what fills them.
                            Case OC.EnumFields.Hmerominia, OC.EnumFields.AA_HmerisiwnApodeiksewn, OC.EnumFields.AA_ProodeftikwnApodeiksewn, OC.EnumFields.PAHPS

                        End Select
                    End If

                    ' On roll paper the end marker's row is not fixed, so its field is kept even
                    ' when its text was not at the recorded position; GetEndBlockForROLLO then
                    ' looks for the real row.
                    If ENDBLOCK_OC Is Nothing And XFields.Enu = OC.EnumFields.END_BLOCK And PaperKind = frmTraining.PaperKin.Rollo Then
                        ENDBLOCK_OC = XFields
                    End If

                Next

                DebugOutput &= vbNewLine

                ' If no start marker was recorded, STARTBLOCK_OC is Nothing and this call throws,
                ' which leads to the Catch below. The same holds for the end marker.
                If _IsRollo = True Then
                    GetEndBlockForROLLO(EachLine, STARTBLOCK_OC, ENDBLOCK_OC)
                End If

                ' Both markers are required before items can be read. Documents whose sign rule is
                ' Zero carry no items, so they go on to Summarize with an empty list.
                If (STARTBLOCK_OC Is Nothing Or ENDBLOCK_OC Is Nothing) And oListC(0).DocProperties._Invoice.Prosimo <> Global.Capture.Invoices._P.Zero Then Exit Sub

                ' A stored length of 0 means "not measured yet". The value is written into
                ' DocProperties, so later parses that share the same template properties reuse the
                ' first measurement.
                If DocProperties._MinimumDetailsLength = 0 Then
                    If oListC(0).DocProperties._Invoice.Prosimo <> Global.Capture.Invoices._P.Zero Then
                        DocProperties._MinimumDetailsLength = SetMinimumDetailsLength(EachLine, STARTBLOCK_OC, ENDBLOCK_OC)
                    End If
                End If

                If oListC(0).DocProperties._Invoice.Prosimo <> Global.Capture.Invoices._P.Zero Then
                    ExtractDetails(Input, oListC, STARTBLOCK_OC, ENDBLOCK_OC, Output, Locale)
                End If
                ' Totals are computed from the item list in every case that reaches this line,
                ' including an empty list, which gives all-zero totals before the sign rule is
                ' applied.
                Summarize(Output, Locale, oListC)

            End If
        Catch ex As Exception
            ' Output keeps whatever was filled before the exception, so it is not uploaded.
            DoNotUpload = True
            ' Any exception from the steps above, for example a missing block marker or a sign
            ' rule of ThrowExceprion, ends up here.
            MessageBox.Show(ex.Message, "Parser", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    ''' <summary>
    ''' Finds the first line containing the end marker's text, starting at 0-based index
    ''' START_BLOCK_Line + 1. It writes that line's 1-based number into the marker's Row and RowEnd.
    ''' Example: start Row 5 means the search begins at index 6, and a match at index 9 sets Row to
    ''' 10. The template field object itself is changed, and when no line matches, Row stays as it
    ''' was.
    ''' </summary>
    Private Sub GetEndBlockForROLLO(EachLine() As String, STARTBLOCK_OC As OC, ByRef ENDBLOCK_OC As OC)
        Dim START_BLOCK_Line As Int32 = STARTBLOCK_OC.Properties.Row
        For li As Int32 = 0 To EachLine.Length - 1
            If li > START_BLOCK_Line AndAlso EachLine(li).Contains(ENDBLOCK_OC.Properties.SelectedText) Then
                ENDBLOCK_OC.Properties.Row = li + 1
                ENDBLOCK_OC.Properties.RowEnd = li + 1
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns half the length of the longest line whose 0-based index is at least the start Row
    ''' and below the end Row. ExtractDetails skips lines that are not longer than this, which drops
    ''' separators and blank lines inside the table.
    ''' </summary>
    Private Function SetMinimumDetailsLength(EachLine() As String, START_BLOCK As OC, ENDBLOCK_OC As OC) As Int32
        Dim l As Int32 = 0
        For li As Int32 = 0 To EachLine.Length - 1
            If li >= START_BLOCK.Properties.Row And li < ENDBLOCK_OC.Properties.Row Then
                If l < EachLine(li).Length Then l = EachLine(li).Length
            End If
        Next
        ' The division gives a Double that is converted to Int32 with banker's rounding: a longest
        ' line of 45 gives 22, one of 47 gives 24 (23.5 rounds to even), and an empty range gives
        ' 0.
        Return l / 2
    End Function
    ''' <summary>
    ''' Turns a 1-based row number into its line. Row 0 returns Dummy, and a negative or too-large
    ''' row also returns Dummy through the catch. The leading LF is kept on the line, so callers
    ''' apply their own shift.
    ''' </summary>
    Private Function GetLineByIndex(EachLine() As String, Line As Int32) As String
        Dim TX As String
        Try
            If Line = 0 Then
                Return Dummy
            End If
            TX = EachLine(Line - 1)
        Catch ex As Exception
            TX = Dummy
        End Try
        Return TX
    End Function

    ''' <summary>
    ''' Appends Character until the text, ignoring trailing whitespace, is 50 characters long, then
    ''' puts a newline in front. Example: a 5-letter title gets 45 padding characters, and an empty
    ''' input with "_" gives a line of 50 underscores. Input already 50 or more characters long is
    ''' returned unpadded.
    ''' </summary>
    Private Function Kagkela(Input As String, Optional Character As String = KChar) As String
        While Input.TrimEnd.Length < 50
            Input &= Character
        End While
        Return vbNewLine & Input
    End Function

    ''' <summary>
    ''' Turns each detail row into a discounted line total, works out its VAT percentage, splits it
    ''' into net and VAT by rate bucket, then rounds, applies the sign rule and computes the grand
    ''' total. The bucket amounts are added with +=, so any amounts already in Output.Vat when this
    ''' runs become part of the sums.
    ''' </summary>
    Private Sub Summarize(ByRef Output As FieldName, _Locale As Language, OCList() As OC)
        Dim PosoNetPrice As Decimal = 0
        Dim PosoVATNet As Decimal = 0
        Dim PosoVATPercent As Decimal = 0

        VatIncludedInPrice = DocProperties._VatIncluded

        For Each item As _Details In Output.DetailsList
            PosoNetPrice = 0
            PosoVATNet = 0
            ' After this step ItmPrice holds the line total. Example: unit price 12.50 and
            ' quantity 4 give 50.
            item.ItmPrice = Convert.ToDouble(item.ItmPrice) * item.ItmQuantity

            'ΕΛΕΓΧΟΣ ΕΚΠΤΩΣΗΣ
            Dim PosoEkptwsis As Decimal = (item.ItmPrice * item.ItmPosoEkptwsis) / 100
            ' The discount is a percentage of the line total: 200 with a discount of 10 becomes
            ' 180.
            item.ItmPrice -= PosoEkptwsis

            ' Whether the percentage comes from a column or is derived from the VAT amount is
            ' decided by the first item alone. When derived, it is rounded to one decimal, so VAT
            ' 24 on a price of 100 gives 24.0. For a price of zero or less, PosoVATPercent keeps
            ' the value from the previous item, since it is not reset inside the loop.
            If Output.DetailsList(0).ItmVatPercent Is Nothing Then
                If item.ItmPrice > 0 Then
                    PosoVATPercent = Math.Round(Convert.ToDecimal((item.ItmVat / item.ItmPrice) * 100, CultureInfo.CurrentCulture), 1, MidpointRounding.AwayFromZero) 'ΓΙΑ "1,00" π.χ. ΦΠΑ: 1000 / ΠΟΣΟ: 100.000 ΑΠΟΤΕΛΕΣΜΑ 0,99699720... * 100 = 99,69720..
                End If
            Else
                PosoVATPercent = Convert.ToDecimal(item.ItmVatPercent, CultureInfo.CurrentCulture)
            End If
            ' Gross prices: a price of 124 at 24 gives a net of 100, and the VAT is the remaining
            ' 24. Net prices: a price of 100 at 24 gives 24 of VAT, and the price itself is the
            ' net amount.
            If VatIncludedInPrice = True Then
                PosoNetPrice = CalcNetPrice(item.ItmPrice, PosoVATPercent)
            Else
                PosoVATNet = CalcVATNet(item.ItmPrice, PosoVATPercent)
            End If

            ' Each bucket accepts its normal rate and its "sm" variant. An item whose percentage
            ' equals none of the ten rates is left out of every total.
            Select Case PosoVATPercent
                Case VATRates.VATA, VATRates.VATAsm
                    If VatIncludedInPrice = True Then
                        Output.Vat.KatharoA += PosoNetPrice
                        Output.Vat.FpaA += (item.ItmPrice - PosoNetPrice)
                    Else
                        Output.Vat.KatharoA += item.ItmPrice
                        Output.Vat.FpaA += PosoVATNet
                    End If
                Case VATRates.VATB, VATRates.VATBsm
                    If VatIncludedInPrice = True Then
                        Output.Vat.KatharoB += PosoNetPrice
                        Output.Vat.FpaB += (item.ItmPrice - PosoNetPrice)
                    Else
                        Output.Vat.KatharoB += item.ItmPrice
                        Output.Vat.FpaB += PosoVATNet
                    End If
                Case VATRates.VATC, VATRates.VATCsm
                    If VatIncludedInPrice = True Then
                        Output.Vat.KatharoC += PosoNetPrice
                        Output.Vat.FpaC += (item.ItmPrice - PosoNetPrice)
                    Else
                        Output.Vat.KatharoC += item.ItmPrice
                        Output.Vat.FpaC += PosoVATNet
                    End If
                Case VATRates.VATD, VATRates.VATDsm
                    If VatIncludedInPrice = True Then
                        Output.Vat.KatharoD += PosoNetPrice
                        Output.Vat.FpaD += (item.ItmPrice - PosoNetPrice)
                    Else
                        Output.Vat.KatharoD += item.ItmPrice
                        Output.Vat.FpaD += PosoVATNet
                    End If
                Case VATRates.VATE, VATRates.VATEsm
                    If VatIncludedInPrice = True Then
                        Output.Vat.KatharoE += PosoNetPrice
                        Output.Vat.FpaE += (item.ItmPrice - PosoNetPrice)
                    Else
                        Output.Vat.KatharoE += item.ItmPrice
                        Output.Vat.FpaE += PosoVATNet
                    End If
            End Select
        Next

        Output.Vat.KatharoA = Math.Round(Output.Vat.KatharoA, 2)
        Output.Vat.KatharoB = Math.Round(Output.Vat.KatharoB, 2)
        Output.Vat.KatharoC = Math.Round(Output.Vat.KatharoC, 2)
        Output.Vat.KatharoD = Math.Round(Output.Vat.KatharoD, 2)
        Output.Vat.KatharoE = Math.Round(Output.Vat.KatharoE, 2)

        Output.Vat.FpaA = Math.Round(Output.Vat.FpaA, 2)
        Output.Vat.FpaB = Math.Round(Output.Vat.FpaB, 2)
        Output.Vat.FpaC = Math.Round(Output.Vat.FpaC, 2)
        Output.Vat.FpaD = Math.Round(Output.Vat.FpaD, 2)
        Output.Vat.FpaE = Math.Round(Output.Vat.FpaE, 2)

        ' The totals are sums of the already-rounded bucket amounts, so they match the figures
        ' shown per rate.
        Output.Vat.TotalKatharo = Math.Round(Output.Vat.KatharoA, 2) + Math.Round(Output.Vat.KatharoB, 2) + _
        Math.Round(Output.Vat.KatharoC, 2) + Math.Round(Output.Vat.KatharoD, 2) + _
         Math.Round(Output.Vat.KatharoE, 2)

        Output.Vat.TotalFpa = Math.Round(Output.Vat.FpaA, 2) + Math.Round(Output.Vat.FpaB, 2) + _
        Math.Round(Output.Vat.FpaC, 2) + Math.Round(Output.Vat.FpaD, 2) + _
         Math.Round(Output.Vat.FpaE, 2)

        ' The sign rule runs before the grand total is computed, so
        ' GenikoSynoloForologikouStoixeiou carries the adjusted signs.
        UpdateProsima(Output, OCList)

        Output.GenikoSynoloForologikouStoixeiou = Math.Round(Output.Vat.TotalKatharo, 2) + Math.Round(Output.Vat.TotalFpa, 2)

        DisplayTotalAmountsInDebug(Output, _Locale)

    End Sub

    ''' <summary>
    ''' Applies the document's sign rule, read from the template's second field, to the bucket
    ''' amounts and the two totals. Every rule except Toggle, Code329 and the unlisted values first
    ''' checks the amounts, then forces them to the required sign whether or not the check passed.
    ''' </summary>
    Private Sub UpdateProsima(ByRef Output As FieldName, OCList() As OC)
        Select Case OCList(1).DocProperties._Invoice.Prosimo
            ' Credit-style rule: any positive amount flags and warns, then every amount is made
            ' negative. Example: a KatharoA of 100 becomes -100, and a value of -30 stays -30.
            Case Global.Capture.Invoices._P.Minus
                With Output.Vat
                    If .FpaA > 0 Or .FpaB > 0 Or .FpaC > 0 Or .FpaD > 0 Or .FpaE > 0 Or _
                     .KatharoA > 0 Or .KatharoB > 0 Or .KatharoC > 0 Or .KatharoD > 0 Or .KatharoE > 0 Then
                        DoNotUpload = True
                        MessageBox.Show("Τα πρόσημα δεν είναι έγκυρα", "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    .FpaA = Math.Abs(.FpaA) * -1
                    .FpaB = Math.Abs(.FpaB) * -1
                    .FpaC = Math.Abs(.FpaC) * -1
                    .FpaD = Math.Abs(.FpaD) * -1
                    .FpaE = Math.Abs(.FpaE) * -1

                    .KatharoA = Math.Abs(.KatharoA) * -1
                    .KatharoB = Math.Abs(.KatharoB) * -1
                    .KatharoC = Math.Abs(.KatharoC) * -1
                    .KatharoD = Math.Abs(.KatharoD) * -1
                    .KatharoE = Math.Abs(.KatharoE) * -1

                    .TotalFpa = Math.Abs(.TotalFpa) * -1
                    .TotalKatharo = Math.Abs(.TotalKatharo) * -1

                End With

            ' Mirror of Minus: any negative amount flags and warns, then every amount is made
            ' non-negative.
            Case Global.Capture.Invoices._P.Plus
                With Output.Vat
                    If .FpaA < 0 Or .FpaB < 0 Or .FpaC < 0 Or .FpaD < 0 Or .FpaE < 0 Or _
 .KatharoA < 0 Or .KatharoB < 0 Or .KatharoC < 0 Or .KatharoD < 0 Or .KatharoE < 0 Then
                        DoNotUpload = True
                        MessageBox.Show("Τα πρόσημα δεν είναι έγκυρα", "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    .FpaA = Math.Abs(.FpaA)
                    .FpaB = Math.Abs(.FpaB)
                    .FpaC = Math.Abs(.FpaC)
                    .FpaD = Math.Abs(.FpaD)
                    .FpaE = Math.Abs(.FpaE)

                    .KatharoA = Math.Abs(.KatharoA)
                    .KatharoB = Math.Abs(.KatharoB)
                    .KatharoC = Math.Abs(.KatharoC)
                    .KatharoD = Math.Abs(.KatharoD)
                    .KatharoE = Math.Abs(.KatharoE)

                    .TotalFpa = Math.Abs(.TotalFpa)
                    .TotalKatharo = Math.Abs(.TotalKatharo)
                End With

            ' Flips every sign with no check, so 100 becomes -100 and -5 becomes 5.
            Case Global.Capture.Invoices._P.Toggle
                With Output.Vat
                    .FpaA = -1 * .FpaA
                    .FpaB = -1 * .FpaB
                    .FpaC = -1 * .FpaC
                    .FpaD = -1 * .FpaD
                    .FpaE = -1 * .FpaE

                    .KatharoA = -1 * .KatharoA
                    .KatharoB = -1 * .KatharoB
                    .KatharoC = -1 * .KatharoC
                    .KatharoD = -1 * .KatharoD
                    .KatharoE = -1 * .KatharoE

                    .TotalFpa = -1 * .TotalFpa
                    .TotalKatharo = -1 * .TotalKatharo

                End With

            ' Any non-zero amount flags and warns, then every amount is set to zero.
            Case Global.Capture.Invoices._P.Zero
                With Output.Vat
                    If .FpaA <> 0 Or .FpaB <> 0 Or .FpaC <> 0 Or .FpaD <> 0 Or .FpaE <> 0 Or _
 .KatharoA <> 0 Or .KatharoB <> 0 Or .KatharoC <> 0 Or .KatharoD <> 0 Or .KatharoE <> 0 Then
                        DoNotUpload = True
                        MessageBox.Show("Τα πρόσημα δεν είναι έγκυρα", "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End If
                    .FpaA = 0
                    .FpaB = 0
                    .FpaC = 0
                    .FpaD = 0
                    .FpaE = 0

                    .KatharoA = 0
                    .KatharoB = 0
                    .KatharoC = 0
                    .KatharoD = 0
                    .KatharoE = 0

                    .TotalFpa = 0
                    .TotalKatharo = 0
                End With

            ' Every amount is made positive except KatharoE, which is made negative. The totals
            ' are rebuilt from the buckets, and this is the only rule that also sets TotalSynolo.
            Case Global.Capture.Invoices._P.Code329
                With Output.Vat
                    .FpaA = Math.Abs(.FpaA)
                    .FpaB = Math.Abs(.FpaB)
                    .FpaC = Math.Abs(.FpaC)
                    .FpaD = Math.Abs(.FpaD)
                    .FpaE = Math.Abs(.FpaE)

                    .KatharoA = Math.Abs(.KatharoA)
                    .KatharoB = Math.Abs(.KatharoB)
                    .KatharoC = Math.Abs(.KatharoC)
                    .KatharoD = Math.Abs(.KatharoD)
                    .KatharoE = Math.Abs(.KatharoE) * -1

                    .TotalFpa = (.FpaA) + (.FpaB) + (.FpaC) + (.FpaD) + (.FpaE)
                    .TotalKatharo = (.KatharoA) + (.KatharoB) + (.KatharoC) + (.KatharoD) + (.KatharoE)
                    .TotalSynolo = .TotalKatharo + .TotalFpa
                End With

            Case Global.Capture.Invoices._P.ThrowExceprion
                ' The exception is caught in the main constructor, which then sets DoNotUpload and
                ' shows its message.
                Throw New ArgumentOutOfRangeException("Value UpdateProsima is out of range")

            ' Other values, including the TwoFifteen rules used by Calc215, leave the amounts
            ' unchanged.
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Check-digit test for a 9-character VAT number. Digits 1 to 8 are weighted by 2 raised to (9
    ''' - position), so 256 down to 2, and summed. The sum modulo 11 must equal the last digit, and
    ''' a remainder of 10 accepts a last digit of 0. Example: for "123456789" the sum is 1004, 1004
    ''' mod 11 is 3, which is not 9, so it is invalid. An all-zero sum is rejected.
    ''' </summary>
    Public Function CheckAFM(sAFM As String) As Boolean
        Dim nTotal As Integer
        Dim nControlDigit As Byte
        Dim nCounter As Integer

        Dim bValid As Boolean

        If sAFM = "" Or Len(sAFM) <> 9 Then
            bValid = False
        Else
            ' Includes the calculations required to check the
            ' ckeck digit of the specified VAT registration number

            ' Calculates the control digit of the entered number
            nTotal = 0
            bValid = False

            For nCounter = 1 To sAFM.Length - 1
                ' A non-digit among the first eight characters rejects at once. The ninth
                ' character is read with Val, so a non-digit there counts as 0.
                If Asc(Mid$(sAFM, nCounter, 1)) < 48 Or _
                    Asc(Mid$(sAFM, nCounter, 1)) > 57 Then
                    bValid = False
                    GoTo ExitHere
                Else
                    ' 2 ^ n yields a Double, so the running sum is converted back to Integer at
                    ' each step.
                    nTotal = CInt(nTotal + Val(Mid$(sAFM, nCounter, 1)) * 2 ^ (sAFM.Length - nCounter))
                End If
            Next

            If nTotal = 0 Then
                bValid = False
            Else
                nControlDigit = CByte(nTotal Mod 11)

                If Val(Right$(sAFM, 1)) = nControlDigit Or (nControlDigit = 10 And Val(Right$(sAFM, 1)) = 0) Then
                    bValid = True
                End If
            End If
        End If

ExitHere:
        Return bValid
    End Function

    ''' <summary>
    ''' Appends the closing analysis to DebugOutput: the five net amounts, then the five VAT
    ''' amounts, then the totals, each group set off by a 50-underscore rule. Amounts use two
    ''' decimals with the current culture's separator.
    ''' </summary>
    Private Sub DisplayTotalAmountsInDebug(Output As FieldName, _Locale As Language)
        DebugOutput &= vbNewLine & Kagkela(If(_Locale = Language.Greek, "ΑΝΑΛΥΣΗ ΤΙΜΩΝ ", "PRICE ANALYSIS ")) & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "Καθαρό ποσό Α ", "Net value A ") & ":" & vbTab & Output.Vat.KatharoA.ToString("0.00") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "Καθαρό ποσό Β ", "Net value B ") & ":" & vbTab & Output.Vat.KatharoB.ToString("0.00") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "Καθαρό ποσό Γ ", "Net value C ") & ":" & vbTab & Output.Vat.KatharoC.ToString("0.00") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "Καθαρό ποσό Δ ", "Net value D ") & ":" & vbTab & Output.Vat.KatharoD.ToString("0.00") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "Καθαρό ποσό Ε ", "Net value E ") & ":" & vbTab & Output.Vat.KatharoE.ToString("0.00")

        DebugOutput &= vbNewLine & Kagkela(If(_Locale = Language.Greek, "", ""), "_") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "ΦΠΑ Α         ", "VAT A ") & ":" & vbTab & Output.Vat.FpaA.ToString("0.00") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "ΦΠΑ Β         ", "VAT B ") & ":" & vbTab & Output.Vat.FpaB.ToString("0.00") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "ΦΠΑ Γ         ", "VAT C ") & ":" & vbTab & Output.Vat.FpaC.ToString("0.00") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "ΦΠΑ Δ         ", "VAT D ") & ":" & vbTab & Output.Vat.FpaD.ToString("0.00") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "ΦΠΑ Ε         ", "VAT E ") & ":" & vbTab & Output.Vat.FpaE.ToString("0.00")

        DebugOutput &= vbNewLine & Kagkela(If(_Locale = Language.Greek, "", ""), "_") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "Καθαρό ποσό   ", "Net amount ") & ":" & vbTab & Output.Vat.TotalKatharo.ToString("0.00") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "ΦΠΑ           ", "Vat amount ") & ":" & vbTab & Output.Vat.TotalFpa.ToString("0.00") & vbNewLine
        DebugOutput &= If(_Locale = Language.Greek, "Σύνολο        ", "Invoice Total ") & ":" & vbTab & Output.GenikoSynoloForologikouStoixeiou.ToString("0.00") & vbNewLine
    End Sub

    ''' <summary>
    ''' Net part of a gross price: 124 at 24 percent gives 124 / 1.24 = 100.
    ''' </summary>
    Private Function CalcNetPrice(prc As Decimal, vat As Decimal) As Decimal
        Return (prc / ((vat / 100) + 1))
    End Function
    ''' <summary>
    ''' VAT part of a gross price: 124 at 24 percent gives 124 - 100 = 24.
    ''' </summary>
    Private Function CalcVATGross(prc As Decimal, vat As Decimal) As Decimal
        Dim tprc As Decimal = prc / ((vat / 100) + 1)
        Return (prc - tprc)
    End Function
    ''' <summary>
    ''' VAT on a net price: 100 at 24 percent gives 24.
    ''' </summary>
    Private Function CalcVATNet(prc As Decimal, vat As Decimal) As Decimal
        Return ((prc * vat) / 100)
    End Function
    ''' <summary>
    ''' Also the VAT part of a gross price, computed as price × r / (1 + r): 124 at 24 percent gives
    ''' 29.76 / 1.24 = 24.
    ''' </summary>
    Private Function CalcTaxPrice(prc As Decimal, percent As Decimal) As Decimal
        Return (((prc * (percent / 100)) / ((percent / 100) + 1)))
    End Function
    Private Sub ExtractDetails(Input As String, OCList() As OC, STARTBLOCK_OC As OC, ENDBLOCK_OC As OC, ByRef Output As FieldName, _Locale As Language)

        Output.DetailsList.Clear()
        Dim EachLine() As String = Input.Split(vbCr)
        Dim ShiftOffset As Int32 = 0
        Dim LineCount As Int32 = 1
        Dim LastLine As Int32 = EachLine.Length - 1

        For x = 0 To LastLine
            If x >= STARTBLOCK_OC.Properties.Row And x < ENDBLOCK_OC.Properties.Row - 1 Then
                Dim LineIndex As String = EachLine(x)

                ' Rows no longer than the measured minimum are treated as filler and skipped
                ' entirely.
                If LineIndex.Length > OCList(0).DocProperties._MinimumDetailsLength Then

                    ' Same LF shift as in the template search. The constructor's CR LF shift of 2
                    ' is not used for detail rows.
                    If LineIndex.ToString.StartsWith(vbNewLine) Or LineIndex.ToString.StartsWith(vbLf) Then
                        ShiftOffset = 1
                    Else
                        ShiftOffset = 0
                    End If

                    ' An item is added for every row that is long enough, even when none of its
                    ' fields held a value.
                    Dim _OutLine As New _Details
                    For Each OCItem In OCList

                        ' Fields that would run past the end of a short row are skipped, so the
                        ' row is still added but without those values.
                        If Not OCItem.Properties.SelectionOffset + ShiftOffset + OCItem.Properties.SelectionLength > LineIndex.Length Then

                            Dim BufferValue As String = LineIndex.Substring(OCItem.Properties.SelectionOffset + ShiftOffset, OCItem.Properties.SelectionLength).Trim

                            If BufferValue.Length > 0 Then

                                Select Case OCItem.Enu

                                    Case OC.EnumFields.ItmCode
                                        _OutLine.ItmCode = BufferValue
                                        If OCItem.FieldType.FieldTyEnu = _FieldType.FTypeEnum.Numeric Then
                                            ' A numeric code goes through StringToNumber, so text
                                            ' that does not parse as a number becomes "0".
                                            _OutLine.ItmCode = StringToNumber(_OutLine.ItmCode).ToString
                                        End If
                                        DebugOutput &= OCItem.Description & ":" & vbTab & _OutLine.ItmCode & vbNewLine

                                    Case OC.EnumFields.ItmDescription
                                        _OutLine.ItmDescription = BufferValue
                                        If OCItem.FieldType.FieldTyEnu = _FieldType.FTypeEnum.Numeric Then
                                            _OutLine.ItmDescription = StringToNumber(_OutLine.ItmDescription).ToString
                                        End If
                                        DebugOutput &= OCItem.Description & ":" & vbTab & _OutLine.ItmDescription & vbNewLine

                                    Case OC.EnumFields.ItmIndex
                                        _OutLine.ItmAA = BufferValue
                                        If OCItem.FieldType.FieldTyEnu = _FieldType.FTypeEnum.Numeric Then
                                            _OutLine.ItmAA = StringToNumber(_OutLine.ItmAA).ToString
                                        End If
                                        DebugOutput &= OCItem.Description & ":" & vbTab & _OutLine.ItmAA & vbNewLine

                                    Case OC.EnumFields.ItmPrice
                                        If IsNumeric(BufferValue) Then
                                            ' Invalid text flags the document and leaves the price
                                            ' at 0. In both cases the sign rule of Calc215 is then
                                            ' applied.
                                            _OutLine.ItmPrice = StringToNumber(BufferValue)
                                        Else
                                            MessageBox.Show("Το πεδίο της αξίας του είδους περιέχει μη επιτρεπτούς χαρακτήρες", "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            DoNotUpload = True
                                            _OutLine.ItmPrice = 0
                                        End If
                                        _OutLine.ItmPrice = Calc215(OCList(0), _OutLine.ItmPrice)
                                        DebugOutput &= OCItem.Description & ":" & vbTab & _OutLine.ItmPrice & vbNewLine

                                    Case OC.EnumFields.ItmQuantity
                                        If IsNumeric(BufferValue) Then
                                            ' The numbered item heading is written when the
                                            ' quantity is read, so in the report it appears after
                                            ' any fields that the template lists before the
                                            ' quantity.
                                            _OutLine.ItmQuantity = StringToNumber(BufferValue).ToString
                                            DebugOutput &= Kagkela(If(_Locale = Language.Greek, "ΕΙΔΟΣ ", "ARTICLE ") & LineCount & " ") & vbTab & vbNewLine
                                            LineCount += 1
                                        Else
                                            MessageBox.Show("Το πεδίο της ποσότητας του είδους περιέχει μη επιτρεπτούς χαρακτήρες", "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            DoNotUpload = True
                                            ' An invalid quantity is stored as an empty string;
                                            ' Summarize multiplies by this value.
                                            _OutLine.ItmQuantity = ""
                                        End If
                                        DebugOutput &= OCItem.Description & ":" & vbTab & _OutLine.ItmQuantity & vbNewLine

                                    Case OC.EnumFields.ItmVat
                                        If IsNumeric(BufferValue) Then
                                            _OutLine.ItmVat = Convert.ToDecimal(StringToNumber(BufferValue).ToString, CultureInfo.CurrentCulture)
                                            _OutLine.ItmVat = Calc215(OCList(0), _OutLine.ItmVat)
                                            DebugOutput &= OCItem.Description & ":" & vbTab & _OutLine.ItmVat & vbNewLine
                                        Else
                                            MessageBox.Show("Το πεδίο της αξίας ΦΠΑ περιέχει μη επιτρεπτούς χαρακτήρες", "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            DoNotUpload = True
                                            _OutLine.ItmVat = 0
                                        End If

                                    Case OC.EnumFields.VatPercent
                                        ' The raw text is taken again so that a trailing "%" can
                                        ' be removed before the numeric test: "24%" is stored as
                                        ' 24.
                                        _OutLine.ItmVatPercent = LineIndex.Substring(OCItem.Properties.SelectionOffset + ShiftOffset, OCItem.Properties.SelectionLength).Trim
                                        If IsNumeric(_OutLine.ItmVatPercent.Replace("%", "")) Then
                                            _OutLine.ItmVatPercent = StringToNumber(_OutLine.ItmVatPercent.Replace("%", ""))
                                            DebugOutput &= OCItem.Description & ":" & vbTab & _OutLine.ItmVatPercent & vbNewLine
                                        Else
                                            MessageBox.Show("Το πεδίο του συντελεστή ΦΠΑ περιέχει μη επιτρεπτούς χαρακτήρες", "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            DoNotUpload = True
                                            _OutLine.ItmVatPercent = "0"
                                        End If

                                    Case OC.EnumFields.PosoEkptwsis
                                        ' Discounts skip the IsNumeric check; text that cannot be
                                        ' parsed becomes 0 through StringToNumber, with no
                                        ' warning.
                                        _OutLine.ItmPosoEkptwsis = Convert.ToDecimal(StringToNumber(BufferValue).ToString, CultureInfo.CurrentCulture)
                                        DebugOutput &= OCItem.Description & ":" & vbTab & _OutLine.ItmPosoEkptwsis & vbNewLine
                                    Case OC.EnumFields.GenikoSynoloForologikouStoixeiou, OC.EnumFields.PAHPS

                                End Select
                            End If
                        End If
                    Next
                    Output.DetailsList.Add(_OutLine)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Applies the template's TwoFifteen sign rule to an item's price or VAT amount: keep it, zero
    ''' it, or negate it. Every other rule returns the value unchanged.
    ''' </summary>
    Private Function Calc215(OO As OC, Value As Decimal) As Decimal
        Select Case OO.DocProperties._Invoice.Prosimo
            Case Global.Capture.Invoices._P.TwoFifteenSame : Return Value
            Case Global.Capture.Invoices._P.TwoFifteenSetToZero : Return 0
            Case Global.Capture.Invoices._P.TwoFifteenToggle : Return Value * -1
            Case Else : Return Value
        End Select
    End Function

    ''' <summary>
    ''' Parses with the current culture and returns 0 for empty or unparsable text, so callers never
    ''' see an exception from bad numbers. Example: with a culture whose decimal separator is a
    ''' comma, "12,5" gives 12.5 and "abc" gives 0.
    ''' </summary>
    Private Function StringToNumber(Input As String) As Decimal
        If Input.Length = 0 Then Return 0
        Dim SuccessfullyConverted As [Boolean]
        Dim _ReturnValue As Decimal = 0
        SuccessfullyConverted = Decimal.TryParse(Input, _ReturnValue)

        If SuccessfullyConverted = True Then
            Return Convert.ToDecimal(Input, CultureInfo.CurrentCulture)
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Fills signature fields from a space-separated string: part 4 gives the serial number, part 1
    ''' a 4-digit zero-padded daily counter (5 becomes "0005"), part 2 an 8-digit progressive
    ''' counter, and part 3 a date text made of "20" followed by its first 10 characters. Any
    ''' failure, such as too few parts, is swallowed, and assignments made before it stay in place.
    ''' </summary>
    Sub New(Signature As String, ByRef OutputParse As FieldName, Locale As Language)
        Try
            Dim SPL() As String = Signature.Split(" ")
            OutputParse.SN_EAFDSS = SPL(4)
            OutputParse.PAHPS = Signature
            OutputParse.AA_HmerisiwnApodeiksewn = Int32.Parse(SPL(1)).ToString("0000")
            OutputParse.AA_ProodeftikwnApodeiksewn = Int32.Parse(SPL(2)).ToString("00000000")
            OutputParse.Hmerominia = "20" & SPL(3).Substring(0, 6) & SPL(3).Substring(6, 2) & SPL(3).Substring(8, 2)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads five 2-character pairs from positions 0, 2, 4, 6 and 8 of the text. The Greek locale
    ''' formats "AABBCCDDEE" as "CC/BB/AA DD:EE". Other locales try "BB/CC/AA DD:EE" first and fall
    ''' back to the Greek order if CDate fails. Text under 10 characters, or an order that fails
    ''' both times, throws.
    ''' </summary>
    Private Function GetDateTimeFromSignature(Hmerominia As String, Locale As Language) As Date
        Dim ConvertToString As String
        If Locale = Language.Greek Then
            ConvertToString = String.Format("{0}/{1}/{2} {3}:{4}", Hmerominia.Substring(4, 2), Hmerominia.Substring(2, 2), Hmerominia.Substring(0, 2), Hmerominia.Substring(6, 2), Hmerominia.Substring(8, 2))
            Return CDate(ConvertToString)
        Else
            Try
                Return CDate(String.Format("{0}/{1}/{2} {3}:{4}", Hmerominia.Substring(2, 2), Hmerominia.Substring(4, 2), Hmerominia.Substring(0, 2), Hmerominia.Substring(6, 2), Hmerominia.Substring(8, 2)))
            Catch ex As Exception
                ConvertToString = String.Format("{0}/{1}/{2} {3}:{4}", Hmerominia.Substring(4, 2), Hmerominia.Substring(2, 2), Hmerominia.Substring(0, 2), Hmerominia.Substring(6, 2), Hmerominia.Substring(8, 2))
                Return CDate(ConvertToString)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Standard dispose pattern; no resources are released, and the method only records that it has
    ''' run.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Me.Disposed = False Then
            If disposing Then

            End If
        End If
        Me.Disposed = True
    End Sub

    ''' <summary>
    ''' Suppressing finalization has no effect on cleanup here, because the class has no finalizer.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
