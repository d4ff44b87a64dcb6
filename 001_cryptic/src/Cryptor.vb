Option Explicit On
' Encrypts or decrypts the file in slot CRYPTindex, reports the result and frees the slot.
Public Class Cryptor
    Public CRYPTindex As Integer = 0
    '===========================================================
    Public Sub CrypticMethod()
        If EncryptMode Then
            MSGqueue.Enqueue(EncryptData(CRYPTindex, CryptFile(CRYPTindex), Ekey, Pkey))
        Else
            MSGqueue.Enqueue(DecryptData(CRYPTindex, CryptFile(CRYPTindex), Ekey, Pkey))
        End If
        CryptFile(CRYPTindex) = ""
    End Sub
End Class
