' Lets a user mark text in a sample document to show where each field lies, then saves the marks
' as an XML template named by the invoice type's Code and marks the document's PendingTraining row
' as completed. The marks live in two arrays of OC entries: _List holds every field, and
' _ListRequired holds the required ones that were still untrained when the form opened, in Order.
' The wizard cursor _index walks _ListRequired through MoveNext, MovePrevious and Current.
' Selections arrive through mouse-up, the context menu or the wizard, are recorded by DoStuFF or
' MenuHandlerClick and painted in txtRich, and FillItems rebuilds the menu after every change. On
' Shown, a stored template matching the input is adopted and btnCheck runs the capture;
' CopyListToRequired and CopyRequiredToList keep the two arrays in step around loads and saves.
Imports Capture.Capture

Public Class frmTraining : Implements System.Collections.IEnumerable
    Public Enum PaperKin
        A4
        Rollo
    End Enum

    Public Property _txtDBpath As String
    Public Property _FileName As String
    ''' <summary>
    ''' _Invoices and _Currencies are filled once in the constructor and supply the submenu entries
    ''' that AddItem builds under the InvoiceType and Currency fields.
    ''' </summary>
    Private _Invoices As New List(Of Invoices.InvoiceType)
    Private _Currencies As New List(Of Currency.CurrencyStruct)
    ''' <summary>
    ''' Upper bound of a colour channel, used by InvertColor to mirror each channel.
    ''' </summary>
    Private Const MaxRGB As Integer = 255
    ''' <summary>
    ''' _List is every field of the template, and its entry 0 also carries the document-wide
    ''' DocProperties that are saved with it. _ListRequired holds the required fields that had no
    ''' selection at construction, minus ekd_TaxRegistryVATNumberDataVATNr_27, sorted by Order; the
    ''' wizard walks it with _index.
    ''' </summary>
    Private _List() As OC, _ListRequired() As OC
    Private _SuperList As List(Of XmlFileLoad)
    ''' <summary>
    ''' Shared scratch text: overlap results, warnings, the hover label from txtRich_MouseMove and
    ''' the save name all pass through it, so its value only means something right after it is set;
    ''' MenuRemoveHandler relies on the last hover label still being there.
    ''' </summary>
    Private _Tmp As String = ""
    Private _cursorLocation As Point
    ''' <summary>
    ''' The character under the mouse, refreshed on every mouse move; MenuChooser and
    ''' GetEnumByPosition read it to decide which trained field a right-click or Shift release
    ''' refers to.
    ''' </summary>
    Private _charIndex As Integer
    Private _newLineIndex As Integer
    Private _Language As Language
    Private _Path As String
    Private _Input As String
    Private ParentIt As ToolStripMenuItem
    Private ChildIt As ToolStripMenuItem
    Private GrandChildIt As ToolStripMenuItemExtended
    Private _OutputParse As FieldName
    Private _MinimumDetailsLength As Integer
    Private _VatIncluded As Boolean
    Private _ReadFromStream As Boolean
    ''' <summary>
    ''' The five VAT rates taken from OutputParse; DoStuFF accepts a VatPercent selection only if it
    ''' equals one of them, and btnCheck passes them on to the capture run.
    ''' </summary>
    Private _CurrentVatRates As _VATRates
    Private _chkCheckCustomerVat As Boolean = False
    Private _isRollo As Boolean = False

    ''' <summary>
    ''' Submenu entry that carries the invoice type or currency it stands for, so MenuHandlerClick
    ''' can read the chosen value straight from the clicked item; its Tag still holds the parent
    ''' field's Enu.
    ''' </summary>
    Public Class ToolStripMenuItemExtended
        Inherits ToolStripMenuItem

        Public Property InvoiceType As Invoices.InvoiceType
        Public Property Currency As Currency.CurrencyStruct
    End Class

    ''' <summary>
    ''' Shared by all instances and separate from the per-form _isRollo flag; GetNextAvailableField
    ''' reads this one when deciding to skip END_BLOCK without asking.
    ''' </summary>
    Public Shared Paperk As PaperKin
    ''' <summary>
    ''' Wizard cursor into _ListRequired; it starts at 0, so Current is the first required field as
    ''' soon as the constructor reads it.
    ''' </summary>
    Private _index As Integer
    ''' <summary>
    ''' Holds the _Tmp text that MenuRemoveHandler appends to its confirmation prompt.
    ''' </summary>
    Private Previous As String = ""

    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of OC())
        Return _ListRequired.GetEnumerator
    End Function

    ''' <summary>
    ''' Moves before the first field, so the next MoveNext lands on index 0.
    ''' </summary>
    Sub Reset()
        _index = -1
    End Sub

    ''' <summary>
    ''' Throws if _index lies outside _ListRequired, so _ListRequired needs at least one entry
    ''' before the constructor reads it.
    ''' </summary>
    Public ReadOnly Property Current() As OC
        Get
            Return _ListRequired(_index)
        End Get
    End Property

    ''' <summary>
    ''' Advances the cursor and reports False once it passes the last field; the index stays past
    ''' the end until DoNext wraps it to 0.
    ''' </summary>
    Function MoveNext() As Boolean
        _index += 1
        If _index >= _ListRequired.Length Then Return False
        Return True
    End Function

    Function MovePrevious() As Boolean
        _index -= 1
        ' Returns False before the first field, and DoPrevious then wraps to the last field.
        If _index < 0 Then Return False
        Return True
    End Function

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        DoNext()
    End Sub

    ''' <summary>
    ''' Advances the wizard, wrapping to the first field after the last one or whenever Reset is
    ''' True, as the clear-all path asks. Every call also tests for completion; once every required
    ''' field is done it copies the results into _List, saves through btnSave_Click and reports
    ''' success, and it does so again on each later call while the fields stay filled.
    ''' </summary>
    Private Sub DoNext(Optional Reset As Boolean = False)
        btnPrevious.Enabled = True
        ' Or evaluates both sides, so MoveNext advances the index even when Reset then forces it
        ' back to 0.
        If MoveNext() = False Or Reset Then
            _index = 0
        End If
        lblTitlosPediou.Text = Current.ParentDescr & " > " & Current.Description
        If WizzardOperationCompleted() Then
            lblTitlosPediou.Text = "Η διαδικασία εκπαίδευσης ολοκληρώθηκε"
            CopyRequiredToList()
            ' Passing Nothing runs the same validation and save as clicking the button.
            btnSave_Click(Nothing, Nothing)
            MessageBox.Show("Η διαδικασία εκπαίδευσης ολοκληρώθηκε", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Completion rule: when the invoice type stored in entry 0 has Prosimo Zero, the wizard counts
    ''' as finished at once; otherwise every required field needs a SelectedText that is not
    ''' Nothing. Skipped fields count because they are left with an empty string, and picker fields
    ''' count through the "NULL" marker.
    ''' </summary>
    Private Function WizzardOperationCompleted() As Boolean
        If _ListRequired(0).DocProperties._Invoice.Prosimo = Invoices._P.Zero Then Return True
        For Each item As OC In _ListRequired
            If item.Properties.SelectedText Is Nothing Then Return False
        Next
        Return True
    End Function

    Private Sub SkipEkdoti()

    End Sub

    ''' <summary>
    ''' Moves the wizard to the first required field still lacking a selection and handles fields
    ''' that need no text: END_BLOCK is skipped without a prompt on Rollo paper, and InvoiceType or
    ''' Currency open a SelectFromList dialog whose choice is stored before advancing. Only the
    ''' first unfilled field is handled per call, and other fields wait for the user's next
    ''' selection. When every field is filled, the cursor is left where it was.
    ''' </summary>
    Private Sub GetNextAvailableField()
        For N As Integer = 0 To _ListRequired.Length - 1
            If _ListRequired(N).Properties.SelectedText Is Nothing Then
                _index = N
                Select Case _ListRequired(N).Enu
                    Case OC.EnumFields.END_BLOCK
                        If Paperk = PaperKin.Rollo Then
                            ' A Nothing sender makes btnSkipField_Click skip its confirmation; the
                            ' skip path records the field and, with the wizard on, calls back here
                            ' to find the next one.
                            btnSkipField_Click(Nothing, Nothing)
                        End If
                    Case OC.EnumFields.Currency
                        Dim SelFromList As New SelectFromList(_ListRequired(_index).Enu)
                        SelFromList.ShowDialog()
                        _ListRequired(N).DocProperties._Currency = SelFromList.SelectedCurrency
                        ' The literal "NULL" marks the field as filled, so the completion check
                        ' and this search pass over it; the chosen value itself lives in
                        ' DocProperties.
                        _ListRequired(N).Properties.SelectedText = "NULL"
                        DoNext(False)
                    Case OC.EnumFields.InvoiceType
                        Dim SelFromList As New SelectFromList(_ListRequired(_index).Enu)
                        SelFromList.ShowDialog()
                        _ListRequired(N).DocProperties._Invoice = SelFromList.SelectedInvoiceType
                        _ListRequired(N).Properties.SelectedText = "NULL"
                        ' Entry 0 gets the choice as well, because WizzardOperationCompleted and
                        ' btnSave_Click read Code and Prosimo only from that entry.
                        _ListRequired(0).DocProperties._Invoice.Code = SelFromList.SelectedInvoiceType.Code
                        _ListRequired(0).DocProperties._Invoice.Prosimo = SelFromList.SelectedInvoiceType.Prosimo
                        DoNext(False)
                End Select
                Exit For
            End If
        Next
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        DoPrevious()
    End Sub

    ''' <summary>
    ''' Steps back one field and only relabels; the selection already recorded for the field being
    ''' left stays in place.
    ''' </summary>
    Private Sub DoPrevious()
        If MovePrevious() = False Then _index = _ListRequired.Length - 1
        lblTitlosPediou.Text = Current.ParentDescr & " > " & Current.Description
    End Sub

    ''' <summary>
    ''' Stores the inputs, builds the required list and the menu, then calls ShowDialog, so the
    ''' constructor does not return until the user closes the form. Setting chkFirstLine here fires
    ''' its CheckedChanged handler when the value changes, which sets _ReadFromStream and, when
    ''' True, turns the wizard off and zeroes the detail settings.
    ''' </summary>
    Public Sub New(Input As String, Items As OC(), Locale As Language, Path As String, Optional SuperList As List(Of XmlFileLoad) = Nothing, Optional OutputParse As FieldName = Nothing, Optional txtDBpath As String = "", Optional FileName As String = "", Optional ReadFromStream As Boolean = False, Optional chkCheckCustomerVat As Boolean = False, Optional IsRollo As Boolean = False)
        InitializeComponent()
        _Language = Locale
        _Path = Path
        _Input = Input
        Me._txtDBpath = txtDBpath
        Me._FileName = FileName
        _chkCheckCustomerVat = chkCheckCustomerVat
        _isRollo = IsRollo
        chkFirstLine.Checked = ReadFromStream
        btnSave.Text = IIf(_Language = Language.Greek, "Αποθήκευση", "Save")
        lblDetailsLength.Text = IIf(_Language = Language.Greek, "Ελάχιστοι χαρακτήρες γραμμών πωλήσεων", "Minimum characters")
        txtRich.Text = Input
        _List = Items
        ' Keeps required fields with no selection yet, leaving out
        ' ekd_TaxRegistryVATNumberDataVATNr_27, and orders them by Order. Because SelectedText is
        ' compared with = Nothing, an empty string also counts as no selection here.
        _ListRequired = _List.OrderBy(Function(c) c.Order).Select(Function(c) c).Where(Function(c) c.Required = True And c.Properties.SelectedText = Nothing And c.Enu <> OC.EnumFields.ekd_TaxRegistryVATNumberDataVATNr_27).OrderBy(Function(c) c.Order).ToArray
        _SuperList = SuperList
        _OutputParse = OutputParse
        _CurrentVatRates = OutputParse.VATRates
        _Invoices = FillInvoiceTypes()
        _Currencies = FillCurrencies()
        FillItems(Items)
        lblTitlosPediou.Text = Current.ParentDescr & " > " & Current.Description
        ShowDialog()
    End Sub

    ''' <summary>
    ''' After confirmation, with No as the default, resets every field in both arrays, rebuilds the
    ''' menu and restarts the wizard at the first field.
    ''' </summary>
    Private Sub btnClearAll_Click(sender As Object, e As EventArgs) Handles btnClearAll.Click
        Dim R As DialogResult = MessageBox.Show("ΠΡΟΣΟΧΗ!" & vbCrLf & "Να γίνει καθαρισμός όλων των πεδίων της εκπαίδευσης;", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If R <> DialogResult.Yes Then Exit Sub
        For Each item As OC In _List
            DoClear(item)
        Next
        For Each item As OC In _ListRequired
            DoClear(item)
        Next
        FillItems(_List)
        DoNext(True)
    End Sub

    Private Function FillInvoiceTypes() As List(Of Invoices.InvoiceType)
        Dim I As Invoices = New Invoices
        Return I.Invoice
    End Function

    Private Function FillCurrencies() As List(Of Currency.CurrencyStruct)
        Dim C As New Currency
        Return C.p
    End Function

    ''' <summary>
    ''' Clears only the first field with this description, and only in _List; the Enu overload below
    ''' also clears _ListRequired.
    ''' </summary>
    Private Sub ClearItem(Description As String)
        For Each I As OC In _List
            If I.Description = Description Then
                DoClear(I)
                Exit For
            End If
        Next
        FillItems(_List)
    End Sub

    ''' <summary>
    ''' Looks the field up in each array in turn, clears the first match in each, then rebuilds the
    ''' menu so the field is offered again.
    ''' </summary>
    Private Sub ClearItem(EnField As OC.EnumFields)
        For Each I As OC In _List
            If I.Enu = EnField Then
                DoClear(I)
                Exit For
            End If
        Next

        For Each I As OC In _ListRequired
            If I.Enu = EnField Then
                DoClear(I)
                Exit For
            End If
        Next
        FillItems(_List)
    End Sub

    ''' <summary>
    ''' Removes a field's mark: repaints its stored range black on white in a regular font, then
    ''' resets the entry so it reads as untrained, with SelectedText Nothing, every position zero,
    ''' enabled and a default field type. The repaint must come first, because it uses the positions
    ''' that are zeroed afterwards.
    ''' </summary>
    Private Sub DoClear(ByRef Item As OC)
        With txtRich
            .Select(Item.Properties.SelectionStart, Item.Properties.SelectionLength)
            .SelectionColor = Drawing.Color.Black
            .SelectionBackColor = Drawing.Color.White
            .SelectionFont = New Drawing.Font(.SelectionFont, FontStyle.Regular)
            .Select(Item.Properties.Row, 0)
        End With
        With Item
            .ClrName = Nothing
            .FieldType = New _FieldType(_Language)
            .Img = Nothing
            .Enabled = True
        End With
        With Item.Properties
            .Row = 0
            .RowEnd = 0
            .SelectedText = Nothing
            .SelectionEnd = 0
            .SelectionLength = 0
            .SelectionStart = 0
            .TotalLinesSelected = 0
            .SelectionOffset = 0
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the context menu from scratch: four top-level groups tagged with their _DataType,
    ''' then one child per visible field under the group whose Tag equals the field's Parent. Fields
    ''' whose Parent is DataAnadoxos, DataApostolea, DataEntolea, DataParalipti or DataDiakininsis
    ''' reach AddItem but find no matching group, so they get no menu entry.
    ''' </summary>
    Private Sub FillItems(Items As OC())
        Menu.Items.Clear()
        ParentIt = New ToolStripMenuItem With {.Text = "Βασικά Στοιχεία", .Enabled = True, .Visible = True, .Tag = _DataType.VasikaStoixeia}
        Menu.Items.Add(ParentIt)
        ParentIt = New ToolStripMenuItem With {.Text = "Στοιχεία Εκδότη", .Enabled = True, .Visible = True, .Tag = _DataType.DataEkdoti}
        Menu.Items.Add(ParentIt)
        ParentIt = New ToolStripMenuItem With {.Text = "Στοιχεία Αγοραστή", .Enabled = True, .Visible = True, .Tag = _DataType.DataAgorasti}
        Menu.Items.Add(ParentIt)
        ParentIt = New ToolStripMenuItem With {.Text = "Γενικά Στοιχεία", .Enabled = True, .Visible = True, .Tag = _DataType.NULL}
        Menu.Items.Add(ParentIt)
        For Each I As OC In Items
            Select Case I.Parent
                Case _DataType.VasikaStoixeia : AddItem(I, _DataType.VasikaStoixeia)
                Case _DataType.DataEkdoti : AddItem(I, _DataType.DataEkdoti)
                Case _DataType.DataAnadoxos : AddItem(I, _DataType.DataAnadoxos)
                Case _DataType.DataApostolea : AddItem(I, _DataType.DataApostolea)
                Case _DataType.DataAgorasti : AddItem(I, _DataType.DataAgorasti)
                Case _DataType.DataEntolea : AddItem(I, _DataType.DataEntolea)
                Case _DataType.DataParalipti : AddItem(I, _DataType.DataParalipti)
                Case _DataType.DataDiakininsis : AddItem(I, _DataType.DataDiakininsis)
                Case _DataType.NULL : AddItem(I, _DataType.NULL)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Returns the tick image once the field's invoice type or currency has a description, and
    ''' Nothing otherwise; other fields never get an image here. First throws if _List has no entry
    ''' with that Enu.
    ''' </summary>
    Private Function GetImage(En As OC.EnumFields) As Drawing.Image
        Select Case En
            Case OC.EnumFields.InvoiceType
                Dim R As String = _List.Where(Function(c) c.Enu = En).Select(Function(c) c.DocProperties._Invoice.Descr).First
                Return If(R Is Nothing, Nothing, My.Resources.ok)
            Case OC.EnumFields.Currency
                Dim R As String = _List.Where(Function(c) c.Enu = En).Select(Function(c) c.DocProperties._Currency.Descr).First
                Return If(R Is Nothing, Nothing, My.Resources.ok)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Finds the top-level item whose Tag equals the field's Parent and adds a child for the field,
    ''' tagged with its Enu so MenuHandlerClick knows which field was picked. Fields with Parent
    ''' NULL are forced visible, and hidden fields get no child. InvoiceType and Currency children
    ''' also get a submenu of every known type or currency, with the current choice ticked.
    ''' </summary>
    Private Sub AddItem(item As OC, Parent As _DataType)
        For Each MenuItem As ToolStripMenuItem In Menu.Items
            Dim ParentEnum As _DataType = CType(MenuItem.Tag, _DataType)
            Select Case Parent
                Case _DataType.NULL : item.Visible = True
            End Select
            If item.Parent = ParentEnum Then
                Select Case item.Enu
                    Case OC.EnumFields.Currency, OC.EnumFields.InvoiceType : item.Img = GetImage(item.Enu)
                End Select
                ChildIt = New ToolStripMenuItem With {.Text = item.Description, .Enabled = item.Enabled, .Image = item.Img, .Visible = item.Visible, .Tag = item.Enu}
                If item.Visible Then
                    AddHandler ChildIt.Click, AddressOf MenuHandlerClick
                    MenuItem.DropDown.Items.Add(ChildIt)
                    If item.Enu = OC.EnumFields.InvoiceType Then
                        For Each Invoice As Invoices.InvoiceType In _Invoices
                            GrandChildIt = New ToolStripMenuItemExtended With {.Text = Invoice.Descr, .Enabled = item.Enabled, .Image = Nothing, .Visible = item.Visible,
                                                                              .Tag = item.Enu, .ToolTipText = Invoice.SrtDescr & vbCrLf & Invoice.illustration, .InvoiceType = Invoice}
                            AddHandler GrandChildIt.Click, AddressOf MenuHandlerClick
                            If _List(1).DocProperties._Invoice.Code = Invoice.Code Then GrandChildIt.Image = My.Resources.ok
                            ChildIt.DropDown.Items.Add(GrandChildIt)
                        Next
                    End If
                    If item.Enu = OC.EnumFields.Currency Then
                        For Each Currency As Currency.CurrencyStruct In _Currencies
                            GrandChildIt = New ToolStripMenuItemExtended With {.Text = Currency.Descr, .Enabled = item.Enabled, .Image = Nothing, .Visible = item.Visible,
                                                                              .Tag = item.Enu, .ToolTipText = Currency.Descr, .Currency = Currency}
                            AddHandler GrandChildIt.Click, AddressOf MenuHandlerClick
                            If _List(2).DocProperties._Currency.Descr = Currency.Descr Then GrandChildIt.Image = My.Resources.ok
                            ChildIt.DropDown.Items.Add(GrandChildIt)
                        Next
                    End If
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Function GetListNode(EF As OC.EnumFields) As Integer

    End Function

    ''' <summary>
    ''' Runs once the form is visible: loads the stored templates under _Path, adopts one that
    ''' matches this input, syncs the required list to it and, when any template exists, runs
    ''' btnCheck to show the capture output. Modified is reset so that loading does not count as an
    ''' edit.
    ''' </summary>
    Private Sub frmTraining_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim Sl As New SuperListFiller(_Path)
        LoadListFromInvoice(Sl.SuperList)
        _SuperList = Sl.SuperList
        CopyListToRequired()
        If WizzardOperationCompleted() Then lblTitlosPediou.Text = "Η διαδικασία εκπαίδευσης έχει ολοκληρωθεί"
        txtRich.Modified = False
        If _SuperList.Count > 0 Then btnCheck_Click_1(Nothing, Nothing)
        Me.BringToFront()
    End Sub

    Private Sub FillItemsRemove(Description As String)
        MenuRemove.Items.Clear()
        Dim ParentItem As New ToolStripMenuItem With {.Text = If(_Language = Language.Greek, "Τύπος πεδίου", "Field Type"), .Enabled = True}
        MenuRemove.Items.Add(ParentItem)
        For Each FieldTy As _FieldType In _List.Where(Function(c) c.FieldType.FieldTyStr <> "").Select(Function(c) c.FieldType)
            Dim CItem As New ToolStripMenuItem With {.Text = FieldTy.FieldTyStr, .Image = FieldTy.FieldImage, .Tag = New Tag With {.FieldTyEnu = FieldTy.FieldTyEnu, .Description = Description, .FieldTyStr = FieldTy.FieldTyStr}}
            If ToolStripItemExists(ParentItem, CItem) = False Then
                ParentItem.DropDownItems.Add(CItem)
                AddHandler CItem.Click, AddressOf ChildHandlerClick
            End If
        Next
        For Each Pitem As ToolStripMenuItem In ParentItem.DropDownItems
            Dim EnumfTy As _FieldType.FTypeEnum = _List.Where(Function(c) c.Description = Description).Select(Function(c) c.FieldType.FieldTyEnu).FirstOrDefault
            If CType(Pitem.Tag, Tag).FieldTyEnu = EnumfTy Then
                Pitem.Image = My.Resources.ok
            Else
                Pitem.Image = Nothing
            End If
        Next
        Dim MenuItem As ToolStripMenuItem = New ToolStripMenuItem With {.Text = Description, .Enabled = True, .Image = My.Resources.delete}
        ParentItem = MenuItem
        AddHandler ParentItem.Click, AddressOf MenuRemoveHandler
        MenuRemove.Items.Add(ParentItem)

    End Sub

    ''' <summary>
    ''' Builds the right-click menu for a trained field: a field-type submenu listing each distinct
    ''' non-empty field type found in _List, with this field's current type ticked, followed by a
    ''' delete item tagged with the field's Enu that MenuRemoveHandler acts on.
    ''' </summary>
    Private Sub FillItemsRemove(ItemEnum As OC.EnumFields, Description As String)
        MenuRemove.Items.Clear()
        Dim ParentItem As New ToolStripMenuItem With {.Text = If(_Language = Language.Greek, "Τύπος πεδίου", "Field Type"), .Enabled = True}
        MenuRemove.Items.Add(ParentItem)
        For Each FieldTy As _FieldType In _List.Where(Function(c) c.FieldType.FieldTyStr <> "").Select(Function(c) c.FieldType)
            Dim CItem As New ToolStripMenuItem With {.Text = FieldTy.FieldTyStr, .Image = FieldTy.FieldImage, .Tag = New Tag With {.FieldTyEnu = FieldTy.FieldTyEnu, .Description = Description, .FieldTyStr = FieldTy.FieldTyStr}}
            If ToolStripItemExists(ParentItem, CItem) = False Then
                ParentItem.DropDownItems.Add(CItem)
                AddHandler CItem.Click, AddressOf ChildHandlerClick
            End If
        Next
        For Each Pitem As ToolStripMenuItem In ParentItem.DropDownItems
            Dim EnumfTy As _FieldType.FTypeEnum = _List.Where(Function(c) c.Enu = ItemEnum).Select(Function(c) c.FieldType.FieldTyEnu).FirstOrDefault
            If CType(Pitem.Tag, Tag).FieldTyEnu = EnumfTy Then
                Pitem.Image = My.Resources.ok
            Else
                Pitem.Image = Nothing
            End If
        Next
        Dim MenuItem As ToolStripMenuItem = New ToolStripMenuItem With {.Text = Description, .Enabled = True, .Image = My.Resources.delete, .Tag = ItemEnum}
        ParentItem = MenuItem
        AddHandler ParentItem.Click, AddressOf MenuRemoveHandler
        MenuRemove.Items.Add(ParentItem)
    End Sub

    ''' <summary>
    ''' Compares by Text only, so two field types with the same display string count as one.
    ''' </summary>
    Private Function ToolStripItemExists(ParentItem As ToolStripMenuItem, Item As ToolStripMenuItem) As Boolean
        For Each CItem As ToolStripMenuItem In ParentItem.DropDownItems
            If CItem.Text = Item.Text Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Carried in each field-type item's Tag, so ChildHandlerClick knows which type was chosen and
    ''' for which field description.
    ''' </summary>
    Private Structure Tag
        Public FieldTyEnu As _FieldType.FTypeEnum
        Public FieldTyStr As String
        Public Description As String
    End Structure

    ''' <summary>
    ''' Applies the chosen field type to the first field with the tagged description and rebuilds
    ''' the main menu; the remove menu keeps its old ticks until it is built again.
    ''' </summary>
    Private Sub ChildHandlerClick(sender As Object, e As EventArgs)
        Dim ItemPressed As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim TagVal As Tag = CType(ItemPressed.Tag, Tag)
        For Each Item As OC In _List
            If Item.Description = TagVal.Description Then
                Item.FieldType.FieldTyEnu = TagVal.FieldTyEnu
                Item.FieldType.FieldImage = My.Resources.ok
                Item.FieldType.FieldTyStr = ItemPressed.Text
                Exit For
            End If
        Next
        FillItems(_List)
    End Sub

    ''' <summary>
    ''' Records the current txtRich selection as the field's location, paints it and advances the
    ''' wizard. InvoiceType and Currency are left alone, because their value comes from a picker
    ''' rather than from text. For VatPercent the selection must parse as a decimal once % is
    ''' removed and must equal one of the five rates: "24 %" gives 24 and passes only if some rate
    ''' is 24. A failed check warns and records nothing, but the menu is still rebuilt and Save
    ''' enabled.
    ''' </summary>
    Private Sub DoStuFF(OC_Enum As OC.EnumFields)
        Select Case OC_Enum
            Case OC.EnumFields.Currency, OC.EnumFields.InvoiceType
            Case Else
                For Each Item As OC In _List
                    If Item.Enu = OC_Enum Then
                        If Item.Enu = OC.EnumFields.VatPercent Then
                            Try
                                Dim Vpc As Decimal = Decimal.Parse(txtRich.SelectedText.Trim.Replace("%", ""))
                                If Vpc <> _CurrentVatRates.VATA And Vpc <> _CurrentVatRates.VATB And Vpc <> _CurrentVatRates.VATC And Vpc <> _CurrentVatRates.VATD And Vpc <> _CurrentVatRates.VATE Then
                                    MessageBox.Show("Παρακαλώ επιλέξτε τη στήλη με τον συντελεστή ΦΠΑ", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit For
                                End If
                            Catch ex As Exception
                                MessageBox.Show("Παρακαλώ έγκυρη στήλη με τον συντελεστή ΦΠΑ", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit For
                            End Try
                        End If
                        With Item.Properties
                            .SelectedText = txtRich.SelectedText
                            .SelectionStart = txtRich.SelectionStart
                            ' Only the first line of a multi-line selection is kept: "AB", a line
                            ' feed, then "CD" stores length 2. SelectionEnd therefore stays on the
                            ' start line, and TotalLinesSelected comes out as 1.
                            If .SelectedText.Contains(vbLf) Then
                                .SelectionLength = txtRich.SelectedText.IndexOf(vbLf)
                            Else
                                .SelectionLength = txtRich.SelectionLength
                            End If
                            .SelectionEnd = .SelectionStart + .SelectionLength
                            ' Row and RowEnd are one-based, while GetLineFromCharIndex is
                            ' zero-based.
                            .Row = txtRich.GetLineFromCharIndex(.SelectionStart) + 1
                            .RowEnd = txtRich.GetLineFromCharIndex(.SelectionEnd) + 1
                            .TotalLinesSelected = .RowEnd - .Row + 1
                            .SelectionOffset = GetSelectionOffset()
                        End With
                        Item.Img = My.Resources.ok
                        With txtRich
                            .Select(Item.Properties.SelectionStart, Item.Properties.SelectionLength)
                            ' Re-read from the text after the truncation above, so SelectedText
                            ' matches the stored length.
                            Item.Properties.SelectedText = .Text.Substring(Item.Properties.SelectionStart, Item.Properties.SelectionLength)
                            ToggleBackground(Item.Clr, Item.Properties.SelectionLength)
                            .SelectionFont = UnderlineFont(.SelectionFont, Item.Enu)
                        End With
                        Item.Enabled = False
                        ' Writes the entry into the wizard slot at _index, which has to be this
                        ' field's slot; the wizard callers pass Current.Enu.
                        _ListRequired.SetValue(Item, _index)
                        DoNext()
                        Exit For
                    End If
                Next
        End Select
        FillItems(_List)
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Handles both the strip itself, which is ignored, and every child and submenu item.
    ''' InvoiceType and Currency choices come only from the submenu items, which carry their value.
    ''' For other fields the current selection is recorded as in DoStuFF, but without the VAT rate
    ''' check, without updating _ListRequired and without advancing the wizard.
    ''' </summary>
    Private Sub MenuHandlerClick(sender As Object, e As EventArgs) Handles Menu.Click
        If TypeOf (sender) Is ContextMenuStrip Then Exit Sub
        Dim LocalToolStripMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        Dim OC_Enum As OC.EnumFields = CType(LocalToolStripMenuItem.Tag, OC.EnumFields)
        Select Case OC_Enum
            Case OC.EnumFields.Keyword
                ' This runs before the new selection is stored further down, so it tests the
                ' Keyword already held in _List; a keyword holding characters not allowed in file
                ' names is cleared with a warning.
                Dim lst = _List.Where(Function(c) c.Enu = OC.EnumFields.Keyword).Select(Function(c) c.Properties.SelectedText)
                If ContainsIllegal(lst.FirstOrDefault) Then
                    _Tmp = If(_Language = Language.Greek, "Η λέξη κλειδί περιέχει μη επιτρεπτούς χαρακτήρες", "The keyword contains illegal characters")
                    ClearItem(OC.EnumFields.Keyword)
                    MessageBox.Show(_Tmp, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Case OC.EnumFields.InvoiceType
                If TypeOf sender Is ToolStripMenuItemExtended Then
                    For Each I As OC In _List
                        If I.Enu = OC_Enum Then
                            Dim TmpSender As ToolStripMenuItemExtended = sender
                            I.DocProperties._Invoice = TmpSender.InvoiceType
                            I.Img = My.Resources.ok
                            I.DocProperties._Invoice.Img = My.Resources.ok
                            ' Copied to entry 0 as the wizard's picker does; Save names the
                            ' template by its Code.
                            _ListRequired(0).DocProperties._Invoice.Code = TmpSender.InvoiceType.Code
                            _ListRequired(0).DocProperties._Invoice.Prosimo = TmpSender.InvoiceType.Prosimo
                            Exit For
                        End If
                    Next
                End If
            Case OC.EnumFields.Currency
                If TypeOf sender Is ToolStripMenuItemExtended Then
                    For Each I As OC In _List
                        If I.Enu = OC_Enum Then
                            Dim TmpSender As ToolStripMenuItemExtended = sender
                            I.DocProperties._Currency = TmpSender.Currency
                            I.Img = My.Resources.ok
                            I.DocProperties._Currency.Img = My.Resources.ok
                            Exit For
                        End If
                    Next
                End If
        End Select
        If txtRich.SelectedText.Length > 0 Then
            Select Case OC_Enum
                Case OC.EnumFields.Currency, OC.EnumFields.InvoiceType
                Case Else
                    For Each L As OC In _List
                        If L.Enu = OC_Enum Then
                            With L.Properties
                                .SelectedText = txtRich.SelectedText
                                .SelectionStart = txtRich.SelectionStart
                                If .SelectedText.Contains(vbLf) Then
                                    .SelectionLength = txtRich.SelectedText.IndexOf(vbLf)
                                Else
                                    .SelectionLength = txtRich.SelectionLength
                                End If
                                .SelectionEnd = .SelectionStart + .SelectionLength
                                .Row = txtRich.GetLineFromCharIndex(.SelectionStart) + 1
                                .RowEnd = txtRich.GetLineFromCharIndex(.SelectionEnd) + 1
                                .TotalLinesSelected = .RowEnd - .Row + 1
                                .SelectionOffset = GetSelectionOffset()
                            End With
                            ' The ticked, disabled look lasts only until FillItems at the end
                            ' rebuilds the menu from the field entries.
                            LocalToolStripMenuItem.Image = My.Resources.ok
                            L.Img = My.Resources.ok
                            With txtRich
                                .Select(L.Properties.SelectionStart, L.Properties.SelectionLength)
                                L.Properties.SelectedText = .Text.Substring(L.Properties.SelectionStart, L.Properties.SelectionLength)
                                ToggleBackground(L.Clr, L.Properties.SelectionLength)
                                .SelectionFont = UnderlineFont(.SelectionFont, L.Enu)
                            End With
                            L.Enabled = False
                            LocalToolStripMenuItem.Enabled = False
                            Exit For
                        End If
                    Next
            End Select
        End If
        FillItems(_List)
        btnSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Falls back to Keyword when no field has the description, so callers cannot tell a miss from
    ''' a real Keyword match.
    ''' </summary>
    Public Function GetEnum_ByDescription(Description As String) As OC.EnumFields
        Dim L As IEnumerable(Of OC.EnumFields) = _List.Where(Function(c) c.Description = Description).Select(Function(c) c.Enu)
        If L.Count > 0 Then
            Return L.FirstOrDefault
        Else
            Return OC.EnumFields.Keyword
        End If

    End Function

    ''' <summary>
    ''' Returns Nothing when no field has that Enu.
    ''' </summary>
    Public Function GetDescription_ByEnum(Enu As OC.EnumFields) As String
        Dim L As IEnumerable(Of String) = _List.Where(Function(c) c.Enu = Enu).Select(Function(c) c.Description)
        If L.Count > 0 Then
            Return L.FirstOrDefault
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' True when the text holds any character listed by System.IO.Path.GetInvalidFileNameChars;
    ''' Nothing counts as legal.
    ''' </summary>
    Private Function ContainsIllegal(FileName As String) As Boolean
        If FileName Is Nothing Then Return False
        Return If(FileName.IndexOfAny(System.IO.Path.GetInvalidFileNameChars) > -1, True, False)
    End Function

    ''' <summary>
    ''' Removes a trained field after confirmation, with No as the default. Previous keeps the _Tmp
    ''' value from before the prompt, usually the hover label that txtRich_MouseMove set for the
    ''' field under the cursor, so the prompt names the field. After both arrays are cleared, the
    ''' wizard jumps to the first required field still empty.
    ''' </summary>
    Private Sub MenuRemoveHandler(sender As Object, e As EventArgs)
        Dim LocalToolStripMenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim OC_Enum As OC.EnumFields = CType(LocalToolStripMenuItem.Tag, OC.EnumFields)
        Previous = _Tmp
        _Tmp = If(_Language = Language.Greek, "Θέλετε να αφαιρέσετε από την εκπαίδευση το ακόλουθο πεδίο;", "Would you like to remove the following field from the training process?")
        Dim R As DialogResult = MessageBox.Show(_Tmp & vbCrLf & Previous, Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If R <> DialogResult.Yes Then Exit Sub
        ClearItem(OC_Enum)
        GetNextAvailableField()
        If chkWizzard.Checked Then lblTitlosPediou.Text = Current.ParentDescr & " > " & Current.Description
    End Sub

    ''' <summary>
    ''' Releasing Shift opens the field menu at the end of the selection, so a field can be picked
    ''' from the keyboard; MenuChooser's result is not used here.
    ''' </summary>
    Private Sub txtRich_KeyUp(sender As Object, e As KeyEventArgs) Handles txtRich.KeyUp
        If e.KeyCode = Keys.ShiftKey Then
            MenuChooser()
            DisplayMenu(GetSelectionPoint())
        End If
    End Sub

    Private Sub txtRich_MouseClick(sender As Object, e As MouseEventArgs) Handles txtRich.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MenuChooser()
            DisplayMenu(e)
        End If
    End Sub

    ''' <summary>
    ''' Returns the description of the trained field that strictly contains the character under the
    ''' mouse: for a field stored from 10 to 15, indices 11 to 14 match but 10 and 15 do not.
    ''' Untrained fields are ignored, and no hit gives an empty string.
    ''' </summary>
    Private Function MenuChooser() As String
        For Each L As OC In _List
            If L.Properties.SelectedText IsNot Nothing Then
                If L.Properties.SelectionStart < _charIndex And L.Properties.SelectionEnd > _charIndex Then
                    Return L.Description
                End If
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Same test as MenuChooser but returns the Enu; with no hit it returns Keyword, so the result
    ''' only means something after MenuChooser has found a field.
    ''' </summary>
    Private Function GetEnumByPosition() As OC.EnumFields
        For Each L As OC In _List
            If L.Properties.SelectedText IsNot Nothing Then
                If L.Properties.SelectionStart < _charIndex And L.Properties.SelectionEnd > _charIndex Then
                    Return L.Enu
                End If
            End If
        Next
        Return OC.EnumFields.Keyword
    End Function

    ''' <summary>
    ''' Left button in wizard mode: a selection of at least two characters that overlaps no field,
    ''' for a current field not yet trained, is recorded for Current, and the wizard then moves to
    ''' the next empty field. Outside wizard mode, a selection that overlaps nothing opens the field
    ''' menu. Right button: over a trained field the remove menu opens, elsewhere the field menu.
    ''' </summary>
    Private Sub txtRich_MouseUp(sender As Object, e As MouseEventArgs) Handles txtRich.MouseUp
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                If chkWizzard.Checked Then
                    If txtRich.SelectedText.Length > 0 Then
                        If txtRich.SelectedText.Length < 2 Then
                            MessageBox.Show("Το ελάχιστο επιτρεπτό όριο επιλογής κειμένου είναι δύο χαρακτήρες", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        _Tmp = IsOverlapping()
                        If _Tmp = "" Then
                            Dim Field As String = ""
                            If AlreadyTrained(Current.Enu, Field) Then
                                MessageBox.Show("Έχετε πραγματοποιήσει ήδη εκπαίδευση για το πεδίο" & vbCrLf & Field, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                            DoStuFF(Current.Enu)
                            GetNextAvailableField()
                        Else
                            MessageBox.Show(IIf(_Language = Language.Greek, "Το κείμενο που έχετε επιλέξει επικαλύπτει το πεδίο:", "The selected text is overlapping the field:") & vbCrLf & _Tmp, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                Else
                    If txtRich.SelectedText.Length > 0 Then
                        _Tmp = IsOverlapping()
                        If _Tmp = "" Then
                            DisplayMenu(e)
                        Else
                            MessageBox.Show(IIf(_Language = Language.Greek, "Το κείμενο που έχετε επιλέξει επικαλύπτει το πεδίο:", "The selected text is overlapping the field:") & vbCrLf & _Tmp, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If
            Case Windows.Forms.MouseButtons.Right
                Dim Res = MenuChooser()
                If Res <> "" Then
                    Dim EnumItem As OC.EnumFields = GetEnumByPosition()
                    FillItemsRemove(EnumItem, Res)
                    DisplayMenuRemove(e)
                Else
                    DisplayMenu(e)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Copies wizard results back by position: slot N is copied only when both arrays hold the same
    ''' Enu at index N, so a required field sitting at another index in _List is not copied here.
    ''' Entry 0's currency, invoice type and read-from-stream flag are copied in every case, because
    ''' _List is the array that gets saved.
    ''' </summary>
    Private Sub CopyRequiredToList()
        For N As Integer = 0 To _ListRequired.Length - 1
            If _ListRequired(N).Enu = _List(N).Enu Then _List(N) = _ListRequired(N)
        Next
        _List(0).DocProperties._Currency = _ListRequired(0).DocProperties._Currency
        _List(0).DocProperties._Invoice = _ListRequired(0).DocProperties._Invoice
        _List(0).DocProperties._ReadFromStream = _ListRequired(0).DocProperties._ReadFromStream
    End Sub

    ''' <summary>
    ''' Reverse of CopyRequiredToList, matched by Enu rather than by position: each required slot
    ''' takes the first _List entry with the same Enu, so after a template loads the wizard sees its
    ''' stored selections.
    ''' </summary>
    Private Sub CopyListToRequired()
        For N As Integer = 0 To _ListRequired.Length - 1
            For N2 As Integer = 0 To _List.Length - 1
                If _ListRequired(N).Enu = _List(N2).Enu Then
                    _ListRequired(N) = _List(N2)
                    Exit For
                End If
            Next
        Next

        _ListRequired(0).DocProperties._Currency = _List(0).DocProperties._Currency
        _ListRequired(0).DocProperties._Invoice = _List(0).DocProperties._Invoice
        _ListRequired(0).DocProperties._ReadFromStream = _List(0).DocProperties._ReadFromStream
    End Sub

    ''' <summary>
    ''' Decides on the first field with the given Enu only; Field receives its "Parent &gt;
    ''' Description" label for the warning.
    ''' </summary>
    Private Function AlreadyTrained(Cap As OC.EnumFields, ByRef Field As String) As Boolean
        For N As Integer = 0 To _List.Length - 1
            If _List(N).Enu = Cap Then
                If _List(N).Properties.SelectedText IsNot Nothing Then
                    Field = _List(N).ParentDescr & " > " & _List(N).Description
                    Return True
                Else
                    Return False
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns the first field whose stored range intersects the selection, with the end of each
    ''' range excluded: a selection from 12 to 16 overlaps a field stored from 10 to 13 but not one
    ''' stored from 16 to 20. Cleared fields have start and end 0, so they never overlap.
    ''' </summary>
    Private Function IsOverlapping() As String
        Dim R As IEnumerable(Of String) = _List.Where(Function(C) txtRich.SelectionStart + txtRich.SelectionLength > C.Properties.SelectionStart And txtRich.SelectionStart < C.Properties.SelectionEnd).Select(Function(C) C.Description)
        If R.Count > 0 Then
            Return R.FirstOrDefault
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Menu coordinates are relative to txtRich.
    ''' </summary>
    Private Sub DisplayMenu(e As MouseEventArgs)
        Menu.Show(txtRich, New Point(e.X, e.Y))
    End Sub

    Private Sub DisplayMenu(e As Point)
        Menu.Show(txtRich, New Point(e.X, e.Y))
    End Sub

    Private Sub DisplayMenuRemove(e As MouseEventArgs)
        MenuRemove.Show(txtRich, New Point(e.X, e.Y))
    End Sub

    ''' <summary>
    ''' Records the selection for the field whose description equals the clicked item's text. Unlike
    ''' DoStuFF and MenuHandlerClick, it keeps the whole selection even across lines, so
    ''' TotalLinesSelected can exceed 1 and SelectedText can hold line feeds.
    ''' </summary>
    Private Sub ContextMenu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles Menu.ItemClicked
        If txtRich.SelectedText.Length > 0 Then
            For Each L As OC In _List
                If L.Description = e.ClickedItem.Text Then
                    With L.Properties
                        .SelectionStart = txtRich.SelectionStart
                        .SelectionLength = txtRich.SelectionLength
                        .SelectionEnd = .SelectionStart + .SelectionLength
                        .SelectedText = txtRich.SelectedText
                        .Row = txtRich.GetLineFromCharIndex(.SelectionStart) + 1
                        .RowEnd = txtRich.GetLineFromCharIndex(.SelectionEnd) + 1
                        .TotalLinesSelected = .RowEnd - .Row + 1
                        .SelectionOffset = GetSelectionOffset()
                    End With
                    e.ClickedItem.Image = My.Resources.ok
                    L.Img = My.Resources.ok
                    ToggleBackground(L.Clr, L.Properties.SelectionLength)
                    txtRich.SelectionFont = UnderlineFont(txtRich.SelectionFont, L.Enu)
                    L.Enabled = False
                    e.ClickedItem.Enabled = False
                    Exit For
                End If
            Next
        End If
        FillItems(_List)
    End Sub

    Private Function GetSelectionOffset() As Integer
        Dim start As Integer, startLine As Integer, startOS As Integer
        start = txtRich.SelectionStart
        startLine = txtRich.GetLineFromCharIndex(start)
        ' Column of the selection start, counted from the line's first character (not the first
        ' visible one when the box is scrolled), so a selection starting at 127 on a line that
        ' begins at 120 gives 7. WordWrap is off, so a visual line is a text line.
        startOS = start - txtRich.GetFirstCharIndexFromLine(startLine)
        Return startOS
    End Function

    ''' <summary>
    ''' Point, relative to txtRich, of the character just after the selection, where the Shift menu
    ''' opens.
    ''' </summary>
    Private Function GetSelectionPoint() As Point
        Dim selectionEnd As Integer = txtRich.SelectionStart + txtRich.SelectedText.Length
        Return txtRich.GetPositionFromCharIndex(selectionEnd)
    End Function

    ''' <summary>
    ''' Paints the selection in the field's colour with contrasting text, or back to black on white
    ''' if it already has a coloured background, so applying it twice to the same range removes the
    ''' mark.
    ''' </summary>
    Private Sub ToggleBackground(Col As Color, SelectionLength As Integer)
        If txtRich.SelectionBackColor = Color.White Then
            txtRich.SelectionBackColor = Col
            txtRich.SelectionColor = InvertColor(Col)
        Else
            txtRich.SelectionBackColor = Color.White
            txtRich.SelectionColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Mirrors each channel against 255 with full alpha: (255, 200, 0) becomes (0, 55, 255).
    ''' </summary>
    Private Function InvertColor(ColorToInvert As Color) As Color
        Return Color.FromArgb(MaxRGB - ColorToInvert.R,
                              MaxRGB - ColorToInvert.G, MaxRGB - ColorToInvert.B)
    End Function

    ''' <summary>
    ''' InvoiceType and Currency marks are drawn bold and underlined; other fields keep the current
    ''' font.
    ''' </summary>
    Private Function UnderlineFont(SelectionFont As Drawing.Font, Enu As OC.EnumFields) As Drawing.Font
        Select Case Enu
            Case OC.EnumFields.InvoiceType, OC.EnumFields.Currency : Return New Drawing.Font(SelectionFont.FontFamily, SelectionFont.Size, FontStyle.Underline Or FontStyle.Bold)
            Case Else : Return SelectionFont
        End Select
    End Function

    ''' <summary>
    ''' Keeps _charIndex current for the menu handlers and shows a one-second tooltip, 15 pixels
    ''' below the cursor, naming the trained field under it; _Tmp is left holding that label or an
    ''' empty string.
    ''' </summary>
    Private Sub txtRich_MouseMove(sender As Object, e As MouseEventArgs) Handles txtRich.MouseMove
        _cursorLocation = e.Location
        _charIndex = txtRich.GetCharIndexFromPosition(_cursorLocation)
        _newLineIndex = txtRich.GetLineFromCharIndex(_charIndex)
        _Tmp = GetDescription(txtRich.Lines(_newLineIndex), _charIndex)
        If _Tmp = "" Then Exit Sub
        _cursorLocation.Y += 15
        ToolTip1.Show(_Tmp, txtRich, _cursorLocation, 1000)
    End Sub

    ''' <summary>
    ''' A field matches when the cursor's line contains its trimmed text and the cursor lies
    ''' strictly inside its stored range; the first match wins.
    ''' </summary>
    Private Function GetDescription(line As String, charIndex As Integer) As String
        If line = "" Then Return ""
        For Each L As OC In _List
            If L.Properties.SelectedText IsNot Nothing Then
                If line.Contains(L.Properties.SelectedText.Trim) AndAlso L.Properties.SelectionStart < charIndex And L.Properties.SelectionEnd > charIndex Then
                    Return L.ParentDescr & " > " & L.Description
                End If
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Adopts the first saved template that fits this input as _List and paints its marks. A
    ''' template fits when its first entry's stored text is found at the stored position in _Input
    ''' and the file name without .xml, read as an integer, equals that entry's invoice Code. Any
    ''' exception, such as a position past the end or a non-numeric name, is swallowed and the next
    ''' template is tried. With no fit, _List is left as it was.
    ''' </summary>
    Private Sub LoadListFromInvoice(XmlFLoad As List(Of XmlFileLoad))
        Dim R() As OC = Nothing
        For N As Integer = 0 To XmlFLoad.Count - 1
            Dim Cnt As Integer = N
            R = XmlFLoad(N).List.Select(Function(C) C).ToArray
            If R(0).Properties.SelectedText IsNot Nothing Then
                Try
                    ' One character is added per line above the field, since the text box counts
                    ' one character per line break: a field on Row 3 stored at 40 is read from 42
                    ' in _Input, which fits input whose lines end in two characters.
                    If _Input.Substring(R(0).Properties.SelectionStart + (R(0).Properties.Row - 1), R(0).Properties.SelectionLength) = R(0).Properties.SelectedText Then
                        If CInt(XmlFLoad.Item(N).FileInfo.Name.Replace(".xml", "")) = R(0).DocProperties._Invoice.Code Then
                            FillItems(R)
                            _List = R
                            PaintTextbox()
                            Exit For
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Paints every field's stored range in its colour with inverted text; cleared fields have
    ''' length 0 and paint nothing. On Rollo paper END_BLOCK is first moved to the first later line
    ''' holding its text. The closing colours and Select(0, 0) reset the typing style and the caret.
    ''' </summary>
    Private Sub PaintTextbox()
        Dim STARTBLOCK_IDX As Integer
        For Each L As OC In _List
            ' START_BLOCK must come before END_BLOCK in _List, because its row is captured in
            ' this same pass and used to relocate the end block.
            If L.Enu = OC.EnumFields.START_BLOCK Then STARTBLOCK_IDX = L.Properties.Row
            If L.Enu = OC.EnumFields.END_BLOCK Then
                If _isRollo Then GetEndBlockForROLLO(txtRich.Text.Split(New Char() {ChrW(10)}), STARTBLOCK_IDX, L)
            End If
            txtRich.Select(L.Properties.SelectionStart, L.Properties.SelectionLength)
            txtRich.SelectionBackColor = L.Clr
            txtRich.SelectionColor = InvertColor(L.Clr)
        Next
        txtRich.SelectionColor = Color.Black
        txtRich.SelectionBackColor = Color.White
        txtRich.Select(0, 0)
    End Sub

    ''' <summary>
    ''' Moves END_BLOCK to the first line after START_BLOCK that contains its text and keeps its
    ''' length. STARTBLOCK_IDX is a one-based Row while N is a zero-based index: with START_BLOCK on
    ''' Row 5, the search starts at N = 6, the seventh line. If no line matches, the entry stays as
    ''' it was.
    ''' </summary>
    Private Sub GetEndBlockForROLLO(EachLine As String(), STARTBLOCK_IDX As Integer, ByRef ENDBLOCK_OC As OC)
        For N As Integer = 0 To EachLine.Length - 1
            If N > STARTBLOCK_IDX Then
                If EachLine(N).Contains(ENDBLOCK_OC.Properties.SelectedText) Then
                    ENDBLOCK_OC.Properties.Row = N + 1
                    ENDBLOCK_OC.Properties.RowEnd = N + 1
                    ' Searched from the start of line N (WordWrap is off, so a visual line is a
                    ' text line).
                    ENDBLOCK_OC.Properties.SelectionStart = txtRich.Text.IndexOf(ENDBLOCK_OC.Properties.SelectedText, txtRich.GetFirstCharIndexFromLine(N))
                    ENDBLOCK_OC.Properties.SelectionEnd = ENDBLOCK_OC.Properties.SelectionStart + ENDBLOCK_OC.Properties.SelectionLength
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The limit is checked before the change, so zoom can pass 2 by one step and the click after
    ''' that disables the button; each direction re-enables the other.
    ''' </summary>
    Private Sub btnZoomIn_Click(sender As Object, e As EventArgs) Handles btnZoomIn.Click
        If txtRich.ZoomFactor > 2 Then
            btnZoomIn.Enabled = False
            Exit Sub
        Else
            txtRich.ZoomFactor += 0.1F
            btnZoomOut.Enabled = True
        End If
    End Sub

    Private Sub btnZoomOut_Click(sender As Object, e As EventArgs) Handles btnZoomOut.Click
        If txtRich.ZoomFactor < 0.7 Then
            btnZoomOut.Enabled = False
            Exit Sub
        Else
            txtRich.ZoomFactor -= 0.1F
            btnZoomIn.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the stored template, then runs a Capture over _Input with a FieldName that carries
    ''' only the four settings copied from _OutputParse plus the current VAT rates, and shows its
    ''' DebugOutput in txtOut. btnCheck stays disabled until Save re-enables it; with no output the
    ''' method returns early and leaves the controls as they were.
    ''' </summary>
    Private Sub btnCheck_Click_1(sender As Object, e As EventArgs) Handles btnCheck.Click
        Try
            btnCheck.Enabled = False
            btnSave.Enabled = True
            Dim Sl As New SuperListFiller(_Path)
            LoadListFromInvoice(Sl.SuperList)
            _SuperList = Sl.SuperList
            CopyListToRequired()
            Dim Fn As New FieldName With {.SN_EAFDSS = _OutputParse.SN_EAFDSS, .ekd_TaxRegistryVATVATNr_27 = _OutputParse.ekd_TaxRegistryVATVATNr_27,
                                          .EmailEkdoti = _OutputParse.EmailEkdoti, .PasswordEkdoti = _OutputParse.PasswordEkdoti}
            Fn.VATRates = _CurrentVatRates
            Using C As New Capture(_Input, Fn, _Language, _Path, False, _SuperList, "", "", False, chkFirstLine.Checked, _chkCheckCustomerVat, _isRollo)
                If C.DebugOutput Is Nothing Then Exit Sub
                txtOut.Text = C.DebugOutput
                ' Setting these controls fires their change handlers, which update
                ' _MinimumDetailsLength and _VatIncluded. The chkFirstLine handler also sets
                ' _ReadFromStream and, when checked, turns the wizard off. A value outside the
                ' NumericUpDown range throws, and the Catch below shows it.
                spDetailsLength.Value = C.DocProperties._MinimumDetailsLength
                chkVatIncluded.Checked = C.DocProperties._VatIncluded
                chkFirstLine.Checked = C.DocProperties._ReadFromStream
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, then saves. Keyword is always required. Unless chkFirstLine is checked,
    ''' vas_DocumentSeriesNr_12, vas_DocumentSequentialNr_13, ago_TaxRegistryVATNumberDataVATNr_66,
    ''' KartaSillogisApodeiksewn, InvoiceType and Currency are also required, and so are START_BLOCK
    ''' and END_BLOCK unless entry 0's invoice type has Prosimo Zero. The first missing field warns
    ''' and stops the save, and btnSave is re-enabled only when that warning was shown. On success
    ''' the list goes to XmlFileSave and the PendingTraining row for _FileName is marked completed.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        btnCheck.Enabled = True
        btnSave.Enabled = False
        Dim Skipped As Boolean = False
        _Tmp = GetFileNameFromKey(OC.EnumFields.Keyword, Skipped)
        ' An untrained field returns Nothing, which VB's = treats as equal to "", so it fails
        ' here; a skipped field returns a single space and passes.
        If _Tmp = "" Then
            btnSave.Enabled = GetDescription(OC.EnumFields.Keyword)
        Else
            If chkFirstLine.Checked = False Then
                Skipped = False
                _Tmp = GetFileNameFromKey(OC.EnumFields.vas_DocumentSeriesNr_12, Skipped)
                If _Tmp = "" Then
                    btnSave.Enabled = GetDescription(OC.EnumFields.vas_DocumentSeriesNr_12)
                    Exit Sub
                End If
                Skipped = False
                _Tmp = GetFileNameFromKey(OC.EnumFields.vas_DocumentSequentialNr_13, Skipped)
                If _Tmp = "" Then
                    btnSave.Enabled = GetDescription(OC.EnumFields.vas_DocumentSequentialNr_13)
                    Exit Sub
                End If
                Skipped = False
                _Tmp = GetFileNameFromKey(OC.EnumFields.START_BLOCK, Skipped)
                If _Tmp = "" And _ListRequired(0).DocProperties._Invoice.Prosimo <> Invoices._P.Zero Then
                    btnSave.Enabled = GetDescription(OC.EnumFields.START_BLOCK)
                    Exit Sub
                End If
                Skipped = False
                _Tmp = GetFileNameFromKey(OC.EnumFields.END_BLOCK, Skipped)
                If _Tmp = "" And _ListRequired(0).DocProperties._Invoice.Prosimo <> Invoices._P.Zero Then
                    btnSave.Enabled = GetDescription(OC.EnumFields.END_BLOCK)
                    Exit Sub
                End If
                Skipped = False
                _Tmp = GetFileNameFromKey(OC.EnumFields.ago_TaxRegistryVATNumberDataVATNr_66, Skipped)
                If _Tmp = "" Then
                    btnSave.Enabled = GetDescription(OC.EnumFields.ago_TaxRegistryVATNumberDataVATNr_66)
                    Exit Sub
                End If
                Skipped = False
                _Tmp = GetFileNameFromKey(OC.EnumFields.KartaSillogisApodeiksewn, Skipped)
                If _Tmp = "" Then
                    btnSave.Enabled = GetDescription(OC.EnumFields.KartaSillogisApodeiksewn)
                    Exit Sub
                End If
                Skipped = False
                _Tmp = GetFileNameFromKey(OC.EnumFields.InvoiceType, Skipped)
                If _Tmp = "" Then
                    btnSave.Enabled = GetDescription(OC.EnumFields.InvoiceType)
                    Exit Sub
                End If
                Skipped = False
                _Tmp = GetFileNameFromKey(OC.EnumFields.Currency, Skipped)
                If _Tmp = "" Then
                    btnSave.Enabled = GetDescription(OC.EnumFields.Currency)
                    Exit Sub
                End If
                ' With no minimum set, half the longest line in the detail block is used, and
                ' writing it to spDetailsLength keeps the control and the field equal.
                If _MinimumDetailsLength = 0 Then
                    _MinimumDetailsLength = SetMinimumDetailsLength(txtRich.Lines, GetOCByEnum(OC.EnumFields.START_BLOCK), GetOCByEnum(OC.EnumFields.END_BLOCK))
                    spDetailsLength.Value = _MinimumDetailsLength
                End If
                CopyRequiredToList()
            End If
            ' Runs in both modes; in read-from-stream mode _List is saved without
            ' CopyRequiredToList.
            SaveDocProperties()
            Skipped = False
            _Tmp = GetFileNameFromKey(OC.EnumFields.Keyword, Skipped)
            ' Replaces the keyword just read; this Code string also goes into the InvoiceName
            ' column below.
            _Tmp = _ListRequired(0).DocProperties._Invoice.Code.ToString
            Dim X As New XmlFileSave(_List, _Path, _Tmp)
            txtRich.Modified = False
            I_OLE.txtDBpath = _txtDBpath
            ' Single quotes in _FileName are doubled for the SQL literal, and the date goes in as
            ' its default string form.
            I_OLE.DB_ExecuteOLE("UPDATE PendingTraining SET InvoiceName = '" & _Tmp & "', TrainingCompletedDate = '" & Date.Now & "', TrainingCompleted = '1' WHERE Filename = '" & Replace(_FileName, "'", "''") & "'")
        End If
    End Sub

    ''' <summary>
    ''' Returns the field's value for the Save checks: the invoice or currency description for the
    ''' two picker fields, otherwise the stored SelectedText, which is Nothing while untrained.
    ''' Skipped is set from the first matching entry, and a skipped field returns a single space so
    ''' it passes as filled. An Enu with no entry returns an empty string.
    ''' </summary>
    Private Function GetFileNameFromKey(Em As OC.EnumFields, ByRef Skipped As Boolean) As String
        Select Case Em
            Case OC.EnumFields.InvoiceType
                Dim InvTy As IEnumerable(Of String) = _List.Where(Function(c) c.Enu = Em).Select(Function(c) c.DocProperties._Invoice.Descr)
                If InvTy.Count > 0 Then Return InvTy.FirstOrDefault
                Return ""
            Case OC.EnumFields.Currency
                Dim Curr As IEnumerable(Of String) = _List.Where(Function(c) c.Enu = Em).Select(Function(c) c.DocProperties._Currency.Descr)
                If Curr.Count > 0 Then Return Curr.FirstOrDefault
                Return ""
            Case Else
                Dim S As IEnumerable(Of String) = _List.Where(Function(c) c.Enu = Em).Select(Function(c) c.Properties.SelectedText)
                If S.Count > 0 Then
                    Dim Ocs As IEnumerable(Of OC) = _List.Where(Function(c) c.Enu = Em).Select(Function(c) c)
                    Skipped = Ocs.ElementAtOrDefault(0).Skipped
                    If Skipped Then Return " "
                    Return S.FirstOrDefault
                Else
                    Return ""
                End If
        End Select
    End Function

    ''' <summary>
    ''' Shows a "not selected: Group &gt; Field" warning and returns True only when exactly one
    ''' field has the Enu and its Parent has a top-level menu group; Save uses the result to decide
    ''' whether to re-enable itself.
    ''' </summary>
    Private Function GetDescription(Em As OC.EnumFields) As Boolean
        Dim Desc As String = "", DescOC As String = ""
        Dim S As IEnumerable(Of OC) = _List.Where(Function(c) c.Enu = Em).Select(Function(c) c)
        If S.Count = 1 Then DescOC = S.First.Description
        Desc = GetParentDescription(S.ElementAtOrDefault(0).Parent)
        If Desc <> "" And DescOC <> "" Then
            DescOC = If(_Language <> Language.Greek, "You have not selected" & vbCrLf & Desc & " > " & DescOC & vbCrLf & "", "Δεν έχετε επιλέξει" & vbCrLf & Desc & " > " & DescOC & vbCrLf & "")
            MessageBox.Show(DescOC, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Maps a _DataType to its top-level menu text; groups without a menu item give an empty
    ''' string.
    ''' </summary>
    Private Function GetParentDescription(Dt As _DataType) As String
        For Each MenuItem As ToolStripMenuItem In Menu.Items
            Dim ParentEnum As _DataType = CType(MenuItem.Tag, _DataType)
            If Dt = ParentEnum Then
                Return MenuItem.Text
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Only START_BLOCK and END_BLOCK can be found; any other Enu returns Nothing.
    ''' </summary>
    Private Function GetOCByEnum(Em As OC.EnumFields) As OC
        For N As Integer = 0 To _List.Count - 1
            Select Case _List(N).Enu
                Case OC.EnumFields.START_BLOCK
                    If Em = _List(N).Enu Then Return _List(N)
                Case OC.EnumFields.END_BLOCK
                    If Em = _List(N).Enu Then Return _List(N)
            End Select
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The detail length, VAT-included flag and read-from-stream flag live in _List(0), so they
    ''' have to be stored there before the list is saved.
    ''' </summary>
    Private Sub SaveDocProperties()
        _List(0).DocProperties._MinimumDetailsLength = _MinimumDetailsLength
        _List(0).DocProperties._VatIncluded = _VatIncluded
        _List(0).DocProperties._ReadFromStream = _ReadFromStream
    End Sub

    Private Function SetMinimumDetailsLength(EachLine As String(), START_BLOCK As OC, ENDBLOCK_OC As OC) As Integer
        Dim L As Integer = 0
        For N As Integer = 0 To EachLine.Length - 1
            If N >= START_BLOCK.Properties.Row And N < ENDBLOCK_OC.Properties.Row Then
                If L < EachLine(N).Length Then L = EachLine(N).Length
            End If
        Next
        Return L / 2
    End Function

    ''' <summary>
    ''' Keeps _MinimumDetailsLength in step with the control, including when code sets Value.
    ''' </summary>
    Private Sub spDetailsLength_ValueChanged(sender As Object, e As EventArgs) Handles spDetailsLength.ValueChanged
        _MinimumDetailsLength = Convert.ToInt32(spDetailsLength.Value)
    End Sub

    Private Sub chkVatIncluded_CheckedChanged(sender As Object, e As EventArgs) Handles chkVatIncluded.CheckedChanged
        _VatIncluded = chkVatIncluded.Checked
    End Sub

    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Dim R As System.Collections.IEnumerator = Nothing
        Return R
    End Function

    ''' <summary>
    ''' Only shows or hides the wizard labels; txtRich_MouseUp reads Checked directly to choose the
    ''' wizard path.
    ''' </summary>
    Private Sub chkWizzard_CheckedChanged(sender As Object, e As EventArgs) Handles chkWizzard.CheckedChanged
        lblLine.Enabled = chkWizzard.Checked
        lblNextField.Enabled = chkWizzard.Checked
        lblTitlosPediou.Enabled = chkWizzard.Checked
        lblNextField.Visible = chkWizzard.Checked
        lblTitlosPediou.Visible = chkWizzard.Checked
    End Sub

    ''' <summary>
    ''' In read-from-stream mode the detail settings and the wizard are disabled and reset (wizard
    ''' off, VAT-included off, detail length 0), which fires their handlers and clears the matching
    ''' fields. Unchecking re-enables them without restoring the old values.
    ''' </summary>
    Private Sub chkFirstLine_CheckedChanged(sender As Object, e As EventArgs) Handles chkFirstLine.CheckedChanged
        _ReadFromStream = chkFirstLine.Checked
        spDetailsLength.Enabled = Not chkFirstLine.Checked
        lblDetailsLength.Enabled = Not chkFirstLine.Checked
        chkVatIncluded.Enabled = Not chkFirstLine.Checked
        chkWizzard.Enabled = Not chkFirstLine.Checked
        If chkFirstLine.Checked Then
            chkWizzard.Checked = False
            chkVatIncluded.Checked = False
            spDetailsLength.Value = 0
        End If
    End Sub

    Private Sub txtRich_MouseDown(sender As Object, e As MouseEventArgs) Handles txtRich.MouseDown
        ' Shows the column of the selection start, as GetSelectionOffset computes it.
        lblPos.Text = GetSelectionOffset()
    End Sub

    Private Sub btnSkipField_Click(sender As Object, e As EventArgs) Handles btnSkipField.Click
        ' A Nothing sender comes from GetNextAvailableField and skips the confirmation.
        If sender Is Nothing Then
        Else
            Dim R As DialogResult = MessageBox.Show("Να γίνει παράβλεψη του πεδίου " & vbCrLf & Current.Description & vbCrLf & "από την εκπαίδευση;", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If R <> DialogResult.Yes Then Exit Sub
        End If
        ClearItem(Current.ParentDescr, Current.Description)
    End Sub

    ''' <summary>
    ''' Marks the first field with this group and description as skipped: it is cleared and flagged
    ''' Skipped, then DoStuFF records the now-empty selection for the current field. SelectedText is
    ''' left as an empty string rather than Nothing, so completion treats the field as done and the
    ''' wizard advances; for InvoiceType and Currency, DoStuFF records nothing.
    ''' </summary>
    Private Sub ClearItem(Parent As String, Description As String)
        For Each I As OC In _List
            If I.ParentDescr = Parent And I.Description = Description Then
                DoClear(I)
                I.Skipped = True
                DoStuFF(Current.Enu)
                If chkWizzard.Checked Then GetNextAvailableField()
                Exit For
            End If
        Next
        FillItems(_List)
    End Sub

End Class
