' Stands in for PDFTech.PDFDocument, PDFCreationOptions, PDFPage and Canvas of the commercial
' PDFTech library: a document built from a blank or template page, pages loaded from other PDFs,
' text and 2D barcodes drawn on a page, saved to a file. Hands on to PDFsharp.
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PS = PdfSharp.Pdf
Imports PDFTech.Barcodes.Barcode2D

Namespace PDFTech

    Public Enum Charset
        Unicode = 1200
    End Enum

    Public Enum PDFFontStyles
        Regular = 0
    End Enum

    Public Class PDFCreationOptions
        ''' <summary>When set, the document's first page is page TemplatePageNumber of this PDF.</summary>
        Public Property TemplateFileName As String = ""
        Public Property TemplatePageNumber As Integer = 1
        Public Property DefaultCharset As Charset = Charset.Unicode
        ''' <summary>Size of the blank first page: 2 = A4, the size the program asks for.</summary>
        Public Property PageSize As Integer = 2
        ''' <summary>A folder searched first for the fonts that SetActiveFont names.</summary>
        Public Property FontDirectory As String = ""
        Friend MarginLeft, MarginTop, MarginRight, MarginBottom As Double

        Public Sub SetMargin(Left As Double, Top As Double, Right As Double, Bottom As Double)
            MarginLeft = Left : MarginTop = Top : MarginRight = Right : MarginBottom = Bottom
        End Sub
    End Class

    Public Class PDFDocument
        ''' <summary>The licence key of the original library; the stand-in needs none.</summary>
        Public Shared Property License As String
        Public ReadOnly Property FileName As String
        Public ReadOnly Property Pages As PDFPages
        Public Property CurrentPage As PDFPage
        Friend Options As PDFCreationOptions
        Friend Doc As New PS.PdfDocument
        Friend ActiveFont As XFont

        Public Sub New(FileName As String, Options As PDFCreationOptions)
            Me.FileName = FileName
            Me.Options = If(Options, New PDFCreationOptions)
            Pages = New PDFPages(Me)
            FontFinder.Use(Me.Options.FontDirectory)
            If Me.Options.TemplateFileName <> "" Then
                LoadPdf(Me.Options.TemplateFileName, Me.Options.TemplatePageNumber, Me.Options.TemplatePageNumber, "")
            Else
                Dim page = Doc.AddPage()
                page.Size = PdfSharp.PageSize.A4
                CurrentPage = New PDFPage(Me, page)
            End If
        End Sub

        ''' <summary>Appends pages FromPage to ToPage (1-based) of a PDF; the last becomes current.</summary>
        Public Sub LoadPdf(File As String, FromPage As Integer, ToPage As Integer, Password As String)
            Using src = PS.IO.PdfReader.Open(File, Password, PS.IO.PdfDocumentOpenMode.Import)
                For p As Integer = FromPage To ToPage
                    CurrentPage = New PDFPage(Me, Doc.AddPage(src.Pages(p - 1)))
                Next
            End Using
        End Sub

        ''' <summary>Appends every page of a PDF.</summary>
        Public Sub LoadPdf(File As String, Password As String)
            Dim count As Integer
            Using src = PS.IO.PdfReader.Open(File, Password, PS.IO.PdfDocumentOpenMode.InformationOnly)
                count = src.PageCount
            End Using
            LoadPdf(File, 1, count, Password)
        End Sub

        Public Sub Save()
            ' PDFsharp marks every page it draws on as a transparency group, and CUPS then prints the
            ' page as one picture (no text); nothing drawn here is transparent.
            Doc.Options.ColorMode = PS.PdfColorMode.Undefined
            Doc.Save(FileName)
        End Sub
    End Class

    Public Class PDFPages
        Private ReadOnly Owner As PDFDocument

        Friend Sub New(Owner As PDFDocument)
            Me.Owner = Owner
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As PDFPage
            Get
                Return New PDFPage(Owner, Owner.Doc.Pages(Index))
            End Get
        End Property

        Public Sub Delete(Page As PDFPage)
            Owner.Doc.Pages.Remove(Page.Page)
            If Owner.CurrentPage IsNot Nothing AndAlso Owner.CurrentPage.Page Is Page.Page Then
                Owner.CurrentPage = If(Owner.Doc.PageCount > 0, Item(Owner.Doc.PageCount - 1), Nothing)
            End If
        End Sub
    End Class

    Public Class PDFPage
        Friend ReadOnly Page As PS.PdfPage
        Public ReadOnly Property Body As Canvas

        Friend Sub New(Owner As PDFDocument, Page As PS.PdfPage)
            Me.Page = Page
            Body = New Canvas(Owner, Page)
        End Sub
    End Class

    ''' <summary>Draws on one page; x and y are points from the page's top left, y the baseline.</summary>
    Public Class Canvas
        Private ReadOnly Owner As PDFDocument
        Private ReadOnly Page As PS.PdfPage
        Private CursorY As Double = -1

        Friend Sub New(Owner As PDFDocument, Page As PS.PdfPage)
            Me.Owner = Owner
            Me.Page = Page
        End Sub

        Public Sub SetActiveFont(Name As String, Style As PDFFontStyles, Size As Double)
            Owner.ActiveFont = New XFont(Name, Size, XFontStyleEx.Regular, New XPdfFontOptions(PS.PdfFontEncoding.Unicode))
        End Sub

        ''' <summary>Writes Text with its baseline at (X, Y), turned Angle degrees anticlockwise.</summary>
        Public Sub TextOut(X As Double, Y As Double, Angle As Double, Text As String)
            Using gfx = XGraphics.FromPdfPage(Page, XGraphicsPdfPageOptions.Append)
                If Angle <> 0 Then gfx.RotateAtTransform(-Angle, New XPoint(X, Y))
                gfx.DrawString(Text, Font, XBrushes.Black, X, Y, XStringFormats.BaseLineLeft)
            End Using
        End Sub

        ''' <summary>Writes Text line by line from the margins down, continuing below earlier text.</summary>
        Public Sub AddText(Text As String)
            If CursorY < 0 Then CursorY = Owner.Options.MarginTop
            Using gfx = XGraphics.FromPdfPage(Page, XGraphicsPdfPageOptions.Append)
                For Each line In Text.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
                    CursorY += Font.GetHeight
                    gfx.DrawString(line, Font, XBrushes.Black, Owner.Options.MarginLeft, CursorY, XStringFormats.BaseLineLeft)
                Next
            End Using
        End Sub

        ''' <summary>Draws the QR code's dark modules with its top left corner at (X, Y).</summary>
        Public Sub Add2DBarcode(Code As QRCode, X As Double, Y As Double)
            Dim rows = Code.GetModules()
            Dim m As Double = Code.SymbolSize * 72 / 96 / rows.Count
            Using gfx = XGraphics.FromPdfPage(Page, XGraphicsPdfPageOptions.Append)
                For r As Integer = 0 To rows.Count - 1
                    For c As Integer = 0 To rows(r).Count - 1
                        If rows(r)(c) Then gfx.DrawRectangle(XBrushes.Black, X + c * m, Y + r * m, m, m)
                    Next
                Next
            End Using
        End Sub

        Private ReadOnly Property Font As XFont
            Get
                If Owner.ActiveFont Is Nothing Then SetActiveFont("verdana", PDFFontStyles.Regular, 10)
                Return Owner.ActiveFont
            End Get
        End Property
    End Class

    ''' <summary>Finds a font file by family name: in the document's font folder, then the system's.</summary>
    Friend Class FontFinder
        Implements IFontResolver
        Private Shared ReadOnly Folders As New List(Of String)

        Friend Shared Sub Use(FontDirectory As String)
            SyncLock Folders
                If Folders.Count = 0 Then
                    Folders.AddRange({"/usr/share/fonts", "/usr/local/share/fonts", Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".fonts")})
                    GlobalFontSettings.FontResolver = New FontFinder
                End If
                If FontDirectory <> "" AndAlso Not Folders.Contains(FontDirectory) Then Folders.Insert(0, FontDirectory)
            End SyncLock
        End Sub

        Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim files As New List(Of String)
            SyncLock Folders
                For Each f In Folders.Where(Function(d) Directory.Exists(d))
                    files.AddRange(Directory.GetFiles(f, "*.ttf", SearchOption.AllDirectories))
                Next
            End SyncLock
            ' The family's own file, else DejaVu Sans (it has the Greek letters), else any font.
            Dim found = If(files.FirstOrDefault(Function(x) Path.GetFileNameWithoutExtension(x).Equals(familyName, StringComparison.OrdinalIgnoreCase)),
                        If(files.FirstOrDefault(Function(x) Path.GetFileName(x) = "DejaVuSans.ttf"), files.FirstOrDefault))
            Return If(found Is Nothing, Nothing, New FontResolverInfo(found))
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(faceName)
        End Function
    End Class

End Namespace
