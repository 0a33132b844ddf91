''' <summary>
''' Two holders of Decimal figures. _VATRates keeps ten values, five plain and five marked sm, set
''' one by one or all at once by the second constructor. _VAT keeps amounts for letters A to E plus
''' three totals.
''' </summary>
Public Class _VATRates
    Public Property VATA() As Decimal
    Public Property VATB() As Decimal
    Public Property VATC() As Decimal
    Public Property VATD() As Decimal
    Public Property VATE() As Decimal
    Public Property VATAsm() As Decimal
    Public Property VATBsm() As Decimal
    Public Property VATCsm() As Decimal
    Public Property VATDsm() As Decimal
    Public Property VATEsm() As Decimal
    Public Sub New()

    End Sub
    Public Sub New(_VATA As Decimal, _VATB As Decimal, _VATC As Decimal, _VATD As Decimal, _VATE As Decimal, _VATAsm As Decimal, _VATBsm As Decimal, _VATCsm As Decimal, _VATDsm As Decimal, _VATEsm As Decimal)
        VATA = _VATA
        VATB = _VATB
        VATC = _VATC
        VATD = _VATD
        VATE = _VATE
        VATAsm = _VATAsm
        VATBsm = _VATBsm
        VATCsm = _VATCsm
        VATDsm = _VATDsm
        VATEsm = _VATEsm

    End Sub
End Class

''' <summary>
''' Database.Repeat turns each of these thirteen Decimal fields into a Number column when
''' FieldName.Vat is expanded. Nothing here computes the totals from the lettered amounts.
''' </summary>
Public Class _VAT
    Public KatharoA As Decimal
    Public KatharoB As Decimal
    Public KatharoC As Decimal
    Public KatharoD As Decimal
    Public KatharoE As Decimal
    Public FpaA As Decimal
    Public FpaB As Decimal
    Public FpaC As Decimal
    Public FpaD As Decimal
    Public FpaE As Decimal

    Public TotalKatharo As Decimal
    Public TotalFpa As Decimal
    Public TotalSynolo As Decimal
End Class
