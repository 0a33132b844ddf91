' Stand-in for Microsoft.VisualBasic.PowerPacks (PowerPacks.Vs.dll, not to be had on Mono): the
' ShapeContainer that hosts shapes on a form and the LineShape it draws, with the members the
' designers of 003 (frmTraining) and 005 (frmMain) use.
Namespace Microsoft.VisualBasic.PowerPacks

    ''' <summary>
    ''' A shape drawn by its ShapeContainer; Enabled and Visible redraw the container.
    ''' </summary>
    Public MustInherit Class Shape
        Inherits System.ComponentModel.Component

        Private _Enabled As Boolean = True
        Private _Visible As Boolean = True
        Public Property Name As String
        Public Property Parent As ShapeContainer
        Public Property BorderColor As Color = SystemColors.WindowText
        Public Property BorderWidth As Integer = 1

        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
                If Parent IsNot Nothing Then Parent.Invalidate()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                If Parent IsNot Nothing Then Parent.Invalidate()
            End Set
        End Property

        Protected Friend MustOverride Sub Draw(g As Graphics)
    End Class

    ''' <summary>
    ''' A straight line from (X1, Y1) to (X2, Y2) in its container's coordinates; grey when disabled.
    ''' </summary>
    Public Class LineShape
        Inherits Shape

        Public Property X1 As Integer
        Public Property Y1 As Integer
        Public Property X2 As Integer
        Public Property Y2 As Integer

        Protected Friend Overrides Sub Draw(g As Graphics)
            Using P As New Pen(If(Enabled, BorderColor, SystemColors.GrayText), BorderWidth)
                g.DrawLine(P, X1, Y1, X2, Y2)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' The list of shapes of a container; adding a shape joins it to the container.
    ''' </summary>
    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)

        Private ReadOnly Owner As ShapeContainer

        Public Sub New(Owner As ShapeContainer)
            Me.Owner = Owner
        End Sub

        Public Sub AddRange(Shapes As Shape())
            For Each S As Shape In Shapes
                Add(S)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Shape)
            item.Parent = Owner
            MyBase.InsertItem(index, item)
            Owner.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' A transparent control, docked over its parent by default and kept behind the parent's other
    ''' controls so they stay clickable, that paints its visible shapes.
    ''' </summary>
    Public Class ShapeContainer
        Inherits UserControl

        Public ReadOnly Property Shapes As ShapeCollection

        Public Sub New()
            Shapes = New ShapeCollection(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer, True)
            BackColor = Color.Transparent
            Dock = DockStyle.Fill
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent IsNot Nothing Then SendToBack()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each S As Shape In Shapes
                If S.Visible Then S.Draw(e.Graphics)
            Next
        End Sub
    End Class
End Namespace
