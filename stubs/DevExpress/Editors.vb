' Stands in for DevExpress.XtraEditors (XtraForm, XtraMessageBox, the text, button, combo, spin, check
' and radio-group edits, labels, buttons, the split container, the progress bar), its Controls and
' Repository namespaces, and the small pieces of DevExpress.Utils, DevExpress.Data,
' DevExpress.LookAndFeel and DevExpress.Skins that the viewer calls. Each editor is the Windows Forms
' control of the same kind; Properties carries the settings the designers write.
Imports System.ComponentModel

Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum

    Public Enum FormatType
        None = 0
        Numeric = 1
        DateTime = 2
        Custom = 3
    End Enum

    ''' <summary>Appearance settings; when it belongs to a control, Font and colours go to it.</summary>
    Public Class AppearanceObject
        Private ReadOnly Owner As Control
        Private _Font As Font
        Private _BackColor As Color
        Private _ForeColor As Color
        Public ReadOnly Property Options As New AppearanceOptions

        Public Sub New()
        End Sub
        Public Sub New(ByVal Owner As Control)
            Me.Owner = Owner
        End Sub

        Public Property Font As Font
            Get
                Return _Font
            End Get
            Set(value As Font)
                _Font = value
                ' The font reaches the control whatever Options.UseFont says, and colours likewise
                ' ignore UseBackColor and UseForeColor, unlike DevExpress, where each appearance
                ' setting takes effect only when its Use flag is set.
                If Owner IsNot Nothing AndAlso value IsNot Nothing Then Owner.Font = value
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return _BackColor
            End Get
            Set(value As Color)
                _BackColor = value
                If Owner IsNot Nothing Then Owner.BackColor = value
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return _ForeColor
            End Get
            Set(value As Color)
                _ForeColor = value
                If Owner IsNot Nothing Then Owner.ForeColor = value
            End Set
        End Property
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
    End Class

    Public Class FormatInfo
        Public Property FormatType As FormatType
        Public Property FormatString As String = ""
    End Class
End Namespace

Namespace DevExpress.Utils.Menu
    Public Interface IDXMenuManager
    End Interface
End Namespace

Namespace DevExpress.Docs
    Friend Module DocsNamespace
    End Module
End Namespace

Namespace DevExpress.Data
    Public Enum SummaryItemType
        Sum = 0
        Min = 1
        Max = 2
        Count = 3
        Average = 4
        Custom = 5
        None = 6
    End Enum

    Public Class SelectionChangedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub SelectionChangedEventHandler(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)
End Namespace

Namespace DevExpress.LookAndFeel
    ''' <summary>The application-wide look; Windows Forms draws its own, so it holds nothing.</summary>
    Public Class DefaultLookAndFeel
        Inherits Component
    End Class
End Namespace

