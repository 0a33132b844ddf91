Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.spSignatureOffset = New DevExpress.XtraEditors.SpinEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.btnSettings = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCustomers = New DevExpress.XtraBars.BarButtonItem()
        Me.PdfCommandBar1 = New DevExpress.XtraPdfViewer.Bars.PdfCommandBar()
        Me.PdfViewer1 = New DevExpress.XtraPdfViewer.PdfViewer()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.PdfFileOpenBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFileOpenBarItem()
        Me.PdfFilePrintBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFilePrintBarItem()
        Me.PdfPreviousPageBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfPreviousPageBarItem()
        Me.PdfNextPageBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfNextPageBarItem()
        Me.PdfFindTextBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFindTextBarItem()
        Me.PdfZoomOutBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomOutBarItem()
        Me.PdfZoomInBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomInBarItem()
        Me.PdfExactZoomListBarSubItem1 = New DevExpress.XtraPdfViewer.Bars.PdfExactZoomListBarSubItem()
        Me.PdfZoom10CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom10CheckItem()
        Me.PdfZoom25CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom25CheckItem()
        Me.PdfZoom50CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom50CheckItem()
        Me.PdfZoom75CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom75CheckItem()
        Me.PdfZoom100CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom100CheckItem()
        Me.PdfZoom125CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom125CheckItem()
        Me.PdfZoom150CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom150CheckItem()
        Me.PdfZoom200CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom200CheckItem()
        Me.PdfZoom400CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom400CheckItem()
        Me.PdfZoom500CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom500CheckItem()
        Me.PdfSetActualSizeZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetActualSizeZoomModeCheckItem()
        Me.PdfSetPageLevelZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetPageLevelZoomModeCheckItem()
        Me.PdfSetFitWidthZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetFitWidthZoomModeCheckItem()
        Me.PdfSetFitVisibleZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetFitVisibleZoomModeCheckItem()
        Me.BarAndDockingController1 = New DevExpress.XtraBars.BarAndDockingController()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.chkEscToLaser = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSigLandOrientation = New DevExpress.XtraEditors.CheckEdit()
        Me.rdLanguage = New DevExpress.XtraEditors.RadioGroup()
        Me.cmbSignatureLines = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbPort = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkPortPrinting = New DevExpress.XtraEditors.CheckEdit()
        Me.btnReprint = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRefresh = New DevExpress.XtraEditors.SimpleButton()
        Me.btnZipAndEmail = New DevExpress.XtraEditors.SimpleButton()
        Me.SignDataGridControl = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFileID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSign = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colInvoiceType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colInvNo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRawEncoding = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRowSizePosition = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSignSize = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colSignPosition = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPrinterName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colYpos = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colIsRollo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFontRenderingEmSize = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colZ = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colPortraitLandscape = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layInvoices = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.laySendEmail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.layLines = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layRotateSignature = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.laySignatureOffset = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tabGraphic = New DevExpress.XtraTab.XtraTabPage()
        Me.tabRaw = New DevExpress.XtraTab.XtraTabPage()
        Me.txtRawData = New System.Windows.Forms.TextBox()
        Me.tabEmf = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrevious = New DevExpress.XtraEditors.SimpleButton()
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl()
        Me.layEmf = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.tabPdf = New DevExpress.XtraTab.XtraTabPage()
        Me.tabEscapeToLaser = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl4 = New DevExpress.XtraLayout.LayoutControl()
        Me.cmbZoomEscape = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PrintPreviewControl2 = New System.Windows.Forms.PrintPreviewControl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.layPreview = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.Time = New System.Windows.Forms.Timer()
        Me.XtraTabElectronic = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.LayoutControl5 = New DevExpress.XtraLayout.LayoutControl()
        Me.lblDoRefresh = New DevExpress.XtraEditors.LabelControl()
        Me.btnRefreshEFiles = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPreview = New DevExpress.XtraEditors.SimpleButton()
        Me.gridE_Files = New DevExpress.XtraGrid.GridControl()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layRefresh = New DevExpress.XtraLayout.LayoutControlItem()
        Me.tmRefresh = New System.Windows.Forms.Timer()
        Me.SpoolFilesTimer = New System.Windows.Forms.Timer()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.PdfBarController1 = New DevExpress.XtraPdfViewer.Bars.PdfBarController()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.spSignatureOffset.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PdfViewer1.SuspendLayout()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEscToLaser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSigLandOrientation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdLanguage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSignatureLines.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPortPrinting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SignDataGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.laySendEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layLines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layRotateSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.laySignatureOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tabGraphic.SuspendLayout()
        Me.tabRaw.SuspendLayout()
        Me.tabEmf.SuspendLayout()
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl3.SuspendLayout()
        CType(Me.layEmf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPdf.SuspendLayout()
        Me.tabEscapeToLaser.SuspendLayout()
        CType(Me.LayoutControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl4.SuspendLayout()
        CType(Me.cmbZoomEscape.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabElectronic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabElectronic.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.LayoutControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl5.SuspendLayout()
        CType(Me.gridE_Files, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PdfBarController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainerControl1
        '
        resources.ApplyResources(Me.SplitContainerControl1, "SplitContainerControl1")
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.LayoutControl1)
        resources.ApplyResources(Me.SplitContainerControl1.Panel1, "SplitContainerControl1.Panel1")
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.LayoutControl2)
        resources.ApplyResources(Me.SplitContainerControl1.Panel2, "SplitContainerControl1.Panel2")
        Me.SplitContainerControl1.SplitterPosition = 365
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.SimpleButton1)
        Me.LayoutControl1.Controls.Add(Me.spSignatureOffset)
        Me.LayoutControl1.Controls.Add(Me.chkEscToLaser)
        Me.LayoutControl1.Controls.Add(Me.chkSigLandOrientation)
        Me.LayoutControl1.Controls.Add(Me.rdLanguage)
        Me.LayoutControl1.Controls.Add(Me.cmbSignatureLines)
        Me.LayoutControl1.Controls.Add(Me.cmbPort)
        Me.LayoutControl1.Controls.Add(Me.chkPortPrinting)
        Me.LayoutControl1.Controls.Add(Me.btnReprint)
        Me.LayoutControl1.Controls.Add(Me.btnRefresh)
        Me.LayoutControl1.Controls.Add(Me.btnZipAndEmail)
        Me.LayoutControl1.Controls.Add(Me.SignDataGridControl)
        resources.ApplyResources(Me.LayoutControl1, "LayoutControl1")
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Image = CType(resources.GetObject("SimpleButton1.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.SimpleButton1, "SimpleButton1")
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.StyleController = Me.LayoutControl1
        '
        'spSignatureOffset
        '
        resources.ApplyResources(Me.spSignatureOffset, "spSignatureOffset")
        Me.spSignatureOffset.MenuManager = Me.BarManager1
        Me.spSignatureOffset.Name = "spSignatureOffset"
        Me.spSignatureOffset.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spSignatureOffset.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spSignatureOffset.StyleController = Me.LayoutControl1
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.PdfCommandBar1})
        Me.BarManager1.Controller = Me.BarAndDockingController1
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me.PdfViewer1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarSubItem1, Me.BarEditItem1, Me.btnSettings, Me.btnCustomers, Me.PdfFileOpenBarItem1, Me.PdfFilePrintBarItem1, Me.PdfPreviousPageBarItem1, Me.PdfNextPageBarItem1, Me.PdfFindTextBarItem1, Me.PdfZoomOutBarItem1, Me.PdfZoomInBarItem1, Me.PdfExactZoomListBarSubItem1, Me.PdfZoom10CheckItem1, Me.PdfZoom25CheckItem1, Me.PdfZoom50CheckItem1, Me.PdfZoom75CheckItem1, Me.PdfZoom100CheckItem1, Me.PdfZoom125CheckItem1, Me.PdfZoom150CheckItem1, Me.PdfZoom200CheckItem1, Me.PdfZoom400CheckItem1, Me.PdfZoom500CheckItem1, Me.PdfSetActualSizeZoomModeCheckItem1, Me.PdfSetPageLevelZoomModeCheckItem1, Me.PdfSetFitWidthZoomModeCheckItem1, Me.PdfSetFitVisibleZoomModeCheckItem1})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 32
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1})
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCustomers)})
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'btnSettings
        '
        resources.ApplyResources(Me.btnSettings, "btnSettings")
        Me.btnSettings.Id = 3
        Me.btnSettings.Name = "btnSettings"
        '
        'btnCustomers
        '
        resources.ApplyResources(Me.btnCustomers, "btnCustomers")
        Me.btnCustomers.Id = 4
        Me.btnCustomers.Name = "btnCustomers"
        Me.btnCustomers.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'PdfCommandBar1
        '
        Me.PdfCommandBar1.Control = Me.PdfViewer1
        Me.PdfCommandBar1.DockCol = 0
        Me.PdfCommandBar1.DockRow = 1
        Me.PdfCommandBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.PdfCommandBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PdfFileOpenBarItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfFilePrintBarItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfPreviousPageBarItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfNextPageBarItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfFindTextBarItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoomOutBarItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoomInBarItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfExactZoomListBarSubItem1)})
        '
        'PdfViewer1
        '
        Me.PdfViewer1.Controls.Add(Me.barDockControlLeft)
        Me.PdfViewer1.Controls.Add(Me.barDockControlRight)
        Me.PdfViewer1.Controls.Add(Me.barDockControlBottom)
        Me.PdfViewer1.Controls.Add(Me.barDockControlTop)
        resources.ApplyResources(Me.PdfViewer1, "PdfViewer1")
        Me.PdfViewer1.Name = "PdfViewer1"
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        '
        'PdfFileOpenBarItem1
        '
        Me.PdfFileOpenBarItem1.Id = 27
        Me.PdfFileOpenBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys))
        Me.PdfFileOpenBarItem1.Name = "PdfFileOpenBarItem1"
        '
        'PdfFilePrintBarItem1
        '
        Me.PdfFilePrintBarItem1.Id = 28
        Me.PdfFilePrintBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys))
        Me.PdfFilePrintBarItem1.Name = "PdfFilePrintBarItem1"
        '
        'PdfPreviousPageBarItem1
        '
        Me.PdfPreviousPageBarItem1.Id = 29
        Me.PdfPreviousPageBarItem1.Name = "PdfPreviousPageBarItem1"
        '
        'PdfNextPageBarItem1
        '
        Me.PdfNextPageBarItem1.Id = 30
        Me.PdfNextPageBarItem1.Name = "PdfNextPageBarItem1"
        '
        'PdfFindTextBarItem1
        '
        Me.PdfFindTextBarItem1.Id = 31
        Me.PdfFindTextBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        Me.PdfFindTextBarItem1.Name = "PdfFindTextBarItem1"
        '
        'PdfZoomOutBarItem1
        '
        Me.PdfZoomOutBarItem1.Id = 10
        Me.PdfZoomOutBarItem1.Name = "PdfZoomOutBarItem1"
        '
        'PdfZoomInBarItem1
        '
        Me.PdfZoomInBarItem1.Id = 11
        Me.PdfZoomInBarItem1.Name = "PdfZoomInBarItem1"
        '
        'PdfExactZoomListBarSubItem1
        '
        Me.PdfExactZoomListBarSubItem1.Id = 12
        Me.PdfExactZoomListBarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom10CheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom25CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom50CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom75CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom100CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom125CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom150CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom200CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom400CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom500CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetActualSizeZoomModeCheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetPageLevelZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitWidthZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitVisibleZoomModeCheckItem1)})
        Me.PdfExactZoomListBarSubItem1.Name = "PdfExactZoomListBarSubItem1"
        Me.PdfExactZoomListBarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'PdfZoom10CheckItem1
        '
        Me.PdfZoom10CheckItem1.Id = 13
        Me.PdfZoom10CheckItem1.Name = "PdfZoom10CheckItem1"
        '
        'PdfZoom25CheckItem1
        '
        Me.PdfZoom25CheckItem1.Id = 14
        Me.PdfZoom25CheckItem1.Name = "PdfZoom25CheckItem1"
        '
        'PdfZoom50CheckItem1
        '
        Me.PdfZoom50CheckItem1.Id = 15
        Me.PdfZoom50CheckItem1.Name = "PdfZoom50CheckItem1"
        '
        'PdfZoom75CheckItem1
        '
        Me.PdfZoom75CheckItem1.Id = 16
        Me.PdfZoom75CheckItem1.Name = "PdfZoom75CheckItem1"
        '
        'PdfZoom100CheckItem1
        '
        Me.PdfZoom100CheckItem1.Id = 17
        Me.PdfZoom100CheckItem1.Name = "PdfZoom100CheckItem1"
        '
        'PdfZoom125CheckItem1
        '
        Me.PdfZoom125CheckItem1.Id = 18
        Me.PdfZoom125CheckItem1.Name = "PdfZoom125CheckItem1"
        '
        'PdfZoom150CheckItem1
        '
        Me.PdfZoom150CheckItem1.Id = 19
        Me.PdfZoom150CheckItem1.Name = "PdfZoom150CheckItem1"
        '
        'PdfZoom200CheckItem1
        '
        Me.PdfZoom200CheckItem1.Id = 20
        Me.PdfZoom200CheckItem1.Name = "PdfZoom200CheckItem1"
        '
        'PdfZoom400CheckItem1
        '
        Me.PdfZoom400CheckItem1.Id = 21
        Me.PdfZoom400CheckItem1.Name = "PdfZoom400CheckItem1"
        '
        'PdfZoom500CheckItem1
        '
        Me.PdfZoom500CheckItem1.Id = 22
        Me.PdfZoom500CheckItem1.Name = "PdfZoom500CheckItem1"
        '
        'PdfSetActualSizeZoomModeCheckItem1
        '
        Me.PdfSetActualSizeZoomModeCheckItem1.Id = 23
        Me.PdfSetActualSizeZoomModeCheckItem1.Name = "PdfSetActualSizeZoomModeCheckItem1"
        '
        'PdfSetPageLevelZoomModeCheckItem1
        '
        Me.PdfSetPageLevelZoomModeCheckItem1.Id = 24
        Me.PdfSetPageLevelZoomModeCheckItem1.Name = "PdfSetPageLevelZoomModeCheckItem1"
        '
        'PdfSetFitWidthZoomModeCheckItem1
        '
        Me.PdfSetFitWidthZoomModeCheckItem1.Id = 25
        Me.PdfSetFitWidthZoomModeCheckItem1.Name = "PdfSetFitWidthZoomModeCheckItem1"
        '
        'PdfSetFitVisibleZoomModeCheckItem1
        '
        Me.PdfSetFitVisibleZoomModeCheckItem1.Id = 26
        Me.PdfSetFitVisibleZoomModeCheckItem1.Name = "PdfSetFitVisibleZoomModeCheckItem1"
        '
        'BarAndDockingController1
        '
        Me.BarAndDockingController1.PropertiesBar.AllowLinkLighting = False
        Me.BarAndDockingController1.PropertiesBar.DefaultGlyphSize = New System.Drawing.Size(16, 16)
        Me.BarAndDockingController1.PropertiesBar.DefaultLargeGlyphSize = New System.Drawing.Size(32, 32)
        '
        'BarSubItem1
        '
        resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
        Me.BarSubItem1.Id = 0
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarEditItem1
        '
        resources.ApplyResources(Me.BarEditItem1, "BarEditItem1")
        Me.BarEditItem1.Edit = Me.RepositoryItemProgressBar1
        Me.BarEditItem1.Id = 2
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.RepositoryItemProgressBar1.ShowTitle = True
        '
        'chkEscToLaser
        '
        resources.ApplyResources(Me.chkEscToLaser, "chkEscToLaser")
        Me.chkEscToLaser.MenuManager = Me.BarManager1
        Me.chkEscToLaser.Name = "chkEscToLaser"
        Me.chkEscToLaser.Properties.Caption = resources.GetString("chkEscToLaser.Properties.Caption")
        Me.chkEscToLaser.StyleController = Me.LayoutControl1
        '
        'chkSigLandOrientation
        '
        resources.ApplyResources(Me.chkSigLandOrientation, "chkSigLandOrientation")
        Me.chkSigLandOrientation.MenuManager = Me.BarManager1
        Me.chkSigLandOrientation.Name = "chkSigLandOrientation"
        Me.chkSigLandOrientation.Properties.Caption = resources.GetString("chkSigLandOrientation.Properties.Caption")
        Me.chkSigLandOrientation.StyleController = Me.LayoutControl1
        '
        'rdLanguage
        '
        resources.ApplyResources(Me.rdLanguage, "rdLanguage")
        Me.rdLanguage.MenuManager = Me.BarManager1
        Me.rdLanguage.Name = "rdLanguage"
        Me.rdLanguage.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdLanguage.Properties.Items"), resources.GetString("rdLanguage.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdLanguage.Properties.Items2"), resources.GetString("rdLanguage.Properties.Items3"))})
        Me.rdLanguage.StyleController = Me.LayoutControl1
        '
        'cmbSignatureLines
        '
        resources.ApplyResources(Me.cmbSignatureLines, "cmbSignatureLines")
        Me.cmbSignatureLines.MenuManager = Me.BarManager1
        Me.cmbSignatureLines.Name = "cmbSignatureLines"
        Me.cmbSignatureLines.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbSignatureLines.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbSignatureLines.Properties.Items.AddRange(New Object() {resources.GetString("cmbSignatureLines.Properties.Items"), resources.GetString("cmbSignatureLines.Properties.Items1"), resources.GetString("cmbSignatureLines.Properties.Items2")})
        Me.cmbSignatureLines.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSignatureLines.StyleController = Me.LayoutControl1
        '
        'cmbPort
        '
        resources.ApplyResources(Me.cmbPort, "cmbPort")
        Me.cmbPort.MenuManager = Me.BarManager1
        Me.cmbPort.Name = "cmbPort"
        Me.cmbPort.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbPort.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbPort.Properties.Items.AddRange(New Object() {resources.GetString("cmbPort.Properties.Items"), resources.GetString("cmbPort.Properties.Items1"), resources.GetString("cmbPort.Properties.Items2"), resources.GetString("cmbPort.Properties.Items3"), resources.GetString("cmbPort.Properties.Items4"), resources.GetString("cmbPort.Properties.Items5"), resources.GetString("cmbPort.Properties.Items6"), resources.GetString("cmbPort.Properties.Items7"), resources.GetString("cmbPort.Properties.Items8"), resources.GetString("cmbPort.Properties.Items9"), resources.GetString("cmbPort.Properties.Items10"), resources.GetString("cmbPort.Properties.Items11")})
        Me.cmbPort.StyleController = Me.LayoutControl1
        '
        'chkPortPrinting
        '
        Me.chkPortPrinting.AutoSizeInLayoutControl = True
        resources.ApplyResources(Me.chkPortPrinting, "chkPortPrinting")
        Me.chkPortPrinting.MenuManager = Me.BarManager1
        Me.chkPortPrinting.Name = "chkPortPrinting"
        Me.chkPortPrinting.Properties.Caption = resources.GetString("chkPortPrinting.Properties.Caption")
        Me.chkPortPrinting.StyleController = Me.LayoutControl1
        '
        'btnReprint
        '
        resources.ApplyResources(Me.btnReprint, "btnReprint")
        Me.btnReprint.Name = "btnReprint"
        Me.btnReprint.StyleController = Me.LayoutControl1
        '
        'btnRefresh
        '
        resources.ApplyResources(Me.btnRefresh, "btnRefresh")
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.StyleController = Me.LayoutControl1
        '
        'btnZipAndEmail
        '
        resources.ApplyResources(Me.btnZipAndEmail, "btnZipAndEmail")
        Me.btnZipAndEmail.Name = "btnZipAndEmail"
        Me.btnZipAndEmail.StyleController = Me.LayoutControl1
        '
        'SignDataGridControl
        '
        resources.ApplyResources(Me.SignDataGridControl, "SignDataGridControl")
        Me.SignDataGridControl.MainView = Me.GridView1
        Me.SignDataGridControl.Name = "SignDataGridControl"
        Me.SignDataGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colID, Me.colFileID, Me.colSign, Me.colInvoiceType, Me.colDateTime, Me.colInvNo, Me.colRawEncoding, Me.colRowSizePosition, Me.colSignSize, Me.colSignPosition, Me.colPrinterName, Me.colYpos, Me.colIsRollo, Me.colFontRenderingEmSize, Me.colZ, Me.colPortraitLandscape})
        Me.GridView1.GridControl = Me.SignDataGridControl
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsSelection.MultiSelect = True
        Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.GridView1.OptionsView.EnableAppearanceOddRow = True
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'colID
        '
        Me.colID.FieldName = "ID"
        Me.colID.Name = "colID"
        '
        'colFileID
        '
        resources.ApplyResources(Me.colFileID, "colFileID")
        Me.colFileID.FieldName = "FileID"
        Me.colFileID.Name = "colFileID"
        '
        'colSign
        '
        resources.ApplyResources(Me.colSign, "colSign")
        Me.colSign.FieldName = "Sign"
        Me.colSign.Name = "colSign"
        '
        'colInvoiceType
        '
        resources.ApplyResources(Me.colInvoiceType, "colInvoiceType")
        Me.colInvoiceType.FieldName = "InvoiceType"
        Me.colInvoiceType.Name = "colInvoiceType"
        '
        'colDateTime
        '
        resources.ApplyResources(Me.colDateTime, "colDateTime")
        Me.colDateTime.FieldName = "DateTime"
        Me.colDateTime.Name = "colDateTime"
        '
        'colInvNo
        '
        Me.colInvNo.FieldName = "InvNo"
        Me.colInvNo.Name = "colInvNo"
        '
        'colRawEncoding
        '
        resources.ApplyResources(Me.colRawEncoding, "colRawEncoding")
        Me.colRawEncoding.FieldName = "rawEncoding"
        Me.colRawEncoding.Name = "colRawEncoding"
        '
        'colRowSizePosition
        '
        resources.ApplyResources(Me.colRowSizePosition, "colRowSizePosition")
        Me.colRowSizePosition.FieldName = "RowSizePosition"
        Me.colRowSizePosition.Name = "colRowSizePosition"
        '
        'colSignSize
        '
        resources.ApplyResources(Me.colSignSize, "colSignSize")
        Me.colSignSize.FieldName = "SignSize"
        Me.colSignSize.Name = "colSignSize"
        '
        'colSignPosition
        '
        resources.ApplyResources(Me.colSignPosition, "colSignPosition")
        Me.colSignPosition.FieldName = "SignPosition"
        Me.colSignPosition.Name = "colSignPosition"
        '
        'colPrinterName
        '
        resources.ApplyResources(Me.colPrinterName, "colPrinterName")
        Me.colPrinterName.FieldName = "PrinterName"
        Me.colPrinterName.Name = "colPrinterName"
        '
        'colYpos
        '
        resources.ApplyResources(Me.colYpos, "colYpos")
        Me.colYpos.FieldName = "Ypos"
        Me.colYpos.Name = "colYpos"
        '
        'colIsRollo
        '
        resources.ApplyResources(Me.colIsRollo, "colIsRollo")
        Me.colIsRollo.FieldName = "IsRollo"
        Me.colIsRollo.Name = "colIsRollo"
        '
        'colFontRenderingEmSize
        '
        resources.ApplyResources(Me.colFontRenderingEmSize, "colFontRenderingEmSize")
        Me.colFontRenderingEmSize.FieldName = "FontRenderingEmSize"
        Me.colFontRenderingEmSize.Name = "colFontRenderingEmSize"
        '
        'colZ
        '
        resources.ApplyResources(Me.colZ, "colZ")
        Me.colZ.FieldName = "Z"
        Me.colZ.Name = "colZ"
        '
        'colPortraitLandscape
        '
        resources.ApplyResources(Me.colPortraitLandscape, "colPortraitLandscape")
        Me.colPortraitLandscape.FieldName = "PortraitLandscape"
        Me.colPortraitLandscape.Name = "colPortraitLandscape"
        '
        'LayoutControlGroup1
        '
        resources.ApplyResources(Me.LayoutControlGroup1, "LayoutControlGroup1")
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layInvoices})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(370, 549)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'layInvoices
        '
        Me.layInvoices.AppearanceGroup.Font = CType(resources.GetObject("layInvoices.AppearanceGroup.Font"), System.Drawing.Font)
        Me.layInvoices.AppearanceGroup.Options.UseFont = True
        resources.ApplyResources(Me.layInvoices, "layInvoices")
        Me.layInvoices.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem3, Me.LayoutControlItem2, Me.LayoutControlItem4, Me.laySendEmail, Me.LayoutControlItem5, Me.EmptySpaceItem1, Me.layLines, Me.LayoutControlItem7, Me.layRotateSignature, Me.LayoutControlItem11, Me.laySignatureOffset, Me.LayoutControlItem17})
        Me.layInvoices.Location = New System.Drawing.Point(0, 0)
        Me.layInvoices.Name = "layInvoices"
        Me.layInvoices.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layInvoices.Size = New System.Drawing.Size(368, 547)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.SignDataGridControl
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 206)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(352, 262)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.btnRefresh
        resources.ApplyResources(Me.LayoutControlItem3, "LayoutControlItem3")
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 26)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(90, 90)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(90, 90)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlItem3.Size = New System.Drawing.Size(90, 90)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.chkPortPrinting
        resources.ApplyResources(Me.LayoutControlItem2, "LayoutControlItem2")
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 146)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem2.Size = New System.Drawing.Size(151, 30)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.cmbPort
        resources.ApplyResources(Me.LayoutControlItem4, "LayoutControlItem4")
        Me.LayoutControlItem4.Location = New System.Drawing.Point(151, 146)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(60, 30)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(60, 30)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem4.Size = New System.Drawing.Size(191, 30)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'laySendEmail
        '
        Me.laySendEmail.Control = Me.btnZipAndEmail
        resources.ApplyResources(Me.laySendEmail, "laySendEmail")
        Me.laySendEmail.Location = New System.Drawing.Point(0, 176)
        Me.laySendEmail.MinSize = New System.Drawing.Size(108, 30)
        Me.laySendEmail.Name = "laySendEmail"
        Me.laySendEmail.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.laySendEmail.Size = New System.Drawing.Size(342, 30)
        Me.laySendEmail.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.laySendEmail.TextSize = New System.Drawing.Size(0, 0)
        Me.laySendEmail.TextVisible = False
        Me.laySendEmail.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.btnReprint
        resources.ApplyResources(Me.LayoutControlItem5, "LayoutControlItem5")
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 116)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.LayoutControlItem5.Size = New System.Drawing.Size(342, 30)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem1, "EmptySpaceItem1")
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(342, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(10, 206)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'layLines
        '
        Me.layLines.Control = Me.cmbSignatureLines
        resources.ApplyResources(Me.layLines, "layLines")
        Me.layLines.Location = New System.Drawing.Point(90, 0)
        Me.layLines.Name = "layLines"
        Me.layLines.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layLines.Size = New System.Drawing.Size(252, 30)
        Me.layLines.TextSize = New System.Drawing.Size(98, 13)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.rdLanguage
        resources.ApplyResources(Me.LayoutControlItem7, "LayoutControlItem7")
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 468)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem7.Size = New System.Drawing.Size(352, 45)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'layRotateSignature
        '
        Me.layRotateSignature.Control = Me.chkSigLandOrientation
        resources.ApplyResources(Me.layRotateSignature, "layRotateSignature")
        Me.layRotateSignature.Location = New System.Drawing.Point(90, 30)
        Me.layRotateSignature.MinSize = New System.Drawing.Size(114, 29)
        Me.layRotateSignature.Name = "layRotateSignature"
        Me.layRotateSignature.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layRotateSignature.Size = New System.Drawing.Size(162, 42)
        Me.layRotateSignature.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.layRotateSignature.TextSize = New System.Drawing.Size(0, 0)
        Me.layRotateSignature.TextVisible = False
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.chkEscToLaser
        resources.ApplyResources(Me.LayoutControlItem11, "LayoutControlItem11")
        Me.LayoutControlItem11.Location = New System.Drawing.Point(252, 30)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem11.Size = New System.Drawing.Size(90, 86)
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'laySignatureOffset
        '
        Me.laySignatureOffset.Control = Me.spSignatureOffset
        resources.ApplyResources(Me.laySignatureOffset, "laySignatureOffset")
        Me.laySignatureOffset.Location = New System.Drawing.Point(90, 72)
        Me.laySignatureOffset.MinSize = New System.Drawing.Size(162, 30)
        Me.laySignatureOffset.Name = "laySignatureOffset"
        Me.laySignatureOffset.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.laySignatureOffset.Size = New System.Drawing.Size(162, 44)
        Me.laySignatureOffset.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.laySignatureOffset.TextSize = New System.Drawing.Size(98, 13)
        '
        'LayoutControlItem17
        '
        Me.LayoutControlItem17.Control = Me.SimpleButton1
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(90, 26)
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem17.TextVisible = False
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.XtraTabControl1)
        resources.ApplyResources(Me.LayoutControl2, "LayoutControl2")
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.Root = Me.layPreview
        '
        'XtraTabControl1
        '
        resources.ApplyResources(Me.XtraTabControl1, "XtraTabControl1")
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tabGraphic
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabGraphic, Me.tabRaw, Me.tabEmf, Me.tabPdf, Me.tabEscapeToLaser})
        '
        'tabGraphic
        '
        Try
            InitializeXpsViewer(resources)
        Catch ex As IO.FileNotFoundException
            ' No WPF here (Mono): the XPS tab stays empty.
        End Try
        Me.tabGraphic.Name = "tabGraphic"
        resources.ApplyResources(Me.tabGraphic, "tabGraphic")
        '
        'tabRaw
        '
        Me.tabRaw.Controls.Add(Me.txtRawData)
        Me.tabRaw.Name = "tabRaw"
        resources.ApplyResources(Me.tabRaw, "tabRaw")
        '
        'txtRawData
        '
        Me.txtRawData.BackColor = System.Drawing.SystemColors.ButtonHighlight
        resources.ApplyResources(Me.txtRawData, "txtRawData")
        Me.txtRawData.Name = "txtRawData"
        Me.txtRawData.ReadOnly = True
        '
        'tabEmf
        '
        Me.tabEmf.Controls.Add(Me.LayoutControl3)
        Me.tabEmf.Name = "tabEmf"
        resources.ApplyResources(Me.tabEmf, "tabEmf")
        '
        'LayoutControl3
        '
        Me.LayoutControl3.Controls.Add(Me.btnNext)
        Me.LayoutControl3.Controls.Add(Me.btnPrevious)
        Me.LayoutControl3.Controls.Add(Me.PrintPreviewControl1)
        resources.ApplyResources(Me.LayoutControl3, "LayoutControl3")
        Me.LayoutControl3.Name = "LayoutControl3"
        Me.LayoutControl3.Root = Me.layEmf
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        Me.btnNext.StyleController = Me.LayoutControl3
        '
        'btnPrevious
        '
        resources.ApplyResources(Me.btnPrevious, "btnPrevious")
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.StyleController = Me.LayoutControl3
        '
        'PrintPreviewControl1
        '
        resources.ApplyResources(Me.PrintPreviewControl1, "PrintPreviewControl1")
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        '
        'layEmf
        '
        resources.ApplyResources(Me.layEmf, "layEmf")
        Me.layEmf.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.layEmf.GroupBordersVisible = False
        Me.layEmf.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem8, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.EmptySpaceItem2})
        Me.layEmf.Location = New System.Drawing.Point(0, 0)
        Me.layEmf.Name = "layEmf"
        Me.layEmf.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layEmf.Size = New System.Drawing.Size(490, 526)
        Me.layEmf.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.PrintPreviewControl1
        resources.ApplyResources(Me.LayoutControlItem8, "LayoutControlItem8")
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 32)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem8.Size = New System.Drawing.Size(480, 484)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.btnPrevious
        resources.ApplyResources(Me.LayoutControlItem9, "LayoutControlItem9")
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem9.MaxSize = New System.Drawing.Size(132, 32)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(132, 32)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem9.Size = New System.Drawing.Size(132, 32)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.btnNext
        resources.ApplyResources(Me.LayoutControlItem10, "LayoutControlItem10")
        Me.LayoutControlItem10.Location = New System.Drawing.Point(132, 0)
        Me.LayoutControlItem10.MaxSize = New System.Drawing.Size(132, 32)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(132, 32)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem10.Size = New System.Drawing.Size(132, 32)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem2, "EmptySpaceItem2")
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(264, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(216, 32)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'tabPdf
        '
        Me.tabPdf.Controls.Add(Me.PdfViewer1)
        Me.tabPdf.Name = "tabPdf"
        resources.ApplyResources(Me.tabPdf, "tabPdf")
        '
        'tabEscapeToLaser
        '
        Me.tabEscapeToLaser.Controls.Add(Me.LayoutControl4)
        Me.tabEscapeToLaser.Name = "tabEscapeToLaser"
        resources.ApplyResources(Me.tabEscapeToLaser, "tabEscapeToLaser")
        '
        'LayoutControl4
        '
        Me.LayoutControl4.Controls.Add(Me.cmbZoomEscape)
        Me.LayoutControl4.Controls.Add(Me.PrintPreviewControl2)
        resources.ApplyResources(Me.LayoutControl4, "LayoutControl4")
        Me.LayoutControl4.Name = "LayoutControl4"
        Me.LayoutControl4.Root = Me.LayoutControlGroup2
        '
        'cmbZoomEscape
        '
        resources.ApplyResources(Me.cmbZoomEscape, "cmbZoomEscape")
        Me.cmbZoomEscape.MenuManager = Me.BarManager1
        Me.cmbZoomEscape.Name = "cmbZoomEscape"
        Me.cmbZoomEscape.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbZoomEscape.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbZoomEscape.Properties.Items.AddRange(New Object() {resources.GetString("cmbZoomEscape.Properties.Items"), resources.GetString("cmbZoomEscape.Properties.Items1"), resources.GetString("cmbZoomEscape.Properties.Items2"), resources.GetString("cmbZoomEscape.Properties.Items3"), resources.GetString("cmbZoomEscape.Properties.Items4"), resources.GetString("cmbZoomEscape.Properties.Items5"), resources.GetString("cmbZoomEscape.Properties.Items6"), resources.GetString("cmbZoomEscape.Properties.Items7"), resources.GetString("cmbZoomEscape.Properties.Items8"), resources.GetString("cmbZoomEscape.Properties.Items9"), resources.GetString("cmbZoomEscape.Properties.Items10"), resources.GetString("cmbZoomEscape.Properties.Items11"), resources.GetString("cmbZoomEscape.Properties.Items12"), resources.GetString("cmbZoomEscape.Properties.Items13"), resources.GetString("cmbZoomEscape.Properties.Items14"), resources.GetString("cmbZoomEscape.Properties.Items15")})
        Me.cmbZoomEscape.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbZoomEscape.StyleController = Me.LayoutControl4
        '
        'PrintPreviewControl2
        '
        resources.ApplyResources(Me.PrintPreviewControl2, "PrintPreviewControl2")
        Me.PrintPreviewControl2.Name = "PrintPreviewControl2"
        '
        'LayoutControlGroup2
        '
        resources.ApplyResources(Me.LayoutControlGroup2, "LayoutControlGroup2")
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.LayoutControlItem13, Me.EmptySpaceItem3})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(490, 526)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.cmbZoomEscape
        resources.ApplyResources(Me.LayoutControlItem12, "LayoutControlItem12")
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem12.MaxSize = New System.Drawing.Size(0, 30)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(90, 30)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem12.Size = New System.Drawing.Size(490, 30)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(48, 13)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.PrintPreviewControl2
        resources.ApplyResources(Me.LayoutControlItem13, "LayoutControlItem13")
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 30)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(490, 471)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem3, "EmptySpaceItem3")
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 501)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(490, 25)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'layPreview
        '
        Me.layPreview.AppearanceGroup.Font = CType(resources.GetObject("layPreview.AppearanceGroup.Font"), System.Drawing.Font)
        Me.layPreview.AppearanceGroup.Options.UseFont = True
        resources.ApplyResources(Me.layPreview, "layPreview")
        Me.layPreview.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem6})
        Me.layPreview.Location = New System.Drawing.Point(0, 0)
        Me.layPreview.Name = "layPreview"
        Me.layPreview.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layPreview.Size = New System.Drawing.Size(512, 566)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.XtraTabControl1
        resources.ApplyResources(Me.LayoutControlItem6, "LayoutControlItem6")
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(500, 536)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Time
        '
        Me.Time.Interval = 500
        '
        'XtraTabElectronic
        '
        resources.ApplyResources(Me.XtraTabElectronic, "XtraTabElectronic")
        Me.XtraTabElectronic.Name = "XtraTabElectronic"
        Me.XtraTabElectronic.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabElectronic.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.SplitContainerControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        resources.ApplyResources(Me.XtraTabPage1, "XtraTabPage1")
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.LayoutControl5)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.PageVisible = False
        resources.ApplyResources(Me.XtraTabPage2, "XtraTabPage2")
        '
        'LayoutControl5
        '
        Me.LayoutControl5.Controls.Add(Me.lblDoRefresh)
        Me.LayoutControl5.Controls.Add(Me.btnRefreshEFiles)
        Me.LayoutControl5.Controls.Add(Me.btnPreview)
        Me.LayoutControl5.Controls.Add(Me.gridE_Files)
        resources.ApplyResources(Me.LayoutControl5, "LayoutControl5")
        Me.LayoutControl5.Name = "LayoutControl5"
        Me.LayoutControl5.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(466, 408, 250, 350))
        Me.LayoutControl5.Root = Me.LayoutControlGroup3
        '
        'lblDoRefresh
        '
        Me.lblDoRefresh.Appearance.Font = CType(resources.GetObject("lblDoRefresh.Appearance.Font"), System.Drawing.Font)
        Me.lblDoRefresh.Appearance.ForeColor = CType(resources.GetObject("lblDoRefresh.Appearance.ForeColor"), System.Drawing.Color)
        resources.ApplyResources(Me.lblDoRefresh, "lblDoRefresh")
        Me.lblDoRefresh.Name = "lblDoRefresh"
        Me.lblDoRefresh.StyleController = Me.LayoutControl5
        '
        'btnRefreshEFiles
        '
        resources.ApplyResources(Me.btnRefreshEFiles, "btnRefreshEFiles")
        Me.btnRefreshEFiles.Name = "btnRefreshEFiles"
        Me.btnRefreshEFiles.StyleController = Me.LayoutControl5
        '
        'btnPreview
        '
        resources.ApplyResources(Me.btnPreview, "btnPreview")
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.StyleController = Me.LayoutControl5
        '
        'gridE_Files
        '
        resources.ApplyResources(Me.gridE_Files, "gridE_Files")
        Me.gridE_Files.MainView = Me.GridView2
        Me.gridE_Files.MenuManager = Me.BarManager1
        Me.gridE_Files.Name = "gridE_Files"
        Me.gridE_Files.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.gridE_Files
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.Editable = False
        Me.GridView2.OptionsView.ColumnAutoWidth = False
        Me.GridView2.OptionsView.ShowAutoFilterRow = True
        Me.GridView2.OptionsView.ShowFooter = True
        '
        'LayoutControlGroup3
        '
        resources.ApplyResources(Me.LayoutControlGroup3, "LayoutControlGroup3")
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup4})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(882, 566)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.AppearanceGroup.Font = CType(resources.GetObject("LayoutControlGroup4.AppearanceGroup.Font"), System.Drawing.Font)
        Me.LayoutControlGroup4.AppearanceGroup.Options.UseFont = True
        resources.ApplyResources(Me.LayoutControlGroup4, "LayoutControlGroup4")
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem14, Me.LayoutControlItem15, Me.EmptySpaceItem4, Me.LayoutControlItem16, Me.layRefresh})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(882, 566)
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.gridE_Files
        resources.ApplyResources(Me.LayoutControlItem14, "LayoutControlItem14")
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 59)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem14.Size = New System.Drawing.Size(866, 473)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.btnPreview
        resources.ApplyResources(Me.LayoutControlItem15, "LayoutControlItem15")
        Me.LayoutControlItem15.Location = New System.Drawing.Point(113, 0)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem15.Size = New System.Drawing.Size(165, 32)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem4, "EmptySpaceItem4")
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(278, 0)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(588, 32)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem16
        '
        Me.LayoutControlItem16.Control = Me.btnRefreshEFiles
        resources.ApplyResources(Me.LayoutControlItem16, "LayoutControlItem16")
        Me.LayoutControlItem16.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItem16.Size = New System.Drawing.Size(113, 32)
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem16.TextVisible = False
        '
        'layRefresh
        '
        Me.layRefresh.Control = Me.lblDoRefresh
        resources.ApplyResources(Me.layRefresh, "layRefresh")
        Me.layRefresh.Location = New System.Drawing.Point(0, 32)
        Me.layRefresh.Name = "layRefresh"
        Me.layRefresh.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 9, 5)
        Me.layRefresh.Size = New System.Drawing.Size(866, 27)
        Me.layRefresh.TextSize = New System.Drawing.Size(0, 0)
        Me.layRefresh.TextVisible = False
        Me.layRefresh.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'tmRefresh
        '
        Me.tmRefresh.Interval = 3000
        '
        'SpoolFilesTimer
        '
        Me.SpoolFilesTimer.Interval = 300
        '
        'PdfBarController1
        '
        Me.PdfBarController1.BarItems.Add(Me.PdfFileOpenBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfFilePrintBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfPreviousPageBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfNextPageBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfFindTextBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoomOutBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoomInBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfExactZoomListBarSubItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom10CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom25CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom50CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom75CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom100CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom125CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom150CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom200CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom400CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom500CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetActualSizeZoomModeCheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetPageLevelZoomModeCheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetFitWidthZoomModeCheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetFitVisibleZoomModeCheckItem1)
        Me.PdfBarController1.Control = Me.PdfViewer1
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.XtraTabElectronic)
        Me.IsMdiContainer = True
        Me.Name = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.spSignatureOffset.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PdfViewer1.ResumeLayout(False)
        Me.PdfViewer1.PerformLayout()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEscToLaser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSigLandOrientation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdLanguage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSignatureLines.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPortPrinting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SignDataGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.laySendEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layLines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layRotateSignature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.laySignatureOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tabGraphic.ResumeLayout(False)
        Me.tabRaw.ResumeLayout(False)
        Me.tabRaw.PerformLayout()
        Me.tabEmf.ResumeLayout(False)
        CType(Me.LayoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl3.ResumeLayout(False)
        CType(Me.layEmf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPdf.ResumeLayout(False)
        Me.tabEscapeToLaser.ResumeLayout(False)
        CType(Me.LayoutControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl4.ResumeLayout(False)
        CType(Me.cmbZoomEscape.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabElectronic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabElectronic.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.LayoutControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl5.ResumeLayout(False)
        CType(Me.gridE_Files, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PdfBarController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' The WPF host of the XPS viewer on tabGraphic, in a method of its own so that the rest of
    ''' InitializeComponent also runs where WPF is missing.
    ''' </summary>
    Private Sub InitializeXpsViewer(ByVal resources As System.ComponentModel.ComponentResourceManager)
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.UserControl12 = New XPS_VIEWER.g()
        Me.tabGraphic.Controls.Add(Me.ElementHost1)
        '
        'ElementHost1
        '
        resources.ApplyResources(Me.ElementHost1, "ElementHost1")
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Child = Me.UserControl12
    End Sub

End Class
