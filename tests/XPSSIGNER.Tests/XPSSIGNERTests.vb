Imports XPS_SIGNER

''' <summary>The rules of the signer's own members, called as frmMain and its helpers call them.</summary>
Public Class XPSSIGNERTests
    ''' <summary>
    ''' One form instance serves every test, so a test that depends on control state, such as the
    ''' paper radios, sets all of that state itself first.
    ''' </summary>
    Private Shared ReadOnly Main As New frmMain()

    ''' <summary>Forward printers > PrinterA (ORIGINAL, COPY) and PrinterB (COPY B).</summary>
    Private Shared Function PrinterTree() As TreeView
        ' The root is level 0, the printers level 1 and their descriptions level 2; PrinterA holds
        ' ORIGINAL so the GetChildren test can see it filtered.
        Dim Tv As New TreeView()
        Dim Root = Tv.Nodes.Add("Forward printers")
        Root.Nodes.Add("PrinterA").Nodes.AddRange({New TreeNode("ORIGINAL"), New TreeNode("COPY")})
        Root.Nodes.Add("PrinterB").Nodes.Add("COPY B")
        Return Tv
    End Function

    <Fact>
    Public Sub SelectByTextFindsANodeOnItsLevelAndKeepsTheSelectionOtherwise()
        Dim Tv = PrinterTree()
        ' Level -1 finds COPY B two levels down; PrinterA on level 2 finds nothing and leaves COPY
        ' B selected, while PrinterA on level 1 selects it.
        Main.SelectByText("COPY B", Tv, -1)
        Assert.Equal("COPY B", Tv.SelectedNode.Text)
        Main.SelectByText("PrinterA", Tv, 2)
        Assert.Equal("COPY B", Tv.SelectedNode.Text)
        Main.SelectByText("PrinterA", Tv, 1)
        Assert.Equal("PrinterA", Tv.SelectedNode.Text)
    End Sub

    <Fact>
    Public Sub GetChildrenWalksTheWholeBranchAndLeavesOutOriginalUnlessAsked()
        Dim Root = PrinterTree().Nodes(0)
        ' The walk is depth first, each printer followed by its own descriptions, and with False
        ' the ORIGINAL node under PrinterA is dropped.
        Assert.Equal({"PrinterA", "COPY", "PrinterB", "COPY B"}, Main.GetChildren(Root, False))
        Assert.Equal({"ORIGINAL", "COPY"}, Main.GetChildren(Root.Nodes(0), True))
    End Sub

    <Fact>
    Public Sub FormatValidateListKeepsEachTypedDescriptionOnce()
        ' Entries are trimmed of spaces and carriage returns, the empty one is dropped, ORIGINAL
        ' and ΠΡΩΤΟΤΥΠΟ are left out, and the second COPY goes as a duplicate once trimmed.
        Assert.Equal({"COPY", "ΑΝΤΙΓΡΑΦΟ"}, Main.FormatValidateList({"COPY" & vbCr, "", " ΠΡΩΤΟΤΥΠΟ", "ORIGINAL", " COPY ", "ΑΝΤΙΓΡΑΦΟ"}))
    End Sub

    <Fact>
    Public Sub GetSigPositionEnumFollowsThePaperRadios()
        Main.rdA4.Checked = True : Main.rdRollo.Checked = False : Main.rdKeyword.Checked = False
        Assert.Equal(frmMain.SignaturePosition.A4, Main.GetSigPositionEnum())
        Main.rdA4.Checked = False : Main.rdRollo.Checked = True
        Assert.Equal(frmMain.SignaturePosition.Rollo, Main.GetSigPositionEnum())
        Main.rdRollo.Checked = False : Main.rdKeyword.Checked = True
        Assert.Equal(frmMain.SignaturePosition.SpecialKeyword, Main.GetSigPositionEnum())
    End Sub

    ''' <summary>
    ''' Codes split on commas as well as spaces: 27 gives ESC, 105 gives i, and 200 is read back
    ''' through code page 1253, not as ChrW(200).
    ''' </summary>
    <Fact>
    Public Sub DecimalToEscapeCommandGivesTheBytesInTheRawCodePage()
        ' 200 is Θ in Windows-1253.
        Assert.Equal(ChrW(27) & "i" & "Θ", Main.DecimalToEscapeCommand("27,105 200"))
    End Sub

    <Fact>
    Public Sub UnitextReadsLatin1CharactersAsGreekAndKeepsTheRest()
        Assert.Equal("Καλημέρα Ω", Main.UNITEXT(System.Text.Encoding.Unicode.GetBytes("ÊáëçìÝñá Ω")))
    End Sub

    <Fact>
    Public Sub CoalaPutsTheCaptionsOfTheLanguageOnTheMainWindow()
        ' The Coala constructor writes the captions onto the default frmMain instance, so the
        ' check reads My.MyProject.Forms.frmMain rather than the shared Main.
        Dim Lang As New Coala(Coala.Language.Greek)
        Assert.Equal("Αποθήκευση", XPS_SIGNER.My.MyProject.Forms.frmMain.btnSave.Text)
        Lang = New Coala(Coala.Language.English)
        Assert.Equal("Save", XPS_SIGNER.My.MyProject.Forms.frmMain.btnSave.Text)
    End Sub

    <Fact>
    Public Sub SuperQRImageDecodesToItsText()
        Const Url As String = "https://www1.aade.gr/tameiakes/myweb/q1.php?SIG=ABC12345678901234567890"
        Dim Qr As New SuperQR()
        Dim Image = Qr.ResizeImage(Qr.Crop(Qr.CreateBarcode(Url), 80), 400)
        ' The crop leaves the code without its quiet zone, which a reader needs: put it on white.
        Dim Framed As New Bitmap(480, 480)
        Using G = Graphics.FromImage(Framed)
            G.Clear(Color.White)
            ' Drawn at 40,40, the 400-pixel code sits centred in the 480 frame with 40 white
            ' pixels on every side.
            G.DrawImage(Image, 40, 40)
        End Using
        Dim Result = New ZXing.BarcodeReader().Decode(Framed)
        Assert.NotNull(Result)
        Assert.Equal(Url, Result.Text)
    End Sub

    <Fact>
    Public Sub EducateReadsALineAndWorksOutItsVat()
        ' Fields are picked by their space-separated index: 24% reads as 24 and 12,50 as 12.5.
        Assert.Equal({24.0, 12.5}, frmEducate.ExtractLineFields("MILK 24% 12,50", 1, 2))
        ' With one index the first value stays 0, and here the comma groups thousands, so 1,234.50
        ' reads as 1234.5.
        Assert.Equal({0.0, 1234.5}, frmEducate.ExtractLineFields("TOTAL 1,234.50", 1))
        ' From a gross of 124 at 24% the VAT is 124 − 124/1.24 = 24; from a net of 100 it is 100 ×
        ' 0.24 = 24.
        Assert.Equal(24D, frmEducate.CalcVATGross(124D, 24D))
        Assert.Equal(24D, frmEducate.CalcVATNet(100D, 24D))
    End Sub
End Class
