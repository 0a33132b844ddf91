' Stands in for DevExpress.XtraLayout: the layout control, its groups and items. The items keep the
' places the designer gave them; when the control is larger or smaller than at design time, the
' rows and columns of the large items (grids, previews, tab controls) take up the difference and
' the rest keep their size. Item captions and group frames are drawn by the layout control.
Imports System.ComponentModel

Namespace DevExpress.XtraLayout.Utils
    Public Enum LayoutVisibility
        Always = 0
        Never = 1
        OnlyInCustomization = 2
        OnlyInRuntime = 3
    End Enum

    Public Structure Padding
        Public Left As Integer
        Public Right As Integer
        Public Top As Integer
        Public Bottom As Integer
        Public Sub New(ByVal Left As Integer, ByVal Right As Integer, ByVal Top As Integer, ByVal Bottom As Integer)
            Me.Left = Left
            Me.Right = Right
            Me.Top = Top
            Me.Bottom = Bottom
        End Sub
    End Structure
End Namespace

Namespace DevExpress.XtraLayout
    Public Enum SizeConstraintsType
        [Default] = 0
        SupportHorz = 1
        SupportVert = 2
        Custom = 3
    End Enum

    Public MustInherit Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize
        Private _Visibility As Utils.LayoutVisibility
        Private _Text As String = ""
        Friend ParentGroup As LayoutControlGroup
        Friend Bounds As Rectangle

        Public Property Name As String
        Public Property CustomizationFormText As String
        Public Property Location As Point
        Public Property Size As Size
        Public Property Padding As New Utils.Padding(2, 2, 2, 2)
        ''' <summary>
        ''' Spacing is only stored, because Arrange never applies it, whereas DevExpress adds it
        ''' around the item outside its Padding.
        ''' </summary>
        Public Property Spacing As Utils.Padding
        Public Property TextVisible As Boolean = True
        Public Property TextSize As Size
        Public Property TextToControlDistance As Integer = 5
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType
        ''' <summary>
        ''' AllowHotTrack is only stored, so items are not highlighted under the mouse as DevExpress
        ''' highlights them when it is set.
        ''' </summary>
        Public Property AllowHotTrack As Boolean

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = value
                Owner?.Invalidate()
            End Set
        End Property

        ''' <summary>Never and OnlyInCustomization hide the item and its control.</summary>
        Public Property Visibility As Utils.LayoutVisibility
            Get
                Return _Visibility
            End Get
            Set(value As Utils.LayoutVisibility)
                _Visibility = value
                Owner?.PerformLayout()
                Owner?.Invalidate()
            End Set
        End Property

        ''' <summary>Enables or disables the item's control (a group's: all of them).</summary>
        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
                SetEnabled(value)
            End Set
        End Property
        Private _Enabled As Boolean = True

        Friend Overridable Sub SetEnabled(ByVal Value As Boolean)
        End Sub

        Friend ReadOnly Property IsShown As Boolean
            Get
                Return _Visibility = Utils.LayoutVisibility.Always OrElse _Visibility = Utils.LayoutVisibility.OnlyInRuntime
            End Get
        End Property

        Friend Overridable ReadOnly Property Owner As LayoutControl
            Get
                Return ParentGroup?.Owner
            End Get
        End Property

        ''' <summary>Large items take up the extra room: at least 100 pixels along the axis.</summary>
        Friend Overridable Function Stretches(ByVal Across As Boolean) As Boolean
            Return False
        End Function

        Friend Overridable Sub Arrange(ByVal r As Rectangle)
            Bounds = r
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LayoutControlItem
        Inherits BaseLayoutItem
        Public Property Control As Control

        Friend Overrides Sub SetEnabled(Value As Boolean)
            If Control IsNot Nothing Then Control.Enabled = Value
        End Sub

        Friend Overrides Function Stretches(Across As Boolean) As Boolean
            ' Whether an item takes up extra room depends only on a zero MaxSize and a design size
            ' of at least 100 pixels along the axis. SizeConstraintsType and MinSize are ignored,
            ' unlike DevExpress, which sizes items from their constraints. For example, a 300 by
            ' 24 text item stretches across but not down.
            If Across Then Return MaxSize.Width = 0 AndAlso Size.Width >= 100
            Return MaxSize.Height = 0 AndAlso Size.Height >= 100
        End Function

        ''' <summary>The caption takes TextSize's width at the left; the control gets the rest.</summary>
        Friend Overrides Sub Arrange(r As Rectangle)
            MyBase.Arrange(r)
            If Control Is Nothing Then Exit Sub
            Dim Inner As New Rectangle(r.Left + Padding.Left, r.Top + Padding.Top, r.Width - Padding.Left - Padding.Right, r.Height - Padding.Top - Padding.Bottom)
            If TextVisible AndAlso Text <> "" Then
                Dim w As Integer = If(TextSize.Width > 0, TextSize.Width, TextRenderer.MeasureText(Text, Control.Font).Width) + TextToControlDistance
                Inner = New Rectangle(Inner.Left + w, Inner.Top, Math.Max(0, Inner.Width - w), Inner.Height)
            End If
            ' Single-line editors keep their own height, centred in the item.
            If TypeOf Control Is TextBoxBase AndAlso Not DirectCast(Control, TextBoxBase).Multiline OrElse TypeOf Control Is ComboBox OrElse TypeOf Control Is NumericUpDown Then
                Dim h As Integer = Control.PreferredSize.Height
                Inner = New Rectangle(Inner.Left, Inner.Top + Math.Max(0, (Inner.Height - h) \ 2), Inner.Width, Math.Min(h, Inner.Height))
            End If
            Control.Bounds = Inner
        End Sub
    End Class

    Public Class EmptySpaceItem
        Inherits BaseLayoutItem
        Public Sub New()
            TextVisible = False
        End Sub
    End Class

    Public Class LayoutItemCollection
        Inherits List(Of BaseLayoutItem)
        Private ReadOnly Group As LayoutControlGroup

        Friend Sub New(ByVal Group As LayoutControlGroup)
            Me.Group = Group
        End Sub

        Public Shadows Sub AddRange(ByVal Items As BaseLayoutItem())
            For Each i As BaseLayoutItem In Items
                Add(i)
            Next
        End Sub

        Public Shadows Sub Add(ByVal Item As BaseLayoutItem)
            Item.ParentGroup = Group
            MyBase.Add(Item)
        End Sub
    End Class

    Public Class LayoutControlGroup
        Inherits BaseLayoutItem
        Friend RootOf As LayoutControl
        Public ReadOnly Property Items As LayoutItemCollection
        Public ReadOnly Property AppearanceGroup As New DevExpress.Utils.AppearanceObject
        Public Property GroupBordersVisible As Boolean = True
        Public Property EnableIndentsWithoutBorders As DevExpress.Utils.DefaultBoolean

        Public Sub New()
            Items = New LayoutItemCollection(Me)
            Padding = New Utils.Padding(5, 5, 5, 5)
        End Sub

        Friend Overrides Sub SetEnabled(Value As Boolean)
            Items.ForEach(Sub(i) i.SetEnabled(Value))
        End Sub

        Friend Overrides ReadOnly Property Owner As LayoutControl
            Get
                Return If(RootOf, MyBase.Owner)
            End Get
        End Property

        Friend ReadOnly Property HasFrame As Boolean
            Get
                Return GroupBordersVisible AndAlso (RootOf Is Nothing OrElse TextVisible)
            End Get
        End Property

        Friend Overrides Function Stretches(Across As Boolean) As Boolean
            Return Items.Exists(Function(i) i.IsShown AndAlso i.Stretches(Across))
        End Function

        ''' <summary>
        ''' Lays the items out inside the frame. Along each axis a point at design position x moves
        ''' to x + extra * (the part of 0..x covered by stretching items) / (all of it they cover).
        ''' </summary>
        Friend Overrides Sub Arrange(r As Rectangle)
            MyBase.Arrange(r)
            Dim Frame As Integer = If(HasFrame, 3, 0)
            Dim Caption As Integer = If(HasFrame AndAlso TextVisible, 21, Frame)
            Dim Inner As New Rectangle(r.Left + Padding.Left + Frame, r.Top + Padding.Top + Caption,
                                       r.Width - Padding.Left - Padding.Right - 2 * Frame, r.Height - Padding.Top - Padding.Bottom - Caption - Frame)
            Dim Shown As List(Of BaseLayoutItem) = Items.FindAll(Function(i) i.IsShown)
            For Each i As BaseLayoutItem In Items
                If Not i.IsShown Then HideControls(i)
            Next
            If Shown.Count = 0 Then Exit Sub
            Dim mx As Func(Of Integer, Integer) = AxisMap(Shown, True, Inner.Width)
            Dim my As Func(Of Integer, Integer) = AxisMap(Shown, False, Inner.Height)
            For Each i As BaseLayoutItem In Shown
                Dim x1 As Integer = mx(i.Location.X), x2 As Integer = mx(i.Location.X + i.Size.Width)
                Dim y1 As Integer = my(i.Location.Y), y2 As Integer = my(i.Location.Y + i.Size.Height)
                If TypeOf i Is LayoutControlItem AndAlso DirectCast(i, LayoutControlItem).Control IsNot Nothing Then DirectCast(i, LayoutControlItem).Control.Visible = True
                i.Arrange(New Rectangle(Inner.Left + x1, Inner.Top + y1, Math.Max(0, x2 - x1), Math.Max(0, y2 - y1)))
            Next
        End Sub

        ''' <summary>The controls of a hidden item, and of every item of a hidden group.</summary>
        Private Shared Sub HideControls(ByVal i As BaseLayoutItem)
            If TypeOf i Is LayoutControlItem AndAlso DirectCast(i, LayoutControlItem).Control IsNot Nothing Then DirectCast(i, LayoutControlItem).Control.Visible = False
            If TypeOf i Is LayoutControlGroup Then
                For Each c As BaseLayoutItem In DirectCast(i, LayoutControlGroup).Items
                    HideControls(c)
                Next
            End If
        End Sub

        Private Shared Function AxisMap(ByVal Shown As List(Of BaseLayoutItem), ByVal Across As Boolean, ByVal Actual As Integer) As Func(Of Integer, Integer)
            Dim Spans As New List(Of Point)
            Dim Design As Integer = 0
            For Each i As BaseLayoutItem In Shown
                Dim a As Integer = If(Across, i.Location.X, i.Location.Y)
                Dim b As Integer = a + If(Across, i.Size.Width, i.Size.Height)
                Design = Math.Max(Design, b)
                If i.Stretches(Across) Then Spans.Add(New Point(a, b))
            Next
            If Design = 0 Then Return Function(x) x
            Dim Covered As Func(Of Integer, Integer) =
                Function(x)
                    Dim Total As Integer = 0, Reach As Integer = Integer.MinValue
                    For Each s As Point In Spans.OrderBy(Function(p) p.X)
                        Dim a As Integer = Math.Max(s.X, Reach), b As Integer = Math.Min(s.Y, x)
                        If b > a Then Total += b - a
                        Reach = Math.Max(Reach, s.Y)
                    Next
                    Return Total
                End Function
            Dim All As Integer = Covered(Design)
            If All = 0 Then Return Function(x) CInt(x * CDbl(Actual) / Design)
            Return Function(x) x + CInt((Actual - Design) * CDbl(Covered(x)) / All)
        End Function

        Friend Sub Paint(ByVal g As Graphics, ByVal Font As Font)
            If Not IsShown Then Exit Sub
            If HasFrame Then
                Dim f As Font = If(AppearanceGroup.Options.UseFont AndAlso AppearanceGroup.Font IsNot Nothing, AppearanceGroup.Font, Font)
                ' The group frame is a plain rectangle with the caption just inside its top edge,
                ' not the skinned group painting that DevExpress draws.
                g.DrawRectangle(SystemPens.ControlDark, Bounds.Left + Padding.Left, Bounds.Top + Padding.Top, Bounds.Width - Padding.Left - Padding.Right - 1, Bounds.Height - Padding.Top - Padding.Bottom - 1)
                If TextVisible Then TextRenderer.DrawText(g, Text, f, New Point(Bounds.Left + Padding.Left + 4, Bounds.Top + Padding.Top + 3), SystemColors.ControlText)
            End If
            For Each i As BaseLayoutItem In Items
                If Not i.IsShown Then Continue For
                If TypeOf i Is LayoutControlGroup Then
                    DirectCast(i, LayoutControlGroup).Paint(g, Font)
                ElseIf TypeOf i Is LayoutControlItem AndAlso i.TextVisible AndAlso i.Text <> "" Then
                    Dim r As Rectangle = i.Bounds
                    TextRenderer.DrawText(g, i.Text, Font, New Rectangle(r.Left + i.Padding.Left, r.Top, r.Width, r.Height), SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
                End If
            Next
        End Sub
    End Class

    Public Class OptionsCustomizationForm
        ''' <summary>
        ''' This is only stored, because this stub has no customization form, so the layout cannot
        ''' be rearranged at run time as the DevExpress control allows.
        ''' </summary>
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle?
    End Class

    Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize
        Private _Root As LayoutControlGroup
        Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationForm

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Property Root As LayoutControlGroup
            Get
                Return _Root
            End Get
            Set(value As LayoutControlGroup)
                _Root = value
                If value IsNot Nothing Then value.RootOf = Me
                PerformLayout()
            End Set
        End Property

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If _Root IsNot Nothing Then _Root.Arrange(ClientRectangle)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _Root IsNot Nothing Then _Root.Paint(e.Graphics, Font)
        End Sub

        Private Sub BeginInitLayout() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInitLayout() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub
    End Class
End Namespace
