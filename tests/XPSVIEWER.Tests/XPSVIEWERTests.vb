Imports Mono.Data.Sqlite

''' <summary>The viewer (006) as it starts: its main window over a SignDB that the signer wrote.</summary>
Public Class XPSVIEWERTests

    <Fact>
    Public Sub MainWindowListsTheSignedDocumentsAndElectronicInvoices()
        Dim Dir = Path.Combine(Path.GetTempPath(), "XPSVIEWER.Tests" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        Dim EColumns = "ekd_TaxRegistryVATVATNr_27 ago_TaxRegistryVATVATNr_66 SN_EAFDSS KartaSillogisApodeiksewn Hmerominia AA_HmerisiwnApodeiksewn AA_ProodeftikwnApodeiksewn LATEST_Z_COUNT InvoiceCode SeiraTheorisis vas_DocumentSequentialNr_13 KatharoA KatharoB KatharoC KatharoD KatharoE FpaA FpaB FpaC FpaD GenikoSynoloForologikouStoixeiou CurrencyCode HmerominiaDateTime InvoiceDescr CurrencyCodeDescr E_FILE_PATH Uploaded ByteYpografis ArithmosApallagis PosoParakratisis".Split(" "c)
        Using db As New SqliteConnection("Data Source=" & Path.Combine(Dir, "SignDB.mdb"))
            db.Open()
            For Each Stmt In {"CREATE TABLE SignData (ID INTEGER PRIMARY KEY, FileID TEXT, Sign TEXT, InvoiceType TEXT, [DateTime] DATETIME)",
                             "CREATE TABLE E_Files (ID INTEGER PRIMARY KEY, " & String.Join(" TEXT, ", EColumns) & " TEXT)",
                             "INSERT INTO SignData (FileID, Sign, InvoiceType, [DateTime]) VALUES ('20261215SignedDoc0001', 'A1B2C3 0001 0001 15/12/2026 10:30 ABC12345678', 'ΠΡΩΤΟΤΥΠΟ', '2026-12-15 10:30:00')",
                             "INSERT INTO E_Files (SN_EAFDSS, vas_DocumentSequentialNr_13, KatharoA, HmerominiaDateTime) VALUES ('ABC12345678', '0001', '100.00', '2026-12-15 10:30:00')"}
                Call New SqliteCommand(Stmt, db).ExecuteNonQuery()
            Next
        End Using
        Dim Settings = CType(GetType(XPS_VIEWER.frmMain).Assembly.GetType("XPS_VIEWER.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        Settings("txtDBpath") = Dir & "/"

        Using Main As New XPS_VIEWER.frmMain
            Main.Show()
            Application.DoEvents()
            Dim Signed = DirectCast(Main.Controls.Find("SignDataGridControl", True).Single(), DevExpress.XtraGrid.GridControl)
            Dim Row = DirectCast(Signed.MainView, DevExpress.XtraGrid.Views.Grid.GridView).GetDataRow(0)
            Assert.Equal("A1B2C3 0001 0001 15/12/2026 10:30 ABC12345678", Row("Sign"))
            Dim EFiles = DirectCast(Main.Controls.Find("gridE_Files", True).Single(), DevExpress.XtraGrid.GridControl)
            Assert.Equal("ABC12345678", DirectCast(EFiles.MainView, DevExpress.XtraGrid.Views.Grid.GridView).GetDataRow(0)("SN_EAFDSS"))
            Main.Close()
        End Using
        Directory.Delete(Dir, True)
    End Sub

End Class
