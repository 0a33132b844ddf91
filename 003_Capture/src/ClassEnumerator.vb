''' <summary>
''' Steps through the Description list of an OC by index. The index starts at -1, so MoveNext must
''' run before Current reads an item, and Reset rewinds to that start.
''' </summary>
Public Class ClassEnumerator
    Private _List As OC
    Private _index As Integer

    Public Sub New(ByVal List As OC)
        _List = List
        _index = -1
    End Sub

    Public Sub Reset()
        _index = -1
    End Sub
    Public ReadOnly Property Current As Object
        Get
            Return _List.Description(_index)
        End Get
    End Property

    Public Function MoveNext() As Boolean
        _index += 1
        If _index < _List.Description.Count() Then
            Return True
        End If
        Return False
    End Function

End Class
