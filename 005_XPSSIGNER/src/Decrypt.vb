''' <summary>
''' Holds two license routines that share `frmMain` state. `TDecrypt` picks one of ten key strings
''' from the input's last character, chosen by license type and, for `Simple`, by `frmMain.MARKET`.
''' It subtracts that key digit by digit, without borrow, from the other characters. It returns the
''' result only if its digit sum mod 10 equals that last character, else "ERROR". `IsValidSerial`
''' cuts the serial to 11 characters and flags the 88/99 demo serials through `frmMain.IsDemo`. It
''' maps Greek look-alike letters in the three-letter prefix to Latin, then accepts, rejects, or
''' rewrites the serial in place.
''' </summary>
Module Decrypt

    ''' <summary>
    ''' Chooses which table of ten key strings `TDecrypt` loads.
    ''' </summary>
    Enum LicenseType As Integer
        Simple
        ElectronicInvoicing
    End Enum

    Function TDecrypt(ByVal iString As String, ByVal LicType As LicenseType) As Object
        Dim VAlUE, I, J, k As Short, Password As String, RPas As String
        Dim Sum As Short
        Dim WordKey(9) As String
        ' If `Simple` is requested and `MARKET` matches neither listed market, no `WordKey` entry
        ' is assigned.
        Select Case LicType
            Case LicenseType.Simple
                Select Case frmMain.MARKET
                    Case frmMain._Markt.GREEK
                        WordKey(0) = "<GREEK_KEY_0>"
                        WordKey(1) = "<GREEK_KEY_1>"
                        WordKey(2) = "<GREEK_KEY_2>"
                        WordKey(3) = "<GREEK_KEY_3>"
                        WordKey(4) = "<GREEK_KEY_4>"
                        WordKey(5) = "<GREEK_KEY_5>"
                        WordKey(6) = "<GREEK_KEY_6>"
                        WordKey(7) = "<GREEK_KEY_7>"
                        WordKey(8) = "<GREEK_KEY_8>"
                        WordKey(9) = "<GREEK_KEY_9>"
                    Case frmMain._Markt.ZIMBABUE
                        WordKey(0) = "<ZIMBABUE_KEY_0>"
                        WordKey(1) = "<ZIMBABUE_KEY_1>"
                        WordKey(2) = "<ZIMBABUE_KEY_2>"
                        WordKey(3) = "<ZIMBABUE_KEY_3>"
                        WordKey(4) = "<ZIMBABUE_KEY_4>"
                        WordKey(5) = "<ZIMBABUE_KEY_5>"
                        WordKey(6) = "<ZIMBABUE_KEY_6>"
                        WordKey(7) = "<ZIMBABUE_KEY_7>"
                        WordKey(8) = "<ZIMBABUE_KEY_8>"
                        WordKey(9) = "<ZIMBABUE_KEY_9>"
                End Select

            Case LicenseType.ElectronicInvoicing
                WordKey(0) = "<EINVOICE_KEY_0>"
                WordKey(1) = "<EINVOICE_KEY_1>"
                WordKey(2) = "<EINVOICE_KEY_2>"
                WordKey(3) = "<EINVOICE_KEY_3>"
                WordKey(4) = "<EINVOICE_KEY_4>"
                WordKey(5) = "<EINVOICE_KEY_5>"
                WordKey(6) = "<EINVOICE_KEY_6>"
                WordKey(7) = "<EINVOICE_KEY_7>"
                WordKey(8) = "<EINVOICE_KEY_8>"
                WordKey(9) = "<EINVOICE_KEY_9>"


        End Select

        ' The last character is both the key selector and the check digit. One character gives
        ' `Val` a value of 0 to 9, and a non-digit gives 0, so `J` always indexes inside
        ' `WordKey`.
        J = Val(Microsoft.VisualBasic.Right(iString, 1))
        RPas = WordKey(J)

        Password = ""
        ' Walks every character except the check digit. For an empty input the loop does not run,
        ' `Sum` stays 0, `Val("")` is 0, and the function returns an empty string rather than
        ' "ERROR".
        For I = 1 To Len(iString) - 1
            VAlUE = Val(Mid(iString, I, 1))
            ' Positions past the end of the key string make `Mid` return "", so `k` is 0 and the
            ' input digit passes through unchanged.
            k = Val(Mid(RPas, I, 1))
            ' Subtraction mod 10 with no borrow carried, e.g. input 3 and key 5 gives 13 - 5 = 8,
            ' so each step appends one digit 0 to 9 for digit input.
            If k > VAlUE Then VAlUE = VAlUE + 10
            ' `Str` puts a leading space before non-negative numbers, and `Trim` drops it so only
            ' the digit is appended.
            Password = Password + Trim(Str(VAlUE - k))
        Next I

        ' `Sum` starts at 0 as a `Short` default. The decoded digits are summed, and the sum mod
        ' 10 must equal the check digit.
        k = Len(Password)
        For I = 1 To k
            Sum = Sum + Val(Mid(Password, I, 1))
        Next I

        VAlUE = Sum Mod 10

        ' The returned password excludes the check digit, so it is one character shorter than the
        ' input.
        If VAlUE = Val(Microsoft.VisualBasic.Right(iString, 1)) Then Return Password
        Return "ERROR"
    End Function

    ''' <summary>
    ''' `serial` is passed `ByRef`, so the truncation and any rewrite below are visible to the
    ''' caller.
    ''' </summary>
    Function IsValidSerial(ByRef serial As String) As Boolean
        ' Anything beyond 11 characters is discarded; shorter input is rejected before any
        ' indexing.
        If serial.Length >= 11 Then
            serial = serial.Substring(0, 11)
        Else
            Return False
        End If
        Dim gr() As Char = {"Α", "Ε", "Χ", "Υ", "Ζ", "Ρ", "Τ", "Β", "Ν", "Η", "Ο", "Κ"}
        Dim en() As Char = {"A", "E", "X", "Y", "Z", "P", "T", "B", "N", "H", "O", "K"}
        ' Splits into a three-character prefix and an eight-character tail.
        Dim firstPart() As Char = serial.Substring(0, 3).ToCharArray()
        Dim scndPart() As Char = serial.Substring(3, serial.Length - 3).ToCharArray()

        ' Tails starting with 88 or 99 are treated as demo serials whatever the prefix, returning
        ' True with only the truncation applied.
        If scndPart(0) = "8" And scndPart(1) = "8" Then
            frmMain.IsDemo = True
            Return True
        ElseIf scndPart(0) = "9" And scndPart(1) = "9" Then
            frmMain.IsDemo = True
            Return True
        End If


        ' Replaces Greek capitals that look like Latin ones, so a prefix typed on a Greek keyboard
        ' compares equal to its Latin form.
        For i = 0 To firstPart.Length - 1
            For k = 0 To gr.Length - 1
                If firstPart(i) = gr(k) Then
                    firstPart(i) = en(k)
                End If
            Next
        Next

        ' Eleven slots: a three-digit code chosen by the prefix, followed by the eight tail
        ' characters.
        Dim secondPart(10) As Char

        ' These four prefixes are accepted at once and leave `serial` as the truncated input.
        If firstPart(0) = "P" And firstPart(1) = "R" And firstPart(2) = "K" Then
            Return True
        ElseIf firstPart(0) = "A" And firstPart(1) = "W" And firstPart(2) = "Q" Then
            Return True
        ElseIf firstPart(0) = "S" And firstPart(1) = "I" And firstPart(2) = "E" Then
            Return True
        ElseIf firstPart(0) = "S" And firstPart(1) = "I" And firstPart(2) = "K" Then
            Return True
        ElseIf firstPart(0) = "N" And firstPart(1) = "T" And firstPart(2) = "H" Then
            secondPart(0) = "6"
            secondPart(1) = "1"
            secondPart(2) = "0"
        ElseIf firstPart(0) = "E" And firstPart(1) = "X" And firstPart(2) = "Y" Then
            secondPart(0) = "6"
            secondPart(1) = "1"
            secondPart(2) = "0"
        ElseIf firstPart(0) = "E" And firstPart(1) = "X" And firstPart(2) = "Z" Then
            secondPart(0) = "1"
            secondPart(1) = "1"
            secondPart(2) = "2"
        ElseIf firstPart(0) = "E" And firstPart(1) = "Y" And firstPart(2) = "B" Then
            secondPart(0) = "1"
            secondPart(1) = "1"
            secondPart(2) = "1"
        ElseIf firstPart(0) = "E" And firstPart(1) = "Z" And firstPart(2) = "Y" Then
            secondPart(0) = "9"
            secondPart(1) = "8"
            secondPart(2) = "3"
        ElseIf firstPart(0) = "E" And firstPart(1) = "P" And firstPart(2) = "B" Then
            secondPart(0) = "7"
            secondPart(1) = "7"
            secondPart(2) = "9"
        ElseIf firstPart(0) = "E" And firstPart(1) = "Z" And firstPart(2) = "P" Then
            secondPart(0) = "8"
            secondPart(1) = "7"
            secondPart(2) = "9"
        ElseIf firstPart(0) = "E" And firstPart(1) = "P" And firstPart(2) = "T" Then
            secondPart(0) = "5"
            secondPart(1) = "2"
            secondPart(2) = "7"
        ElseIf firstPart(0) = "E" And firstPart(1) = "P" And firstPart(2) = "Z" Then
            secondPart(0) = "3"
            secondPart(1) = "0"
            secondPart(2) = "9"
        ElseIf (firstPart(0) = "E" And firstPart(1) = "P" And firstPart(2) = "K") Or (firstPart(0) = "E" And firstPart(1) = "H" And firstPart(2) = "O") Then
            secondPart(0) = "9"
            secondPart(1) = "0"
            secondPart(2) = "4"
        ElseIf firstPart(0) = "Ε" And firstPart(1) = "Η" And firstPart(2) = "Ρ" Then
            secondPart(0) = "9"
            secondPart(1) = "0"
            secondPart(2) = "1"
        ElseIf firstPart(0) = "Ε" And firstPart(1) = "Κ" And firstPart(2) = "Χ" Then
            secondPart(0) = "9"
            secondPart(1) = "0"
            secondPart(2) = "2"
        ElseIf firstPart(0) = "E" And firstPart(1) = "H" And firstPart(2) = "I" Then
            secondPart(0) = "9"
            secondPart(1) = "0"
            secondPart(2) = "3"
        ElseIf (firstPart(0) = "E" And firstPart(1) = "K" And firstPart(2) = "I") OrElse (firstPart(0) = "C" And firstPart(1) = "O" And firstPart(2) = "S") Then
            secondPart(0) = "8"
            secondPart(1) = "8"
            secondPart(2) = "8"
        ElseIf firstPart(0) = "E" And firstPart(1) = "N" And firstPart(2) = "G" Then
            secondPart(0) = "4"
            secondPart(1) = "5"
            secondPart(2) = "3"
        ElseIf (firstPart(0) = "E" And firstPart(1) = "Z" And firstPart(2) = "O") OrElse (firstPart(0) = "E" And firstPart(1) = "Z" And firstPart(2) = "B") Then
            secondPart(0) = "3"
            secondPart(1) = "0"
            secondPart(2) = "9"
        ElseIf firstPart(0) = "C" And firstPart(1) = "P" And firstPart(2) = " " Then
            secondPart(0) = "6"
            secondPart(1) = "1"
            secondPart(2) = "1"
        Else
            Return False
        End If

        ' Example: "EXZ12345678" gets code 112, and the serial becomes "11212345678".
        For lq = 0 To 7
            secondPart(lq + 3) = scndPart(lq)
        Next

        ' Rebuilds the caller's `serial` from the code and tail; the function still returns False
        ' on this path.
        serial = ""
        For i = 0 To secondPart.Length - 1
            serial += secondPart(i)
        Next
        Return False
    End Function

End Module
