' Builds a 17-field semicolon-separated tax line from a FieldName record, talks to the ESDC
' device, stores records in SignDB.mdb, and edits XPS FixedPage markup. CreateE_String fills
' LATEST_Z_COUNT when needed, runs VGK_E, and writes the fields in a fixed order. InsertE_FilesV1
' and the string overload of VGK_E read that same order back by index. Each device call selects
' the device from the form's port, proxy, IP and serial controls, does its work, and releases the
' device. When selection returns 6, the code releases the device, runs ValidLicenceBlock(True),
' and retries the selection with 210 as the last argument. The XPS helpers cut whole Glyphs
' elements out of page markup and build image Path elements.
Imports System.Reflection
Imports System.Data.OleDb
Imports Capture
Imports ClassLib

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Returns the tax line as sender VAT, buyer VAT, card, code, series, sequential number, five
    ''' net amounts, four tax amounts, total and currency, in that order. That is 17 fields, indexes
    ''' 0 to 16, and both readers below depend on this exact order.
    ''' </summary>
    Private Function CreateE_String(O As FieldName) As String
        ' LATEST_Z_COUNT works as a cache and is queried only while it is 0. A 0 result leads to
        ' another query on the next call. A -1 result is stored and stays.
        If LATEST_Z_COUNT = 0 Then
            LATEST_Z_COUNT = GetLatestZCount(False)
        End If
        Dim Ret = ""
        Dim Sig = ""

        ' For code 502, every net amount, every tax amount and the total are set to zero first, so
        ' each of those fields comes out as 0.00.
        If O.InvoiceCode = CStr(502) Then
            O.Vat.KatharoA = 0
            O.Vat.KatharoB = 0
            O.Vat.KatharoC = 0
            O.Vat.KatharoD = 0
            O.Vat.KatharoE = 0

            O.Vat.FpaA = 0
            O.Vat.FpaB = 0
            O.Vat.FpaC = 0
            O.Vat.FpaD = 0
            O.GenikoSynoloForologikouStoixeiou = 0

        End If
        ' InvoiceCode must hold a plain integer here, or CInt throws. Writing the integer back
        ' normalizes the text, so "0502" becomes "502".
        Dim REP_SALES As Integer = CInt(O.InvoiceCode)
        Dim RES As String = REP_SALES.ToString("0000")
        RES = RES & "#" & O.ArithmosApallagis & "$" & O.PosoParakratisis.ToString("0.00").Replace(",", ".")
        O.InvoiceCode = REP_SALES
        ' With the FieldName overload, Sig either stays empty or is set to an empty string. The
        ' line therefore ends with CurrencyCode plus a trailing separator, which the check at the
        ' end removes.
        VGK_E(O, Sig)

        Ret = Ret & O.ekd_TaxRegistryVATVATNr_27 & ";"
        Ret = Ret & O.ago_TaxRegistryVATVATNr_66 & ";"
        Ret = Ret & O.KartaSillogisApodeiksewn & ";"
        Ret = Ret & REP_SALES & ";"
        ' The series falls back in a set order. An empty series with code 173 becomes "ΑΛΠ" first.
        ' Only if it is still empty does it take vas_DocumentSeriesNr_12.
        If O.SeiraTheorisis = "" And REP_SALES = 173 Then
            O.SeiraTheorisis = "ΑΛΠ"
        End If

        If O.SeiraTheorisis = "" And O.vas_DocumentSeriesNr_12 <> "" Then
            O.SeiraTheorisis = O.vas_DocumentSeriesNr_12
        End If

        Ret = Ret & O.SeiraTheorisis & ";"
        Ret = Ret & O.vas_DocumentSequentialNr_13 & ";"
        ' Each amount is rounded to two places, formatted as "0.00", and any comma becomes a dot.
        ' Under a comma-decimal culture, 12.5 therefore appears as "12.50".
        Ret = Ret & Math.Round(O.Vat.KatharoA, 2).ToString("0.00").Replace(",", ".") & ";"
        Ret = Ret & Math.Round(O.Vat.KatharoB, 2).ToString("0.00").Replace(",", ".") & ";"
        Ret = Ret & Math.Round(O.Vat.KatharoC, 2).ToString("0.00").Replace(",", ".") & ";"
        Ret = Ret & Math.Round(O.Vat.KatharoD, 2).ToString("0.00").Replace(",", ".") & ";"
        Ret = Ret & Math.Round(O.Vat.KatharoE, 2).ToString("0.00").Replace(",", ".") & ";"
        Ret = Ret & Math.Round(O.Vat.FpaA, 2).ToString("0.00").Replace(",", ".") & ";"
        Ret = Ret & Math.Round(O.Vat.FpaB, 2).ToString("0.00").Replace(",", ".") & ";"
        Ret = Ret & Math.Round(O.Vat.FpaC, 2).ToString("0.00").Replace(",", ".") & ";"
        Ret = Ret & Math.Round(O.Vat.FpaD, 2).ToString("0.00").Replace(",", ".") & ";"
        Ret = Ret & Math.Round(O.GenikoSynoloForologikouStoixeiou, 2).ToString("0.00").Replace(",", ".") & ";"
        Ret = Ret & O.CurrencyCode & ";"
        Ret = Ret & Sig
        If Ret.EndsWith(";") Then Ret = Ret.Remove(Ret.Length - 1, 1)
        Return Ret
    End Function
    ''' <summary>
    ''' Selects the device, stores the empty rsv in Signature on success, and always releases the
    ''' device at the end. The record itself is never sent to the device.
    ''' </summary>
    Private Sub VGK_E(O As FieldName, ByRef Signature As String)
        Dim rsv As String = ""
        ' Replaces null strings on O with empty ones before anything else reads them.
        NormalizeO(O)
        Dim RET_SELECT As Int16 = SelectDevice(cmbComPort.Text, rdProxy.Checked, txtIpAddress.Text, rdSerial.Checked, False, 0)
        If RET_SELECT = 0 Then
Point1:
            Signature = rsv
        ElseIf RET_SELECT = 6 Then
            ESDC.CVB_FSL_ReleaseDevice()
            ValidLicenceBlock(True)
            ESDC.CVB_FSL_ReleaseDevice()
            RET_SELECT = SelectDevice(cmbComPort.Text, rdProxy.Checked, txtIpAddress.Text, rdSerial.Checked, False, 210)
            If RET_SELECT = 0 Then
                ' A successful retry with a valid licence jumps back to the success branch.
                ' Without a valid licence the device is released here, and again at the end.
                If VALID_LICENCE Then
                    GoTo Point1
                Else
                    Dim i = ESDC.CVB_FSL_ReleaseDevice()
                End If
            End If
        End If
        Dim Vc = ESDC.CVB_FSL_ReleaseDevice()
    End Sub
    ''' <summary>
    ''' Sends one tax line to the device as its 17 split fields and collects the returned signature
    ''' in rsv. E_Line needs at least 17 fields, or the indexing throws.
    ''' </summary>
    Private Sub VGK_E(E_Line As String, ByRef Signature As String)
        Dim rsv As String = ""
        Dim E_Line1 = E_Line.Split(";")
        Dim RET_SELECT As Int16 = SelectDevice(cmbComPort.Text, rdProxy.Checked, txtIpAddress.Text, rdSerial.Checked, False, 0)
        If RET_SELECT = 0 Then
Point1:
            Dim yty = ESDC.CVB_FSL_InvData(E_Line1(0), E_Line1(1), E_Line1(2), E_Line1(3), E_Line1(4), E_Line1(5), E_Line1(6), E_Line1(7), E_Line1(8), E_Line1(9), E_Line1(10), E_Line1(11), E_Line1(12), E_Line1(13), E_Line1(14), E_Line1(15), E_Line1(16), rsv)
            ' A positive return code is turned into readable text by VB_FSL_ErrorToString and
            ' shown to the user. Execution continues afterwards.
            If (yty > 0) Then
                Dim C_Str As String = ""
                ESDC.VB_FSL_ErrorToString(yty, C_Str, 100)
                MessageBox.Show(C_Str, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Signature acts as a request flag. Only a caller that passes "NEW_VERSION" gets the
            ' device's rsv back. Any other value is left unchanged.
            If Signature = "NEW_VERSION" Then
                Signature = rsv
            End If
        ElseIf RET_SELECT = 6 Then
            ESDC.CVB_FSL_ReleaseDevice()
            ValidLicenceBlock(True)
            ESDC.CVB_FSL_ReleaseDevice()
            RET_SELECT = SelectDevice(cmbComPort.Text, rdProxy.Checked, txtIpAddress.Text, rdSerial.Checked, False, 210)
            If RET_SELECT = 0 Then
                If VALID_LICENCE Then
                    GoTo Point1
                Else
                    ESDC.CVB_FSL_ReleaseDevice()
                End If
            End If
        End If
        Dim Vc = ESDC.CVB_FSL_ReleaseDevice()
    End Sub
    ''' <summary>
    ''' Changes the five text fields of O in place, from Nothing to an empty string, so the
    ''' concatenations and comparisons in CreateE_String see "".
    ''' </summary>
    Private Sub NormalizeO(ByRef O As FieldName)
        If O.ekd_TaxRegistryVATVATNr_27 Is Nothing Then O.ekd_TaxRegistryVATVATNr_27 = ""
        If O.ago_TaxRegistryVATVATNr_66 Is Nothing Then O.ago_TaxRegistryVATVATNr_66 = ""
        If O.KartaSillogisApodeiksewn Is Nothing Then O.KartaSillogisApodeiksewn = ""
        If O.SeiraTheorisis Is Nothing Then O.SeiraTheorisis = ""
        If O.vas_DocumentSequentialNr_13 Is Nothing Then O.vas_DocumentSequentialNr_13 = ""
    End Sub

    ''' <summary>
    ''' Writes one E_Files row. If E_LINE is not empty, the tax fields are taken from it; otherwise
    ''' the values already on O are used.
    ''' </summary>
    Private Sub InsertE_FilesV1(O As FieldName, LATEST_Z_COUNT As Integer, E_LINE As String)
        Dim provider As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim format As String = "dd/MM/yyyy HH:mm"
        ' Hmerominia must hold at least 12 characters laid out as year (0–3), month (4–5), day
        ' (6–7), hour (8–9) and minute (10–11). These are rearranged into dd/MM/yyyy HH:mm.
        ' ParseExact throws if the text is too short or invalid.
        Dim I_DateString = O.Hmerominia.Substring(6, 2) & "/" & O.Hmerominia.Substring(4, 2) & "/" & O.Hmerominia.Substring(0, 4) & " " & O.Hmerominia.Substring(8, 2) & ":" & O.Hmerominia.Substring(10, 2)
        Dim myDatetime As DateTime
        myDatetime = DateTime.ParseExact(I_DateString, format, provider)

        Using cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtSaveToDir & "\SignDB.mdb")
            Using cmd As OleDbCommand = New OleDbCommand("INSERT INTO E_Files (ekd_TaxRegistryVATVATNr_27, ago_TaxRegistryVATVATNr_66, SN_EAFDSS, KartaSillogisApodeiksewn, Hmerominia, AA_HmerisiwnApodeiksewn, AA_ProodeftikwnApodeiksewn, LATEST_Z_COUNT, InvoiceCode, SeiraTheorisis, vas_DocumentSequentialNr_13, KatharoA, KatharoB, KatharoC, KatharoD, KatharoE, FpaA, FpaB, FpaC, FpaD, GenikoSynoloForologikouStoixeiou, CurrencyCode, HmerominiaDateTime, InvoiceDescr, CurrencyCodeDescr, E_FILE_PATH, Uploaded, ArithmosApallagis, PosoParakratisis) VALUES (@ekd_TaxRegistryVATVATNr_27, @ago_TaxRegistryVATVATNr_66, @SN_EAFDSS, @KartaSillogisApodeiksewn, @Hmerominia, @AA_HmerisiwnApodeiksewn, @AA_ProodeftikwnApodeiksewn, @LATEST_Z_COUNT, @InvoiceCode, @SeiraTheorisis, @vas_DocumentSequentialNr_13, @KatharoA, @KatharoB, @KatharoC, @KatharoD, @KatharoE, @FpaA, @FpaB, @FpaC, @FpaD, @GenikoSynoloForologikouStoixeiou, @CurrencyCode, @HmerominiaDateTime, @InvoiceDescr, @CurrencyCodeDescr, @E_FILE_PATH, @Uploaded, @ArithmosApallagis, @PosoParakratisis)", cn)

                ' EE uses the same field order as CreateE_String. The serial number, date and both
                ' receipt counters are assigned to themselves, so they keep their values on O.
                If E_LINE.Length > 0 Then
                    Dim EE = E_LINE.Split(";")
                    O.ekd_TaxRegistryVATVATNr_27 = EE(0)
                    O.ago_TaxRegistryVATVATNr_66 = EE(1)
                    O.SN_EAFDSS = O.SN_EAFDSS
                    O.KartaSillogisApodeiksewn = EE(2)
                    O.Hmerominia = O.Hmerominia
                    O.AA_HmerisiwnApodeiksewn = O.AA_HmerisiwnApodeiksewn
                    O.AA_ProodeftikwnApodeiksewn = O.AA_ProodeftikwnApodeiksewn
                    ' EE(3) may carry suffixes in the form code#number$amount. These are split
                    ' apart further down.
                    O.InvoiceCode = EE(3)
                    O.SeiraTheorisis = EE(4)
                    O.vas_DocumentSequentialNr_13 = EE(5)
                    ' The amounts in the tax line use a dot and are read with the invariant
                    ' culture, so "12.50" reads as 12.5 whatever the current culture.
                    O.Vat.KatharoA = Decimal.Parse(EE(6), provider)
                    O.Vat.KatharoB = Decimal.Parse(EE(7), provider)
                    O.Vat.KatharoC = Decimal.Parse(EE(8), provider)
                    O.Vat.KatharoD = Decimal.Parse(EE(9), provider)
                    O.Vat.KatharoE = Decimal.Parse(EE(10), provider)
                    O.Vat.FpaA = Decimal.Parse(EE(11), provider)
                    O.Vat.FpaB = Decimal.Parse(EE(12), provider)
                    O.Vat.FpaC = Decimal.Parse(EE(13), provider)
                    O.Vat.FpaD = Decimal.Parse(EE(14), provider)
                    O.GenikoSynoloForologikouStoixeiou = Decimal.Parse(EE(15), provider)
                    O.CurrencyCode = EE(16)
                End If

                ' OLE DB ignores parameter names and binds by position. Every Add must therefore
                ' follow the column order of the VALUES list, or values will land in the wrong
                ' columns.
                cmd.Parameters.Add("@ekd_TaxRegistryVATVATNr_27", OleDbType.VarChar).Value = O.ekd_TaxRegistryVATVATNr_27
                cmd.Parameters.Add("@ago_TaxRegistryVATVATNr_66", OleDbType.VarChar).Value = O.ago_TaxRegistryVATVATNr_66
                cmd.Parameters.Add("@SN_EAFDSS", OleDbType.VarChar).Value = O.SN_EAFDSS
                cmd.Parameters.Add("@KartaSillogisApodeiksewn", OleDbType.VarChar).Value = O.KartaSillogisApodeiksewn
                cmd.Parameters.Add("@Hmerominia", OleDbType.VarChar).Value = O.Hmerominia
                cmd.Parameters.Add("@AA_HmerisiwnApodeiksewn", OleDbType.VarChar).Value = O.AA_HmerisiwnApodeiksewn
                cmd.Parameters.Add("@AA_ProodeftikwnApodeiksewn", OleDbType.VarChar).Value = O.AA_ProodeftikwnApodeiksewn
                cmd.Parameters.Add("@LATEST_Z_COUNT", OleDbType.VarChar).Value = LATEST_Z_COUNT
                ' Only the code part of InvoiceCode is stored. With both markers, "12#X7$2.50"
                ' stores "12". With only "$", the part before "$" is stored. With only "#", the
                ' text is stored as it stands.
                If O.InvoiceCode.Contains("#") And O.InvoiceCode.Contains("$") Then
                    cmd.Parameters.Add("@InvoiceCode", OleDbType.VarChar).Value = O.InvoiceCode.Split("#")(0)
                ElseIf O.InvoiceCode.Contains("$") Then
                    cmd.Parameters.Add("@InvoiceCode", OleDbType.VarChar).Value = O.InvoiceCode.Split("$")(0)
                Else
                    cmd.Parameters.Add("@InvoiceCode", OleDbType.VarChar).Value = O.InvoiceCode
                End If
                cmd.Parameters.Add("@SeiraTheorisis", OleDbType.VarChar).Value = O.SeiraTheorisis
                cmd.Parameters.Add("@vas_DocumentSequentialNr_13", OleDbType.VarChar).Value = O.vas_DocumentSequentialNr_13
                ' Amounts are stored as text in the current culture's default format, with any dot
                ' turned into a comma. So 12.5 is stored as "12,5", with no fixed number of
                ' decimals.
                cmd.Parameters.Add("@KatharoA", OleDbType.VarChar).Value = O.Vat.KatharoA.ToString.Replace(".", ",")
                cmd.Parameters.Add("@KatharoB", OleDbType.VarChar).Value = O.Vat.KatharoB.ToString.Replace(".", ",")
                cmd.Parameters.Add("@KatharoC", OleDbType.VarChar).Value = O.Vat.KatharoC.ToString.Replace(".", ",")
                cmd.Parameters.Add("@KatharoD", OleDbType.VarChar).Value = O.Vat.KatharoD.ToString.Replace(".", ",")
                cmd.Parameters.Add("@KatharoE", OleDbType.VarChar).Value = O.Vat.KatharoE.ToString.Replace(".", ",")
                cmd.Parameters.Add("@FpaA", OleDbType.VarChar).Value = O.Vat.FpaA.ToString.Replace(".", ",")
                cmd.Parameters.Add("@FpaB", OleDbType.VarChar).Value = O.Vat.FpaB.ToString.Replace(".", ",")
                cmd.Parameters.Add("@FpaC", OleDbType.VarChar).Value = O.Vat.FpaC.ToString.Replace(".", ",")
                cmd.Parameters.Add("@FpaD", OleDbType.VarChar).Value = O.Vat.FpaD.ToString.Replace(".", ",")

                cmd.Parameters.Add("@GenikoSynoloForologikouStoixeiou", OleDbType.VarChar).Value = O.GenikoSynoloForologikouStoixeiou.ToString.Replace(".", ",")
                cmd.Parameters.Add("@CurrencyCode", OleDbType.VarChar).Value = O.CurrencyCode
                cmd.Parameters.Add("@HmerominiaDateTime", OleDbType.Date).Value = myDatetime
                ' A description is looked up only when none is set yet. The lookup uses the
                ' numeric part before "#" or "$", and CInt throws if that part is not a number.
                If O.INVOICE_DESCR Is Nothing Then
                    If O.InvoiceCode.Contains("#") Then
                        O.INVOICE_DESCR = INV.GetDescriptionByCode(CInt(O.InvoiceCode.Split("#")(0)))
                    ElseIf O.InvoiceCode.Contains("$") Then
                        O.INVOICE_DESCR = INV.GetDescriptionByCode(CInt(O.InvoiceCode.Split("$")(0)))
                    Else
                        O.INVOICE_DESCR = INV.GetDescriptionByCode(CInt(O.InvoiceCode))
                    End If
                End If
                cmd.Parameters.Add("@InvoiceDescr", OleDbType.VarChar).Value = O.INVOICE_DESCR
                cmd.Parameters.Add("@CurrencyCodeDescr", OleDbType.VarChar).Value = ""
                If O.E_FILE_PATH Is Nothing Then O.E_FILE_PATH = ""
                cmd.Parameters.Add("@E_FILE_PATH", OleDbType.VarChar).Value = O.E_FILE_PATH
                ' Each new row starts with Uploaded set to False.
                cmd.Parameters.Add("@Uploaded", OleDbType.Boolean).Value = False
                ' The suffixes are split from InvoiceCode. "12#X7$2.50" gives number "X7" and
                ' amount 2.50, read with the invariant culture. If neither marker is present, both
                ' fields keep their earlier values.
                If O.InvoiceCode.Contains("#") And O.InvoiceCode.Contains("$") Then
                    O.ArithmosApallagis = O.InvoiceCode.Split("#")(1).Split("$")(0)
                    O.PosoParakratisis = Decimal.Parse(O.InvoiceCode.Split("$")(1), provider)
                ElseIf O.InvoiceCode.Contains("#") Then
                    O.ArithmosApallagis = O.InvoiceCode.Split("#")(1)
                    O.PosoParakratisis = 0
                ElseIf O.InvoiceCode.Contains("$") Then
                    O.ArithmosApallagis = Nothing
                    O.PosoParakratisis = Decimal.Parse(O.InvoiceCode.Split("$")(1), provider)
                End If
                ' A null number is stored as an empty string.
                If O.ArithmosApallagis Is Nothing Then O.ArithmosApallagis = ""
                cmd.Parameters.Add("@ArithmosApallagis", OleDbType.VarChar).Value = O.ArithmosApallagis
                cmd.Parameters.Add("@PosoParakratisis", OleDbType.VarChar).Value = O.PosoParakratisis.ToString.Replace(".", ",")
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Rebuilds FilesToUPLOADList from the S_FILES rows whose Z_NUMBER is above Z_MISSING, in
    ''' ascending Z order.
    ''' </summary>
    Private Sub FillFilesToUploadList(Z_MISSING As Integer)
        Using cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtSaveToDir & "\SignDB.mdb")

            Using cmd As OleDbCommand = New OleDbCommand("Select * From S_FILES WHERE Z_NUMBER >" & Z_MISSING & " ORDER BY Z_NUMBER", cn)
                cn.Open()

                Dim Dr As OleDbDataReader = cmd.ExecuteReader

                ' The list is cleared only when the query finds rows. If there are none, the
                ' previous contents stay.
                If Dr.HasRows Then
                    FilesToUPLOADList.Clear()
                    Do While Dr.Read
                        Dim X As FilesToUPLOAD
                        X = New FilesToUPLOAD
                        X.FileName = CStr(Dr("S_FILE"))
                        X.Z_NUMBER = CInt(Dr("Z_NUMBER"))
                        ' An entry equal to one already in the list is skipped, so each file is
                        ' listed once.
                        If Not FilesToUPLOADList.Contains(X) Then
                            FilesToUPLOADList.Add(X)
                        End If
                    Loop
                End If
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the next Z number, which is the device's current count plus one. The value is also
    ''' stored in LATEST_Z_COUNT. Pass SkipSelect = True when the caller already holds the device;
    ''' then this function neither selects nor releases it.
    ''' </summary>
    Private Function GetLatestZCount(Optional SkipSelect As Boolean = False) As Integer
        Dim RET_SELECT As Int16
        If SkipSelect = False Then
            RET_SELECT = SelectDevice(cmbComPort.Text, rdProxy.Checked, txtIpAddress.Text, rdSerial.Checked, False, 0)
            If RET_SELECT <> 0 Then
                GoTo point212
            End If
        End If
