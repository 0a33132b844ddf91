' Stands in for DevExpress.XtraTab: the tab control and its pages, on the Windows Forms TabControl.
' TabPages lists every page, shown or not; a page with PageVisible off leaves the tab strip.
Imports System.ComponentModel

Namespace DevExpress.XtraTab
    ''' <summary>
    ''' Here a page is a Windows Forms TabPage, which DevExpress's XtraTabPage is not, so TabPage
    ''' members that DevExpress does not offer also work on it.
    ''' </summary>
    Public Class XtraTabPage
        Inherits TabPage
        Private _PageVisible As Boolean = True
        Friend TabOwner As XtraTabControl

        Public Property PageVisible As Boolean
            Get
                Return _PageVisible
            End Get
            Set(value As Boolean)
                _PageVisible = value
                TabOwner?.ShowPages()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Unlike DevExpress's page collection, this one can only add and read pages. It has no Remove,
    ''' Insert or Clear, so a page once added stays listed.
    ''' </summary>
    Public Class XtraTabPageCollection
        Implements IEnumerable(Of XtraTabPage)
        Private ReadOnly Owner As XtraTabControl
        Friend ReadOnly All As New List(Of XtraTabPage)

        Friend Sub New(ByVal Owner As XtraTabControl)
            Me.Owner = Owner
        End Sub

        Public Sub AddRange(ByVal Pages As XtraTabPage())
            For Each p As XtraTabPage In Pages
                Add(p)
            Next
        End Sub

        Public Sub Add(ByVal Page As XtraTabPage)
            Page.TabOwner = Owner
            All.Add(Page)
            Owner.ShowPages()
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As XtraTabPage
            Get
                Return All(Index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return All.Count
            End Get
        End Property

        Public Function IndexOf(ByVal Page As XtraTabPage) As Integer
            Return All.IndexOf(Page)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of XtraTabPage) Implements IEnumerable(Of XtraTabPage).GetEnumerator
            Return All.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return All.GetEnumerator()
        End Function
    End Class

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize
        Public Shadows ReadOnly Property TabPages As XtraTabPageCollection

        Public Sub New()
            TabPages = New XtraTabPageCollection(Me)
        End Sub

        ''' <summary>Puts the pages whose PageVisible is on into the tab strip, in their order.</summary>
        Friend Sub ShowPages()
            Dim Selected As TabPage = SelectedTab
            Dim Wanted As List(Of XtraTabPage) = TabPages.All.FindAll(Function(p) p.PageVisible)
            For Each p As TabPage In MyBase.TabPages.Cast(Of TabPage).ToList()
                If Not Wanted.Contains(p) Then MyBase.TabPages.Remove(p)
            Next
            For i As Integer = 0 To Wanted.Count - 1
                If MyBase.TabPages.IndexOf(Wanted(i)) <> i Then
                    MyBase.TabPages.Remove(Wanted(i))
                    MyBase.TabPages.Insert(i, Wanted(i))
                End If
            Next
            If Selected IsNot Nothing AndAlso MyBase.TabPages.Contains(Selected) Then SelectedTab = Selected
        End Sub

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If MyBase.TabPages.Contains(value) Then SelectedTab = value
            End Set
        End Property

        ''' <summary>The index among all pages, shown or not.</summary>
        Public Property SelectedTabPageIndex As Integer
            Get
                Return TabPages.IndexOf(SelectedTabPage)
            End Get
            Set(value As Integer)
                SelectedTabPage = TabPages(value)
            End Set
        End Property

        Private Sub BeginInitTab() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInitTab() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
