Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The signer's settings: every value the settings tabs load and save, user-scoped so that
    ''' My.Settings.Save keeps them in the user's config. DefaultSettingValue is the program's default.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.9.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkAnadimiourgiaArxeiwn() As Boolean
            Get
                Return CType(Me("chkAnadimiourgiaArxeiwn"),Boolean)
            End Get
            Set
                Me("chkAnadimiourgiaArxeiwn") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkBold() As Boolean
            Get
                Return CType(Me("chkBold"),Boolean)
            End Get
            Set
                Me("chkBold") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkCarbonPaper() As Boolean
            Get
                Return CType(Me("chkCarbonPaper"),Boolean)
            End Get
            Set
                Me("chkCarbonPaper") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkCheckCustomerVat() As Boolean
            Get
                Return CType(Me("chkCheckCustomerVat"),Boolean)
            End Get
            Set
                Me("chkCheckCustomerVat") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkDisableTraining() As Boolean
            Get
                Return CType(Me("chkDisableTraining"),Boolean)
            End Get
            Set
                Me("chkDisableTraining") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkEkdotisEnergo() As Boolean
            Get
                Return CType(Me("chkEkdotisEnergo"),Boolean)
            End Get
            Set
                Me("chkEkdotisEnergo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkEMFActive() As Boolean
            Get
                Return CType(Me("chkEMFActive"),Boolean)
            End Get
            Set
                Me("chkEMFActive") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkEscToLaser() As Boolean
            Get
                Return CType(Me("chkEscToLaser"),Boolean)
            End Get
            Set
                Me("chkEscToLaser") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkESDDebugMode() As Boolean
            Get
                Return CType(Me("chkESDDebugMode"),Boolean)
            End Get
            Set
                Me("chkESDDebugMode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property chkESDShowMessages() As Boolean
            Get
                Return CType(Me("chkESDShowMessages"),Boolean)
            End Get
            Set
                Me("chkESDShowMessages") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkExtractFromFile() As Boolean
            Get
                Return CType(Me("chkExtractFromFile"),Boolean)
            End Get
            Set
                Me("chkExtractFromFile") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkExtractFromFirstLine() As Boolean
            Get
                Return CType(Me("chkExtractFromFirstLine"),Boolean)
            End Get
            Set
                Me("chkExtractFromFirstLine") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkItalic() As Boolean
            Get
                Return CType(Me("chkItalic"),Boolean)
            End Get
            Set
                Me("chkItalic") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkLandscape() As Boolean
            Get
                Return CType(Me("chkLandscape"),Boolean)
            End Get
            Set
                Me("chkLandscape") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkPDFAmmesiEktypwsi() As Boolean
            Get
                Return CType(Me("chkPDFAmmesiEktypwsi"),Boolean)
            End Get
            Set
                Me("chkPDFAmmesiEktypwsi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkPreserveKeyword() As Boolean
            Get
                Return CType(Me("chkPreserveKeyword"),Boolean)
            End Get
            Set
                Me("chkPreserveKeyword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkPrintAsRaw() As Boolean
            Get
                Return CType(Me("chkPrintAsRaw"),Boolean)
            End Get
            Set
                Me("chkPrintAsRaw") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property chkPrintThem() As Boolean
            Get
                Return CType(Me("chkPrintThem"),Boolean)
            End Get
            Set
                Me("chkPrintThem") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkPrintUsingAcrobat() As Boolean
            Get
                Return CType(Me("chkPrintUsingAcrobat"),Boolean)
            End Get
            Set
                Me("chkPrintUsingAcrobat") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkRestartSpooler() As Boolean
            Get
                Return CType(Me("chkRestartSpooler"),Boolean)
            End Get
            Set
                Me("chkRestartSpooler") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkSAP() As Boolean
            Get
                Return CType(Me("chkSAP"),Boolean)
            End Get
            Set
                Me("chkSAP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkSavePDF() As Boolean
            Get
                Return CType(Me("chkSavePDF"),Boolean)
            End Get
            Set
                Me("chkSavePDF") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkSendElectronic() As Boolean
            Get
                Return CType(Me("chkSendElectronic"),Boolean)
            End Get
            Set
                Me("chkSendElectronic") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkSentAtTimeElectronic() As Boolean
            Get
                Return CType(Me("chkSentAtTimeElectronic"),Boolean)
            End Get
            Set
                Me("chkSentAtTimeElectronic") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkSentTo() As Boolean
            Get
                Return CType(Me("chkSentTo"),Boolean)
            End Get
            Set
                Me("chkSentTo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkShutDown() As Boolean
            Get
                Return CType(Me("chkShutDown"),Boolean)
            End Get
            Set
                Me("chkShutDown") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkSigLandOrientation() As Boolean
            Get
                Return CType(Me("chkSigLandOrientation"),Boolean)
            End Get
            Set
                Me("chkSigLandOrientation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkSpoolFiles() As Boolean
            Get
                Return CType(Me("chkSpoolFiles"),Boolean)
            End Get
            Set
                Me("chkSpoolFiles") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkUpLoadFiles() As Boolean
            Get
                Return CType(Me("chkUpLoadFiles"),Boolean)
            End Get
            Set
                Me("chkUpLoadFiles") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkUsePrinterDriverPort() As Boolean
            Get
                Return CType(Me("chkUsePrinterDriverPort"),Boolean)
            End Get
            Set
                Me("chkUsePrinterDriverPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkUsePrinterDriverPortRAW() As Boolean
            Get
                Return CType(Me("chkUsePrinterDriverPortRAW"),Boolean)
            End Get
            Set
                Me("chkUsePrinterDriverPortRAW") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkWin8Compatibility() As Boolean
            Get
                Return CType(Me("chkWin8Compatibility"),Boolean)
            End Get
            Set
                Me("chkWin8Compatibility") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Μη ενεργό")>  _
        Public Property cmbCondensedMode() As String
            Get
                Return CType(Me("cmbCondensedMode"),String)
            End Get
            Set
                Me("cmbCondensedMode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cmbDiaspora() As Decimal
            Get
                Return CType(Me("cmbDiaspora"),Decimal)
            End Get
            Set
                Me("cmbDiaspora") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cmbEftPort() As String
            Get
                Return CType(Me("cmbEftPort"),String)
            End Get
            Set
                Me("cmbEftPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property cmbEmailPort() As Decimal
            Get
                Return CType(Me("cmbEmailPort"),Decimal)
            End Get
            Set
                Me("cmbEmailPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property cmbEMFCapturePrinter() As String
            Get
                Return CType(Me("cmbEMFCapturePrinter"),String)
            End Get
            Set
                Me("cmbEMFCapturePrinter") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("21")>  _
        Public Property cmbFtpPort() As Decimal
            Get
                Return CType(Me("cmbFtpPort"),Decimal)
            End Get
            Set
                Me("cmbFtpPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("21")>  _
        Public Property cmbGGPSPort() As Decimal
            Get
                Return CType(Me("cmbGGPSPort"),Decimal)
            End Get
            Set
                Me("cmbGGPSPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("LPT1")>  _
        Public Property cmbLPTCapture() As String
            Get
                Return CType(Me("cmbLPTCapture"),String)
            End Get
            Set
                Me("cmbLPTCapture") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("LPT2")>  _
        Public Property cmbLPTForward() As String
            Get
                Return CType(Me("cmbLPTForward"),String)
            End Get
            Set
                Me("cmbLPTForward") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property cmbPriority() As String
            Get
                Return CType(Me("cmbPriority"),String)
            End Get
            Set
                Me("cmbPriority") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("OEM 737")>  _
        Public Property cmbRawEncoding() As String
            Get
                Return CType(Me("cmbRawEncoding"),String)
            End Get
            Set
                Me("cmbRawEncoding") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("6")>  _
        Public Property decVATAPercent() As Decimal
            Get
                Return CType(Me("decVATAPercent"),Decimal)
            End Get
            Set
                Me("decVATAPercent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property decVATAPercentSm() As Decimal
            Get
                Return CType(Me("decVATAPercentSm"),Decimal)
            End Get
            Set
                Me("decVATAPercentSm") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("13")>  _
        Public Property decVATBPercent() As Decimal
            Get
                Return CType(Me("decVATBPercent"),Decimal)
            End Get
            Set
                Me("decVATBPercent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("9")>  _
        Public Property decVATBPercentSm() As Decimal
            Get
                Return CType(Me("decVATBPercentSm"),Decimal)
            End Get
            Set
                Me("decVATBPercentSm") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("24")>  _
        Public Property decVATCPercent() As Decimal
            Get
                Return CType(Me("decVATCPercent"),Decimal)
            End Get
            Set
                Me("decVATCPercent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("17")>  _
        Public Property decVATCPercentSm() As Decimal
            Get
                Return CType(Me("decVATCPercentSm"),Decimal)
            End Get
            Set
                Me("decVATCPercentSm") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("36")>  _
        Public Property decVATDPercent() As Decimal
            Get
                Return CType(Me("decVATDPercent"),Decimal)
            End Get
            Set
                Me("decVATDPercent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25")>  _
        Public Property decVATDPercentSm() As Decimal
            Get
                Return CType(Me("decVATDPercentSm"),Decimal)
            End Get
            Set
                Me("decVATDPercentSm") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property decVATEPercent() As Decimal
            Get
                Return CType(Me("decVATEPercent"),Decimal)
            End Get
            Set
                Me("decVATEPercent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property decVATEPercentSm() As Decimal
            Get
                Return CType(Me("decVATEPercentSm"),Decimal)
            End Get
            Set
                Me("decVATEPercentSm") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property rdA4() As Boolean
            Get
                Return CType(Me("rdA4"),Boolean)
            End Get
            Set
                Me("rdA4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdEthernet() As Boolean
            Get
                Return CType(Me("rdEthernet"),Boolean)
            End Get
            Set
                Me("rdEthernet") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property rdGraphic() As Boolean
            Get
                Return CType(Me("rdGraphic"),Boolean)
            End Get
            Set
                Me("rdGraphic") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdIlektronikiON() As Boolean
            Get
                Return CType(Me("rdIlektronikiON"),Boolean)
            End Get
            Set
                Me("rdIlektronikiON") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdKeyword() As Boolean
            Get
                Return CType(Me("rdKeyword"),Boolean)
            End Get
            Set
                Me("rdKeyword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdLoadFromTemplate() As Boolean
            Get
                Return CType(Me("rdLoadFromTemplate"),Boolean)
            End Get
            Set
                Me("rdLoadFromTemplate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property rdLoadSimple() As Boolean
            Get
                Return CType(Me("rdLoadSimple"),Boolean)
            End Get
            Set
                Me("rdLoadSimple") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdProxy() As Boolean
            Get
                Return CType(Me("rdProxy"),Boolean)
            End Get
            Set
                Me("rdProxy") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdRollo() As Boolean
            Get
                Return CType(Me("rdRollo"),Boolean)
            End Get
            Set
                Me("rdRollo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property rdSerial() As Boolean
            Get
                Return CType(Me("rdSerial"),Boolean)
            End Get
            Set
                Me("rdSerial") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdSignByBatch() As Boolean
            Get
                Return CType(Me("rdSignByBatch"),Boolean)
            End Get
            Set
                Me("rdSignByBatch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdSignByKeyword() As Boolean
            Get
                Return CType(Me("rdSignByKeyword"),Boolean)
            End Get
            Set
                Me("rdSignByKeyword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property rdSignDocument() As Boolean
            Get
                Return CType(Me("rdSignDocument"),Boolean)
            End Get
            Set
                Me("rdSignDocument") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdSignEveryPage() As Boolean
            Get
                Return CType(Me("rdSignEveryPage"),Boolean)
            End Get
            Set
                Me("rdSignEveryPage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdTraining() As Boolean
            Get
                Return CType(Me("rdTraining"),Boolean)
            End Get
            Set
                Me("rdTraining") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property rdViaEmail() As Boolean
            Get
                Return CType(Me("rdViaEmail"),Boolean)
            End Get
            Set
                Me("rdViaEmail") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdViaFTP() As Boolean
            Get
                Return CType(Me("rdViaFTP"),Boolean)
            End Get
            Set
                Me("rdViaFTP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rdWorkAsB() As Boolean
            Get
                Return CType(Me("rdWorkAsB"),Boolean)
            End Get
            Set
                Me("rdWorkAsB") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property spLineFeed() As Decimal
            Get
                Return CType(Me("spLineFeed"),Decimal)
            End Get
            Set
                Me("spLineFeed") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property spMinimumByteSize() As Decimal
            Get
                Return CType(Me("spMinimumByteSize"),Decimal)
            End Get
            Set
                Me("spMinimumByteSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property spPageScalingFactor() As Decimal
            Get
                Return CType(Me("spPageScalingFactor"),Decimal)
            End Get
            Set
                Me("spPageScalingFactor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property spPrototypeDistance() As Decimal
            Get
                Return CType(Me("spPrototypeDistance"),Decimal)
            End Get
            Set
                Me("spPrototypeDistance") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property spQRPositionX() As Decimal
            Get
                Return CType(Me("spQRPositionX"),Decimal)
            End Get
            Set
                Me("spQRPositionX") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property spQRPositionY() As Decimal
            Get
                Return CType(Me("spQRPositionY"),Decimal)
            End Get
            Set
                Me("spQRPositionY") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property spRawSizePosition() As Decimal
            Get
                Return CType(Me("spRawSizePosition"),Decimal)
            End Get
            Set
                Me("spRawSizePosition") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property spRolloXOffset() As Decimal
            Get
                Return CType(Me("spRolloXOffset"),Decimal)
            End Get
            Set
                Me("spRolloXOffset") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property spRolloYOffset() As Decimal
            Get
                Return CType(Me("spRolloYOffset"),Decimal)
            End Get
            Set
                Me("spRolloYOffset") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property spSignatureLines() As String
            Get
                Return CType(Me("spSignatureLines"),String)
            End Get
            Set
                Me("spSignatureLines") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property spSignPositionX() As Decimal
            Get
                Return CType(Me("spSignPositionX"),Decimal)
            End Get
            Set
                Me("spSignPositionX") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property spSignPositionY() As Decimal
            Get
                Return CType(Me("spSignPositionY"),Decimal)
            End Get
            Set
                Me("spSignPositionY") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7")>  _
        Public Property spSignSize() As Decimal
            Get
                Return CType(Me("spSignSize"),Decimal)
            End Get
            Set
                Me("spSignSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtAfmEkdoti() As String
            Get
                Return CType(Me("txtAfmEkdoti"),String)
            End Get
            Set
                Me("txtAfmEkdoti") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtAFMEkdotiIlektroniki() As String
            Get
                Return CType(Me("txtAFMEkdotiIlektroniki"),String)
            End Get
            Set
                Me("txtAFMEkdotiIlektroniki") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtAFMEKDOTINEW() As String
            Get
                Return CType(Me("txtAFMEKDOTINEW"),String)
            End Get
            Set
                Me("txtAFMEKDOTINEW") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtAm() As String
            Get
                Return CType(Me("txtAm"),String)
            End Get
            Set
                Me("txtAm") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("COM1")>  _
        Public Property txtComPort() As String
            Get
                Return CType(Me("txtComPort"),String)
            End Get
            Set
                Me("txtComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtCutPaper() As String
            Get
                Return CType(Me("txtCutPaper"),String)
            End Get
            Set
                Me("txtCutPaper") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtDefaultPrinter() As String
            Get
                Return CType(Me("txtDefaultPrinter"),String)
            End Get
            Set
                Me("txtDefaultPrinter") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtDrawerOpen() As String
            Get
                Return CType(Me("txtDrawerOpen"),String)
            End Get
            Set
                Me("txtDrawerOpen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtEkdotis() As String
            Get
                Return CType(Me("txtEkdotis"),String)
            End Get
            Set
                Me("txtEkdotis") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtEksagogi() As String
            Get
                Return CType(Me("txtEksagogi"),String)
            End Get
            Set
                Me("txtEksagogi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtEmailAddress() As String
            Get
                Return CType(Me("txtEmailAddress"),String)
            End Get
            Set
                Me("txtEmailAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtEmailAddressIlektroniki() As String
            Get
                Return CType(Me("txtEmailAddressIlektroniki"),String)
            End Get
            Set
                Me("txtEmailAddressIlektroniki") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtEmailAddressReceiver() As String
            Get
                Return CType(Me("txtEmailAddressReceiver"),String)
            End Get
            Set
                Me("txtEmailAddressReceiver") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtEmailPassword() As String
            Get
                Return CType(Me("txtEmailPassword"),String)
            End Get
            Set
                Me("txtEmailPassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\ESD\")>  _
        Public Property txtESDFiles() As String
            Get
                Return CType(Me("txtESDFiles"),String)
            End Get
            Set
                Me("txtESDFiles") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtESDFilesBackup() As String
            Get
                Return CType(Me("txtESDFilesBackup"),String)
            End Get
            Set
                Me("txtESDFilesBackup") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtFtpAddress() As String
            Get
                Return CType(Me("txtFtpAddress"),String)
            End Get
            Set
                Me("txtFtpAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtFtpPassword() As String
            Get
                Return CType(Me("txtFtpPassword"),String)
            End Get
            Set
                Me("txtFtpPassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtFtpUserName() As String
            Get
                Return CType(Me("txtFtpUserName"),String)
            End Get
            Set
                Me("txtFtpUserName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtGGPSAddress() As String
            Get
                Return CType(Me("txtGGPSAddress"),String)
            End Get
            Set
                Me("txtGGPSAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtIpAddress() As String
            Get
                Return CType(Me("txtIpAddress"),String)
            End Get
            Set
                Me("txtIpAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("GR")>  _
        Public Property txtLanguage() As String
            Get
                Return CType(Me("txtLanguage"),String)
            End Get
            Set
                Me("txtLanguage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtlistOfCopies() As String
            Get
                Return CType(Me("txtlistOfCopies"),String)
            End Get
            Set
                Me("txtlistOfCopies") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtMasterKeyword() As String
            Get
                Return CType(Me("txtMasterKeyword"),String)
            End Get
            Set
                Me("txtMasterKeyword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtPass() As String
            Get
                Return CType(Me("txtPass"),String)
            End Get
            Set
                Me("txtPass") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtPasswordIlektroniki() As String
            Get
                Return CType(Me("txtPasswordIlektroniki"),String)
            End Get
            Set
                Me("txtPasswordIlektroniki") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtProxySn() As String
            Get
                Return CType(Me("txtProxySn"),String)
            End Get
            Set
                Me("txtProxySn") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\Emf\")>  _
        Public Property txtReadFromDir() As String
            Get
                Return CType(Me("txtReadFromDir"),String)
            End Get
            Set
                Me("txtReadFromDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtSaveList() As String
            Get
                Return CType(Me("txtSaveList"),String)
            End Get
            Set
                Me("txtSaveList") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\Emf\Xps\")>  _
        Public Property txtSaveToDir() As String
            Get
                Return CType(Me("txtSaveToDir"),String)
            End Get
            Set
                Me("txtSaveToDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("rdOutOffZw")>  _
        Public Property txtSentDataSelectedZw() As String
            Get
                Return CType(Me("txtSentDataSelectedZw"),String)
            End Get
            Set
                Me("txtSentDataSelectedZw") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtSentTo() As String
            Get
                Return CType(Me("txtSentTo"),String)
            End Get
            Set
                Me("txtSentTo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtSerialNumber() As String
            Get
                Return CType(Me("txtSerialNumber"),String)
            End Get
            Set
                Me("txtSerialNumber") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtSignByKeyword() As String
            Get
                Return CType(Me("txtSignByKeyword"),String)
            End Get
            Set
                Me("txtSignByKeyword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property txtSmtpIP() As String
            Get
                Return CType(Me("txtSmtpIP"),String)
            End Get
            Set
                Me("txtSmtpIP") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\Spool\")>  _
        Public Property txtSpoolFiles() As String
            Get
                Return CType(Me("txtSpoolFiles"),String)
            End Get
            Set
                Me("txtSpoolFiles") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("23:00")>  _
        Public Property txtTime() As String
            Get
                Return CType(Me("txtTime"),String)
            End Get
            Set
                Me("txtTime") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VATA() As Double
            Get
                Return CType(Me("VATA"),Double)
            End Get
            Set
                Me("VATA") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VATB() As Double
            Get
                Return CType(Me("VATB"),Double)
            End Get
            Set
                Me("VATB") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VATC() As Double
            Get
                Return CType(Me("VATC"),Double)
            End Get
            Set
                Me("VATC") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VATD() As Double
            Get
                Return CType(Me("VATD"),Double)
            End Get
            Set
                Me("VATD") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VATE() As Double
            Get
                Return CType(Me("VATE"),Double)
            End Get
            Set
                Me("VATE") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VATTOTAL() As Double
            Get
                Return CType(Me("VATTOTAL"),Double)
            End Get
            Set
                Me("VATTOTAL") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.XPS_SIGNER.My.MySettings
            Get
                Return Global.XPS_SIGNER.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