point211:
        Dim Z_REP As String = ""
        ESDC.CVB_FSL_GetStat(Z_REP)
        If SkipSelect = False Then ESDC.CVB_FSL_ReleaseDevice()
        ' The status text is split on spaces, and its second token must be an integer. If that
        ' token is "41", the result is 42.
        Dim C = Z_REP.Split(" ")
        LATEST_Z_COUNT = Convert.ToInt32(C(1)) + 1
        Return LATEST_Z_COUNT
point212:
        ' On result 6 the licence retry runs. A successful retry with a valid licence jumps back
        ' to read the status. Otherwise the function falls through and returns 0.
        If RET_SELECT = 6 Then
            ESDC.CVB_FSL_ReleaseDevice()
            ValidLicenceBlock(True)
            ESDC.CVB_FSL_ReleaseDevice()
            RET_SELECT = SelectDevice(cmbComPort.Text, rdProxy.Checked, txtIpAddress.Text, rdSerial.Checked, False, 210)
            If RET_SELECT = 0 Then
                If VALID_LICENCE Then GoTo point211
                Dim q = ESDC.CVB_FSL_ReleaseDevice()
            End If
        Else
            ' For any other selection failure, the ZBLock step runs first, but only for the
            ' Zimbabwe market with its output option checked. A Z report is then issued, and the
            ' function returns -1 without changing LATEST_Z_COUNT.
            If MARKET = _Markt.ZIMBABUE Then
                If rdOutOutputZw.Checked Then ZBLock()
            End If
            Dim s = ESDC.CVB_FSL_IssueZreport()
            Return -1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Adds the file name to DAILY_FILES only if it is not already there, so repeated calls leave a
    ''' single row per name.
    ''' </summary>
    Private Sub InsertE_FileInDB(E_File As String)
        ' Single quotes are doubled because the name is spliced into SQL literals. For example,
        ' O'Neil.xps becomes O''Neil.xps.
        Dim SafeFile As String = Replace(E_File, "'", "''")
        Dim MyStr As String = "SELECT * FROM DAILY_FILES WHERE Filename = '" & SafeFile & "'"
        Using DT = I_OLE.DB_GetFromOleStr(MyStr)
            If DT.Rows.Count = 0 Then
                ' DateAdded is written as DateTime.Now converted to text in the current culture.
                ' FileSent starts as '0'.
                MyStr = "INSERT INTO DAILY_FILES (Filename, DateAdded, FileSent) VALUES ('" & SafeFile & "','" & DateTime.Now & "','0')"
                I_OLE.DB_ExecuteOLE(MyStr)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Returns False for any column name listed in Exclude, which keeps that field out of
    ''' CaptureDataV2.
    ''' </summary>
    Private Function AddField(ColumnName As String) As Boolean
        For Each Field In Exclude
            If ColumnName = Field Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Inserts one CaptureDataV2 row per entry in DetailsList, using reflection on FieldName's
    ''' public fields. Each row repeats the header and VAT values next to one detail. Every copied
    ''' field name must match a column name, or the row indexer throws. If there are no details, no
    ''' rows are added.
    ''' </summary>
    Private Sub InsertIntoCaptureDataV2(O As FieldName)
        Dim TableName As String = "CaptureDataV2"
        Dim STR_To_ANALYZE As Type = GetType(FieldName)
        Dim Flds = STR_To_ANALYZE.GetFields()
        Using DT = New DataTable(TableName)
            Using cn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.txtSaveToDir & "\SignDB.mdb;Persist Security Info=True")
                Dim MyStr As String = "SELECT * FROM " & TableName
                Dim da As OleDbDataAdapter = New OleDbDataAdapter(MyStr, cn)
                Dim ds As DataSet = New DataSet()
                ' FillSchema loads only the column layout, so NewRow gets the table's columns
                ' without reading any existing rows.
                da.FillSchema(ds, SchemaType.Source, TableName)

                Dim T As Type = Nothing
                Dim FLDS_2 As FieldInfo() = Nothing
                For I = 0 To CType(O, OC).DetailsList.Count - 1
                    Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder(da)
                    da.InsertCommand = cb.GetInsertCommand
                    Dim dr As System.Data.DataRow = ds.Tables(TableName).NewRow()
                    For Each FI In Flds
                        T = Nothing
                        FLDS_2 = Nothing
                        Select Case FI.FieldType.FullName
                            Case GetType(String).FullName, GetType(Int32).FullName, GetType(Decimal).FullName
                                If FI.Name = "TJson" Then GoTo HAS_Stupid
                                If FI.Name = "Order" Then GoTo HAS_Stupid
                                If Not AddField(FI.Name) Then GoTo HAS_Stupid
                                dr(FI.Name) = CallByName(O, FI.Name, CallType.Get)
