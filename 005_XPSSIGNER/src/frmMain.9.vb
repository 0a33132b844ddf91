' Runs the electronic invoicing step for a document, after it has been captured or typed in as a
' line. The TIMOLOGISI, TimologisiTraining and Signature settings decide whether to sign it, ask
' for training or bypass it. On the signing path CreateSign_eFile builds the _e file name and
' content, DOJsonPart writes a JSON data file, capture data is stored, and a background thread
' hands everything to testconn2.Connector. A typed semicolon-separated line is split into
' FieldName fields by ValidityCheck or GetE_Filename, and UpdateProsima then fixes the signs of
' the amounts and recomputes the totals. OutputParse, Par and DoNotUpload are shared form state,
' so OutputParse must be set up before CreateSign_eFile runs.
Imports System.IO
Imports System.Globalization
Imports System.ServiceProcess
Imports Ionic.Zip
Imports EMF_ParserLib.Emf
Imports System.Drawing.Printing
Imports System.Printing
Imports ClassLib
Imports EMF_ParserLib
Imports Capture
Imports testconn2.Connector
Imports System.Threading
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The branches are tried in order. Training off with a real signature signs the document;
    ''' training on with a real signature, or training on with the first buffered document marked
    ''' for training, sets BYPASS; training off with the dummy signature stops signing. When
    ''' TIMOLOGISI is False none of the branches match, so nothing changes.
    ''' </summary>
    Private Sub ElectronicInvoicingPart2(ByRef RTPATH As String, ByRef BYPASS As Boolean, ByVal O As FieldName, Optional ByRef E_LINE As String = "")
        'ΠΕΡΙΠΤΩΣΗ ΤΙΜΟΛΟΓΙΑ ΧΩΡΙΣ ΕΚΠΑΙΔΕΥΣΗ

        If TIMOLOGISI = True And TimologisiTraining = False And Signature <> DummySignature Then '17/05/2019

            ' A new parser is built only when no line was typed; for a typed line the current
            ' OutputParse is reused. The gross total is net plus VAT, for example 100 + 24 = 124.
            If E_LINE.Length = 0 Then
                Par = New Parser(Signature, OutputParse, Locale)
                OutputParse.Description = FilePath
                OutputParse.RTPATH = RTPATH
                OutputParse.GenikoSynoloForologikouStoixeiou = O.Vat.TotalKatharo + O.Vat.TotalFpa
                ' An empty DebugOutput on the new parser is what the next test treats as "training
                ' required".
                Par.DebugOutput = Cap.DebugOutput
            End If

            'TO Par.DebugOutput ΕΙΝΑΙ AΝΕΥ ΕΚΠΑΙΔΕΥΣΗΣ ΕΞΑΙΡΕΣΗ ΔΙΟΤΙ ΥΠΑΡΧΕΙ ΗΜΕΡΟΜΗΝΙΑ, ΤΟ ΌΝΟΜΑ 
            'ΤΟΥ ΑΡΧΕΙΟΥ ΕΚΠΑΙΔΕΥΣΗΣ ΚΑΙΑΜΟ TrainingFileCaptured  

            'ΕΖΩΝΤΑΣ ΕΝΤΟΣ ΑΥΤΗΣ ΤΗΣ IF ΤΟ ΕΧΟΥΜΕ ΕΙΔΗ ΠΕΙΡΑΜΑΤΙΣΤΕΙ ΟΤΙ ΠΡΕΠΕΙ ΝΑ ΓΙΝΕΙ ΕΚΠΑΙΔΕΥΣΗ

            If ((Par.DebugOutput Is Nothing OrElse Par.DebugOutput.ToString = "") And (E_LINE.Length = 0) And (SIGN_WITHOUT_TRAINING = _SIGN_WITHOUT_TRAINING.No)) Then
                ' This warning is shown only when the parser produced no output, no line was typed
                ' and signing without training is switched off.
                MessageBox.Show("Προσοχή! Για το συγκεκριμένο παραστατικό πρέπει " & "να πραγματοποιήσετε εκπαίδευση", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' Queues the file as pending training with TrainingCompleted set to '0'. Single
                ' quotes in the path are doubled so the SQL literal stays closed, and CInt of a
                ' True Boolean gives -1 in VB, so '-1' or '0' is stored.
                DB_ExecuteOLE("INSERT INTO PendingTraining (FileName, TrainingFileCaptured, TrainingCompleted) VALUES ('" _
                              & Replace(FilePath, "'", "''") & "','" & CInt(TrainingFileCaptured) & "','0')")

                ' This branch does not sign; it only raises the flag.
                I_NEED_TRAINING = True

            Else
                ' The e file is built first, so OutputParse has its Z number and path before the
                ' JSON is written and the send thread starts.
                CreateSign_eFile(OutputParse, E_LINE)

                If THE_CONNECTOR Then
                    ' The JSON is built from O, but the text and file name are stored on
                    ' OutputParse, which is the object later sent.
                    DOJsonPart(O) '16/5/2019
                End If

                ' Capture data is stored only when the document has detail lines.
                If O.DetailsList.Count > 0 Then
                    InsertIntoCaptureDataV2(OutputParse) '17/05/2019
                End If

                If THE_CONNECTOR Then

                    ' Sending runs on its own thread so the form stays responsive.
                    ' SetApartmentState must come before Start, because the apartment of a started
                    ' thread can no longer be changed.
                    Dim TH As New System.Threading.Thread(AddressOf TimologisiSEND)
                    TH.SetApartmentState(System.Threading.ApartmentState.STA)
                    TH.Start(OutputParse)
                End If


            End If
        ElseIf TIMOLOGISI = True And TimologisiTraining = True And Signature <> DummySignature Then 'ΚΑΝΕΙ ΕΚΠΑΙΔΕΥΣΗ
            'ΤΟΥ ΔΩΣΑΜΕ ΥΠΟΓΡΑΦΗ ΠΡΕΠΕΙ ΝΑ ΙΔΩΘΕΙ ΒΗΜΑ ΒΗΜΑ 
            BYPASS = True
        ElseIf TIMOLOGISI = True And TimologisiTraining = True And DocumentsInBuffer(0).ElectronicInvoiceTraining Then
            'ΕΝΥΠΑΡΧΕΙ ΕΚΠΑΙΔΕΥΣΗ ΑΛΛΑ ΟΙ ΚΩΔΙΚΟΙ ΔΕΝ ΕΙΝΑΙ ΙΔΙΟΙ ΟΠΟΤΕ ΔΕΝ ΜΠΟΡΕΙ ΝΑ ΓΙΝΕΙ ΜΕΤΑΦΟΡΑ
            BYPASS = True
        ElseIf TIMOLOGISI = True And TimologisiTraining = False And Signature = DummySignature Then 'ΔΕΝ ΕΧΕΙ ΕΚΠΑΙΔΕΥΣΗ
            ' The dummy signature means nothing real was signed, so DoSign is cleared and the user
            ' is told training is needed.
            DoSign = False
            MessageBox.Show("Προσοχή! Για το συγκεκριμένο παραστατικό πρέπει " & "να πραγματοποιήσετε εκπαίδευση!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            I_NEED_TRAINING = True


        End If


    End Sub

    ''' <summary>
    ''' Builds the JSON with the Windows-1253 code page and keeps it on OutputParse.TJson. It then
    ''' writes the same text to a .js file in the temp folder and stores that path in
    ''' DocDataFileName, where TimologisiSEND picks it up.
    ''' </summary>
    Private Sub DOJsonPart(ByRef O As FieldName)
        OutputParse.TJson = CreateJsonString(O, JSonHelper.Codepage.Windows1253)
        Dim Data_Json_Fname As String = ""

        If O.Description Is Nothing Then
            ' With no Description the name comes from A_FILE's last path segment minus "_a.txt";
            ' for example "C:\x\ABC_a.txt" becomes "<temp>\ABC.js".
            Data_Json_Fname = IO.Path.GetTempPath & O.A_FILE.Substring((O.A_FILE.LastIndexOf("\") + 1), O.A_FILE.Length - O.A_FILE.LastIndexOf("\") - 1).Replace("_a.txt", "") & ".js"
        Else
            ' The name is taken from Description's last segment up to its first dot; for example
            ' "C:\p\doc.v1.pdf" becomes "<temp>\doc.js".
            Data_Json_Fname = IO.Path.GetTempPath & O.Description.Split("\").Last().Split(".").First() & ".js"
        End If

        ' StreamWriter opened on a path replaces any existing file, so a second run for the same
        ' name overwrites the earlier JSON.
        Using s As New StreamWriter(Data_Json_Fname) With {.AutoFlush = True}
            s.Write(OutputParse.TJson)
        End Using


        OutputParse.DocDataFileName = Data_Json_Fname

    End Sub

    ''' <summary>
    ''' Runs on the worker thread started above. It fills issuer credentials and a document record
    ''' from O, and the whole hand-off is the Connector constructor call; nothing is read back from
    ''' it.
    ''' </summary>
    Private Sub TimologisiSEND(ByVal O As FieldName)
        Dim DDToSend As New Credentials
        With DDToSend
            .SignsRootPath = "F:\email"
            .UserName = O.EmailEkdoti
            .Password = O.PasswordEkdoti
            .Tin = O.ekd_TaxRegistryVATVATNr_27
        End With

        Dim Postparams As New TDocRecord

        With Postparams
            .ReceiverTIN = O.ago_TaxRegistryVATVATNr_66
            .ReceiverName = O.ago_TaxRegistryVATRegName_60
            .ReceiverEMail = O.ReceiverEmail
            ' The date sent is today's date, not a date taken from the document.
            .DocDate = Date.Today
            .DocReference = O.vas_DocumentSeriesNr_12
            .DocTitle = O.EidosForologikouStoixeiou

            Dim DI As IFormatProvider = CultureInfo.CurrentCulture

            ' The Decimal totals are converted to Double for the record.
            .DocAmount01 = Convert.ToDouble(O.Vat.TotalKatharo, DI)
            .DocVatAmount01 = Convert.ToDouble(O.Vat.TotalFpa, DI)
            .DocSignature = O.PAHPS
            ' The a and b text file names are formed from RTPATH by suffix; for example RTPATH "X"
            ' gives "X_a.txt" and "X_b.txt".
            .DocATXTFileName = O.RTPATH & "_a.txt"
            .DocBTXTFileName = O.RTPATH & "_b.txt"
            .DocPrintFileName = O.Description
            .DocDataFileName = O.DocDataFileName
        End With

        Dim MyPrintfromRAMSink As New testconn2.Connector(DDToSend, Postparams)
    End Sub

    ''' <summary>
    ''' Returns True when the line is rejected because it has too few fields or a required field is
    ''' empty. Otherwise it fills O from the fields and returns DoNotUpload, as left by
    ''' UpdateProsima.
    ''' </summary>
    Private Function ValidityCheck(ByRef O As FieldName, ByVal E_LINE As String) As Boolean
        Dim e As String = ""
        ' Dots become commas in every field, so amounts written with a dot reach CDec with a comma
        ' instead.
        If E_LINE.Contains(".") Then
            E_LINE = E_LINE.Replace(".", ",")
        End If

        ' Text from the first "[" onward is dropped when both brackets are present; for example
        ' "a;b [x]" becomes "a;b".
        If E_LINE.Contains("[") And E_LINE.Contains("]") Then
            E_LINE = E_LINE.Split("[")(0).Trim

        End If
        Dim NEWLINE() As String = E_LINE.Split(";")
        Dim UUU As String = ""

        ' For this customer an 18-field line loses field 3 and is rebuilt as 17 fields, which
        ' lines up with the index checks below.
        If CUST = CUSTOMER.KAR Then
            If NEWLINE.Length = 18 Then
                For I As Integer = 0 To NEWLINE.Length - 1
                    If I <> 3 Then
                        UUU &= NEWLINE(I) & ";"
                    End If

                Next

                ' Removes the trailing ";" left by the loop.
                E_LINE = UUU.Remove(UUU.Length - 1, 1)
                NEWLINE = E_LINE.Split(";")
            End If
        End If

        ' Fewer than 17 fields is rejected; any fields after index 16 are not read into O.
        If NEWLINE.Length < 17 Then
            MessageBox.Show("Η γραμμή δεν περιέχει έγκυρους χαρακτήρες", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return True
        End If

        Dim u As String = ""
        Dim e1 As String = ""
        Dim ERRexists As Boolean = False
        ' Index 2, the card field, may be empty. Every other empty field shows its own message, so
        ' several warnings can appear for one line.
        For i As Integer = 0 To NEWLINE.Length - 1
            If i <> 2 Then
                u = NEWLINE(i)
                If u.Length = 0 Then
                    If i = 0 Then
                        e1 = "Το πεδίο του Α.Φ.Μ. εκδότη είναι υποχρεωτικό"
                    End If
                    If i = 1 Then
                        ' An empty customer TIN is accepted when field 3 is exactly "173" or the
                        ' customer VAT check box is unchecked; "173#..." does not match this test.
                        If NEWLINE(3) = "173" Then
                            e1 = ""
                            Continue For
                        Else
                            If chkCheckCustomerVat.Checked = False Then
                                e1 = ""
                                Continue For
                            End If
                            e1 = "Το πεδίο του Α.Φ.Μ. πελάτη είναι υποχρεωτικό"
                        End If
                    End If
                    If i = 3 Then
                        e1 = "Το πεδίο του Είδους παραστατικού είναι υποχρεωτικό"
                    End If
                    If i = 4 Then
                        e1 = "Το πεδίο της Σειράς θεώρησης είναι υποχρεωτικό"
                    End If
                    If i = 5 Then
                        e1 = "Το πεδίο του Αριθμού παραστατικού είναι υποχρεωτικό"
                    End If
                    If i = 6 Then
                        e1 = "Το πεδίο του Καθαρού ποσού Α είναι υποχρεωτικό"
                    End If
                    If i = 7 Then
                        e1 = "Το πεδίο του Καθαρού ποσού Β είναι υποχρεωτικό"
                    End If
                    If i = 8 Then
                        e1 = "Το πεδίο του Καθαρού ποσού Γ είναι υποχρεωτικό"
                    End If
                    If i = 9 Then
                        e1 = "Το πεδίο του Καθαρού ποσού Δ είναι υποχρεωτικό"
                    End If
                    If i = 10 Then
                        e1 = "Το πεδίο του Καθαρού ποσού Ε είναι υποχρεωτικό"
                    End If
                    If i = 11 Then
                        e1 = "Το πεδίο του ΦΠΑ Α είναι υποχρεωτικό"
                    End If
                    If i = 12 Then
                        e1 = "Το πεδίο του ΦΠΑ Β είναι υποχρεωτικό"
                    End If
                    If i = 13 Then
                        e1 = "Το πεδίο του ΦΠΑ Γ είναι υποχρεωτικό"
                    End If
                    If i = 14 Then
                        e1 = "Το πεδίο του ΦΠΑ Δ είναι υποχρεωτικό"
                    End If
                    If i = 15 Then
                        e1 = "Το πεδίο του Γενικού σύνολου παραστατικού είναι υποχρεωτικό"
                    End If
                    If i = 16 Then
                        e1 = "Το πεδίο του Κωδικού νομίσματος είναι υποχρεωτικό"
                    End If
                    MessageBox.Show(e1, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ERRexists = True
                End If
            End If
        Next
        ' The line is rejected before any field is copied, so O is left as it was.
        If ERRexists = True Then Return True
        O.ekd_TaxRegistryVATVATNr_27 = NEWLINE(0)
        O.ago_TaxRegistryVATVATNr_66 = NEWLINE(1)
        O.SN_EAFDSS = O.SN_EAFDSS
        O.KartaSillogisApodeiksewn = NEWLINE(2) 'ΚΑΡΤΑ

        ' Field 3 can take the form code#exemption$withholding. For example "5#12$3,50" gives
        ' InvoiceCode "5", ArithmosApallagis "12" and PosoParakratisis 3,50, and nothing after "$"
        ' gives 0.
        If NEWLINE(3).Contains("#") And NEWLINE(3).Contains("$") Then
            O.InvoiceCode = NEWLINE(3).Split("#")(0)
            O.ArithmosApallagis = NEWLINE(3).Split("#")(1).Split("$")(0)
            If NEWLINE(3).Split("$")(1).Length = 0 Then
                O.PosoParakratisis = 0D
            Else
                O.PosoParakratisis = NEWLINE(3).Split("$")(1)
            End If
        Else
            ' With only one of the two markers, just the code before it is kept.
            If NEWLINE(3).Contains("$") Then
                O.InvoiceCode = NEWLINE(3).Split("$")(0)
            ElseIf NEWLINE(3).Contains("#") Then
                O.InvoiceCode = NEWLINE(3).Split("#")(0)
            Else
                O.InvoiceCode = NEWLINE(3)
            End If
        End If


        O.SeiraTheorisis = NEWLINE(4) 'E-SEIRA
        O.vas_DocumentSequentialNr_13 = NEWLINE(5) 'E-ΑΡΙΘΜΟΣ
        ' Empty amounts were rejected above, but non-numeric text still makes CDec throw
        ' InvalidCastException.
        O.Vat.KatharoA = CDec(NEWLINE(6))    'VAT.KATHAROY_A
        O.Vat.KatharoB = CDec(NEWLINE(7))    'VAT.KATHAROY_B
        O.Vat.KatharoC = CDec(NEWLINE(8))    'VAT.KATHAROY_Γ
        O.Vat.KatharoD = CDec(NEWLINE(9))
        O.Vat.KatharoE = CDec(NEWLINE(10))
        O.Vat.FpaA = CDec(NEWLINE(11))      'VAT.FPA_A
        O.Vat.FpaB = CDec(NEWLINE(12))       'VAT.FPA_B
        O.Vat.FpaC = CDec(NEWLINE(13))       'VAT.FPA_Γ
        O.Vat.FpaD = CDec(NEWLINE(14))       'VAT.FPA_D
        O.Vat.TotalSynolo = CDec(NEWLINE(15)) 'VAT.TOTAL_SYNOLO
        ' UpdateProsima overwrites TotalSynolo from the recomputed parts, so the gross total
        ' copied next is the normalised one, not field 15.
        UpdateProsima(O)


        O.GenikoSynoloForologikouStoixeiou = O.Vat.TotalSynolo
        ' The currency field may carry CR or CRLF from the line end; only the text before the
        ' first CR is converted, so "978" followed by CRLF gives 978.
        If NEWLINE(16).Contains(vbCrLf) Then
            O.CurrencyCode = CInt(NEWLINE(16).Split(vbCr).FirstOrDefault)

        Else
            If NEWLINE(16).Contains(vbCr) Then
                O.CurrencyCode = CInt(NEWLINE(16).Split(vbCr).FirstOrDefault)
            Else
                O.CurrencyCode = CInt(NEWLINE(16))
            End If
        End If

        ' True here means the sign checks in UpdateProsima failed.
        Return DoNotUpload
    End Function

    ''' <summary>
    ''' Parses the same fields as ValidityCheck but without its checks, adds receipt counters from
    ''' Signature, and returns the e-file name.
    ''' </summary>
    Private Function GetE_Filename(ByRef O As FieldName, ByVal E_LINE As String) As String
        Dim LTOU As String = ""
        Dim NEWLINE() As String = E_LINE.Split(";")
        O.ekd_TaxRegistryVATVATNr_27 = NEWLINE(0)
        O.ago_TaxRegistryVATVATNr_66 = NEWLINE(1)
        O.SN_EAFDSS = O.SN_EAFDSS
        O.KartaSillogisApodeiksewn = NEWLINE(2) 'ΚΑΡΤΑ

        ' The space-separated Signature supplies the daily number at index 1, the cumulative
        ' number at index 2 and the date-time text at index 3.
        Dim POS() As String = Signature.Split(" ")
        ' The pieces rejoin to "20" plus the first 10 characters of POS(3); for example
        ' "0123456789..." gives "200123456789".
        OutputParse.Hmerominia = "20" & POS(3).Substring(0, 6) & POS(3).Substring(6, 2) & POS(3).Substring(8, 2)
        O.AA_HmerisiwnApodeiksewn = POS(1)
        O.AA_ProodeftikwnApodeiksewn = POS(2)
        ' O.Z_NUMBER was set by CreateSign_eFile just before this call.
        LATEST_Z_COUNT = O.Z_NUMBER
        ' Unlike ValidityCheck, a code with only one of "#" or "$" is kept whole as InvoiceCode.
        If NEWLINE(3).Contains("#") And NEWLINE(3).Contains("$") Then
            O.InvoiceCode = NEWLINE(3).Split("#")(0)
            O.ArithmosApallagis = NEWLINE(3).Split("#")(1).Split("$")(0)
            If NEWLINE(3).Split("$")(1).Length = 0 Then
                O.PosoParakratisis = 0D
            Else
                O.PosoParakratisis = NEWLINE(3).Split("$")(1)
            End If
        Else
            O.InvoiceCode = NEWLINE(3)
        End If

        O.SeiraTheorisis = NEWLINE(4) 'E-SEIRA
        O.vas_DocumentSequentialNr_13 = NEWLINE(5) 'E-ΑΡΙΘΜΟΣ
        O.Vat.KatharoA = CDec(NEWLINE(6))    'VAT.KATHAROY_A
        O.Vat.KatharoB = CDec(NEWLINE(7))    'VAT.KATHAROY_B
        O.Vat.KatharoC = CDec(NEWLINE(8))    'VAT.KATHAROY_Γ
        O.Vat.KatharoD = CDec(NEWLINE(9))
        O.Vat.KatharoE = CDec(NEWLINE(10))
        O.Vat.FpaA = CDec(NEWLINE(11))      'VAT.FPA_A
        O.Vat.FpaB = CDec(NEWLINE(12))       'VAT.FPA_B
        O.Vat.FpaC = CDec(NEWLINE(13))       'VAT.FPA_Γ
        O.Vat.FpaD = CDec(NEWLINE(14))       'VAT.FPA_D
        O.Vat.TotalSynolo = CDec(NEWLINE(15)) 'VAT.TOTAL_SYNOLO

        UpdateProsima(O)



        O.GenikoSynoloForologikouStoixeiou = O.Vat.TotalSynolo
        ' No CR stripping happens here, so the currency field must be purely numeric.
        O.CurrencyCode = CInt(NEWLINE(16))
        ' The name is the serial, characters 2 to 7 of O.Hmerominia, the Z number padded to four
        ' digits, the daily number and "_e.txt"; for example Z 7 becomes "0007".
        Return O.SN_EAFDSS & O.Hmerominia.Substring(2, 6) & O.Z_NUMBER.ToString("0000") & O.AA_HmerisiwnApodeiksewn & "_e.txt"
    End Function

    ''' <summary>
    ''' Applies the sign rule that INV returns for the invoice code, then recomputes TotalFpa,
    ''' TotalKatharo and TotalSynolo. DoNotUpload is reset first so it reflects only this document.
    ''' </summary>
    Private Sub UpdateProsima(ByRef Output As FieldName)
        DoNotUpload = False
        Select Case INV.GetProsimoByCode(Output.InvoiceCode)
            Case Invoices._P.Minus ' ΠΙΣΤΩΤΙΚΟ
                With Output.Vat


                    ' For a credit-type code, any positive amount is flagged. All amounts are then
                    ' forced negative, so KatharoA 100 and FpaA 24 become -100 and -24 with a
                    ' total of -124.
                    If .FpaA > 0 _
                         Or .FpaB > 0 _
                         Or .FpaC > 0 _
                         Or .FpaD > 0 _
                         Or .FpaE > 0 _
                         Or .KatharoA > 0 _
                         Or .KatharoB > 0 _
                         Or .KatharoC > 0 _
                         Or .KatharoD > 0 _
                         Or .KatharoE > 0 _
                         Then
                        DoNotUpload = True
                        MessageBox.Show("Τα πρόσημα δεν είναι έγκυρα", "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Warning)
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

                    .TotalFpa = .FpaA + .FpaB + .FpaC + .FpaD + .FpaE
                    .TotalKatharo = .KatharoA + .KatharoB + .KatharoC + .KatharoD + .KatharoE
                    .TotalSynolo = .TotalKatharo + .TotalFpa
                End With

            Case Invoices._P.Plus ' ΧΡΕΩΣΤΙΚΟ
                With Output.Vat
                    ' The debit-type rule mirrors the credit one: any negative amount is flagged
                    ' and all amounts are made positive.
                    If .FpaA < 0 _
                         Or .FpaB < 0 _
                         Or .FpaC < 0 _
                         Or .FpaD < 0 _
                         Or .FpaE < 0 _
                         Or .KatharoA < 0 _
                         Or .KatharoB < 0 _
                         Or .KatharoC < 0 _
                         Or .KatharoD < 0 _
                         Or .KatharoE < 0 _
                         Then
                        DoNotUpload = True
                        MessageBox.Show("Τα πρόσημα δεν είναι έγκυρα",
                                        "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Warning)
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
                    .TotalFpa = .FpaA + .FpaB + .FpaC + .FpaD + .FpaE
                    .TotalKatharo = .KatharoA + .KatharoB + .KatharoC + .KatharoD + .KatharoE
                    .TotalSynolo = .TotalKatharo + .TotalFpa
                End With

            Case Invoices._P.Toggle ' ΛΟΙΠΟ
                With Output.Vat
                    ' This rule negates every amount without any check.
                    .FpaA = -1D * .FpaA
                    .FpaB = -1D * .FpaB
                    .FpaC = -1D * .FpaC
                    .FpaD = -1D * .FpaD
                    .FpaE = -1D * .FpaE

                    .KatharoA = -1D * .KatharoA
                    .KatharoB = -1D * .KatharoB
                    .KatharoC = -1D * .KatharoC
                    .KatharoD = -1D * .KatharoD
                    .KatharoE = -1D * .KatharoE
                    .TotalFpa = .FpaA + .FpaB + .FpaC + .FpaD + .FpaE
                    .TotalKatharo = .KatharoA + .KatharoB + .KatharoC + .KatharoD + .KatharoE

                    .TotalSynolo = .TotalKatharo + .TotalFpa
                End With
            Case Invoices._P.Zero ' ΔΙΑΦΟΡΕΣ_ΜΕΤΡΗΤΑ
                With Output.Vat
                    ' For this rule any non-zero amount is flagged, and every amount and total
                    ' ends at 0.
                    If .FpaA <> 0 _
                        Or .FpaB <> 0 _
                        Or .FpaC <> 0 _
                        Or .FpaD <> 0 _
                        Or .FpaE <> 0 _
                        Or .KatharoA <> 0 _
                        Or .KatharoB <> 0 _
                        Or .KatharoC <> 0 _
                        Or .KatharoD <> 0 _
                        Or .KatharoE <> 0 _
                        Then
                        DoNotUpload = True
                        MessageBox.Show("Τα πρόσημα δεν είναι έγκυρα",
                                        "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    .FpaA = 0D
                    .FpaB = 0D
                    .FpaC = 0D
                    .FpaD = 0D
                    .FpaE = 0D
                    .KatharoA = 0D
                    .KatharoB = 0D
                    .KatharoC = 0D
                    .KatharoD = 0D
                    .KatharoE = 0D
                    .TotalFpa = 0D
                    .TotalKatharo = 0D


                    ' Recomputed from the zeroed parts, so the total stays 0.
                    .TotalKatharo = .KatharoA + .KatharoB + .KatharoC + .KatharoD + .KatharoE
                    .TotalSynolo = .TotalKatharo + .TotalFpa
                End With
            Case Invoices._P.Code329 ' ΛΡΣΓΔ
                With Output.Vat
                    ' For this rule nets A to D must not be negative and net E must not be
                    ' positive.
                    If .KatharoA < 0 _
                      Or .KatharoB < 0 _
                      Or .KatharoC < 0 _
                      Or .KatharoD < 0 _
                      Or .KatharoE > 0 _
                      Then
                        DoNotUpload = True
                        MessageBox.Show("Τα πρόσημα δεν είναι έγκυρα",
                                        "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    ' The nets, VAT A to D and the incoming total must add up to 0. For example A
                    ' 100, E -124, FpaA 24 and total 0 give a sum of 0, and after normalising
                    ' TotalKatharo is -24, TotalFpa 24 and TotalSynolo 0.
                    Dim Sum As Decimal = .KatharoA + .KatharoB + .KatharoC + .KatharoD + .KatharoE + .FpaA + .FpaB + .FpaC + .FpaD + .TotalSynolo
                    If Not Sum = 0 Then
                        DoNotUpload = True
                        MessageBox.Show("Τα συνολικό ποσό δεν είναι έγκυρο",
                                        "Σφάλμα", MessageBoxButtons.OK, MessageBoxIcon.Warning)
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
                    ' Net E is the one amount forced negative under this rule.
                    .KatharoE = -1D * Math.Abs(.KatharoE)
                    .TotalFpa = .FpaA + .FpaB + .FpaC + .FpaD + .FpaE
                    .TotalKatharo = .KatharoA + .KatharoB + .KatharoC + .KatharoD + .KatharoE
                    .TotalSynolo = .TotalKatharo + .TotalFpa
                End With
            Case Else
                ' An unknown sign rule throws, which stops the caller instead of returning a flag.
                Throw New ArgumentOutOfRangeException("Value is out of range")
        End Select

    End Sub

    ''' <summary>
    ''' Sets the Z number, picks the e-file path in one of three ways, and stores it in E_FILE_PATH.
    ''' It then builds the content with CreateE_String and hands it back through E_LINE.
    ''' </summary>
    Private Sub CreateSign_eFile(ByVal O As FieldName, ByRef E_LINE As String)
        Dim Filename As String = ""


        ' The Z number must be set before GetE_Filename, which uses it in the name.
        O.Z_NUMBER = GetLatestZCount(False)
        If O.RTPATH Is Nothing Then
            If E_LINE = "" Then
                ' A captured file gets its e file beside the _a file, and RTPATH becomes A_FILE's
                ' folder with its trailing backslash.
                Filename = O.A_FILE.Replace("_a.txt", "_e.txt")
                O.RTPATH = O.A_FILE.Substring(0, O.A_FILE.LastIndexOf("\") + 1)
            Else
                Filename = GetE_Filename(O, E_LINE)
                ' A typed line gets its e file under the ESD folder, in a subfolder named after
                ' the serial.
                Filename = txtESDFiles.Text & "\" & O.SN_EAFDSS & "\" & Filename
            End If
        Else
            ' With RTPATH already set, the name is RTPATH plus "_e.txt".
            Filename = O.RTPATH & "_e.txt"

        End If

        ' Collapses doubled backslashes left by joining folder and name, for example "D:\esd\\SN"
        ' becomes "D:\esd\SN".
        Filename = Filename.Replace("\\", "\")
        O.E_FILE_PATH = Filename

        Dim T As String = CreateE_String(O)
        ' The caller's line is replaced with the e-file content.
        E_LINE = T


    End Sub

End Class
