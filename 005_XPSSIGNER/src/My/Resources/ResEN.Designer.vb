Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ResEN

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("XPS_SIGNER.ResEN", GetType(ResEN).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property btnAdd() As String
            Get
                Return ResourceManager.GetString("btnAdd", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnAddCustomPrinter1() As String
            Get
                Return ResourceManager.GetString("btnAddCustomPrinter1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnAddNode() As String
            Get
                Return ResourceManager.GetString("btnAddNode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnChangeHeader() As String
            Get
                Return ResourceManager.GetString("btnChangeHeader", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnCheckConnection() As String
            Get
                Return ResourceManager.GetString("btnCheckConnection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnDeleteNode() As String
            Get
                Return ResourceManager.GetString("btnDeleteNode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnIssueZReport() As String
            Get
                Return ResourceManager.GetString("btnIssueZReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnIssueZReportAdvanced() As String
            Get
                Return ResourceManager.GetString("btnIssueZReportAdvanced", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnRemove() As String
            Get
                Return ResourceManager.GetString("btnRemove", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnRemoveCustomPrinter1() As String
            Get
                Return ResourceManager.GetString("btnRemoveCustomPrinter1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnSave() As String
            Get
                Return ResourceManager.GetString("btnSave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnSendNowElectronic() As String
            Get
                Return ResourceManager.GetString("btnSendNowElectronic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnSetDefault() As String
            Get
                Return ResourceManager.GetString("btnSetDefault", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property btnUnlock() As String
            Get
                Return ResourceManager.GetString("btnUnlock", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkActivateIlektroniki() As String
            Get
                Return ResourceManager.GetString("chkActivateIlektroniki", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkCarbonPaper() As String
            Get
                Return ResourceManager.GetString("chkCarbonPaper", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkEkdotisEnergo() As String
            Get
                Return ResourceManager.GetString("chkEkdotisEnergo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkEMFActive() As String
            Get
                Return ResourceManager.GetString("chkEMFActive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkEscToLaser() As String
            Get
                Return ResourceManager.GetString("chkEscToLaser", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkESDDebugMode() As String
            Get
                Return ResourceManager.GetString("chkESDDebugMode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkESDShowMessages() As String
            Get
                Return ResourceManager.GetString("chkESDShowMessages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkFormFeed() As String
            Get
                Return ResourceManager.GetString("chkFormFeed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkLandscape() As String
            Get
                Return ResourceManager.GetString("chkLandscape", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkPreserveKeyword() As String
            Get
                Return ResourceManager.GetString("chkPreserveKeyword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkPrintAsRaw() As String
            Get
                Return ResourceManager.GetString("chkPrintAsRaw", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkPrintThem() As String
            Get
                Return ResourceManager.GetString("chkPrintThem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkRolloOffsetAdvanced() As String
            Get
                Return ResourceManager.GetString("chkRolloOffsetAdvanced", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkRolloOffsetY() As String
            Get
                Return ResourceManager.GetString("chkRolloOffsetY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkSavePDF() As String
            Get
                Return ResourceManager.GetString("chkSavePDF", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkSendElectronic() As String
            Get
                Return ResourceManager.GetString("chkSendElectronic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkSentAtTimeElectronic() As String
            Get
                Return ResourceManager.GetString("chkSentAtTimeElectronic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkSentTo() As String
            Get
                Return ResourceManager.GetString("chkSentTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkShutDown() As String
            Get
                Return ResourceManager.GetString("chkShutDown", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkSigLandOrientation() As String
            Get
                Return ResourceManager.GetString("chkSigLandOrientation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkSignEveryPage() As String
            Get
                Return ResourceManager.GetString("chkSignEveryPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkUseExtraDevice() As String
            Get
                Return ResourceManager.GetString("chkUseExtraDevice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkUsePrinterDriverPort() As String
            Get
                Return ResourceManager.GetString("chkUsePrinterDriverPort", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkUsePrinterDriverPort_ADV() As String
            Get
                Return ResourceManager.GetString("chkUsePrinterDriverPort_ADV", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkUsePrinterDriverPortRAW() As String
            Get
                Return ResourceManager.GetString("chkUsePrinterDriverPortRAW", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkUsePrinterDriverPortRAW_ADV() As String
            Get
                Return ResourceManager.GetString("chkUsePrinterDriverPortRAW_ADV", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkWin8Compatibility() As String
            Get
                Return ResourceManager.GetString("chkWin8Compatibility", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property chkXimiko1() As String
            Get
                Return ResourceManager.GetString("chkXimiko1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property cmbEMFCapturePrinter() As String
            Get
                Return ResourceManager.GetString("cmbEMFCapturePrinter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpChemicalPaper() As String
            Get
                Return ResourceManager.GetString("grpChemicalPaper", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpConnectionType() As String
            Get
                Return ResourceManager.GetString("grpConnectionType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpCustomCopiesDescription() As String
            Get
                Return ResourceManager.GetString("grpCustomCopiesDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpCustomGraphic1() As String
            Get
                Return ResourceManager.GetString("grpCustomGraphic1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpCustomSpecialKeyword() As String
            Get
                Return ResourceManager.GetString("grpCustomSpecialKeyword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpDoubleSided() As String
            Get
                Return ResourceManager.GetString("grpDoubleSided", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpEkdotis() As String
            Get
                Return ResourceManager.GetString("grpEkdotis", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpEncoding() As String
            Get
                Return ResourceManager.GetString("grpEncoding", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpESDFiles() As String
            Get
                Return ResourceManager.GetString("grpESDFiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpESDSettings() As String
            Get
                Return ResourceManager.GetString("grpESDSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpFutureZw() As String
            Get
                Return ResourceManager.GetString("grpFutureZw", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpGeneralInformation() As String
            Get
                Return ResourceManager.GetString("grpGeneralInformation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpGeneralKeywords() As String
            Get
                Return ResourceManager.GetString("grpGeneralKeywords", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpGraphic() As String
            Get
                Return ResourceManager.GetString("grpGraphic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpHeader() As String
            Get
                Return ResourceManager.GetString("grpHeader", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpIlektronikiApostoli() As String
            Get
                Return ResourceManager.GetString("grpIlektronikiApostoli", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpIlektronikiSettings() As String
            Get
                Return ResourceManager.GetString("grpIlektronikiSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpKleidi() As String
            Get
                Return ResourceManager.GetString("grpKleidi", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpMasterPassword() As String
            Get
                Return ResourceManager.GetString("grpMasterPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpOperationType() As String
            Get
                Return ResourceManager.GetString("grpOperationType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpOptions() As String
            Get
                Return ResourceManager.GetString("grpOptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpPaper() As String
            Get
                Return ResourceManager.GetString("grpPaper", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpPrinterSettings() As String
            Get
                Return ResourceManager.GetString("grpPrinterSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpPriority() As String
            Get
                Return ResourceManager.GetString("grpPriority", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpRaw() As String
            Get
                Return ResourceManager.GetString("grpRaw", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpSendDataMASTER() As String
            Get
                Return ResourceManager.GetString("grpSendDataMASTER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpSendSettings() As String
            Get
                Return ResourceManager.GetString("grpSendSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpSendSettingsAT() As String
            Get
                Return ResourceManager.GetString("grpSendSettingsAT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpSentTo() As String
            Get
                Return ResourceManager.GetString("grpSentTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpShutDown() As String
            Get
                Return ResourceManager.GetString("grpShutDown", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpSigLandOrientation() As String
            Get
                Return ResourceManager.GetString("grpSigLandOrientation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpSignatureLinesAdvanced() As String
            Get
                Return ResourceManager.GetString("grpSignatureLinesAdvanced", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpSpecialKeyword() As String
            Get
                Return ResourceManager.GetString("grpSpecialKeyword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpTraining() As String
            Get
                Return ResourceManager.GetString("grpTraining", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpTyposXartiou1() As String
            Get
                Return ResourceManager.GetString("grpTyposXartiou1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpVatRates() As String
            Get
                Return ResourceManager.GetString("grpVatRates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpWin8Compatibility() As String
            Get
                Return ResourceManager.GetString("grpWin8Compatibility", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpXPSFiles() As String
            Get
                Return ResourceManager.GetString("grpXPSFiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property grpZReport() As String
            Get
                Return ResourceManager.GetString("grpZReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lbEtkipotesProothisis() As String
            Get
                Return ResourceManager.GetString("lbEtkipotesProothisis", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblAFMEkdotiIlektroniki() As String
            Get
                Return ResourceManager.GetString("lblAFMEkdotiIlektroniki", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblAfterSignature() As String
            Get
                Return ResourceManager.GetString("lblAfterSignature", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblAntigrafa() As String
            Get
                Return ResourceManager.GetString("lblAntigrafa", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblApostasiDoubleSided() As String
            Get
                Return ResourceManager.GetString("lblApostasiDoubleSided", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblApplicationSerialNumber() As String
            Get
                Return ResourceManager.GetString("lblApplicationSerialNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCapturePort() As String
            Get
                Return ResourceManager.GetString("lblCapturePort", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCode() As String
            Get
                Return ResourceManager.GetString("lblCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCondensedMode() As String
            Get
                Return ResourceManager.GetString("lblCondensedMode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCopyDescription() As String
            Get
                Return ResourceManager.GetString("lblCopyDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCustSignaturePosition() As String
            Get
                Return ResourceManager.GetString("lblCustSignaturePosition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCustSignaturePositionX() As String
            Get
                Return ResourceManager.GetString("lblCustSignaturePositionX", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCustSignaturePositionY() As String
            Get
                Return ResourceManager.GetString("lblCustSignaturePositionY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCustSignSize() As String
            Get
                Return ResourceManager.GetString("lblCustSignSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblCutPaper() As String
            Get
                Return ResourceManager.GetString("lblCutPaper", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblDrawerOpen() As String
            Get
                Return ResourceManager.GetString("lblDrawerOpen", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblEktipotisKatalipsis1() As String
            Get
                Return ResourceManager.GetString("lblEktipotisKatalipsis1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblEktipotisProothisis1() As String
            Get
                Return ResourceManager.GetString("lblEktipotisProothisis1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblEm() As String
            Get
                Return ResourceManager.GetString("lblEm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblEmailAddress() As String
            Get
                Return ResourceManager.GetString("lblEmailAddress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblEmailAddressIlektroniki() As String
            Get
                Return ResourceManager.GetString("lblEmailAddressIlektroniki", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblEmailAddressReceiver() As String
            Get
                Return ResourceManager.GetString("lblEmailAddressReceiver", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblEmailPassword() As String
            Get
                Return ResourceManager.GetString("lblEmailPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblEmailPort() As String
            Get
                Return ResourceManager.GetString("lblEmailPort", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblEMFCapturePrinter() As String
            Get
                Return ResourceManager.GetString("lblEMFCapturePrinter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFpaA() As String
            Get
                Return ResourceManager.GetString("lblFpaA", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFpaB() As String
            Get
                Return ResourceManager.GetString("lblFpaB", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFpaC() As String
            Get
                Return ResourceManager.GetString("lblFpaC", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFpaD() As String
            Get
                Return ResourceManager.GetString("lblFpaD", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFpaE() As String
            Get
                Return ResourceManager.GetString("lblFpaE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFtpAddress() As String
            Get
                Return ResourceManager.GetString("lblFtpAddress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFtpPassword() As String
            Get
                Return ResourceManager.GetString("lblFtpPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFtpPort() As String
            Get
                Return ResourceManager.GetString("lblFtpPort", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblFtpUserName() As String
            Get
                Return ResourceManager.GetString("lblFtpUserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblIpAddress() As String
            Get
                Return ResourceManager.GetString("lblIpAddress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblIpAddress1() As String
            Get
                Return ResourceManager.GetString("lblIpAddress1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblKeyword() As String
            Get
                Return ResourceManager.GetString("lblKeyword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblKodikopoiisiADV() As String
            Get
                Return ResourceManager.GetString("lblKodikopoiisiADV", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblLineFeed() As String
            Get
                Return ResourceManager.GetString("lblLineFeed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblLPTForward() As String
            Get
                Return ResourceManager.GetString("lblLPTForward", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblMasterKeyword() As String
            Get
                Return ResourceManager.GetString("lblMasterKeyword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblMegethos() As String
            Get
                Return ResourceManager.GetString("lblMegethos", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblMinimumByteSize() As String
            Get
                Return ResourceManager.GetString("lblMinimumByteSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblPasswordIlektroniki() As String
            Get
                Return ResourceManager.GetString("lblPasswordIlektroniki", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblPrinterCopyDescription() As String
            Get
                Return ResourceManager.GetString("lblPrinterCopyDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblRawLinesFromEnd() As String
            Get
                Return ResourceManager.GetString("lblRawLinesFromEnd", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblRawPosition() As String
            Get
                Return ResourceManager.GetString("lblRawPosition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblRawSignPosition() As String
            Get
                Return ResourceManager.GetString("lblRawSignPosition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblReadFrom() As String
            Get
                Return ResourceManager.GetString("lblReadFrom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblRolloOffsetAdvanced() As String
            Get
                Return ResourceManager.GetString("lblRolloOffsetAdvanced", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSaveTo() As String
            Get
                Return ResourceManager.GetString("lblSaveTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSentTo() As String
            Get
                Return ResourceManager.GetString("lblSentTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSerialDevice() As String
            Get
                Return ResourceManager.GetString("lblSerialDevice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSerialNumber() As String
            Get
                Return ResourceManager.GetString("lblSerialNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSignatureLines() As String
            Get
                Return ResourceManager.GetString("lblSignatureLines", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSignByKeyword() As String
            Get
                Return ResourceManager.GetString("lblSignByKeyword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblSmtp() As String
            Get
                Return ResourceManager.GetString("lblSmtp", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblThesi() As String
            Get
                Return ResourceManager.GetString("lblThesi", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblThesiX() As String
            Get
                Return ResourceManager.GetString("lblThesiX", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblThesiY() As String
            Get
                Return ResourceManager.GetString("lblThesiY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblThiraKatalipsis1() As String
            Get
                Return ResourceManager.GetString("lblThiraKatalipsis1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblThiraProothisis1() As String
            Get
                Return ResourceManager.GetString("lblThiraProothisis1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblVertical() As String
            Get
                Return ResourceManager.GetString("lblVertical", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property lblYpografes() As String
            Get
                Return ResourceManager.GetString("lblYpografes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property msgPrototipo() As String
            Get
                Return ResourceManager.GetString("msgPrototipo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdA4() As String
            Get
                Return ResourceManager.GetString("rdA4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdEthernet() As String
            Get
                Return ResourceManager.GetString("rdEthernet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdGraphic() As String
            Get
                Return ResourceManager.GetString("rdGraphic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdIlektronikiOFF() As String
            Get
                Return ResourceManager.GetString("rdIlektronikiOFF", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdIlektronikiON() As String
            Get
                Return ResourceManager.GetString("rdIlektronikiON", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdKeyword() As String
            Get
                Return ResourceManager.GetString("rdKeyword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdOutOffZw() As String
            Get
                Return ResourceManager.GetString("rdOutOffZw", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdOutOutputZw() As String
            Get
                Return ResourceManager.GetString("rdOutOutputZw", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdOutTrainingZw() As String
            Get
                Return ResourceManager.GetString("rdOutTrainingZw", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdProxy() As String
            Get
                Return ResourceManager.GetString("rdProxy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdRollo() As String
            Get
                Return ResourceManager.GetString("rdRollo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdRoloCust1() As String
            Get
                Return ResourceManager.GetString("rdRoloCust1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdSerial() As String
            Get
                Return ResourceManager.GetString("rdSerial", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdSerial1() As String
            Get
                Return ResourceManager.GetString("rdSerial1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdSignByBatch() As String
            Get
                Return ResourceManager.GetString("rdSignByBatch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdSignByKeyword() As String
            Get
                Return ResourceManager.GetString("rdSignByKeyword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdSignDocument() As String
            Get
                Return ResourceManager.GetString("rdSignDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdSignEveryPage() As String
            Get
                Return ResourceManager.GetString("rdSignEveryPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdSignFirstPage() As String
            Get
                Return ResourceManager.GetString("rdSignFirstPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdSignLastPage() As String
            Get
                Return ResourceManager.GetString("rdSignLastPage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdText() As String
            Get
                Return ResourceManager.GetString("rdText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdTraining() As String
            Get
                Return ResourceManager.GetString("rdTraining", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdTrainingNOT() As String
            Get
                Return ResourceManager.GetString("rdTrainingNOT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdViaEmail() As String
            Get
                Return ResourceManager.GetString("rdViaEmail", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property rdViaFTP() As String
            Get
                Return ResourceManager.GetString("rdViaFTP", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabDeviceSettings() As String
            Get
                Return ResourceManager.GetString("tabDeviceSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabDirs() As String
            Get
                Return ResourceManager.GetString("tabDirs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabEktiposeis() As String
            Get
                Return ResourceManager.GetString("tabEktiposeis", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabGraphicSettings() As String
            Get
                Return ResourceManager.GetString("tabGraphicSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabIlektroniki() As String
            Get
                Return ResourceManager.GetString("tabIlektroniki", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabKeys() As String
            Get
                Return ResourceManager.GetString("tabKeys", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabKeywords() As String
            Get
                Return ResourceManager.GetString("tabKeywords", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabRawData() As String
            Get
                Return ResourceManager.GetString("tabRawData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabSettings() As String
            Get
                Return ResourceManager.GetString("tabSettings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property tabStatus() As String
            Get
                Return ResourceManager.GetString("tabStatus", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
