Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>The jobs of 003 as 005 calls them; the windows run under Xvfb.</summary>
Public Class CaptureTests
    ' A printed invoice: header fields, an item block between "ΠΟΣ." and "ΣΥΝΟΛΑ", VAT at 24%.
    Private Shared ReadOnly Lines As String() = {
        "ΤΙΜΟΛΟΓΙΟ ΠΩΛΗΣΗΣ      ΣΕΙΡΑ: ΑΒ   ΑΡΙΘΜΟΣ: 1001",
        "ΑΦΜ ΠΕΛΑΤΗ: 094014201  ΚΑΡΤΑ: 00001234",
        "ΑΠΑΛΛΑΓΗ: ΑΠ77         ΠΑΡΑΚΡΑΤΗΣΗ:  0,50",
        "ΠΟΣ.  ΠΕΡΙΓΡΑΦΗ           ΤΙΜΗ  ΕΚΠ. ΦΠΑ%    ΦΠΑ",
        Item(2, "ΚΑΦΕΣ ΦΙΛΤΡΟΥ", "10,00", "4,80"),
        Item(1, "ΖΑΧΑΡΗ", "5,00", "1,20"),
        "ΣΥΝΟΛΑ"}
    ''' <summary>
    ''' Doc's lines are the entries of Lines, so the line numbers in Marks and Find index both.
    ''' Lines must be declared first, because shared fields are initialised in textual order and
    ''' Doc, Marks and Find read Lines.
    ''' </summary>
    Private Shared ReadOnly Doc As String = String.Join(vbCrLf, Lines)
    Private Shared ReadOnly Schema As String = Path.Combine(Application.StartupPath, "Schema.xsd")

    ''' <summary>
    ''' The copy overwrites, so a Schema.xsd left by an earlier run does not make the type's
    ''' initialisation fail.
    ''' </summary>
    Shared Sub New()
        ' Schema.xsd ships beside the program (Application.StartupPath); here the program is the runner.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Schema.xsd"), Schema, True)
    End Sub

    ''' <summary>
    ''' Builds an item row in fixed columns: quantity 0-3, description 6-23, price 24-30, discount
    ''' "0" 31-35, VAT% "24" 36-40, VAT 41-47. These are the {row, column, length} entries of the
    ''' item fields in Marks. For example, the VatPercent field of row 4 reads "   24".
    ''' </summary>
    Private Shared Function Item(Qty As Integer, Descr As String, Price As String, Vat As String) As String
        Return CStr(Qty).PadLeft(4) & "  " & Descr.PadRight(18) & Price.PadLeft(7) & "0".PadLeft(5) & "24".PadLeft(5) & Vat.PadLeft(7)
    End Function

    ''' <summary>Line, column and length of each field a user marks, in the layout above.</summary>
    Private Shared ReadOnly Marks As New Dictionary(Of OC.EnumFields, Integer()) From {
        {OC.EnumFields.Keyword, Find(0, "ΤΙΜΟΛΟΓΙΟ")}, {OC.EnumFields.vas_DocumentSeriesNr_12, Find(0, "ΑΒ")},
        {OC.EnumFields.vas_DocumentSequentialNr_13, Find(0, "1001")}, {OC.EnumFields.ago_TaxRegistryVATNumberDataVATNr_66, Find(1, "094014201")}, {OC.EnumFields.ana_TaxRegistryVATNumberDataVATNr_132, Find(1, "094014201")},
        {OC.EnumFields.KartaSillogisApodeiksewn, Find(1, "00001234")}, {OC.EnumFields.ArithmosApallagis, Find(2, "ΑΠ77")},
        {OC.EnumFields.PosoParakratisis, Find(2, " 0,50")}, {OC.EnumFields.START_BLOCK, Find(3, "ΠΟΣ.")}, {OC.EnumFields.END_BLOCK, Find(6, "ΣΥΝΟΛΑ")},
        {OC.EnumFields.ItmQuantity, {4, 0, 4}}, {OC.EnumFields.ItmDescription, {4, 6, 18}}, {OC.EnumFields.ItmPrice, {4, 24, 7}},
        {OC.EnumFields.PosoEkptwsis, {4, 31, 5}}, {OC.EnumFields.VatPercent, {4, 36, 5}}, {OC.EnumFields.ItmVat, {4, 41, 7}}}

    ''' <summary>
    ''' Returns {line, column, length} of the first occurrence of Text. Find(2, " 0,50") keeps the
    ''' second of the two spaces after the colon, so the field is five characters long.
    ''' </summary>
    Private Shared Function Find(Line As Integer, Text As String) As Integer()
        Return {Line, Lines(Line).IndexOf(Text), Text.Length}
    End Function

    ''' <summary>
    ''' Each test gets its own GUID-named folder, so SignDB.mdb and the templates never carry over
    ''' between tests.
    ''' </summary>
    Private Shared Function NewDir() As String
        Dim D As String = Path.Combine(Path.GetTempPath(), "capture-" & Guid.NewGuid.ToString("N"))
        ' SignDB.mdb's folder, with the Training folder of the templates.
        Directory.CreateDirectory(Path.Combine(D, "Training"))
        Return D
    End Function

    ''' <summary>
    ''' Capture fills this record, and the VAT rates are set so that totals can be split by rate.
    ''' </summary>
    Private Shared Function NewOutput() As FieldName
        Return New FieldName With {.VATRates = New _VATRates(24, 13, 6, 0, 0, 17, 9, 4, 0, 0)}
    End Function

    ''' <summary>Runs SQL on the SQLite file that stands in for SignDB.mdb; returns the first column.</summary>
    Private Shared Function Sql(Dir As String, ParamArray Commands As String()) As List(Of String)
        ' Assigning to the function name builds the result. Each command runs through
        ' ExecuteReader, so CREATE and INSERT add nothing. The first columns of the SELECTs are
        ' appended in command order: at 787 the two queries give {"161", "True"}.
        Sql = New List(Of String)
        Using Conn As New SqliteConnection("Data Source=" & Path.Combine(Dir, "SignDB.mdb"))
            Conn.Open()
            For Each C As String In Commands
                Using Cmd As New SqliteCommand(C, Conn), R As SqliteDataReader = Cmd.ExecuteReader()
                    While R.Read()
                        Sql.Add(Convert.ToString(R.GetValue(0)))
                    End While
                End Using
            Next
        End Using
    End Function

    ''' <summary>A template as frmTraining saves it, with the marked fields and the document type.</summary>
    Private Shared Function SaveTemplate(Dir As String, Code As Integer, Optional ReadFromStream As Boolean = False) As String
        ' A Capture on empty text supplies the ListArray of field objects that the marks are
        ' written into.
        Dim Cap As New Global.Capture.Capture("", Nothing, Global.Capture.Capture.Language.Greek, "", False, New List(Of XmlFileLoad))
        Dim Inv As Invoices.InvoiceType = New Invoices().Invoice.First(Function(I) I.Code = Code)
        For Each O As OC In Cap.ListArray
            Dim M As Integer() = Nothing
            ' Only fields present in Marks get Properties; the others are saved as they come.
            If Marks.TryGetValue(O.Enu, M) Then
                Dim Start As Integer = Lines.Take(M(0)).Sum(Function(L) L.Length + 1) + M(1)
                O.Properties = New _FieldProperties With {.Row = M(0) + 1, .RowEnd = M(0) + 1, .SelectionStart = Start, .SelectionLength = M(2),
                    .SelectionEnd = Start + M(2), .SelectionOffset = M(1), .SelectedText = Lines(M(0)).Substring(M(1), M(2)), .TotalLinesSelected = 1}
            End If
        Next
        ' Document-level settings are set on the first entries: the invoice type on 0 and 1, and
        ' the currency on 2.
        Cap.ListArray(0).DocProperties._Invoice = Inv
        Cap.ListArray(0).DocProperties._MinimumDetailsLength = 24
        Cap.ListArray(0).DocProperties._ReadFromStream = ReadFromStream
        Cap.ListArray(1).DocProperties._Invoice = Inv
        Cap.ListArray(2).DocProperties._Currency = New Currency().p(0)
        ' The returned path assumes the template is named after the code, e.g. Training/161.xml,
        ' which the tests then load.
        Dim Save As New XmlFileSave(Cap.ListArray, Dir, CStr(Code))
        Return Path.Combine(Dir, Code & ".xml")
    End Function

    ''' <summary>
    ''' Plays the user on the open windows: picks code 161 or the currency in the picker, closes
    ''' message boxes, and in frmTraining selects the text of the wizard's current field and
    ''' releases the mouse on it; once the template is saved it closes the form.
    ''' </summary>
    Private Shared Marking As Boolean

    ''' <summary>
    ''' Runs on every tick and acts on one window per tick, in this priority: a message box, then
    ''' the picker, then the training form.
    ''' </summary>
    Private Shared Sub PlayUser(Template As String)
        Dim Forms As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList
        Dim Picker As SelectFromList = Forms.OfType(Of SelectFromList).FirstOrDefault
        Dim Box As Form = Forms.FirstOrDefault(Function(F) F.GetType.Name.Contains("MessageBox"))
        Dim Training As frmTraining = Forms.OfType(Of frmTraining).FirstOrDefault
        If Box IsNot Nothing Then
            Box.Close()
        ElseIf Picker IsNot Nothing Then
            Dim List As ComboBox = CType(Picker.Controls.Find("cmbList", True)(0), ComboBox)
            ' FindIndex gives -1 when no entry starts with "161 - ", as in the currency picker,
            ' and Math.Max then turns that into the first entry.
            List.SelectedIndex = Math.Max(0, List.Items.Cast(Of String).ToList.FindIndex(Function(S) S.StartsWith("161 - ")))
            CType(Picker.Controls.Find("btnOK", True)(0), Button).PerformClick()
        ElseIf Training IsNot Nothing AndAlso Training.Visible Then
            ' Once the template file exists, closing the form lets the Capture constructor in
            ' Train return.
            If File.Exists(Template) Then
                Training.Close()
                Return
            End If
            ' The flag keeps a second mark from being posted while one is queued or held up by a
            ' modal picker it opened.
            If Marking Then Return
            Marking = True
            ' Posted, so the timer goes on ticking while a picker the mark opens is modal.
            Training.BeginInvoke(New Action(Sub()
                                                ' Training.Current must be a field listed in Marks;
                                                ' any other field throws KeyNotFoundException here.
                                                Dim M As Integer() = Marks(Training.Current.Enu)
                                                Dim Rich As RichTextBox = CType(Training.Controls.Find("txtRich", True)(0), RichTextBox)
                                                Rich.Select(Rich.GetFirstCharIndexFromLine(M(0)) + M(1), M(2))
                                                ' OnMouseUp is protected, so it is called by
                                                ' reflection to act as the user releasing the mouse
                                                ' on the selection.
                                                GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Rich, {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                                                ' The flag is reset only after the mark's handling
                                                ' returns, which includes any picker it showed and
                                                ' that later ticks answered.
                                                Marking = False
                                            End Sub))
        End If
    End Sub

    ''' <summary>Opens the training window on Input as 005 does (SignDB.mdb in Dir, templates in Dir/Training), while Tick plays the user.</summary>
    Private Shared Sub Train(Input As String, Dir As String, Tick As Action, Optional IsRollo As Boolean = False)
        ' Every 250 ms Tick acts on the windows that are open while the Capture constructor runs.
        ' The empty Using body disposes the Capture as soon as that constructor returns.
        Using T As New Timer With {.Interval = 250}
            AddHandler T.Tick, Sub() Tick()
            T.Start()
            ' "Veri.spl" is the FileName of the PendingTraining row that the first test inserts.
            Using Cap As New Global.Capture.Capture(Input, NewOutput(), Global.Capture.Capture.Language.Greek, Path.Combine(Dir, "Training"), True, Nothing, Dir, "Veri.spl", IsSynevan:=IsRollo)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TrainingSavesTheTemplateAndCompletesThePendingTraining()
        Dim Dir As String = NewDir()
        Dim TrainingDir As String = Path.Combine(Dir, "Training")
        ' 005 records the captured file in PendingTraining (its UpdateSchemaDB makes the table).
        Sql(Dir, "CREATE TABLE PendingTraining (ID INTEGER PRIMARY KEY AUTOINCREMENT, Filename TEXT(250), TrainingFileCaptured INTEGER, TrainingCompleted YESNO, InvoiceName TEXT(250), TrainingCompletedDate DATETIME)",
            "INSERT INTO PendingTraining (FileName, TrainingFileCaptured, TrainingCompleted) VALUES ('Veri.spl','1','0')")
        Dim Template As String = Path.Combine(TrainingDir, "161.xml")
        Train(Doc, Dir, Sub() PlayUser(Template))
        Dim Saved As OC() = New XmlFileLoad(Template).List
        Assert.Equal("ΤΙΜΟΛΟΓΙΟ", Saved(0).Properties.SelectedText)
        ' The VatPercent field is row 4, column 36, length 5 of the item row, which is "   24".
        Assert.Equal("   24", Saved.First(Function(O) O.Enu = OC.EnumFields.VatPercent).Properties.SelectedText)
        Assert.Equal(161, Saved(0).DocProperties._Invoice.Code)
        Assert.Equal({"161", "True"}, Sql(Dir, "SELECT InvoiceName FROM PendingTraining", "SELECT TrainingCompleted FROM PendingTraining"))
    End Sub

    <Fact>
    Public Sub ATemplateTypedFromTheMenuAndSavedWithTheFirstLineBoxTickedReadsFromTheStream()
        Dim Dir As String = NewDir()
        Dim Template As String = Path.Combine(Dir, "Training", "161.xml")
        ' A table with no rows, so there is no pending training for the save to complete.
        Sql(Dir, "CREATE TABLE PendingTraining (Filename TEXT(250), TrainingCompleted YESNO, InvoiceName TEXT(250), TrainingCompletedDate DATETIME)")
        Train(Doc, Dir, Sub()
            Dim Training As frmTraining = Application.OpenForms.OfType(Of frmTraining).FirstOrDefault
            ' Once the keyword is marked, the type is picked from the menu, the box is ticked and the template saved.
            If Training IsNot Nothing AndAlso Directory.GetFiles(Path.GetDirectoryName(Template)).Any Then Training.Close() : Return
            ' PlayUser drives the windows until the keyword is marked and while a mark is pending.
            ' Only after that is the type chosen from the menu.
            If Training Is Nothing OrElse Marking OrElse Training.Current.Enu = OC.EnumFields.Keyword Then PlayUser(Template) : Return
            Dim Menu = CType(GetType(frmTraining).GetProperty("Menu", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Training), ContextMenuStrip)
            ' The extended items for invoice types sit two drop-down levels below the top items of
            ' the context menu.
            Menu.Items.OfType(Of ToolStripMenuItem).SelectMany(Function(I) I.DropDownItems.OfType(Of ToolStripMenuItem)).SelectMany(Function(I) I.DropDownItems.OfType(Of frmTraining.ToolStripMenuItemExtended)).First(Function(I) I.InvoiceType.Code = 161).PerformClick()
            CType(Training.Controls.Find("chkFirstLine", True)(0), CheckBox).Checked = True
            CType(Training.Controls.Find("btnSave", True)(0), Button).PerformClick()
        End Sub)
        Assert.True(New XmlFileLoad(Template).List(0).DocProperties._ReadFromStream)
    End Sub

    <Fact>
    Public Sub OnRollPaperTheSavedEndBlockIsFoundOnItsNewRow()
        Dim Dir As String = NewDir()
        SaveTemplate(Path.Combine(Dir, "Training"), 161)
        Dim Longer As String = Doc.Replace("ΣΥΝΟΛΑ", Item(3, "ΓΑΛΑ", "2,00", "1,44") & vbCrLf & "ΣΥΝΟΛΑ")
        Dim EndBlock As OC = Nothing, Text As String = Nothing
        Train(Longer, Dir, Sub()
            Dim Training As frmTraining = Application.OpenForms.OfType(Of frmTraining).FirstOrDefault
            If Training Is Nothing OrElse Not Training.Visible Then Return
            ' _List is private, so it is read by reflection while the form is still open.
            Dim List = CType(GetType(frmTraining).GetField("_List", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Training), OC())
            EndBlock = List.First(Function(O) O.Enu = OC.EnumFields.END_BLOCK)
            Text = CType(Training.Controls.Find("txtRich", True)(0), RichTextBox).Text
            Training.Close()
        End Sub, IsRollo:=True)
        ' SelectionStart and SelectionEnd are offsets into the RichTextBox text; 6 is the length
        ' of ΣΥΝΟΛΑ.
        Assert.Equal({8, Text.IndexOf("ΣΥΝΟΛΑ"), Text.IndexOf("ΣΥΝΟΛΑ") + 6}, {EndBlock.Properties.Row, EndBlock.Properties.SelectionStart, EndBlock.Properties.SelectionEnd})
    End Sub

    <Fact>
    Public Sub ParsingANewDocumentFillsTheRecordFromTheSavedTemplate()
        Dim Dir As String = Path.Combine(NewDir(), "Training")
        SaveTemplate(Dir, 161)
        Dim SL As New SuperListFiller(Dir)
        Dim Output As FieldName = NewOutput()
        ' The new document has number 1002, and the ΖΑΧΑΡΗ row is replaced by 3 × ΓΑΛΑ at 2,00
        ' with VAT 1,44.
        Dim NewDoc As String = Doc.Replace("1001", "1002").Replace(Item(1, "ΖΑΧΑΡΗ", "5,00", "1,20"), Item(3, "ΓΑΛΑ", "2,00", "1,44"))
        Using Cap As New Global.Capture.Capture(NewDoc, Output, Global.Capture.Capture.Language.Greek, SL.TrainingDirectory, False, SL.SuperList, Original:=True)
            Assert.False(Cap.DoNotUpload)
        End Using
        Assert.Equal("1002", Output.vas_DocumentSequentialNr_13)
        Assert.Equal("094014201", Output.ago_TaxRegistryVATVATNr_66)
        Assert.Equal("094014201", Output.ana_TaxRegistryVATVATNr_132)
        Assert.Equal("161", Output.InvoiceCode)
        Assert.Equal({"ΚΑΦΕΣ ΦΙΛΤΡΟΥ", "ΓΑΛΑ"}, Output.DetailsList.Select(Function(D) D.ItmDescription))
        ' 2 × 10,00 + 3 × 2,00 = 26 net. VAT is 4,80 + 1,44 = 6,24, so the total is 32,24.
        Assert.Equal(26D, Output.Vat.KatharoA)
        Assert.Equal(6.24D, Output.Vat.FpaA)
        Assert.Equal(32.24D, Output.GenikoSynoloForologikouStoixeiou)
    End Sub

    <Fact>
    Public Sub SignatureLineFillsTheSignatureFields()
        Dim Output As New FieldName
        ' The line is split at spaces into fields: 12 is padded to "0012", 345 to "00000345", and
        ' the date and time "2612151708" gets "20" in front.
        Dim P As New Parser("A1B2C3D4E5F6 12 345 2612151708 ABC12345678", Output, Global.Capture.Capture.Language.Greek)
        Assert.Equal("ABC12345678", Output.SN_EAFDSS)
        Assert.Equal("0012", Output.AA_HmerisiwnApodeiksewn)
        Assert.Equal("00000345", Output.AA_ProodeftikwnApodeiksewn)
        Assert.Equal("202612151708", Output.Hmerominia)
        Assert.True(P.CheckAFM("094014201"))
        Assert.False(P.CheckAFM("123456789"))
    End Sub

    <Fact>
    Public Sub FirstLineDataOfAStreamTemplateFillsTheRecord()
        Dim Dir As String = Path.Combine(NewDir(), "Training")
        SaveTemplate(Dir, 161, ReadFromStream:=True)
        Dim SL As New SuperListFiller(Dir)
        Dim Output As FieldName = NewOutput()
        ' The first line is separated by semicolons and goes before Doc. The asserts expect the
        ' number 1002 and the total 31,00 from it, and leave no invoice code or currency.
        Dim Data As String = "094014201;090000045;x;00001234;15/12/2026 17:08;12;345;7;ΤΙΜ;ΑΒ;1002;25,00;0;0;0;0;6,00;0;0;0;31,00;0"
        Using Cap As New Global.Capture.Capture(Data & vbCrLf & Doc, Output, Global.Capture.Capture.Language.Greek, SL.TrainingDirectory, False, SL.SuperList, ReadFromStream:=True)
        End Using
        Assert.Equal("1002", Output.vas_DocumentSequentialNr_13)
        Assert.Equal(31D, Output.GenikoSynoloForologikouStoixeiou)
        Assert.Equal(0, Output.CurrencyCode)
        Assert.Null(Output.InvoiceCode)
    End Sub

    <Fact>
    Public Sub TemplatesSaveValidateAndLoad()
        Dim Dir As String = Path.Combine(NewDir(), "Training")
        Dim Template As String = SaveTemplate(Dir, 161)
        Dim V As New XmlValidator(Template, Schema)
        Assert.False(V.HasErrors)
        Dim SL As New SuperListFiller(Dir)
        ' A saved template loads back as 74 field objects, the first of them holding the marked
        ' keyword.
        Assert.Equal(74, SL.SuperList.Single.List.Length)
        Assert.Equal("ΤΙΜΟΛΟΓΙΟ", SL.SuperList.Single.List(0).Properties.SelectedText)
    End Sub

    <Fact>
    Public Sub TemplateOfAnOlderLayoutIsReportedAndRewritten()
        Dim Dir As String = Path.Combine(NewDir(), "Training")
        Dim Template As String = SaveTemplate(Dir, 161)
        Dim Old As XElement = XElement.Load(Template)
        ' Keeping only the first three child elements gives a file that the schema rejects,
        ' standing for an older layout.
        Old.Elements().Skip(3).Remove()
        Old.Save(Template)
        Dim V As New XmlValidator(Template, Schema)
        Assert.True(V.HasErrors)
        Assert.NotEmpty(V.Results)
        Dim SL As New SuperListFiller(Dir)
        Assert.Equal(74, SL.SuperList.Single.List.Length)
        Assert.Equal("ΤΙΜΟΛΟΓΙΟ", SL.SuperList.Single.List(0).Properties.SelectedText)
        ' Loading through SuperListFiller must rewrite the file in place so that it validates
        ' again, and must leave no UPDATED.xml behind.
        Assert.False(New XmlValidator(Template, Schema).HasErrors)
        Assert.False(File.Exists(Path.Combine(Dir, "UPDATED.xml")))
    End Sub

    <Fact>
    Public Sub DatabaseFieldsAreAddedToSignDB()
        Dim Dir As String = NewDir()
        Dim Db As New Database
        Db.CreateDatabaseFields(Dir, "CaptureDataV2", New FieldName)
        ' The second call must find the columns already there, which the Distinct check below
        ' proves by showing no column is added twice.
        Db.CreateDatabaseFields(Dir, "CaptureDataV2", New FieldName)
        Dim Cols As List(Of String) = Sql(Dir, "SELECT name FROM pragma_table_info('CaptureDataV2')")
        Assert.Contains("ekd_TaxRegistryVATVATNr_27", Cols)
        Assert.Contains("KatharoA", Cols)
        Assert.Contains("ItmDescription", Cols)
        Assert.Contains("FileSent", Cols)
        Assert.DoesNotContain("Description", Cols)
        Assert.Equal(Cols.Count, Cols.Distinct.Count)
        ' ORDER BY name sorts in binary order, so "S_FILES" ('_' is 0x5F) comes before "SignData"
        ' ('i' is 0x69).
        Assert.Equal({"S_FILES", "SignData", "Training"}, Sql(Dir, "SELECT name FROM sqlite_master WHERE name IN ('SignData', 'Training', 'S_FILES') ORDER BY name"))
    End Sub

    <Fact>
    Public Sub CataloguesAndThePickerGiveTheChosenEntries()
        Dim Inv As New Invoices
        Assert.Equal(Invoices._P.Minus, Inv.GetProsimoByCode(56))
        Assert.Equal("ΤΙΜΟΛΟΓΙΟ (Πώληση Αγαθών)", Inv.GetDescriptionByCode(161))
        Assert.Equal(Inv._Invoice.Min(Function(I) I.Code), Inv.Invoice(Invoices.SortBy.Code).First.Code)
        Assert.Equal("€", New Currency().GetSelected("Ευρώ").Symbol)
        ' A currency name that is not in the list throws rather than returning Nothing.
        Assert.Throws(Of NotImplementedException)(Function() New Currency().GetSelected("Dollar"))
        Dim Picker As New SelectFromList(OC.EnumFields.InvoiceType)
        Assert.Equal(Inv._Invoice.Count - 1, CType(Picker.Controls.Find("cmbList", True)(0), ComboBox).Items.Count)
        Using T As New Timer With {.Interval = 250}
            ' With no template path, PlayUser only answers the picker: it picks the "161 - " entry
            ' and clicks OK, which ends ShowDialog.
            AddHandler T.Tick, Sub() PlayUser("")
            T.Start()
            Picker.ShowDialog()
        End Using
        Assert.Equal(161, Picker.SelectedInvoiceType.Code)
        Assert.Equal(Invoices._P.Plus, Picker.SelectedInvoiceType.Prosimo)
    End Sub
End Class
