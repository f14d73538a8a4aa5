Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace _23053003_Criptograda.WEBINBR

    ''' <summary>
    ''' Encrypts the short texts that travel between the program and the web service (login,
    ''' password, the FTP account): AES with the key both sides share, a fresh IV in front of the
    ''' cipher text, all as Base64.
    ''' </summary>
    Public Class FC_1WEB_Cripto

        Private Shared ReadOnly Key As Byte() = New Rfc2898DeriveBytes("FC_1WEB_Cripto", Encoding.ASCII.GetBytes("WEBINBR-23053003"), 1000).GetBytes(32)

        Public Shared Function Encrypt(ByVal text As String) As String
            Using aes As Aes = Aes.Create()
                aes.Key = Key
                aes.GenerateIV()
                Using output As New MemoryStream
                    output.Write(aes.IV, 0, aes.IV.Length)
                    Using crypto As New CryptoStream(output, aes.CreateEncryptor(), CryptoStreamMode.Write)
                        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
                        crypto.Write(data, 0, data.Length)
                    End Using
                    Return Convert.ToBase64String(output.ToArray())
                End Using
            End Using
        End Function

        Public Shared Function Decrypt(ByVal text As String) As String
            Dim data As Byte() = Convert.FromBase64String(text)
            Using aes As Aes = Aes.Create()
                aes.Key = Key
                aes.IV = data.Take(16).ToArray()
                Using input As New MemoryStream(data, 16, data.Length - 16)
                    Using crypto As New CryptoStream(input, aes.CreateDecryptor(), CryptoStreamMode.Read)
                        Using reader As New StreamReader(crypto, Encoding.UTF8)
                            Return reader.ReadToEnd()
                        End Using
                    End Using
                End Using
            End Using
        End Function

    End Class

End Namespace
