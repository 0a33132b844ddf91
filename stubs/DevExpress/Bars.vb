' Stands in for DevExpress.XtraBars: the bar manager, its bars and items. When the manager ends its
' initialisation each bar becomes a tool strip at the top of the manager's Form control (the main
' menu a menu strip), one entry per linked item; clicking an entry raises the item's ItemClick.
Imports System.ComponentModel

Namespace DevExpress.XtraBars
    Public Enum BarDockStyle
        None = 0
        Left = 1
        Top = 2
        Right = 3
        Bottom = 4
        Standalone = 5
    End Enum

    Public Enum BarItemVisibility
        Always = 0
        Never = 1
        OnlyInCustomizing = 2
        OnlyInRuntime = 3
    End Enum

    Public Enum BarItemPaintStyle
        Standard = 0
        Caption = 1
        CaptionInMenu = 2
        CaptionGlyph = 3
    End Enum

    Public Class BarShortcut
        Public ReadOnly Property Key As Keys
        Public Sub New(ByVal Key As Keys)
            Me.Key = Key
        End Sub
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As Object
        Public Sub New(ByVal Item As BarItem, ByVal Link As Object)
            Me.Item = Item
            Me.Link = Link
        End Sub
    End Class

    Public Delegate Sub ItemClickEventHandler(ByVal sender As Object, ByVal e As ItemClickEventArgs)

    Public Class BarItem
        Inherits Component
        Private _Caption As String = ""
        Friend ReadOnly Entries As New List(Of ToolStripItem)
        Public Property Name As String
        Public Property Id As Integer
        Public Property ItemShortcut As BarShortcut
        Public Property Visibility As BarItemVisibility
        Public Property PaintStyle As BarItemPaintStyle
        Public Event ItemClick As ItemClickEventHandler

        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(value As String)
                _Caption = value
                Entries.ForEach(Sub(t) t.Text = value)
            End Set
        End Property

        Public Sub PerformClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me, Nothing))
        End Sub

        ''' <summary>The strip entry of this item: a menu entry in a menu, a button otherwise.</summary>
        Friend Overridable Function CreateEntry(ByVal InMenu As Boolean) As ToolStripItem
            Dim t As ToolStripItem = If(InMenu, CType(New ToolStripMenuItem(Caption), ToolStripItem), New ToolStripButton(Caption))
            If ItemShortcut IsNot Nothing AndAlso InMenu Then DirectCast(t, ToolStripMenuItem).ShortcutKeys = ItemShortcut.Key
            AddHandler t.Click, Sub() PerformClick()
            Entries.Add(t)
            Return t
        End Function
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class BarCheckItem
        Inherits BarItem
    End Class

    Public Class BarEditItem
        Inherits BarItem
        ''' <summary>
        ''' A linked edit item gets a plain button or menu entry with its caption from
        ''' BarItem.CreateEntry, unlike DevExpress, which puts the in-place editor set by Edit on
        ''' the bar.
        ''' </summary>
        Public Property Edit As DevExpress.XtraEditors.Repository.RepositoryItem
    End Class

    ''' <summary>An item that opens a list of its linked items.</summary>
    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As New LinksInfo

        Friend Overrides Function CreateEntry(InMenu As Boolean) As ToolStripItem
            Dim t As ToolStripItem = If(InMenu, CType(New ToolStripMenuItem(Caption), ToolStripItem), New ToolStripDropDownButton(Caption))
            Dim Drop As ToolStripDropDownItem = DirectCast(t, ToolStripDropDownItem)
            For Each l As LinkPersistInfo In LinksPersistInfo
                If l.Item.Visibility <> BarItemVisibility.Never Then
                    If l.BeginGroup AndAlso Drop.DropDownItems.Count > 0 Then Drop.DropDownItems.Add(New ToolStripSeparator)
                    Drop.DropDownItems.Add(l.Item.CreateEntry(True))
                End If
            Next
            Entries.Add(t)
            Return t
        End Function
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
        Public Sub New(ByVal Item As BarItem)
            Me.Item = Item
        End Sub
        Public Sub New(ByVal Item As BarItem, ByVal BeginGroup As Boolean)
            Me.Item = Item
            Me.BeginGroup = BeginGroup
        End Sub
    End Class

    Public Class LinksInfo
        Inherits List(Of LinkPersistInfo)
    End Class

    Public Class OptionsBar
        Public Property MultiLine As Boolean
        Public Property UseWholeRow As Boolean
    End Class

    Public Class Bar
        Inherits Component
        Public Property BarName As String
        Public Property Text As String
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle
        Public ReadOnly Property LinksPersistInfo As New LinksInfo
        Public ReadOnly Property OptionsBar As New OptionsBar
    End Class

    Public Class BarDockControl
        Inherits Control
    End Class

    Public Class BarPropertiesBar
        Public Property AllowLinkLighting As Boolean
        Public Property DefaultGlyphSize As Size
        Public Property DefaultLargeGlyphSize As Size
    End Class

    Public Class BarAndDockingController
        Inherits Component
        Implements ISupportInitialize
        Public ReadOnly Property PropertiesBar As New BarPropertiesBar

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize
        Private Built As Boolean
        Public ReadOnly Property Bars As New List(Of Bar)
        Public ReadOnly Property Items As New List(Of BarItem)
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public ReadOnly Property RepositoryItems As New List(Of DevExpress.XtraEditors.Repository.RepositoryItem)
        Public Property Controller As BarAndDockingController
        Public Property Form As Control
        Public Property MainMenu As Bar
        Public Property MaxItemId As Integer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Puts one strip per bar on Form, the first bar topmost.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Built OrElse Form Is Nothing Then Exit Sub
            Built = True
            For Each b As Bar In Enumerable.Reverse(Bars.OrderBy(Function(x) x.DockRow))
                Dim Strip As ToolStrip = If(b Is MainMenu, New MenuStrip, New ToolStrip)
                ' Every bar is docked at the top whatever its DockStyle, DockRow or DockCol,
                ' unlike DevExpress, which places each bar at its own dock side, row and column.
                Strip.Dock = DockStyle.Top
                For Each l As LinkPersistInfo In b.LinksPersistInfo
                    ' Only Never hides an item here, so an OnlyInCustomizing item is shown at run
                    ' time, unlike DevExpress, which shows it only while the bars are being
                    ' customised.
                    If l.Item.Visibility = BarItemVisibility.Never Then Continue For
                    If l.BeginGroup Then Strip.Items.Add(New ToolStripSeparator)
                    Strip.Items.Add(l.Item.CreateEntry(b Is MainMenu))
                Next
                Form.Controls.Add(Strip)
            Next
        End Sub
    End Class
End Namespace
