' Stands in for DevExpress.XtraGrid: the grid control with its grid view and columns, on a Windows
' Forms DataGridView. Binding a DataTable shows the view's columns (all of the table's when the view
' has none); row handles are the grid's row indexes; column sums show in a footer line.
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace DevExpress.XtraGrid
    Public Class GridControl
        Inherits Panel
        Implements ISupportInitialize
        Friend ReadOnly Table As New DataGridView
        Friend ReadOnly Footer As New Label With {.Dock = DockStyle.Bottom, .Height = 20, .Visible = False, .TextAlign = ContentAlignment.MiddleLeft}
        Private _MainView As Views.Base.BaseView
        Private _DataSource As Object
        Public ReadOnly Property ViewCollection As New List(Of Views.Base.BaseView)
        Public Property MenuManager As Object

        Public Sub New()
            Table.Dock = DockStyle.Fill
            Table.AllowUserToAddRows = False
            Table.AllowUserToDeleteRows = False
            Table.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Table.AutoGenerateColumns = False
            Controls.Add(Table)
            Controls.Add(Footer)
            ' A double click on the rows is one on the grid, as in DevExpress.
            AddHandler Table.DoubleClick, Sub(sender As Object, e As EventArgs) OnDoubleClick(e)
        End Sub

        Public Property MainView As Views.Base.BaseView
            Get
                Return _MainView
            End Get
            Set(value As Views.Base.BaseView)
                _MainView = value
                If value IsNot Nothing Then value.GridControl = Me
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return _DataSource
            End Get
            Set(value As Object)
                _DataSource = value
                DirectCast(_MainView, Views.Grid.GridView).Bind(value)
            End Set
        End Property

        ''' <summary>Previews the shown columns and rows as a printed table.</summary>
        Public Sub ShowPrintPreview()
            Dim Row As Integer = 0
            Dim Doc As New PrintDocument
            AddHandler Doc.BeginPrint, Sub() Row = 0
            AddHandler Doc.PrintPage,
                Sub(sender As Object, e As PrintPageEventArgs)
                    Dim Cols As List(Of DataGridViewColumn) = Table.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
                    Dim w As Single = e.MarginBounds.Width / Math.Max(1, Cols.Count), y As Single = e.MarginBounds.Top
                    Using f As New Font("Arial", 6)
                        For i As Integer = 0 To Cols.Count - 1
                            e.Graphics.DrawString(Cols(i).HeaderText, f, Brushes.Black, New RectangleF(e.MarginBounds.Left + i * w, y, w, 24))
                        Next
                        y += 26
                        While Row < Table.Rows.Count AndAlso y + 12 < e.MarginBounds.Bottom
                            For i As Integer = 0 To Cols.Count - 1
                                e.Graphics.DrawString(CStr(Table.Rows(Row).Cells(Cols(i).Index).FormattedValue), f, Brushes.Black, New RectangleF(e.MarginBounds.Left + i * w, y, w, 12))
                            Next
                            y += 12
                            Row += 1
                        End While
                        If Row >= Table.Rows.Count AndAlso Footer.Visible Then e.Graphics.DrawString(Footer.Text, f, Brushes.Black, e.MarginBounds.Left, y + 4)
                    End Using
                    e.HasMorePages = Row < Table.Rows.Count
                End Sub
            Using Dlg As New PrintPreviewDialog With {.Document = Doc, .WindowState = FormWindowState.Maximized}
                Dlg.ShowDialog()
            End Using
        End Sub

        Private Sub BeginInitGrid() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInitGrid() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Class GridColumn
        Inherits Component
        Private _Caption As String = ""
        Private _VisibleIndex As Integer = -1
        Friend Shown As DataGridViewColumn
        Friend View As Views.Grid.GridView
        Public Property Name As String
        Public Property FieldName As String = ""
        ''' <summary>
        ''' The width is only stored and never reaches the grid column, unlike DevExpress, where it
        ''' sets the column's width.
        ''' </summary>
        Public Property Width As Integer
        Public ReadOnly Property DisplayFormat As New FormatInfoColumn(Me)
        Public ReadOnly Property Summary As GridColumnSummaryItemCollection

        Public Sub New()
            Summary = New GridColumnSummaryItemCollection(Me)
        End Sub

        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(value As String)
                _Caption = value
                If Shown IsNot Nothing Then Shown.HeaderText = HeaderText : Shown.DataGridView?.Invalidate()
                If Summary.Count > 0 Then View?.UpdateFooter()
            End Set
        End Property

        Friend ReadOnly Property HeaderText As String
            Get
                Return If(_Caption = "", FieldName, _Caption)
            End Get
        End Property

        ''' <summary>As in DevExpress, a column is shown when its VisibleIndex is 0 or more.</summary>
        Public Property VisibleIndex As Integer
            Get
                Return _VisibleIndex
            End Get
            Set(value As Integer)
                _VisibleIndex = value
                If Shown IsNot Nothing Then
                    Shown.Visible = value >= 0
                    If value >= 0 Then Shown.DisplayIndex = Math.Min(value, Shown.DataGridView.Columns.Count - 1)
                End If
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _VisibleIndex >= 0
            End Get
            Set(value As Boolean)
                If value = Visible Then Exit Property
                VisibleIndex = If(value, If(View Is Nothing, 0, View.Columns.Where(Function(c) c.Visible).Count), -1)
            End Set
        End Property

        Friend Sub ApplyFormat()
            If Shown Is Nothing Then Exit Sub
            Dim f As String = DisplayFormat.FormatString
            If f.StartsWith("{0:") AndAlso f.EndsWith("}") Then f = f.Substring(3, f.Length - 4)
            Shown.DefaultCellStyle.Format = If(DisplayFormat.FormatType = DevExpress.Utils.FormatType.None, "", f)
        End Sub
    End Class

    ''' <summary>The column's display format, put into the grid column as soon as it changes.</summary>
    Public Class FormatInfoColumn
        Inherits DevExpress.Utils.FormatInfo
        Private ReadOnly Column As GridColumn
        Friend Sub New(ByVal Column As GridColumn)
            Me.Column = Column
        End Sub
        Public Shadows Property FormatType As DevExpress.Utils.FormatType
            Get
                Return MyBase.FormatType
            End Get
            Set(value As DevExpress.Utils.FormatType)
                MyBase.FormatType = value
                Column.ApplyFormat()
            End Set
        End Property
        Public Shadows Property FormatString As String
            Get
                Return MyBase.FormatString
            End Get
            Set(value As String)
                MyBase.FormatString = value
                Column.ApplyFormat()
            End Set
        End Property
    End Class

    Public Class GridColumnSummaryItem
        Public Property SummaryType As DevExpress.Data.SummaryItemType
        Public Property FieldName As String
        Public Property DisplayFormat As String
    End Class

    Public Class GridColumnSummaryItemCollection
        Inherits List(Of GridColumnSummaryItem)
        Private ReadOnly Column As GridColumn
        Friend Sub New(ByVal Column As GridColumn)
            Me.Column = Column
        End Sub

        Public Shadows Function Add(ByVal SummaryType As DevExpress.Data.SummaryItemType, ByVal FieldName As String, ByVal DisplayFormat As String) As GridColumnSummaryItem
            Dim Item As New GridColumnSummaryItem With {.SummaryType = SummaryType, .FieldName = FieldName, .DisplayFormat = DisplayFormat}
            MyBase.Add(Item)
            Column.View?.UpdateFooter()
            Return Item
        End Function
    End Class

    Public Class GridColumnCollection
        Inherits List(Of GridColumn)
        Private ReadOnly View As Views.Grid.GridView
        Friend Sub New(ByVal View As Views.Grid.GridView)
            Me.View = View
        End Sub

        Public Shadows Sub AddRange(ByVal Columns As GridColumn())
            For Each c As GridColumn In Columns
                Add(c)
            Next
        End Sub

        Public Shadows Sub Add(ByVal Column As GridColumn)
            Column.View = View
            MyBase.Add(Column)
        End Sub

        ''' <summary>The column bound to FieldName, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal FieldName As String) As GridColumn
            Get
                Return Find(Function(c) c.FieldName = FieldName)
            End Get
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Property GridControl As GridControl

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Class OptionsBehavior
        Public Property Editable As Boolean = True
    End Class
    Public Class OptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property MultiSelect As Boolean
    End Class
    Public Class OptionsView
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property EnableAppearanceOddRow As Boolean
        ''' <summary>
        ''' Only stored; no filter row appears above the rows, unlike DevExpress, which shows one
        ''' when this is True.
        ''' </summary>
        Public Property ShowAutoFilterRow As Boolean
        Public Property ShowIndicator As Boolean = True
        Public Property ShowFooter As Boolean
        Public Property ColumnAutoWidth As Boolean = True
    End Class

    Public Class GridView
        Inherits Base.BaseView
        Private Binding As Boolean
        Public ReadOnly Property Columns As Columns.GridColumnCollection
        Public ReadOnly Property OptionsBehavior As New OptionsBehavior
        Public ReadOnly Property OptionsSelection As New OptionsSelection
        Public ReadOnly Property OptionsView As New OptionsView
        Public Event SelectionChanged As DevExpress.Data.SelectionChangedEventHandler

        Public Sub New()
            Columns = New Columns.GridColumnCollection(Me)
        End Sub

        Private ReadOnly Property Table As DataGridView
            Get
                Return GridControl.Table
            End Get
        End Property

        ''' <summary>
        ''' Binds the rows: the grid gets one column per view column (per table column when the view
        ''' has none), in VisibleIndex order, and the view's options.
        ''' </summary>
        Friend Sub Bind(ByVal Source As Object)
            Binding = True
            Try
                RemoveHandler Table.SelectionChanged, AddressOf Table_SelectionChanged
                AddHandler Table.SelectionChanged, AddressOf Table_SelectionChanged
                Table.DataSource = Nothing
                Table.Columns.Clear()
                Dim dt As DataTable = TryCast(Source, DataTable)
                If Columns.Count = 0 AndAlso dt IsNot Nothing Then
                    For Each dc As DataColumn In dt.Columns
                        Columns.Add(New Columns.GridColumn With {.FieldName = dc.ColumnName, .Name = "col" & dc.ColumnName, .VisibleIndex = Columns.Count})
                    Next
                End If
                For Each c As Columns.GridColumn In Columns.OrderBy(Function(x) If(x.VisibleIndex < 0, Integer.MaxValue, x.VisibleIndex))
                    c.Shown = New DataGridViewTextBoxColumn With {.DataPropertyName = c.FieldName, .Name = c.FieldName, .HeaderText = c.HeaderText, .Visible = c.Visible}
                    Table.Columns.Add(c.Shown)
                    c.ApplyFormat()
                Next
                ' The view's options reach the grid only while binding, so a change made after
                ' DataSource is set takes effect at the next binding, unlike DevExpress, which
                ' applies it at once.
                Table.ReadOnly = Not OptionsBehavior.Editable
                Table.MultiSelect = OptionsSelection.MultiSelect
                Table.RowHeadersVisible = OptionsView.ShowIndicator
                Table.AutoSizeColumnsMode = If(OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
                If OptionsView.EnableAppearanceOddRow Then Table.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
                Table.DataSource = Source
            Finally
                Binding = False
            End Try
            UpdateFooter()
        End Sub

        Private Sub Table_SelectionChanged(sender As Object, e As EventArgs)
            If Not Binding Then RaiseEvent SelectionChanged(Me, New DevExpress.Data.SelectionChangedEventArgs)
        End Sub

        ''' <summary>One line under the rows: each summed column's caption and formatted sum.</summary>
        Friend Sub UpdateFooter()
            If GridControl Is Nothing Then Exit Sub
            Dim dt As DataTable = TryCast(GridControl.DataSource, DataTable)
            Dim Parts As New List(Of String)
            For Each c As Columns.GridColumn In Columns
                For Each s As Columns.GridColumnSummaryItem In c.Summary
                    If dt Is Nothing OrElse Not dt.Columns.Contains(s.FieldName) Then Continue For
                    ' Every summary item is added up as a sum whatever its SummaryType, so Count,
                    ' Min, Max and Average show a sum too, unlike DevExpress, which computes the
                    ' kind asked for.
                    Dim Sum As Decimal = 0
                    For Each r As DataRow In dt.Rows
                        If Not IsDBNull(r(s.FieldName)) AndAlso IsNumeric(r(s.FieldName)) Then Sum += CDec(r(s.FieldName))
                    Next
                    Parts.Add(c.HeaderText & ": " & String.Format(s.DisplayFormat, Sum))
                Next
            Next
            GridControl.Footer.Text = String.Join("    ", Parts)
            GridControl.Footer.Visible = OptionsView.ShowFooter AndAlso Parts.Count > 0
        End Sub

        Public ReadOnly Property IsFocusedView As Boolean
            Get
                Return GridControl IsNot Nothing AndAlso GridControl.MainView Is Me
            End Get
        End Property

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return Table.SelectedRows.Count
            End Get
        End Property

        ''' <summary>The handles of the selected rows, lowest first.</summary>
        Public Function GetSelectedRows() As Integer()
            Return Table.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).OrderBy(Function(i) i).ToArray()
        End Function

        ''' <summary>The data row shown at RowHandle (rows follow the table's default view, as sorted).</summary>
        Public Function GetDataRow(ByVal RowHandle As Integer) As DataRow
            Dim dt As DataTable = TryCast(GridControl.DataSource, DataTable)
            If dt Is Nothing OrElse RowHandle < 0 OrElse RowHandle >= dt.DefaultView.Count Then Return Nothing
            Return dt.DefaultView(RowHandle).Row
        End Function

        ''' <summary>The focused row's cell of FieldName as shown, or "" with no focused row.</summary>
        Public Function GetFocusedRowCellDisplayText(ByVal FieldName As String) As String
            Dim Row As DataGridViewRow = Table.CurrentRow
            If Row Is Nothing OrElse Not Table.Columns.Contains(FieldName) Then Return ""
            Return If(Row.Cells(FieldName).FormattedValue, "").ToString
        End Function

        Public Function GetFocusedRowCellValue(ByVal FieldName As String) As Object
            Dim Row As DataGridViewRow = Table.CurrentRow
            If Row Is Nothing OrElse Not Table.Columns.Contains(FieldName) Then Return Nothing
            Return Row.Cells(FieldName).Value
        End Function

        Public Sub ClearSelection()
            Table.ClearSelection()
        End Sub

        Public Sub BestFitColumns()
            If Not OptionsView.ColumnAutoWidth Then Table.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        ''' <summary>Rows are not grouped here, so there is nothing to expand.</summary>
        Public Sub ExpandAllGroups()
        End Sub
    End Class
End Namespace
