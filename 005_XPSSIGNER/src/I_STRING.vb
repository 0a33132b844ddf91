''' <summary>
''' String helpers beside I_FILE and I_IO.
''' </summary>
Module I_STRING

    ''' <summary>
    ''' The first piece before Separator (Left) or the last piece after it (not Left): for
    ''' "C:\spool\12.SPL" and "\" the right part is "12.SPL"; for "printer;copy;True" and ";" the
    ''' left part is "printer". Without the separator the result is Nothing.
    ''' </summary>
    Public Function GetLeftOrRight(ByVal Str As String, ByVal Separator As String, ByVal Left As Boolean) As String
        If Str Is Nothing OrElse Not Str.Contains(Separator) Then Return Nothing
        If Left Then
            Return Str.Substring(0, Str.IndexOf(Separator))
        End If
        Return Str.Substring(Str.LastIndexOf(Separator) + Separator.Length)
    End Function

    ''' <summary>
    ''' A folder path with one "\" at its end; an empty path stays empty.
    ''' </summary>
    Public Function AppendTailSlash(ByVal Path As String) As String
        If String.IsNullOrEmpty(Path) OrElse Path.EndsWith("\") Then Return Path
        Return Path & "\"
    End Function

    ''' <summary>AppendTailSlash under the short name the viewer calls.</summary>
    Public Function ATs(ByVal Path As String) As String
        Return AppendTailSlash(Path)
    End Function

End Module
