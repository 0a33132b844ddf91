Module Lexicon

    ''' <summary>
    ''' Each character here pairs by index with the code at the same position in WinOpera. Both hold
    ''' 107 entries and must keep the same length and order.
    ''' </summary>
    Private Win1253 As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyzΑΒΓΔΕΖΗΘΙΚΛΜΝΞΟΠΡΣΤΥΦΧΨΩαβγδεζηθικλμνξοπρστυφχψωάέήίόύώ"
    Private WinOpera As Int32() = {61663, 61662, 61661, 61660, 61659, 61658, 61657, 61656, 61655, 61654, 61653, _
                                   61652, 61651, 61650, 61649, 61648, 61647, 61646, 61645, 61644, 61643, 61642, _
                                   61641, 61640, 61639, 61638, 61631, 61630, 61629, 61628, 61627, 61626, 61625, _
                                   61624, 61623, 61622, 61621, 61620, 61619, 61618, 61617, 61616, 61615, 61614, _
                                   61613, 61612, 61611, 61610, 61609, 61608, 61607, 61606, 61535, 61534, 61533, _
                                   61532, 61531, 61530, 61529, 61528, 61527, 61526, 61525, 61524, 61523, 61522, _
                                   61521, 61520, 61519, 61517, 61516, 61515, 61514, 61513, 61512, 61511, 61503, _
                                   61502, 61501, 61500, 61499, 61498, 61497, 61496, 61495, 61494, 61493, 61492, _
                                   61491, 61490, 61489, 61488, 61487, 61485, 61484, 61483, 61482, 61481, 61480, _
                                   61479, 61508, 61507, 61506, 61505, 61476, 61475, 61474}
    ''' <summary>
    ''' Each character is looked up in WinOpera by its UTF-16 code and replaced by the Win1253
    ''' character at that index; a character not in WinOpera (a space, a digit) is kept as it is.
    ''' </summary>
    Public Function OperaToWin(ByRef str As String) As String

        OperaToWin = ""
        Dim i As Integer = 0
        For pos As Integer = 0 To str.Length - 1
            ' IndexOf returns the first match, so a code repeated in WinOpera would map only to
            ' its first position.
            i = Array.IndexOf(WinOpera, AscW(str.Substring(pos, 1)))
            If i <> -1 Then
                OperaToWin &= Win1253.Substring(i, 1)
            Else
                OperaToWin &= str.Substring(pos, 1)
            End If
        Next
    End Function

End Module