Namespace DevExpress.Skins
    Public NotInheritable Class SkinManager
        ''' <summary>Skinned form frames: the window manager draws the frames here.</summary>
        Public Shared Sub EnableFormSkins()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Public Class XtraForm
        Inherits Form
    End Class

    Public NotInheritable Class XtraMessageBox
        Public Shared Function Show(ByVal text As String) As DialogResult
            Return MessageBox.Show(text)
        End Function
        Public Shared Function Show(ByVal text As String, ByVal caption As String) As DialogResult
            Return MessageBox.Show(text, caption)
        End Function
        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(text, caption, buttons)
        End Function
        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function
        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
        End Function
    End Class

    Public Enum LabelAutoSizeMode
        [Default] = 0
        None = 1
        Horizontal = 2
        Vertical = 3
    End Enum

    Public Class SimpleButton
        Inherits Button
        Public Property StyleController As Object
    End Class

    Public Class LabelControl
        Inherits Label
        Public ReadOnly Property Appearance As Utils.AppearanceObject
        Public Property StyleController As Object
        ''' <summary>
        ''' The mode is only stored, and AutoSize stays True from the constructor, so None does not
        ''' give a fixed-size label as it does in DevExpress.
        ''' </summary>
        Public Property AutoSizeMode As LabelAutoSizeMode

        Public Sub New()
            Appearance = New Utils.AppearanceObject(Me)
            AutoSize = True
        End Sub
    End Class

    Public Class TextEdit
        Inherits TextBox
        Public ReadOnly Property Properties As Repository.RepositoryItemTextEdit
        Public Property StyleController As Object
        Public Property MenuManager As Object

        Public Sub New()
            Properties = New Repository.RepositoryItemTextEdit(Me)
        End Sub

        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString)
            End Set
        End Property
    End Class

    ''' <summary>A text edit with its editor buttons at the right; a click raises ButtonClick.</summary>
    Public Class ButtonEdit
        Inherits TextEdit
        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemButtonEdit
        Public Event ButtonClick(ByVal sender As Object, ByVal e As Controls.ButtonPressedEventArgs)

        Public Sub New()
            Properties = New Repository.RepositoryItemButtonEdit(Me)
        End Sub

        Friend Sub AddButton(ByVal Button As Controls.EditorButton)
            ' Every editor button shows the same "..." text whatever its Kind, unlike DevExpress,
            ' which draws the glyph of the button's predefined kind.
            Dim b As New Button With {.Text = "...", .Dock = DockStyle.Right, .Width = 22, .Cursor = Cursors.Default}
            AddHandler b.Click, Sub() RaiseEvent ButtonClick(Me, New Controls.ButtonPressedEventArgs(Button))
            Controls.Add(b)
        End Sub
    End Class

    Public Class ComboBoxEdit
        Inherits ComboBox
        Public ReadOnly Property Properties As Repository.RepositoryItemComboBox
        Public Property StyleController As Object
        Public Property MenuManager As Object

        Public Sub New()
            Properties = New Repository.RepositoryItemComboBox(Me)
        End Sub

        Public Property EditValue As Object
            Get
                Return If(SelectedItem, CObj(Text))
            End Get
            Set(value As Object)
                Dim i As Integer = Items.IndexOf(value)
                If i >= 0 Then SelectedIndex = i Else Text = If(value Is Nothing, "", value.ToString)
            End Set
        End Property
    End Class

    Public Class SpinEdit
        Inherits NumericUpDown
        Public ReadOnly Property Properties As Repository.RepositoryItemSpinEdit
        Public Property StyleController As Object
        Public Property MenuManager As Object

        Public Sub New()
            Properties = New Repository.RepositoryItemSpinEdit(Me)
        End Sub

        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                ' Only Maximum is ever set and NumericUpDown's Minimum stays 0, so the range is 0
                ' to 100 until MaxValue is set, and a value outside the range, or Nothing, throws
                ' here. DevExpress's SpinEdit, whose MinValue and MaxValue both default to 0, sets
                ' no range then.
                Me.Value = CDec(value)
            End Set
        End Property
    End Class

    Public Class CheckEdit
        Inherits CheckBox
        Public ReadOnly Property Properties As Repository.RepositoryItemCheckEdit
        Public Property StyleController As Object
        Public Property MenuManager As Object
        Public Property AutoSizeInLayoutControl As Boolean

        Public Sub New()
            Properties = New Repository.RepositoryItemCheckEdit(Me)
        End Sub

        Public Property EditValue As Object
            Get
                Return Checked
            End Get
            Set(value As Object)
                Checked = CBool(value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A radio button per item of Properties.Items, side by side when the box is too low to stack
    ''' them. EditValue is the Value of the checked item.
    ''' </summary>
    Public Class RadioGroup
        Inherits Panel
        Public ReadOnly Property Properties As Repository.RepositoryItemRadioGroup
        Public Property StyleController As Object
        Public Property MenuManager As Object
        Public Event SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Private ReadOnly Buttons As New List(Of RadioButton)
        Private _SelectedIndex As Integer = -1

        Public Sub New()
            Properties = New Repository.RepositoryItemRadioGroup(Me)
        End Sub

        Friend Sub RebuildButtons()
            Controls.Clear()
            Buttons.Clear()
            For Each Item As Controls.RadioGroupItem In Properties.Items
                Dim rb As New RadioButton With {.Text = Item.Description, .Enabled = Item.Enabled, .AutoSize = False}
                AddHandler rb.CheckedChanged, AddressOf Radio_CheckedChanged
                Buttons.Add(rb)
                Controls.Add(rb)
            Next
            If _SelectedIndex >= 0 AndAlso _SelectedIndex < Buttons.Count Then Buttons(_SelectedIndex).Checked = True
            OnLayout(New LayoutEventArgs(Me, ""))
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If Buttons.Count = 0 Then Exit Sub
            Dim Across As Boolean = ClientSize.Height < Buttons.Count * 20
            For i As Integer = 0 To Buttons.Count - 1
                If Across Then
                    Dim w As Integer = ClientSize.Width \ Buttons.Count
                    Buttons(i).Bounds = New Rectangle(i * w + 2, 0, w - 4, ClientSize.Height)
                Else
                    Dim h As Integer = ClientSize.Height \ Buttons.Count
                    Buttons(i).Bounds = New Rectangle(2, i * h, ClientSize.Width - 4, h)
                End If
            Next
        End Sub

        Private Sub Radio_CheckedChanged(sender As Object, e As EventArgs)
            Dim rb As RadioButton = DirectCast(sender, RadioButton)
            If rb.Checked Then SelectedIndex = Buttons.IndexOf(rb)
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return _SelectedIndex
            End Get
            Set(value As Integer)
                If value = _SelectedIndex Then Exit Property
                _SelectedIndex = value
                If value >= 0 AndAlso value < Buttons.Count Then Buttons(value).Checked = True
                If value < 0 Then Buttons.ForEach(Sub(b) b.Checked = False)
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                If _SelectedIndex < 0 OrElse _SelectedIndex >= Properties.Items.Count Then Return Nothing
                Return Properties.Items(_SelectedIndex).Value
            End Get
            Set(value As Object)
                Dim Found As Integer = -1
                For i As Integer = 0 To Properties.Items.Count - 1
                    If Object.Equals(Properties.Items(i).Value, value) Then Found = i : Exit For
                Next
                SelectedIndex = Found
            End Set
        End Property
    End Class

    Public Class ProgressBarControl
        Inherits ProgressBar
        Public ReadOnly Property Properties As New Repository.RepositoryItemProgressBar
    End Class

    ''' <summary>Two panels; Panel1 keeps its width when the container grows, as DevExpress does.</summary>
    Public Class SplitContainerControl
        Inherits SplitContainer
        Implements ISupportInitialize

        Public Sub New()
            FixedPanel = FixedPanel.Panel1
        End Sub

        Private Pending As Integer = -1

        ''' <summary>Panel1's width; set while the container is still too small, it waits until it fits.</summary>
        Public Property SplitterPosition As Integer
            Get
                Return SplitterDistance
            End Get
            Set(value As Integer)
                Pending = value
                ApplyPosition()
            End Set
        End Property

        Private Sub ApplyPosition()
            If Pending >= 0 AndAlso Width > Pending + Panel2MinSize + SplitterWidth Then
                SplitterDistance = Pending
                Pending = -1
            End If
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            ApplyPosition()
        End Sub

        Private Sub BeginInitSplit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInitSplit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Glyph = 0
        Close = 1
        Right = 2
        Left = 3
        Up = 4
        Down = 5
        Ellipsis = 6
        Combo = 7
        DropDown = 8
        Plus = 9
        Minus = 10
        Redo = 11
        Undo = 12
        Delete = 13
        OK = 14
        Search = 15
        Clear = 16
    End Enum

    Public Enum TextEditStyles
        Standard = 0
        DisableTextEditor = 1
        HideTextEditor = 2
    End Enum

    Public Class EditorButton
        Public Property Kind As ButtonPredefines = ButtonPredefines.Ellipsis
        Public Sub New()
        End Sub
        Public Sub New(ByVal Kind As ButtonPredefines)
            Me.Kind = Kind
        End Sub
    End Class

    Public Class EditorButtonCollection
        Inherits List(Of EditorButton)
        Private ReadOnly Owner As ButtonEdit

        Friend Sub New(ByVal Owner As ButtonEdit)
            Me.Owner = Owner
        End Sub

        Public Shadows Sub AddRange(ByVal Buttons As EditorButton())
            MyBase.AddRange(Buttons)
            If Owner IsNot Nothing Then
                For Each b As EditorButton In Buttons
                    Owner.AddButton(b)
                Next
            End If
        End Sub
    End Class

    Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As EditorButton
        Public Sub New(ByVal Button As EditorButton)
            Me.Button = Button
        End Sub
    End Class

    Public Class RadioGroupItem
        Public Property Value As Object
        Public Property Description As String
        Public Property Enabled As Boolean = True
        Public Sub New()
        End Sub
        Public Sub New(ByVal Value As Object, ByVal Description As String)
            Me.Value = Value
            Me.Description = Description
        End Sub
        Public Sub New(ByVal Value As Object, ByVal Description As String, ByVal Enabled As Boolean)
            Me.New(Value, Description)
            Me.Enabled = Enabled
        End Sub
    End Class

    Public Class RadioGroupItemCollection
        Inherits List(Of RadioGroupItem)
        Private ReadOnly Owner As RadioGroup

        Friend Sub New(ByVal Owner As RadioGroup)
            Me.Owner = Owner
        End Sub

        Public Shadows Sub AddRange(ByVal Items As RadioGroupItem())
            MyBase.AddRange(Items)
            Owner.RebuildButtons()
        End Sub

        Public Shadows Sub Add(ByVal Item As RadioGroupItem)
            MyBase.Add(Item)
            Owner.RebuildButtons()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    ''' <summary>The settings of an editor, kept apart from the control as DevExpress does.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Protected ReadOnly Box As TextBox
        Public ReadOnly Property Appearance As Utils.AppearanceObject

        Public Sub New()
            Appearance = New Utils.AppearanceObject
        End Sub
        Friend Sub New(ByVal Box As TextBox)
            Me.Box = Box
            Appearance = New Utils.AppearanceObject(Box)
        End Sub

        Public Property [ReadOnly] As Boolean
            Get
                Return Box.ReadOnly
            End Get
            Set(value As Boolean)
                Box.ReadOnly = value
                If value Then Box.BackColor = If(Appearance.Options.UseBackColor, Appearance.BackColor, SystemColors.Control)
            End Set
        End Property
        Public Property PasswordChar As Char
            Get
                Return Box.PasswordChar
            End Get
            Set(value As Char)
                Box.PasswordChar = value
            End Set
        End Property
        Public Property MaxLength As Integer
            Get
                Return Box.MaxLength
            End Get
            Set(value As Integer)
                Box.MaxLength = value
            End Set
        End Property
        Public Property CharacterCasing As CharacterCasing
            Get
                Return Box.CharacterCasing
            End Get
            Set(value As CharacterCasing)
                Box.CharacterCasing = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Public ReadOnly Property Buttons As Controls.EditorButtonCollection
        ''' <summary>
        ''' The style is only stored, so HideTextEditor and DisableTextEditor leave the text box
        ''' shown and editable, unlike DevExpress, which hides the text or makes it read-only.
        ''' </summary>
        Public Property TextEditStyle As Controls.TextEditStyles

        Friend Sub New(ByVal Owner As ButtonEdit)
            MyBase.New(Owner)
            Buttons = New Controls.EditorButtonCollection(Owner)
        End Sub
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItem
        Private ReadOnly Owner As ComboBox
        ''' <summary>
        ''' The collection has no owner, so buttons added here are only kept in the list and none
        ''' appears on the combo, unlike DevExpress, which draws the editor buttons beside the
        ''' drop-down.
        ''' </summary>
        Public ReadOnly Property Buttons As New Controls.EditorButtonCollection(Nothing)
        Public ReadOnly Property Appearance As Utils.AppearanceObject

        Friend Sub New(ByVal Owner As ComboBox)
            Me.Owner = Owner
            Appearance = New Utils.AppearanceObject(Owner)
        End Sub

        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return Owner.Items
            End Get
        End Property

        ''' <summary>DisableTextEditor lets the user only pick from the list.</summary>
        Public Property TextEditStyle As Controls.TextEditStyles
            Get
                Return If(Owner.DropDownStyle = ComboBoxStyle.DropDownList, Controls.TextEditStyles.DisableTextEditor, Controls.TextEditStyles.Standard)
            End Get
            Set(value As Controls.TextEditStyles)
                Dim Text As String = Owner.Text
                Owner.DropDownStyle = If(value = Controls.TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
                If Owner.SelectedIndex < 0 Then Owner.SelectedIndex = Owner.Items.IndexOf(Text)
            End Set
        End Property
    End Class

    Public Class RepositoryItemSpinEdit
        Inherits RepositoryItem
        Private ReadOnly Owner As NumericUpDown
        ''' <summary>
        ''' As with the combo, buttons added here have no owner and never appear on the spin edit.
        ''' </summary>
        Public ReadOnly Property Buttons As New Controls.EditorButtonCollection(Nothing)

        Friend Sub New(ByVal Owner As NumericUpDown)
            Me.Owner = Owner
        End Sub

        Public Property MaxValue As Decimal
            Get
                Return Owner.Maximum
            End Get
            Set(value As Decimal)
                Owner.Maximum = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Private ReadOnly Owner As CheckBox

        Friend Sub New(ByVal Owner As CheckBox)
            Me.Owner = Owner
        End Sub

        Public Property Caption As String
            Get
                Return Owner.Text
            End Get
            Set(value As String)
                Owner.Text = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem
        Public ReadOnly Property Items As Controls.RadioGroupItemCollection

        Friend Sub New(ByVal Owner As RadioGroup)
            Items = New Controls.RadioGroupItemCollection(Owner)
        End Sub
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem
        ''' <summary>
        ''' The flag is only stored; the Windows Forms progress bar shows no text, where DevExpress
        ''' draws the progress as text over the bar when ShowTitle is True.
        ''' </summary>
        Public Property ShowTitle As Boolean
    End Class
End Namespace
