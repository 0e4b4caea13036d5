''' <summary>
''' Encrypts and decrypts text with a password by shifting each character code by a character of the
''' uppercased password, wrapping the result to 0–255. DecryptText reverses EncryptText only when
''' both are called with passwords that are equal after UCase. An empty password returns the text
''' unchanged.
''' </summary>
Module Crypto
    Public Function EncryptText(ByVal strText As String, ByVal strPwd As String)
        Dim i As Integer, c As Integer
        Dim strBuff As String

        strPwd = UCase(strPwd)

        ' The password index is (i Mod Len)+1, so with "AB" the first text character uses 'B'. For
        ' example, 'a' (97) plus 'B' (66) gives Chr(163).
        If Len(strPwd) Then                                                 ' ggf. nichts tun
            For i = 1 To Len(strText)
                c = Asc(Mid$(strText, i, 1))                               ' ASCII-Wert des Zeichens an der Stelle i ermitteln
                c = c + Asc(Mid$(strPwd, (i Mod Len(strPwd)) + 1, 1))  ' "Schlüsseln"
                strBuff = strBuff & Chr(c And 255)                         ' In strBuff abspeichern
            Next i
        Else
            strBuff = strText
        End If
        Return strBuff
    End Function


    Public Function DecryptText(ByVal strText As String, ByVal strPwd As String)
        Dim strBuff As String, i As Integer, c As Integer

        strPwd = UCase(strPwd)
        If Len(strPwd) Then
            For i = 1 To Len(strText)
                c = Asc(Mid$(strText, i, 1))
                ' Subtracting the same password character restores the code: 163 minus 66 gives
                ' 97. And 255 wraps a negative difference back into 0–255.
                c = c - Asc(Mid$(strPwd, (i Mod Len(strPwd)) + 1, 1))
                strBuff = strBuff & Chr(c And 255)
            Next
        Else
            strBuff = strText
        End If

        Return strBuff
    End Function

End Module
