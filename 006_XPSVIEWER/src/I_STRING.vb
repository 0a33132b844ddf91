''' <summary>
''' String helpers beside I_FILE.
''' </summary>
Module I_STRING

    ''' <summary>
    ''' Appends a tail slash: a folder path with one "\" at its end; an empty path stays empty
    ''' (the signer's I_STRING.AppendTailSlash under a short name).
    ''' </summary>
    Public Function ATs(ByVal Path As String) As String
        If String.IsNullOrEmpty(Path) OrElse Path.EndsWith("\") Then Return Path
        Return Path & "\"
    End Function

End Module
