' Stands in for DevExpress.Pdf (PdfDocumentProcessor, PdfPrinterSettings: a PDF loaded and printed,
' handed to the CUPS queue by `lp`) and DevExpress.XtraPdfViewer (PdfViewer: a plain viewer that
' shows the pages of DocumentFilePath as images drawn by poppler's pdftoppm; its command bar and bar
' controller with open, print, page and zoom commands).
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO

Namespace DevExpress.Pdf
    Public Class PdfPrinterSettings
        Public Property Settings As New PrinterSettings
    End Class

    Public Class PdfDocumentProcessor
        Implements IDisposable
        Private FileName As String

        ''' <summary>Takes the file when it is a PDF (it starts with %PDF).</summary>
        Public Sub LoadDocument(ByVal Path As String)
            ' Only the first four bytes are checked, and the path is kept. The document is not
            ' parsed, unlike DevExpress, which loads it here, so a damaged file fails only when
            ' printing.
            Dim Head(3) As Byte
            Using fs As New FileStream(Path, FileMode.Open, FileAccess.Read)
                fs.Read(Head, 0, 4)
            End Using
            If Text.Encoding.ASCII.GetString(Head) <> "%PDF" Then Throw New InvalidDataException("Not a PDF document: " & Path)
            FileName = Path
        End Sub

        Public Sub Print(ByVal Settings As PdfPrinterSettings)
            Print(Settings.Settings)
        End Sub

        ''' <summary>Sends the loaded file to the printer's queue (the default queue without a name).</summary>
        Public Sub Print(ByVal Settings As PrinterSettings)
            If FileName Is Nothing Then Throw New InvalidOperationException("No document is loaded.")
            ' The file goes to lp on its standard input: a Windows path (C:\...\x.pdf) is found as
            ' Mono's IOMAP finds it, where lp would not find it by name. Poppler's cairo renders the
            ' pages (Ghostscript's renderer loses the letters of embedded Unicode fonts).
            Dim Args As String = If(String.IsNullOrEmpty(Settings.PrinterName), "", "-d """ & Settings.PrinterName & """ ") & "-o pdftops-renderer=pdftocairo -t """ & IO.Path.GetFileName(FileName.Replace("\", "/")) & """"
            Dim psi As New ProcessStartInfo("lp", Args) With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True, .RedirectStandardInput = True}
            Using p As Process = Process.Start(psi)
                Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                    fs.CopyTo(p.StandardInput.BaseStream)
                End Using
                p.StandardInput.Close()
                Dim Err As String = p.StandardError.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New IOException("lp: " & Err.Trim)
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            FileName = Nothing
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraPdfViewer
    ''' <summary>Shows every page of DocumentFilePath, one under the other, at ZoomFactor.</summary>
    Public Class PdfViewer
        Inherits Panel
        Private ReadOnly Pages As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .BackColor = Color.DimGray}
        Private _DocumentFilePath As String = ""
        Private _ZoomFactor As Single = 100
        ''' <summary>
        ''' Setting this only stores the number, and scrolling the view does not update it, whereas
        ''' DevExpress moves to that page when it is set.
        ''' </summary>
        Public Property CurrentPageNumber As Integer = 1

        Public Sub New()
            Controls.Add(Pages)
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Pages.BringToFront()
        End Sub

        Public Property DocumentFilePath As String
            Get
                Return _DocumentFilePath
            End Get
            Set(value As String)
                _DocumentFilePath = value
                CurrentPageNumber = 1
                ShowPages()
            End Set
        End Property

        Public Property ZoomFactor As Single
            Get
                Return _ZoomFactor
            End Get
            Set(value As Single)
                _ZoomFactor = Math.Max(10, Math.Min(500, value))
                ShowPages()
            End Set
        End Property

        Public ReadOnly Property PageCount As Integer
            Get
                Return Pages.Controls.Count
            End Get
        End Property

        ''' <summary>Renders the pages with pdftoppm at 96 dpi times the zoom.</summary>
        Private Sub ShowPages()
            For Each c As Control In Pages.Controls.Cast(Of Control).ToList()
                c.Dispose()
            Next
            If String.IsNullOrEmpty(_DocumentFilePath) OrElse Not File.Exists(_DocumentFilePath) Then Exit Sub
            Dim Dir As String = Path.Combine(Path.GetTempPath(), "pdfview" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(Dir)
            Try
                ' The file goes on standard input, as to lp above: Mono's IOMAP finds a path with
                ' backslashes, pdftoppm would not.
                Dim psi As New ProcessStartInfo("pdftoppm", "-png -r " & CInt(96 * _ZoomFactor / 100) & " - """ & Path.Combine(Dir, "p") & """") With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardInput = True}
                Using p As Process = Process.Start(psi)
                    Using fs As New FileStream(_DocumentFilePath, FileMode.Open, FileAccess.Read)
                        fs.CopyTo(p.StandardInput.BaseStream)
                    End Using
                    p.StandardInput.Close()
                    Dim Err As String = p.StandardError.ReadToEnd()
                    p.WaitForExit()
                    If p.ExitCode <> 0 Then Throw New IOException("pdftoppm: " & Err.Trim)
                End Using
                For Each f As String In Directory.GetFiles(Dir, "*.png").OrderBy(Function(x) x.Length).ThenBy(Function(x) x)
                    Dim Page As New Bitmap(Image.FromStream(New MemoryStream(File.ReadAllBytes(f))))
                    Pages.Controls.Add(New PictureBox With {.Image = Page, .Size = Page.Size, .Margin = New Padding(10)})
                Next
            Finally
                Directory.Delete(Dir, True)
            End Try
        End Sub

        Public Sub GoToPage(ByVal Number As Integer)
            If PageCount = 0 Then Exit Sub
            CurrentPageNumber = Math.Max(1, Math.Min(PageCount, Number))
            Pages.ScrollControlIntoView(Pages.Controls(CurrentPageNumber - 1))
        End Sub

        ''' <summary>The zoom at which the first page fills the width (or the whole view).</summary>
        Friend Function FitZoom(ByVal Whole As Boolean) As Single
            If PageCount = 0 Then Return _ZoomFactor
            Dim s As Size = Pages.Controls(0).Size
            Dim z As Single = _ZoomFactor * (Pages.ClientSize.Width - 40) / s.Width
            If Whole Then z = Math.Min(z, _ZoomFactor * (Pages.ClientSize.Height - 20) / s.Height)
            Return z
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraPdfViewer.Bars
    Public Class PdfCommandBar
        Inherits DevExpress.XtraBars.Bar
        Public Property Control As PdfViewer
    End Class

    Public Class PdfFileOpenBarItem
        Inherits DevExpress.XtraBars.BarButtonItem
        Public Sub New()
            Caption = "Open"
        End Sub
    End Class
    Public Class PdfFilePrintBarItem
        Inherits DevExpress.XtraBars.BarButtonItem
        Public Sub New()
            Caption = "Print"
        End Sub
    End Class
    Public Class PdfPreviousPageBarItem
        Inherits DevExpress.XtraBars.BarButtonItem
        Public Sub New()
            Caption = "Previous"
        End Sub
    End Class
    Public Class PdfNextPageBarItem
        Inherits DevExpress.XtraBars.BarButtonItem
        Public Sub New()
            Caption = "Next"
        End Sub
    End Class
    Public Class PdfFindTextBarItem
        Inherits DevExpress.XtraBars.BarButtonItem
        Public Sub New()
            Caption = "Find"
        End Sub
    End Class
    Public Class PdfZoomOutBarItem
        Inherits DevExpress.XtraBars.BarButtonItem
        Public Sub New()
            Caption = "Zoom Out"
        End Sub
    End Class
    Public Class PdfZoomInBarItem
        Inherits DevExpress.XtraBars.BarButtonItem
        Public Sub New()
            Caption = "Zoom In"
        End Sub
    End Class
    Public Class PdfExactZoomListBarSubItem
        Inherits DevExpress.XtraBars.BarSubItem
        Public Sub New()
            Caption = "Zoom"
        End Sub
    End Class

    ''' <summary>A fixed zoom in percent; 0 is a zoom mode fitted to the view.</summary>
    Public Class PdfZoomCheckItem
        Inherits DevExpress.XtraBars.BarCheckItem
        Friend ReadOnly Percent As Single
        Friend ReadOnly Whole As Boolean
        Protected Sub New(ByVal Percent As Single, ByVal Caption As String, Optional ByVal Whole As Boolean = False)
            Me.Percent = Percent
            Me.Caption = Caption
            Me.Whole = Whole
        End Sub
    End Class
    Public Class PdfZoom10CheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(10, "10%")
        End Sub
    End Class
    Public Class PdfZoom25CheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(25, "25%")
        End Sub
    End Class
    Public Class PdfZoom50CheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(50, "50%")
        End Sub
    End Class
    Public Class PdfZoom75CheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(75, "75%")
        End Sub
    End Class
    Public Class PdfZoom100CheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(100, "100%")
        End Sub
    End Class
    Public Class PdfZoom125CheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(125, "125%")
        End Sub
    End Class
    Public Class PdfZoom150CheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(150, "150%")
        End Sub
    End Class
    Public Class PdfZoom200CheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(200, "200%")
        End Sub
    End Class
    Public Class PdfZoom400CheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(400, "400%")
        End Sub
    End Class
    Public Class PdfZoom500CheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(500, "500%")
        End Sub
    End Class
    Public Class PdfSetActualSizeZoomModeCheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(100, "Actual Size")
        End Sub
    End Class
    Public Class PdfSetPageLevelZoomModeCheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(0, "Zoom to Page Level", True)
        End Sub
    End Class
    Public Class PdfSetFitWidthZoomModeCheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(0, "Fit Width")
        End Sub
    End Class
    Public Class PdfSetFitVisibleZoomModeCheckItem
        Inherits PdfZoomCheckItem
        Public Sub New()
            MyBase.New(0, "Fit Visible", True)
        End Sub
    End Class

    ''' <summary>Runs the viewer command of each of its bar items when the item is clicked.</summary>
    Public Class PdfBarController
        Inherits Component
        Implements ISupportInitialize
        Public ReadOnly Property BarItems As New List(Of DevExpress.XtraBars.BarItem)
        Public Property Control As PdfViewer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each i As DevExpress.XtraBars.BarItem In BarItems
                AddHandler i.ItemClick, AddressOf Item_Click
            Next
        End Sub

        Private Sub Item_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
            If Control Is Nothing Then Exit Sub
            ' PdfFindTextBarItem has no case here, so Find does nothing, whereas the DevExpress
            ' viewer opens its search panel.
            Select Case True
                Case TypeOf e.Item Is PdfFileOpenBarItem
                    Using Dlg As New OpenFileDialog With {.Filter = "PDF (*.pdf)|*.pdf"}
                        If Dlg.ShowDialog() = DialogResult.OK Then Control.DocumentFilePath = Dlg.FileName
                    End Using
                Case TypeOf e.Item Is PdfFilePrintBarItem
                    If Control.DocumentFilePath = "" Then Exit Sub
                    Using Dlg As New PrintDialog, Processor As New DevExpress.Pdf.PdfDocumentProcessor
                        If Dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                        Processor.LoadDocument(Control.DocumentFilePath)
                        Processor.Print(Dlg.PrinterSettings)
                    End Using
                Case TypeOf e.Item Is PdfPreviousPageBarItem
                    Control.GoToPage(Control.CurrentPageNumber - 1)
                Case TypeOf e.Item Is PdfNextPageBarItem
                    Control.GoToPage(Control.CurrentPageNumber + 1)
                Case TypeOf e.Item Is PdfZoomInBarItem
                    Control.ZoomFactor *= 1.25F
                Case TypeOf e.Item Is PdfZoomOutBarItem
                    Control.ZoomFactor /= 1.25F
                Case TypeOf e.Item Is PdfZoomCheckItem
                    Dim z As PdfZoomCheckItem = DirectCast(e.Item, PdfZoomCheckItem)
                    ' A fit mode becomes a fixed zoom, computed once from the first page and the
                    ' current view size. DevExpress keeps the mode and refits the page when the
                    ' viewer is resized.
                    Control.ZoomFactor = If(z.Percent > 0, z.Percent, Control.FitZoom(z.Whole))
            End Select
        End Sub
    End Class
End Namespace
