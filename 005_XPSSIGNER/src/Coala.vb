Imports System.Globalization
Imports System.Resources

''' <summary>
''' Puts the captions of one language on the signer's controls: every key of ResEN or ResGR that
''' names a control of the form becomes that control's Text. Keys naming no control (such as
''' msgPrototipo) are left for the code that reads them.
''' </summary>
Public Class Coala

    Public Enum Language
        Greek = 0
        English = 1
    End Enum

    Private _Lang As Language

    ''' <summary>
    ''' Applies the language to the main window.
    ''' </summary>
    Public Sub New(ByVal Lang As Language)
        Me.New(Lang, frmMain)
    End Sub

    Public Sub New(ByVal Lang As Language, ByVal Root As Control)
        _Lang = Lang
        Apply(Root)
    End Sub

    Public ReadOnly Property Lang As Language
        Get
            Return _Lang
        End Get
    End Property

    Private Sub Apply(ByVal Root As Control)
        Dim Captions As ResourceManager = If(_Lang = Language.Greek, My.Resources.ResGR.ResourceManager, My.Resources.ResEN.ResourceManager)
        For Each Entry As DictionaryEntry In Captions.GetResourceSet(CultureInfo.InvariantCulture, True, True)
            For Each Ctrl As Control In Root.Controls.Find(CStr(Entry.Key), True)
                Ctrl.Text = CStr(Entry.Value)
            Next
        Next
    End Sub

End Class
