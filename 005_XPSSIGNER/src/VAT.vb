''' <summary>
''' Base for Training: five rate slots, A to E. Each slot pairs a rate text with the VAT amount
''' accumulated for lines at that rate.
''' </summary>
Public Class VAT

    ''' <summary>
    ''' Rates are kept as text and parsed with the current culture wherever they are compared. An
    ''' unset rate converts to 0 and so matches 0%.
    ''' </summary>
    Private _VatA As String
    Public Property VatA() As String
        Get
            Return _VatA
        End Get
        Set(ByVal value As String)
            _VatA = value
        End Set
    End Property

    Private _VatB As String
    Public Property VatB() As String
        Get
            Return _VatB
        End Get
        Set(ByVal value As String)
            _VatB = value
        End Set
    End Property

    Private _VatC As String
    Public Property VatC() As String
        Get
            Return _VatC
        End Get
        Set(ByVal value As String)
            _VatC = value
        End Set
    End Property

    Private _VatD As String
    Public Property VatD() As String
        Get
            Return _VatD
        End Get
        Set(ByVal value As String)
            _VatD = value
        End Set
    End Property

    Private _VatE As String
    Public Property VatE() As String
        Get
            Return _VatE
        End Get
        Set(ByVal value As String)
            _VatE = value
        End Set
    End Property

    ''' <summary>
    ''' Amounts only grow through += in ExportValues; they start at 0 and carry over between calls
    ''' on the same instance.
    ''' </summary>
    Private _VatAAmount As Double
    Public Property VatAAmount() As Double
        Get
            Return _VatAAmount
        End Get
        Set(ByVal value As Double)
            _VatAAmount = value
        End Set
    End Property

    Private _VatBAmount As Double
    Public Property VatBAmount() As Double
        Get
            Return _VatBAmount
        End Get
        Set(ByVal value As Double)
            _VatBAmount = value
        End Set
    End Property

    Private _VatCAmount As Double
    Public Property VatCAmount() As Double
        Get
            Return _VatCAmount
        End Get
        Set(ByVal value As Double)
            _VatCAmount = value
        End Set
    End Property

    Private _VatDAmount As Double
    Public Property VatDAmount() As Double
        Get
            Return _VatDAmount
        End Get
        Set(ByVal value As Double)
            _VatDAmount = value
        End Set
    End Property

    Private _VatEAmount As Double
    Public Property VatEAmount() As Double
        Get
            Return _VatEAmount
        End Get
        Set(ByVal value As Double)
            _VatEAmount = value
        End Set
    End Property

End Class
