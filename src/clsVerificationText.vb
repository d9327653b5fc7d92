Imports System.Security.Cryptography
Imports System.Text

'The text saved at set-up, kept encrypted with the password (currPW):
'only the right password reads it back
Public Class clsVerificationText
    ''' <summary>
    ''' Holds the exception message from the last get or set. Each access clears it first, so it
    ''' reflects only that access.
    ''' </summary>
    Public ErrorMessage As String = ""

    Public Property VerificationText() As String
        Get
            ErrorMessage = ""
            Try
                Dim rows As DataRowCollection = GetTable("SELECT VT FROM VText").Rows
                ' With no stored row the result is empty and ErrorMessage stays empty, whereas a
                ' failed decrypt gives empty with a message.
                If rows.Count = 0 Then Return ""
                ' Stored as Base64 of the 16-byte salt followed by the ciphertext: a 20-byte text
                ' pads to 32 bytes, so 48 bytes in all.
                Dim data() As Byte = Convert.FromBase64String(rows(0)("VT"))
                Dim salt() As Byte = New Byte(15) {}
                Array.Copy(data, salt, salt.Length)
                Using aes As Aes = NewCipher(salt)
                    ' With a wrong currPW the derived key differs, so decryption normally fails
                    ' its padding check and the Catch returns empty.
                    Dim plain() As Byte = aes.CreateDecryptor().TransformFinalBlock(data, salt.Length, data.Length - salt.Length)
                    Return Encoding.UTF8.GetString(plain)
                End Using
            Catch ex As Exception
                ErrorMessage = ex.Message
                Return ""
            End Try
        End Get
        Set(ByVal value As String)
            ErrorMessage = ""
            Try
                Dim salt() As Byte = New Byte(15) {}
                ' A fresh random salt on each save means each save derives its own key and IV.
                RandomNumberGenerator.Create().GetBytes(salt)
                Dim plain() As Byte = Encoding.UTF8.GetBytes(value)
                Using aes As Aes = NewCipher(salt)
                    Dim data() As Byte = aes.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length)
                    ' Clearing first keeps at most one row, holding the latest text.
                    ExecSQL("DELETE FROM VText")
                    ExecSQL("INSERT INTO VText (VT) VALUES (@p0)", Convert.ToBase64String(salt.Concat(data).ToArray()))
                End Using
            Catch ex As Exception
                ErrorMessage = ex.Message
            End Try
        End Set
    End Property

    'AES with key and IV derived from the password and the salt
    Private Function NewCipher(ByVal salt() As Byte) As Aes
        ' Key and IV come from one PBKDF2 stream: its first 32 bytes give an AES-256 key and the
        ' next 16 give the IV.
        Dim keys As New Rfc2898DeriveBytes(currPW, salt, 10000)
        Dim aes As Aes = Aes.Create()
        aes.Key = keys.GetBytes(32)
        aes.IV = keys.GetBytes(16)
        Return aes
    End Function
End Class
