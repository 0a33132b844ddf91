''' <summary>
''' Displays a list of invoice types or currencies for the user to choose from
''' </summary>
Public Class SelectFromList
    Property Enu As OC.EnumFields
    Property SelectedCurrency As Currency.CurrencyStruct
    Property SelectedInvoiceType As Invoices.InvoiceType
    Sub New(ByVal Enu As OC.EnumFields)
        ' This call is required by the designer.
        InitializeComponent()
        Me.Enu = Enu
        Select Case Enu
            Case OC.EnumFields.Currency
                lblChoose.Text = "Νόμισμα"
                Text = lblChoose.Text
                Dim c As New Currency
                For Each p As Currency.CurrencyStruct In c.p
                    cmbList.Items.Add(p.Descr)
                Next
                ' With only one currency it is selected up front.
                If cmbList.Items.Count = 1 Then
                    cmbList.SelectedIndex = 0
                End If
            Case OC.EnumFields.InvoiceType
                lblChoose.Text = "Είδος φορολογικού στοιχείου:"
                Text = lblChoose.Text
                _PrivateList.Clear()
                Dim Inv As New Invoices
                For Each p As Invoices.InvoiceType In Inv.Invoice(Invoices.SortBy.Description)
                    ' Code 502 is left out of both the list and the combo, which keeps their
                    ' indexes aligned.
                    If Not p.Code = 502 Then
                        _PrivateList.Add(p)
                        cmbList.Items.Add(p.Code & " - " & p.Descr)
                    End If
                Next
                Beep()
        End Select
        'Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Items are added here in the same loop and order as cmbList, so a combo index is also an
    ''' index into this list.
    ''' </summary>
    Private _PrivateList As New List(Of Invoices.InvoiceType)
    Private CloseForm As Boolean = False
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If cmbList.SelectedIndex = -1 Or cmbList.Text = "" Then
            MessageBox.Show("Παρακαλώ επιλέξτε το αντίστοιχο πεδίο από τη λίστα", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Select Case Enu
            Case OC.EnumFields.Currency
                Dim c As New Currency
                ' The currency is looked up by its displayed description, not by index.
                SelectedCurrency = c.GetSelected(cmbList.Text)
            Case OC.EnumFields.InvoiceType
                SelectedInvoiceType = _PrivateList(cmbList.SelectedIndex)
        End Select
        CloseForm = True
        Close()
    End Sub

    Private Sub cmbList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbList.SelectedIndexChanged
        Select Case Enu
            Case OC.EnumFields.InvoiceType
                lblSrtDescr.Text = _PrivateList(cmbList.SelectedIndex).SrtDescr
        End Select
    End Sub
    Private Sub SelectFromList_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A user close is cancelled until OK has accepted a selection, so while the list has items
        ' the title-bar close button cannot dismiss the form.
        e.Cancel = Not CloseForm AndAlso e.CloseReason = CloseReason.UserClosing AndAlso cmbList.Items.Count > 0
    End Sub
End Class
