Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The licensing class's cipher: TripleDES over Base64 text. The key it is handed is hashed into
''' the cipher key, so any key bytes (the all-zero ones included) give a usable key.
''' </summary>
Public Class cTripleDES
    Private ReadOnly des As New TripleDESCryptoServiceProvider

    Public Sub New(ByVal key() As Byte, ByVal iv() As Byte)
        Dim hash() As Byte = New SHA256Managed().ComputeHash(key)
        ReDim Preserve hash(23)
        des.Key = hash
        des.IV = iv
    End Sub

    Public Function Encrypt(ByVal plainText As String) As String
        Dim input() As Byte = Encoding.UTF8.GetBytes(plainText)
        Return Convert.ToBase64String(des.CreateEncryptor().TransformFinalBlock(input, 0, input.Length))
    End Function

    ''' <summary>
    ''' Answers "Invalid" for text that is not this cipher's Base64 output.
    ''' </summary>
    Public Function Decrypt(ByVal encryptedText As String) As String
        Try
            Dim input() As Byte = Convert.FromBase64String(encryptedText)
            Return Encoding.UTF8.GetString(des.CreateDecryptor().TransformFinalBlock(input, 0, input.Length))
        Catch ex As Exception
            Return "Invalid"
        End Try
    End Function
End Class
