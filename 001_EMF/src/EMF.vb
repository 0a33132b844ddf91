' Loads an EMF spool file through EMFSpoolfileReader and puts one page at a time into a shared
' PrintDocument, whose PrintPage handler draws that page's metafile with a description and a
' signature string on top. ProcessSPL copies the capture printer's page settings onto the
' document. In training mode it then shows the current page in its own preview form; otherwise it
' runs every page through EMFPageProccessor and raises DataForSign with the page's text.
' ProcessViewer shows pages in a PrintPreviewControl passed in through PreviewHandler, and
' PrintSignedData sends one chosen page to the printer. A file must be loaded by ProcessSPL or
' ProcessViewer before paging or printing, and ProcessViewer also needs PreviewHandler to be set
' first.
Imports EMFSpoolfileReader
Imports System.Drawing.Printing
Imports EMFP
Imports System.Reflection


Public Class EMF

    ''' <summary>
    ''' The one document used by both previews and by printing; its PrintPage handler is attached by
    ''' ProcessViewer or ProcessSPL and detached by EndEmf.
    ''' </summary>
    Private pd As New Printing.PrintDocument
    ''' <summary>
    ''' Nothing until a file is loaded, and the paging methods check for that before touching Pages.
    ''' </summary>
    Dim EMFRecord As EMFSpoolfileReader.EMFSpoolfileReader

    ''' <summary>
    ''' Font and brush for the two overlay strings drawn on every page.
    ''' </summary>
    Dim ButtonTxtFnt As New Font("Arial", 8, FontStyle.Regular)
    Dim BBrush As New SolidBrush(Color.Black)
    Dim strings() As String
    Dim signatures() As String
    ''' <summary>
    ''' Both stay Nothing in this class and are passed unchanged to every EMFPageProccessor.
    ''' </summary>
    Dim objTranslator As Object = Nothing
    Dim thisTranslate As MethodInfo = Nothing

    ''' <summary>
    ''' The single image that pd_PrintPage draws; every method that switches pages sets it before
    ''' printing or invalidating a preview.
    ''' </summary>
    Dim _metafilePage As System.Drawing.Imaging.Metafile

    ''' <summary>
    ''' Zero-based index of the page shown in either preview, kept within 0 to Pages.Count - 1 by
    ''' the paging methods.
    ''' </summary>
    Dim nPage As Integer = 0
    Dim pgThis As EMFSpoolfileReader.EMFPage
    Dim hdThis As EMFSpoolfileReader.EMFMETAHEADER

    Private WithEvents prv As New Prviewer
    Dim SGX As Integer
    Dim SGY As Integer = 0
    Dim IOX As Integer
    Dim IOY As Integer = 0

    Dim TrainingFl As Boolean = True
    Dim SGG As String = ""
    Dim Dscr As String = ""

    ''' <summary>
    ''' Set once the keyword text is found on a page; only ProcessSPL clears it.
    ''' </summary>
    Dim flKeyword As Boolean = False
    Public SetKeyword As Boolean = False
    Public Keyword As String = ""

    ''' <summary>
    ''' Taken from ReturnedXX of the most recently processed page.
    ''' </summary>
    Public Property SignaturePosition As Single = 0

    ''' <summary>
    ''' Carries a page's formatted text and its index, or 9999 as described in ProcessSPL.
    ''' </summary>
    Public Event DataForSign(ByVal data As String, ByVal buffpos As Integer)

    ''' <summary>
    ''' The external preview control; ViewerZoom exits while it is Nothing, but ProcessViewer and
    ''' the viewer paging methods use it without a check.
    ''' </summary>
    Private WithEvents ViewerCtrl As System.Windows.Forms.PrintPreviewControl


    Public Property PreviewHandler() As System.Windows.Forms.PrintPreviewControl
        Set(ByVal Value As System.Windows.Forms.PrintPreviewControl)

            ViewerCtrl = Value

        End Set
        Get
            Return (ViewerCtrl)

        End Get
    End Property
    ''' <summary>
    ''' Once the handler is detached, previewing or printing pd draws nothing until ProcessViewer or
    ''' ProcessSPL attaches it again, and the next file opens on page 0.
    ''' </summary>
    Public Sub EndEmf()
        RemoveHandler pd.PrintPage, AddressOf pd_PrintPage
        nPage = 0
    End Sub
    ''' <summary>
    ''' canvas pages printing occurs here, 
    ''' probably most important method
    ''' </summary>
    Public Sub PrintSignedData(ByVal pos As Integer)
        ' pos is a zero-based index into Pages; nPage is left unchanged.
        pgThis = CType(EMFRecord.Pages(pos), EMFSpoolfileReader.EMFPage)

        hdThis = pgThis.Header
        pgThis = CType(EMFRecord.Pages(pos), EMFSpoolfileReader.EMFPage)

        If SetKeyword Then
            Dim str As EMFSpoolfileReader.EMFRecord
            For sh = 0 To pgThis.PageText.Count - 1
                str = DirectCast(pgThis.PageText(sh), EMFSpoolfileReader.EMFRecord)
                ' The match is an exact comparison with the record's whole Text. Exit For is
                ' needed because the For bound was fixed before Remove shortened the list, so
                ' carrying on would index past its new end.
                If str.Text = Keyword Then
                    pgThis.PageText.Remove(str)
                    flKeyword = True
                    Exit For
                End If
            Next
        End If

        Dim frmatstr As EMFP.EMFPageProccessor = New EMFP.EMFPageProccessor(pgThis, objTranslator, thisTranslate)
        hdThis = pgThis.Header
        _metafilePage = pgThis.MetafilePage
        ' Print raises PrintPage once for the current _metafilePage and sends it to pd's
        ' PrinterName.
        pd.Print()


    End Sub

    Public Sub SetFont_Brush(ByVal Fnt As Font, ByVal br As Brush)
        ButtonTxtFnt = Fnt
        BBrush = br
    End Sub
    ''' <summary>
    ''' x and y are in the print Graphics' page units and apply to every page drawn afterwards.
    ''' </summary>
    Public Sub SetInvoiceDescr(ByVal Descr As String, x As Integer, y As Integer)
        IOX = x : IOY = y
        Dscr = Descr
    End Sub
    Public Sub SetSignature(ByVal sg As String, x As Integer, y As Integer)
        SGX = x : SGY = y
        SGG = sg
    End Sub

    ''' <summary>
    ''' Redraws the preview form's control so changed overlay text or fonts appear.
    ''' </summary>
    Public Sub UpdatePreview()
        prv.PrintPreviewControl1.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Shows page nPage, so after EndEmf this is the first page; an empty path only resets the
    ''' handler and the printer name.
    ''' </summary>
    Public Sub ProcessViewer(ByVal FilePath As String, ByVal PrinterName As String)

        ' The handler from an earlier call is dropped first, so a page is drawn once.
        RemoveHandler pd.PrintPage, AddressOf pd_PrintPage
        AddHandler pd.PrintPage, AddressOf pd_PrintPage
        pd.PrinterSettings.PrinterName = PrinterName

        If Not FilePath = "" Then
            EMFRecord = New EMFSpoolfileReader.EMFSpoolfileReader
            EMFRecord.GetTruePageCount(FilePath)

            If EMFRecord.Pages.Count <> 0 Then


                ' ReDim takes an upper bound, so a 3-page file gives indices 0 to 3, and index 3
                ' is never filled by the page loops.
                ReDim strings(EMFRecord.Pages.Count)
                ReDim signatures(EMFRecord.Pages.Count)
                pgThis = CType(EMFRecord.Pages(nPage), EMFSpoolfileReader.EMFPage)
                If SetKeyword Then
                    Dim str As EMFSpoolfileReader.EMFRecord
                    For sh = 0 To pgThis.PageText.Count - 1
                        str = DirectCast(pgThis.PageText(sh), EMFSpoolfileReader.EMFRecord)
                        If str.Text = Keyword Then
                            pgThis.PageText.Remove(str)
                            flKeyword = True
                            Exit For
                        End If
                    Next
                End If
                Dim frmatstr As EMFP.EMFPageProccessor = New EMFP.EMFPageProccessor(pgThis, objTranslator, thisTranslate)
                hdThis = pgThis.Header
                _metafilePage = pgThis.MetafilePage
                ' Assigning the document and invalidating makes the control run a preview print of
                ' pd, which calls pd_PrintPage.
                ViewerCtrl.Document = pd

                ViewerCtrl.InvalidatePreview()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any nonzero value moves forward and zero moves back; at either end of the file the call does
    ''' nothing.
    ''' </summary>
    Public Sub ViewerPaging(ByVal UpOrDown As Integer) 'if updownflage 1 then up arrow
        If UpOrDown Then    'used for previews control page requests &change image
            If EMFRecord IsNot Nothing Then
                If nPage < EMFRecord.Pages.Count - 1 Then
                    nPage = nPage + 1
                    ViewerUpdatePage()
                End If
            End If
        Else
            If EMFRecord IsNot Nothing Then
                If nPage > 0 Then
                    nPage = nPage - 1
                    ViewerUpdatePage()
                End If
            End If
        End If
    End Sub
    Public Sub ViewerZoom(ByVal zoom As String)
        If ViewerCtrl Is Nothing Then Exit Sub
        ' Matching is on the exact text, with a leading space before single-digit values; any
        ' other string leaves the zoom unchanged.
        Select Case zoom
            Case " 10%"
                ViewerCtrl.Zoom = 0.1
            Case " 20%"
                ViewerCtrl.Zoom = 0.2
            Case " 30%"
                ViewerCtrl.Zoom = 0.3
            Case " 40%"
                ViewerCtrl.Zoom = 0.4
            Case " 50%"
                ViewerCtrl.Zoom = 0.5
            Case " 60%"
                ViewerCtrl.Zoom = 0.6
            Case " 70%"
                ViewerCtrl.Zoom = 0.7
            Case " 80%"
                ViewerCtrl.Zoom = 0.8
            Case " 90%"
                ViewerCtrl.Zoom = 0.9
            Case "100%"
                ViewerCtrl.Zoom = 1

        End Select

    End Sub

    Public Sub ProcessSPL(ByVal FilePath As String, ByVal Capture_PrinterName As String, ByVal Forward_PrinterName As String, Optional ByVal Training As Boolean = True)

        RemoveHandler pd.PrintPage, AddressOf pd_PrintPage
        AddHandler pd.PrintPage, AddressOf pd_PrintPage
        ' Only read for its default page settings. Copying them lets the forwarded output keep the
        ' capture printer's paper size, orientation, margins and resolution.
        Dim prn As New System.Drawing.Printing.PrinterSettings
        prn.PrinterName = Capture_PrinterName
        pd.PrinterSettings.PrinterName = Forward_PrinterName
        pd.DefaultPageSettings.PaperSize = prn.DefaultPageSettings.PaperSize
        pd.DefaultPageSettings.Landscape = prn.DefaultPageSettings.Landscape
        pd.DefaultPageSettings.Color = prn.DefaultPageSettings.Color
        pd.DefaultPageSettings.Margins = prn.DefaultPageSettings.Margins
        pd.DefaultPageSettings.PaperSource = prn.DefaultPageSettings.PaperSource
        pd.DefaultPageSettings.PrinterResolution = prn.DefaultPageSettings.PrinterResolution
        ' This leaves DefaultPageSettings.PrinterSettings naming the capture printer while
        ' pd.PrinterSettings names the forward printer, and prv_OpenFile reads both names back
        ' from here.
        pd.DefaultPageSettings.PrinterSettings = prn.DefaultPageSettings.PrinterSettings
        TrainingFl = Training
        ' A new file starts with its keyword not yet found.
        flKeyword = False

        If Not FilePath = "" Then
            EMFRecord = New EMFSpoolfileReader.EMFSpoolfileReader
            EMFRecord.GetTruePageCount(FilePath)
            If EMFRecord.Pages.Count <> 0 Then

                ReDim strings(EMFRecord.Pages.Count)
                ReDim signatures(EMFRecord.Pages.Count)
                ' Outside training mode nothing is printed: each page is only processed and
                ' reported through DataForSign.
                If Not Training Then
                    For i = 0 To EMFRecord.Pages.Count - 1
                        pgThis = CType(EMFRecord.Pages(i), EMFSpoolfileReader.EMFPage)
                        If SetKeyword Then
                            Dim str As EMFSpoolfileReader.EMFRecord
                            For sh = 0 To pgThis.PageText.Count - 1
                                str = DirectCast(pgThis.PageText(sh), EMFSpoolfileReader.EMFRecord)
                                If str.Text = Keyword Then
                                    pgThis.PageText.Remove(str)
                                    flKeyword = True
                                    Exit For
                                End If
                            Next
                        End If
                        Dim frmatstr As EMFP.EMFPageProccessor = New EMFP.EMFPageProccessor(pgThis, objTranslator, thisTranslate)
                        hdThis = pgThis.Header
                        _metafilePage = pgThis.MetafilePage
                        strings(i) = frmatstr.FormattedString
                        ' signatures(i) is cleared for each page.
                        signatures(i) = ""
                        ' This is set before the event is raised, so a DataForSign handler sees
                        ' the current page's value; after the loop it holds the last page's value.
                        SignaturePosition = frmatstr.ReturnedXX
                        ' When the keyword is in use and no page has matched it yet, 9999 is sent
                        ' instead of the page index. Once one page of the file has matched, every
                        ' later page reports its own index.
                        If SetKeyword Then
                            If flKeyword Then
                                RaiseEvent DataForSign(strings(i), i)
                            Else
                                RaiseEvent DataForSign(strings(i), 9999)
                            End If

                        Else
                            RaiseEvent DataForSign(strings(i), i)
                        End If


                    Next

                Else
                    ' Training mode processes only page nPage and shows it in the preview form.
                    pgThis = CType(EMFRecord.Pages(nPage), EMFSpoolfileReader.EMFPage)
                    If SetKeyword Then
                        Dim str As EMFSpoolfileReader.EMFRecord
                        For i = 0 To pgThis.PageText.Count - 1
                            str = DirectCast(pgThis.PageText(i), EMFSpoolfileReader.EMFRecord)
                            If str.Text = Keyword Then
                                pgThis.PageText.Remove(str)
                                flKeyword = True
                                Exit For
                            End If
                        Next
                    End If
                    Dim frmatstr As EMFP.EMFPageProccessor = New EMFP.EMFPageProccessor(pgThis, objTranslator, thisTranslate)
                    hdThis = pgThis.Header
                    _metafilePage = pgThis.MetafilePage

                    SignaturePosition = frmatstr.ReturnedXX
                    ' Setting the document after Show and then invalidating makes the form's
                    ' control render the page through pd_PrintPage.
                    prv.Show()
                    prv.PrintPreviewControl1.Document = pd
                    prv.PrintPreviewControl1.InvalidatePreview()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' HasMorePages is never set, so each print or preview run yields exactly one page, namely
    ''' whichever _metafilePage was assigned last.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' At the page's own size in the page's 1/100 inch units (libgdiplus would draw one device
        ' pixel per unit).
        ev.Graphics.DrawImage(_metafilePage, 0, 0, _metafilePage.Width * 100.0F / _metafilePage.HorizontalResolution, _metafilePage.Height * 100.0F / _metafilePage.VerticalResolution)
        ' The strings are drawn after the image so they appear on top; the empty defaults leave
        ' the page unmarked.
        ev.Graphics.DrawString(Dscr, ButtonTxtFnt, BBrush, IOX, IOY)
        ev.Graphics.DrawString(SGG, ButtonTxtFnt, BBrush, SGX, SGY)

    End Sub

    ''' <summary>
    ''' Drives the external ViewerCtrl, and unlike updatePage it does no keyword removal.
    ''' </summary>
    Private Sub ViewerUpdatePage()
        pgThis = CType(EMFRecord.Pages(nPage), EMFSpoolfileReader.EMFPage)
        hdThis = pgThis.Header
        pgThis = CType(EMFRecord.Pages(nPage), EMFSpoolfileReader.EMFPage)
        Dim frmatstr As EMFP.EMFPageProccessor = New EMFP.EMFPageProccessor(pgThis, objTranslator, thisTranslate)
        hdThis = pgThis.Header
        _metafilePage = pgThis.MetafilePage

        ViewerCtrl.InvalidatePreview()
    End Sub

    ''' <summary>
    ''' Drives the preview form; like ProcessSPL it removes the keyword record before building the
    ''' page processor.
    ''' </summary>
    Private Sub updatePage()
        pgThis = CType(EMFRecord.Pages(nPage), EMFSpoolfileReader.EMFPage)
        hdThis = pgThis.Header
        pgThis = CType(EMFRecord.Pages(nPage), EMFSpoolfileReader.EMFPage)

        If SetKeyword Then
            Dim str As EMFSpoolfileReader.EMFRecord
            For sh = 0 To pgThis.PageText.Count - 1
                str = DirectCast(pgThis.PageText(sh), EMFSpoolfileReader.EMFRecord)
                If str.Text = Keyword Then
                    pgThis.PageText.Remove(str)
                    flKeyword = True
                    Exit For
                End If
            Next
        End If
        Dim frmatstr As EMFP.EMFPageProccessor = New EMFP.EMFPageProccessor(pgThis, objTranslator, thisTranslate)
        hdThis = pgThis.Header
        _metafilePage = pgThis.MetafilePage

        prv.PrintPreviewControl1.InvalidatePreview()
    End Sub
    Private Sub prv_NextPage() Handles prv.NextPage
        If Not EMFRecord Is Nothing Then
            If nPage < EMFRecord.Pages.Count - 1 Then
                nPage = nPage + 1
                updatePage()
            End If
        End If

    End Sub
    Private Sub prv_OpenFile(ByVal FileName As String) Handles prv.OpenFile
        ' Starts the new file on its first page, with the capture and forward printers of the last
        ' ProcessSPL.
        EndEmf()
        ' The capture printer's name comes from DefaultPageSettings.PrinterSettings, as set by
        ' ProcessSPL.
        ProcessSPL(FileName, pd.DefaultPageSettings.PrinterSettings.PrinterName, pd.PrinterSettings.PrinterName, True)

    End Sub
    Private Sub prv_PreviousPage() Handles prv.PreviousPage
        If Not EMFRecord Is Nothing Then
            If nPage > 0 Then
                nPage = nPage - 1
                updatePage()
            End If
        End If

    End Sub

End Class

Namespace My
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' One synchronized settings instance is shared by every caller of Default.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            ' Settings are saved at shutdown only when the application's SaveMySettingsOnExit
            ' option is on.
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
                ' Double-checked locking makes sure the Shutdown handler is added only once, even
                ' when several threads read Default at the same time.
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
    End Class
End Namespace