' A GoTo to this label skips the copy for TJson, Order and excluded fields. The label ends this
' Case branch.
HAS_Stupid:
                            Case GetType(_Details).FullName
                                T = GetType(_Details)
                                FLDS_2 = T.GetFields
                                For Each FI_2 In FLDS_2
                                    dr(FI_2.Name) = CallByName(CType(O, OC).DetailsList(I), FI_2.Name, CallType.Get)
                                Next

                            Case GetType(_VAT).FullName
                                T = GetType(_VAT)
                                FLDS_2 = T.GetFields

                                For Each FI_2 In FLDS_2
                                    ' The VAT fields come from O.Vat and are the same on every
                                    ' row.
                                    dr(FI_2.Name) = CallByName(O.Vat, FI_2.Name, CallType.Get)
                                Next
                        End Select
                    Next
                    ds.Tables(TableName).Rows.Add(dr)
                Next
                ' Update sends all the new rows through the builder's insert command in one call.
                da.Update(ds, TableName)
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Serializes the whole record to JSON through JSonHelper, using the given code page.
    ''' </summary>
    Private Function CreateJsonString(O As FieldName, Codepage As JSonHelper.Codepage) As String
        Dim Result As String
        Result = JSonHelper.JsonSerializer(Of FieldName)(O, Codepage)
        Return Result
    End Function

    ''' <summary>
    ''' Inserts TextToInsert into MyStr, either at the stored keyword index or after a counted line
    ''' break.
    ''' </summary>
    Private Sub InjectRawSignature(ByRef MyStr As String, ByRef TextToInsert As String, ByRef LinesBefore As Int16)
        Select Case SPos
            Case SignaturePosition.SpecialKeyword
                'ΓΝΩΡΙΖΟΥΜΕ ΤΗ ΘΕΣΗ ΤΟΥ ΚΛΕΙΔΙΟΥ ΠΡΙΝ ΦΙΛΤΡΑΡΟΥΜΕ ΜΕΓΑΛΑ ΑΡΧΕΙΑ ΩΣΤΕ ΝΑ ΑΛΛΑΞΟΥΜΕ ΚΑΙ ΤΙΣ ΘΕΣΕΙΣ ΤΟΝ Η ΜΑΣΚΕΣ.
                MyStr = MyStr.Insert(MASTERKEYWORDINDEX, TextToInsert)
            Case Else
                ' Looks up the line breaks up to LinesBefore + 1 and uses the last one found.
                ' FindCRLF must return at least one entry, or CR(0) throws.
                Dim CR As List(Of Crlf) = FindCRLF(MyStr, LinesBefore + 1, False)
                Dim XX As Integer = CR.Count - 1
                ' The break length is read from the first entry. For one-character breaks the text
                ' goes at the break's position; otherwise it goes one character after that
                ' position.
                If CR(0).Length = 1 Then
                    MyStr = MyStr.Insert(CR(XX).Position, TextToInsert)
                Else
                    MyStr = MyStr.Insert(CR(XX).Position + 1, TextToInsert)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Removes the Glyphs element that shows the tax line. It looks for the element from the
    ''' nearest "&lt;Glyphs" before the match through the next "/&gt;". If nothing matches, the page
    ''' is returned unchanged.
    ''' </summary>
    Private Function RemoveE_LineGlygh(FixedPage As String, E_Line As String, E_LINE_GL As String) As String

        Dim Index As Integer = -1
        Dim Last As Integer = -1

        Dim LEN As Integer = E_Line.Split(";").Count
        Index = FixedPage.IndexOf(E_Line)
        ' The fallback searches run only when the plain line is missing and the E_LIGN_GLYPH field
        ' is not empty. They try that field, then E_LINE_GL with the "[ΕΙΚΟΝΑ]" marker removed and
        ' leading space trimmed, then E_LINE_GL trimmed at both ends.
        If E_LIGN_GLYPH.Length > 0 And Index = -1 Then
            Index = FixedPage.IndexOf(E_LIGN_GLYPH)
            If Index = -1 Then
                'DUE TO LINE BREAK PROBLEM
                E_LINE_GL = E_LINE_GL.Replace(vbCrLf, "").Replace("[ΕΙΚΟΝΑ]", "").TrimStart
                Index = FixedPage.IndexOf(E_LINE_GL)
                If Index = -1 Then
                    E_LINE_GL = E_LINE_GL.Replace(vbCrLf, "").Trim
                    Index = FixedPage.IndexOf(E_LINE_GL)
                End If
            End If
        End If


        If Index = -1 Then Return FixedPage
        Last = FixedPage.IndexOf("/>", Index)
        Dim LastGlyph = FixedPage.LastIndexOf("<Glyphs", Index)
        If LastGlyph = -1 Then Return FixedPage
        Dim STR As String = FixedPage.Substring(LastGlyph, Last - LastGlyph + 2)
        ' Replace removes every identical copy of the element, not just the one that was found.
        FixedPage = FixedPage.Replace(STR, "")
        Return FixedPage
    End Function

    ''' <summary>
    ''' Removes the span from the "&lt;Glyphs" that holds "[&amp;lt;]" through the "/&gt;" after the
    ''' next "[&amp;gt;]". If the two markers sit in different elements, the span covers all of
    ''' them.
    ''' </summary>
    Private Function RemoveGtLt(FixedPage As String)
        Dim Index As Integer = -1
        Dim Last As Integer = -1

        Index = FixedPage.IndexOf("[&lt;]")
        If Index = -1 Then Return FixedPage
        Dim LastGlyph = FixedPage.LastIndexOf("<Glyphs", Index)
        If LastGlyph = -1 Then Return FixedPage

        ' This assumes that "[&gt;]" and a closing "/>" follow the start. If either search fails,
        ' the Substring length is wrong and the call throws.
        Last = FixedPage.IndexOf("[&gt;]", LastGlyph)
        Last = FixedPage.IndexOf("/>", Last) + 2
        Dim STR As String = FixedPage.Substring(LastGlyph, Last - LastGlyph)
        FixedPage = FixedPage.Replace(STR, "")
        Return FixedPage
    End Function

    ''' <summary>
    ''' Returns XPS markup for a 100 by 100 square Path filled by ImageBrush. The Viewport equals
    ''' the square, and the Viewbox takes the image's 0,0,100,100 region. With xpos 10 and ypos 20
    ''' the data is M 10.00,20.00 L 110.00,20.00 110.00,120.00 10.00,120.00 z.
    ''' </summary>
    Public Function AddImage(xpos As Double, ypos As Double, ImageSource As String) As String
        Dim w As Integer = 100
        Dim Ret = "<Path Data=""M " & F(xpos) & "," & F(ypos) & " L " & F(xpos + w) & "," & F(ypos) & " " & F(xpos + w) & "," & F(ypos + w) & " " & F(xpos) & "," & F(ypos + w) & " z"">" & vbCrLf &
            "        " & vbTab & "<Path.Fill>" & vbCrLf &
            "        " & vbTab & vbTab & "<ImageBrush ImageSource=""" & ImageSource & """ Viewbox=""0,0,100,100"" TileMode=""None"" ViewboxUnits=""Absolute"" ViewportUnits=""Absolute"" Viewport=""" & F(xpos) & "," & F(ypos) & "," & F(w) & "," & F(w) & """ />" & vbCrLf &
            "        " & vbTab & "</Path.Fill>" & vbCrLf &
            "        </Path>"
        Return Ret
    End Function


    ''' <summary>
    ''' Formats with two decimals and the invariant culture, so the markup always uses dot decimals.
    ''' For example, 3.14159 becomes "3.14".
    ''' </summary>
    Public Function F(v As Double) As String
        Return v.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
