Imports System.Security.Cryptography

''' <summary>
''' AES with a key derived from the password given; the result is one line of Base64.
''' </summary>
Public Class Class_Cifrario
    Private salt As Byte() = System.Text.Encoding.ASCII.GetBytes("prirerex")

    Private Function aes(ByVal password As String) As RijndaelManaged
        Dim k As New Rfc2898DeriveBytes(password, salt, 1000)
        Dim r As New RijndaelManaged
        r.Key = k.GetBytes(32)
        r.IV = k.GetBytes(16)
        Return r
    End Function

    Public Function AES_Encrypt(ByVal text As String, ByVal password As String) As String
        Dim b As Byte() = System.Text.Encoding.UTF8.GetBytes(text)
        Return Convert.ToBase64String(aes(password).CreateEncryptor.TransformFinalBlock(b, 0, b.Length))
    End Function

    Public Function AES_Decrypt(ByVal text As String, ByVal password As String) As String
        Try
            Dim b As Byte() = Convert.FromBase64String(text)
            Return System.Text.Encoding.UTF8.GetString(aes(password).CreateDecryptor.TransformFinalBlock(b, 0, b.Length))
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Every line of a .txt document passes through here; documents are written as plain text.
    ''' </summary>
    Public Function Dec(ByVal riga As String) As String
        Return riga
    End Function
End Class
