' Holds one parsing rule for a receipt's text and applies it to pull out the document type, the
' VAT amount for each rate and the total. GetTraining loads a rule from the Training table by
' document type, and ExportValues then takes the raw receipt text together with that rule. It cuts
' out the section between the Start and Stop markers and reads a percent and a price from each
' line through frmEducate.ExtractLineFields. It adds the VAT to the inherited
' VatAAmount..VatEAmount buckets. Results go back onto the passed Training and into shared fields
' of frmMain. Column ranges are kept as "start-end" text and decoded by GetValues.
Imports System.Globalization
Public Class Training
    Inherits VAT

    Public Shared myConn As New OleDb.OleDbConnection

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Hmerominia arrives as Integer but is stored as text through CStr. TyposParIdx,
    ''' numFpaPercent, numFpaValue, the inherited rate labels and the VAT column positions are not
    ''' set here and keep their defaults.
    ''' </summary>
    Public Sub New(ByVal TyposPar As String, ByVal ArithmosPar As String, ByVal Hmerominia As Integer, ByVal Start As String, ByVal StartIdx As Integer, ByVal PositionIdxStart As Integer, ByVal RepeatEvery As Integer, ByVal [Stop] As String, ByVal StopIdx As Integer,
                   ByVal CustomerName As String, ByVal CustomerVat As String, ByVal PositionIdxPriceLength As Integer, ByVal SplitChar As String, ByVal IsVATBlock As Boolean, ByVal VATBlockIdx As String, ByVal InvIncludesVAT As Boolean, ByVal SalesTaxRate As Double, ByVal PureVAT As Boolean,
                   ByVal chkParseRight As Boolean, ByVal cmbVatRate As String, ByVal INV_SelLength As Integer, ByVal INV_SelectedText As String)

        _TyposPar = TyposPar
        _ArithmosPar = ArithmosPar
        _Hmerominia = CStr(Hmerominia)
        _Start = Start
        _StartIdx = StartIdx
        _PositionIdxStart = PositionIdxStart
        _RepeatEvery = RepeatEvery
        _Stop = [Stop]
        _StopIdx = StopIdx

        _CustomerName = CustomerName
        _CustomerVat = CustomerVat
        _PositionIdxPriceLength = PositionIdxPriceLength
        _SplitChar = SplitChar
        _IsVATBlock = IsVATBlock
        _VATBlockIdx = VATBlockIdx
        _InvIncludesVAT = InvIncludesVAT
        _SalesTaxRate = SalesTaxRate
        _PureVAT = PureVAT

        _chkParseRight = chkParseRight
        _cmbVatRate = cmbVatRate

        _INV_SelLength = INV_SelLength
        _INV_SelectedText = INV_SelectedText
    End Sub

    Private _INV_SelLength As Integer
    Public Property INV_SelLength() As Integer
        Get
            Return _INV_SelLength
        End Get
        Set(ByVal value As Integer)
            _INV_SelLength = value
        End Set
    End Property

    Private _INV_SelectedText As String
    Public Property INV_SelectedText() As String
        Get
            Return _INV_SelectedText
        End Get
        Set(ByVal value As String)
            _INV_SelectedText = value
        End Set
    End Property

    Private _TyposPar As String
    ''' <summary>
    ''' ExportValues overwrites this with the trimmed text it cuts from the receipt at TyposParIdx;
    ''' GetTraining also uses it as the lookup key.
    ''' </summary>
    Public Property TyposPar() As String
        Get
            Return _TyposPar
        End Get
        Set(ByVal value As String)
            _TyposPar = value
        End Set
    End Property

    Private _ArithmosPar As String
    Public Property ArithmosPar() As String
        Get
            Return _ArithmosPar
        End Get
        Set(ByVal value As String)
            _ArithmosPar = value
        End Set
    End Property

    Private _Hmerominia As String
    Public Property Hmerominia() As String
        Get
            Return _Hmerominia
        End Get
        Set(ByVal value As String)
            _Hmerominia = value
        End Set
    End Property

    Private _Start As String
    ''' <summary>
    ''' Marker text searched for in the receipt; the section to parse begins right after its first
    ''' occurrence.
    ''' </summary>
    Public Property Start() As String
        Get
            Return _Start
        End Get
        Set(ByVal value As String)
            _Start = value
        End Set
    End Property

    Private _PositionIdxStart As Integer
    ''' <summary>
    ''' Read into a local by ExportValues, which does not use it afterwards.
    ''' </summary>
    Public Property PositionIdxStart() As Integer
        Get
            Return _PositionIdxStart
        End Get
        Set(ByVal value As Integer)
            _PositionIdxStart = value
        End Set
    End Property

    Private _PositionIdxPriceLength As Integer
    Public Property PositionIdxPriceLength() As Integer
        Get
            Return _PositionIdxPriceLength
        End Get
        Set(ByVal value As Integer)
            _PositionIdxPriceLength = value
        End Set
    End Property

    Private _PositionIdxVATStart As Integer
    Public Property PositionIdxVATStart() As Integer
        Get
            Return _PositionIdxVATStart
        End Get
        Set(ByVal value As Integer)
            _PositionIdxVATStart = value
        End Set
    End Property

    Private _PositionIdxVATLength As Integer
    Public Property PositionIdxVATLength() As Integer
        Get
            Return _PositionIdxVATLength
        End Get
        Set(ByVal value As Integer)
            _PositionIdxVATLength = value
        End Set
    End Property

    Private _RepeatEvery As Integer
    Public Property RepeatEvery() As Integer
        Get
            Return _RepeatEvery
        End Get
        Set(ByVal value As Integer)
            _RepeatEvery = value
        End Set
    End Property


    Private _Stop As String
    ''' <summary>
    ''' Marker text that ends the parsed section; its column within its line also shortens the cut
    ''' (see ExportValues).
    ''' </summary>
    Public Property [Stop]() As String
        Get
            Return _Stop
        End Get
        Set(ByVal value As String)
            _Stop = value
        End Set
    End Property

    Private _numFpaPercent As Integer
    ''' <summary>
    ''' Field index of the percent in a line, passed through Val and CInt to
    ''' frmEducate.ExtractLineFields.
    ''' </summary>
    Public Property numFpaPercent() As Integer
        Get
            Return _numFpaPercent
        End Get
        Set(ByVal value As Integer)
            _numFpaPercent = value
        End Set
    End Property

    Private _numFpaValue As Integer
    ''' <summary>
    ''' Field index of the price in a line; it is also the only index passed in VAT-block mode.
    ''' </summary>
    Public Property numFpaValue() As Integer
        Get
            Return _numFpaValue
        End Get
        Set(ByVal value As Integer)
            _numFpaValue = value
        End Set
    End Property

    Private _TyposParIdx As String
    ''' <summary>
    ''' Column range as "start-end" text, decoded by GetValues; e.g. "0-12" selects characters 0 to
    ''' 11.
    ''' </summary>
    Public Property TyposParIdx() As String
        Get
            Return _TyposParIdx
        End Get
        Set(ByVal value As String)
            _TyposParIdx = value
        End Set
    End Property

    Private _PureVAT As Boolean
    Public Property PureVAT() As Boolean
        Get
            Return _PureVAT
        End Get
        Set(ByVal value As Boolean)
            _PureVAT = value
        End Set
    End Property

    Private _StartIdx As Integer
    ''' <summary>
    ''' Set by ExportValues to the index just past Start, or -1 when Start is missing.
    ''' </summary>
    Public Property StartIdx() As Integer
        Get
            Return _StartIdx
        End Get
        Set(ByVal value As Integer)
            _StartIdx = value
        End Set
    End Property

    Private _StopIdx As Integer
    ''' <summary>
    ''' Set by ExportValues to the index of Stop searched from StartIdx, or -1 when none follows.
    ''' </summary>
    Public Property StopIdx() As Integer
        Get
            Return _StopIdx
        End Get
        Set(ByVal value As Integer)
            _StopIdx = value
        End Set
    End Property

    Private _Synolo As Double
    ''' <summary>
    ''' Receipt total produced by ExportValues; reset to 0 at the start of each call.
    ''' </summary>
    Public Property Synolo() As Double
        Get
            Return _Synolo
        End Get
        Set(ByVal value As Double)
            _Synolo = value
        End Set
    End Property

    Public Enum Op
        Insert = 0
        Update = 1
    End Enum

    Private _Operation As Op
    Public Property Operation() As Op
        Get
            Return _Operation
        End Get
        Set(value As Op)
            _Operation = value
        End Set
    End Property

    Public Enum Type
        txtTyposParastatikou = 0
        txtArithmosParastatikou = 1
        txtHmerominia = 2
        txtFpaA = 3
        txtFpaB = 4
        txtFpaC = 5
        txtFpaD = 6
        txtFpaE = 7
        txtSynolo = 8
        txtFpaStart = 9
        txtFpaEnd = 10
        txtKeyword = 11
        txtPosition = 12
    End Enum

    Private _Type As Type
    Public Property T() As Type
        Get
            Return _Type
        End Get
        Set(value As Type)
            _Type = value
        End Set
    End Property


    ''' <summary>
    ''' Enum.Parse ignores case here, so "TXTSYNOLO" gives txtSynolo, and an unknown name throws
    ''' ArgumentException. Parse also accepts numeric text such as "99", which is why IsDefined is
    ''' checked afterwards to turn values that match no member into ArgumentOutOfRangeException.
    ''' </summary>
    Public Function StringToType(S As String) As Type
        Dim myType As Type = [Enum].Parse(GetType(Type), S, True)
        If Not [Enum].IsDefined(GetType(Type), myType) Then
            Throw New ArgumentOutOfRangeException(S)
        End If
        Return myType
    End Function

    Private _AfmEkdoti As String
    Public Property AfmEkdoti() As String
        Get
            Return _AfmEkdoti
        End Get
        Set(ByVal value As String)
            _AfmEkdoti = value
        End Set
    End Property

    Private _EFTPosPort As String
    Public Property EFTPOSPort() As String
        Get
            Return _EFTPosPort
        End Get
        Set(ByVal value As String)
            _EFTPosPort = value
        End Set
    End Property

    Private _EAFDSSSerial As String
    Public Property EAFDSSSerial() As String
        Get
            Return _EAFDSSSerial
        End Get
        Set(ByVal value As String)
            _EAFDSSSerial = value
        End Set
    End Property

    Private _CustomerName As String
    Public Property CustomerName() As String
        Get
            Return _CustomerName
        End Get
        Set(ByVal value As String)
            _CustomerName = value
        End Set
    End Property

    Private _CustomerVat As String
    Public Property CustomerVat() As String
        Get
            Return _CustomerVat
        End Get
        Set(ByVal value As String)
            _CustomerVat = value
        End Set
    End Property

    Private _SplitChar As String
    Public Property SplitChar() As String
        Get
            Return _SplitChar
        End Get
        Set(ByVal value As String)
            _SplitChar = value
        End Set
    End Property

    Private _IsVATBlock As Boolean
    Public Property IsVATBlock() As Boolean
        Get
            Return _IsVATBlock
        End Get
        Set(ByVal value As Boolean)
            _IsVATBlock = value
        End Set
    End Property

    Private _VATBlockIdx As String
    ''' <summary>
    ''' Either empty or a "start-end" column range that holds the VAT percent in the full receipt
    ''' text.
    ''' </summary>
    Public Property VATBlockIdx() As String
        Get
            Return _VATBlockIdx
        End Get
        Set(ByVal value As String)
            _VATBlockIdx = value
        End Set
    End Property

    Private _InvIncludesVAT As Boolean
    Public Property InvIncludesVAT() As Boolean
        Get
            Return _InvIncludesVAT
        End Get
        Set(ByVal value As Boolean)
            _InvIncludesVAT = value
        End Set
    End Property

    Private _SalesTaxRate As Double
    Public Property SalesTaxRate() As Double
        Get
            Return _SalesTaxRate
        End Get
        Set(ByVal value As Double)
            _SalesTaxRate = value
        End Set
    End Property

    Private _chkParseRight As Boolean
    Public Property chkParseRight() As Boolean
        Get
            Return _chkParseRight
        End Get
        Set(ByVal value As Boolean)
            _chkParseRight = value
        End Set
    End Property

    Private _cmbVatRate As String
    ''' <summary>
    ''' Label such as "VAT A" that picks which bucket gets the value in right-side parsing.
    ''' </summary>
    Public Property cmbVatRate() As String
        Get
            Return _cmbVatRate
        End Get
        Set(ByVal value As String)
            _cmbVatRate = value
        End Set
    End Property


    ''' <summary>
    ''' Single quotes are doubled, so a type name like O'K stays inside the SQL literal as O''K. A
    ''' rule is returned only when exactly one row matches; none or duplicate rows give Nothing.
    ''' Each copied column must hold a value convertible to its property's type, since a DBNull
    ''' cannot become a String or a number. The txtInvoiceEnd column fills INV_SelectedText, and
    ''' customer fields are not loaded.
    ''' </summary>
    Public Shared Function GetTraining(Str As String) As Training
        Dim p As New Training

        Dim dt As DataTable = I_OLE.DB_GetFromOleStr("SELECT * FROM (Training) WHERE TyposPar='" & Replace(Str, "'", "''") & "'")
        If dt.Rows.Count = 1 Then
            p.TyposPar = dt.Rows(0).Item("TyposPar")
            p.TyposParIdx = dt.Rows(0).Item("TyposParIdx")
            p.ArithmosPar = dt.Rows(0).Item("ArithmosPar")
            p.Hmerominia = dt.Rows(0).Item("Hmerominia")
            p.Start = dt.Rows(0).Item("Start")
            p.PositionIdxStart = dt.Rows(0).Item("PositionIdxStart")
            p.RepeatEvery = dt.Rows(0).Item("RepeatEvery")
            p.Stop = dt.Rows(0).Item("Stop")
            p.numFpaPercent = dt.Rows(0).Item("numFpaPercent")
            p.numFpaValue = dt.Rows(0).Item("numFpaValue")
            p.SplitChar = dt.Rows(0).Item("SplitChar")
            p.IsVATBlock = dt.Rows(0).Item("IsVATBlock")
            p.VATBlockIdx = dt.Rows(0).Item("VATBlockIdx")
            p.InvIncludesVAT = dt.Rows(0).Item("InvIncludesVAT")
            p.SalesTaxRate = dt.Rows(0).Item("SalesTaxRate")
            p.PureVAT = dt.Rows(0).Item("PureVAT")
            p.chkParseRight = dt.Rows(0).Item("chkParseRight")
            p.cmbVatRate = dt.Rows(0).Item("cmbVatRate")
            p.INV_SelectedText = dt.Rows(0).Item("txtInvoiceEnd")
            Return p
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Expects a rule from GetTraining and mutates and returns that same instance. The VAT buckets
    ''' are not reset here, so they add onto whatever the instance already holds.
    ''' </summary>
    Public Shared Function ExportValues(Str As String, T As Training) As Training

        Dim VatPercent As Double
        Dim PriceNoVAT As Double
        Dim price As Double
        Dim differentiatedPrice As Double = Nothing
        'εξαγωγη ονομασιας τυπου παστατικου
        Dim typeStart, typeLength As Integer
        ' Example: TyposParIdx "0-12" gives typeStart 0 and typeLength 12.
        GetValues(T.TyposParIdx, typeStart, typeLength)
        T.TyposPar = Str.Substring(typeStart, typeLength).Trim()

        T.Synolo = 0

        'exit function if Start,Start not found
        T.StartIdx = Str.IndexOf(T.Start)
        ' With no Start marker, both frmMain totals become "0" and only TyposPar is filled.
        If T.StartIdx = -1 Then
            T.Synolo = 0
            frmMain.VAT_TOTAL = "0"
            frmMain.SYNOLOAPODEIKSIS = "0"
            Return T
        End If

        ' Moves StartIdx past the marker: a Start of length 6 found at 100 gives 106.
        T.StartIdx = Str.IndexOf(T.Start) + T.Start.Length
        T.StopIdx = Str.IndexOf(T.Stop, T.StartIdx)

        'εαν ο κανονας ειναι τυπου ΦΠΑ 
        If T.IsVATBlock Then
            VatPercent = GetPercentFromVATBlock(T, Str)
        End If
        'εαν ο κανονας ειναι τυπου από-ως
        If T.SalesTaxRate <> 0 Then
            VatPercent = T.SalesTaxRate
        End If

        '@2
        Dim strImmun As String = Str
        ' strImmun keeps the full text because Str is replaced by a substring further down, while
        ' VATBlockIdx columns count from the start of the whole receipt.
        Dim lines As String() = Str.Split(vbLf)
        Dim stopOffset As Integer = 0

        ' stopOffset is the column of Stop in the first line containing it.
        For i As Integer = 0 To lines.Length - 1
            If lines(i).Contains(T.Stop) Then
                stopOffset = lines(i).IndexOf(T.Stop)
                Exit For
            End If
        Next

        Dim temp As List(Of String)

        'παρασυρουμε τους κωδικους εναρξης/λήξης από τα αριστερά στα δεξιά 
        If T.chkParseRight Then
            temp = Str.Split(vbLf).ToList
            For i As Integer = 0 To temp.Count - 1
                Dim s As String
                If temp(i).Contains(T.Start) Then
                    s = temp(i).Substring(0, temp(i).IndexOf(T.Start)) 'εισαγωγη -> start , θελει και αλλο τρευσιμο εκτος απο το space
                    If s = "" Then : s = "@" : End If
                    differentiatedPrice = CDbl((temp(i).Replace(T.Start, "").Replace(s, "").Replace("$", "").Trim)) 'εισαγωγη -> end , θελει και αλλο τρευσιμο εκτος απο το space
                End If
                If temp(i).Contains(T.Stop) Then
                    Dim e As String = temp(i).Substring(0, temp(i).IndexOf(T.Stop)) 'εισαγωγη -> start , θελει και αλλο τρευσιμο εκτος απο το space
                    If e = "" Then : e = "@" : End If
                    PriceNoVAT = CDbl((temp(i).Replace(T.Stop, "").Replace(e, "").Replace("$", "").Trim)) 'εισαγωγη -> end , θελει και αλλο τρευσιμο εκτος απο το space
                End If
                ' Comparing a Double with Nothing means comparing with 0, so both the Start value
                ' and the Stop value must be non-zero. In that case the Start value goes to the
                ' bucket named by cmbVatRate, the Stop value becomes Synolo, and the normal
                ' parsing is skipped. Otherwise the loop ends and normal parsing follows.
                If differentiatedPrice <> Nothing And PriceNoVAT <> Nothing Then
                    'εξαγωγη VAT labels
                    Select Case T.cmbVatRate
                        Case "VAT A" : T.VatAAmount = differentiatedPrice
                        Case "VAT B" : T.VatBAmount = differentiatedPrice
                        Case "VAT C" : T.VatCAmount = differentiatedPrice
                        Case "VAT D" : T.VatDAmount = differentiatedPrice
                        Case "VAT E" : T.VatEAmount = differentiatedPrice
                    End Select
                    T.Synolo = PriceNoVAT
                    GoTo Exit_Me
                End If
            Next
        End If
        ' Subtracting stopOffset pulls the end back to the start of the Stop line when that line
        ' holds the Stop found at StopIdx. Example: Stop at column 10 of a line starting at 200
        ' gives StopIdx 210, and the cut ends at 200.
        Str = Str.Substring(T.StartIdx, T.StopIdx - T.StartIdx - stopOffset)


        'περνάμε τις γραμμες αν εχουμε χαθει 
        'εαν το PositionIdxStart = 0 περνουμε την πρωτη γραμμη (υπαρχουσα γραμμη)
        Dim PIS = T.PositionIdxStart
        Dim collection As List(Of String) = Str.Split(vbLf).ToList

        Dim VATBlockStart As Integer = 0
        Dim VATBlockLength As Integer = 0

        ' Runs backwards so that RemoveAt does not shift lines not yet visited. With an empty
        ' VATBlockIdx the range stays 0-0, and the second test compares against "", which the
        ' blank-line test has already handled.
        For i As Integer = collection.Count - 1 To 0 Step -1 '@abc

            'DETECT VAT PARSING LEFT (most occurences) OR RIGHT
            If T.VATBlockIdx.ToString.Length > 0 Then
                GetValues(T.VATBlockIdx, VATBlockStart, VATBlockLength)
            End If

            ' Drops blank lines and the line holding the VAT block's text, so that it is not
            ' parsed as a price line.
            If collection(i).Trim.Equals(vbLf) OrElse collection(i).Trim.Equals("") Then
                collection.RemoveAt(i)
            ElseIf collection(i).Trim = strImmun.Substring(VATBlockStart, VATBlockLength).Trim Then
                collection.RemoveAt(i) 'EXCLUDE VATS to FInd total without vat else RAW COLLECTION BUNDLE (SPLIT BY '\n' & CONTAIN SALESTAX RATE)
            End If
        Next

        Dim str_collection As List(Of String) = Nothing

        '# # # # # # # # # # # # # # # # # # main brancing # # # # # # # # # # # # # # # # # # # # # # #
        ' **************@abc**************
        For i As Integer = 0 To collection.Count - 1 'ο καθε κενος χαρακτηρας εδρεύει σε ενα νεο στοιχειο της λίστας

            Dim Fields As Double() = Nothing

            ' In VAT-block mode only the price index is passed, and the block percent replaces
            ' Fields(0).
            If T.IsVATBlock Then
                Fields = frmEducate.ExtractLineFields(collection(i), CInt(Val(T.numFpaValue)))
                Fields(0) = VatPercent
                price = Fields(1)
                PriceNoVAT += price
            Else
                'detecting vat% & net price
                If T.SalesTaxRate <> 0 Then
                    Fields = frmEducate.ExtractLineFields(collection(i), CInt(Val(T.numFpaPercent)), CInt(Val(T.numFpaValue)))
                    price = Fields(1)
                    PriceNoVAT += price
                Else
                    'united value string incoming as workable
                    Fields = frmEducate.ExtractLineFields(collection(i), CInt(Val(T.numFpaPercent)), CInt(Val(T.numFpaValue)))
                    price = Fields(1)
                    PriceNoVAT += price
                    VatPercent = Fields(0)
                End If
            End If

            'calculate VAT
            Dim res As Decimal
            If T.InvIncludesVAT Then
                res = frmEducate.CalcVATGross(price, VatPercent)
            Else
                res = frmEducate.CalcVATNet(price, VatPercent)
            End If

            ' In PureVAT mode the ratio VatPercent/price*100 picks the bucket and VatPercent
            ' itself is added. Example: 24 and 100 give 24, which matches a label "24" and adds
            ' 24. A price of 0 gives Infinity or NaN, which matches no label.
            If T.PureVAT Then

                Dim percentageCalc, differ As Double
                percentageCalc = (VatPercent / price) * 100
                differ = percentageCalc
                Select Case differ
                    Case Convert.ToDouble(T.VatA, CultureInfo.CurrentCulture) : T.VatAAmount += VatPercent
                    Case Convert.ToDouble(T.VatB, CultureInfo.CurrentCulture) : T.VatBAmount += VatPercent
                    Case Convert.ToDouble(T.VatC, CultureInfo.CurrentCulture) : T.VatCAmount += VatPercent
                    Case Convert.ToDouble(T.VatD, CultureInfo.CurrentCulture) : T.VatDAmount += VatPercent
                    Case Convert.ToDouble(T.VatE, CultureInfo.CurrentCulture) : T.VatEAmount += VatPercent
                End Select

            Else
                ' Labels are parsed in the current culture and the first equal label wins. res is
                ' rounded to 2 places away from zero, so 2.345 becomes 2.35. A percent that
                ' matches no label adds no VAT, though its price is still counted in PriceNoVAT.
                Select Case VatPercent
                    Case Convert.ToDouble(T.VatA, CultureInfo.CurrentCulture) : T.VatAAmount += Convert.ToDouble(Math.Round(res, 2, MidpointRounding.AwayFromZero))
                    Case Convert.ToDouble(T.VatB, CultureInfo.CurrentCulture) : T.VatBAmount += Convert.ToDouble(Math.Round(res, 2, MidpointRounding.AwayFromZero))
                    Case Convert.ToDouble(T.VatC, CultureInfo.CurrentCulture) : T.VatCAmount += Convert.ToDouble(Math.Round(res, 2, MidpointRounding.AwayFromZero))
                    Case Convert.ToDouble(T.VatD, CultureInfo.CurrentCulture) : T.VatDAmount += Convert.ToDouble(Math.Round(res, 2, MidpointRounding.AwayFromZero))
                    Case Convert.ToDouble(T.VatE, CultureInfo.CurrentCulture) : T.VatEAmount += Convert.ToDouble(Math.Round(res, 2, MidpointRounding.AwayFromZero))
                End Select
            End If
        Next
        '# # # # # # # # # # # # # # # # # # end main branching # # # # # # # # # # # # # # # # # # # #

Exit_Me:
        frmMain.VAT_TOTAL = T.VatAAmount + T.VatBAmount + T.VatCAmount + T.VatDAmount + T.VatEAmount

        ' Right-side parsing replaces Synolo; otherwise the line prices are added to the 0 set
        ' earlier.
        If T.chkParseRight Then
            T.Synolo = PriceNoVAT
        Else
            T.Synolo += PriceNoVAT
        End If

        ' For net-price receipts the VAT is added: a net of 100 with a 24 VatAAmount gives 124.
        If T.InvIncludesVAT = False Then T.Synolo = T.Synolo + T.VatAAmount + T.VatBAmount + T.VatCAmount + T.VatDAmount + T.VatEAmount

        Return T

    End Function

    ''' <summary>
    ''' Reads the VAT percent from the VATBlockIdx columns, e.g. "24%" becomes 24. The number is
    ''' parsed in the current culture and throws FormatException on non-numeric text.
    ''' </summary>
    Public Shared Function GetPercentFromVATBlock(T As Training, txt As String) As Double
        Dim ini As Integer = 0, len As Integer = 0
        GetValues(T.VATBlockIdx, ini, len)
        Dim s As String = txt.Substring(ini, len).Trim()
        Return Convert.ToDouble(s.Trim().Replace("%", ""), CultureInfo.CurrentCulture)

    End Function

    ''' <summary>
    ''' Keeps only digits and '.', so "€1,234.50" becomes "1234.50" and then 1234.5 under the
    ''' invariant culture. Text with no digits gives 0. Two numbers run together, such as "13.00
    ''' 24.00", become "13.0024.00" and fail, which leads to the fallback.
    ''' </summary>
    Public Shared Function RtoNumber(Value As String, ByVal SplitChar As String) As Double
        Dim s As String = ""
        Dim X As Double = 0
        For i As Integer = 0 To Value.Length - 1
            If (Asc(Value.Substring(i, 1)) >= 48 And Asc(Value.Substring(i, 1)) <= 57) Or Value.Substring(i, 1) = "." Then
                s = s + Value.Substring(i, 1)
            End If
        Next
        If s = "" Then s = "0"
        Try
            X = Convert.ToDouble(s, CultureInfo.InvariantCulture)
        Catch ex As Exception
            'Parsing VAT LEFT
            Dim indexsplitchar As Integer = Value.IndexOf(SplitChar)
            If indexsplitchar = -1 Then
                Dim schar As String = SplitChar.Substring(0, 1)
                Value = Value.Insert(Value.IndexOf(schar) + SplitChar.Length, " ")
            Else
                Value = Value.Insert(Value.IndexOf(SplitChar) + SplitChar.Length, " ")
            End If
            Dim ls As List(Of String) = Value.Split(" " & vbLf).ToList
            For i As Integer = ls.Count - 1 To 0 Step -1
                If ls(i).Trim = vbLf OrElse ls(i).Trim = "" Then
                    ls.RemoveAt(i)
                End If
            Next
            Dim list_double As New List(Of Double)
            Dim VATcollection As New List(Of Double)
            VATcollection = frmMain.VatsList
            For i As Integer = 0 To ls.Count - 1
                list_double.Add(Convert.ToDouble(ls(i)))
            Next

            ' Only the first token is checked: it is returned if it equals a rate in
            ' frmMain.VatsList, and the token after it is returned otherwise.
            For i As Integer = 0 To list_double.Count - 1
                For j As Integer = 0 To VATcollection.Count - 1
                    If VATcollection(j) = list_double(i) Then
                        X = VATcollection(j)
                        Exit Try
                    End If
                Next
                X = (list_double(i + 1))
                Exit Try
            Next

            Exit Try
        End Try
        Return X

    End Function

    ''' <summary>
    ''' Removes VAT from a gross price in Decimal arithmetic: 124 at 24 gives 124 / 1.24 = 100.
    ''' </summary>
    Public Shared Function CalcNetPrice(prc As Decimal, vat As Decimal) As Decimal
        Dim res As Decimal
        res = prc / ((vat / 100) + 1)
        Return res
    End Function

    ''' <summary>
    ''' Decodes "start-end" with the end exclusive: "5-20" gives Start 5 and Length 15. Text without
    ''' "-" has no s(1) and throws.
    ''' </summary>
    Private Shared Function GetValues(Str As String, ByRef Start As Integer, ByRef Length As Integer) As Boolean
        Dim s As String() = Str.Split("-")
        Start = s(0)
        Length = (s(1) - Start)
        Return True
    End Function

    ''' <summary>
    ''' Splitting on single spaces leaves empty entries between repeated spaces, and these are
    ''' removed. So "A  24  10.50" becomes A, 24, 10.50 before the two field indexes are applied.
    ''' </summary>
    Private Shared Function ExtractMore(Str As String, fieldFpaPercent As Integer, fieldnumPrice As Integer, ByRef FpaPercent As String, ByRef Price As Double)
        Dim lst As List(Of String) = Str.Split(" ").ToList
        For i As Integer = lst.Count - 1 To 0 Step -1
            If lst(i) = "" Then
                lst.RemoveAt(i)
            End If
        Next
        FpaPercent = lst(fieldFpaPercent)
        Price = lst(fieldnumPrice)
        Return True
    End Function

End Class
