Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace Sec_BCK

    ''' <summary>
    ''' Encrypts the backup files before they leave the machine and decrypts them when they come
    ''' back: AES over streams, a fresh IV at the head of each encrypted file.
    ''' </summary>
    Public Class cript_File

        Private Shared ReadOnly Key As Byte() = New Rfc2898DeriveBytes("Sec_BCK.cript_File", Encoding.ASCII.GetBytes("VELTALIABackup"), 1000).GetBytes(32)

        Public Sub EncryptData(ByVal inFile As String, ByVal outFile As String)
            Using aes As Aes = Aes.Create(), input As FileStream = File.OpenRead(inFile), output As FileStream = File.Create(outFile)
                aes.Key = Key
                aes.GenerateIV()
                output.Write(aes.IV, 0, aes.IV.Length)
                Using crypto As New CryptoStream(output, aes.CreateEncryptor(), CryptoStreamMode.Write)
                    input.CopyTo(crypto)
                End Using
            End Using
        End Sub

        Public Sub DecryptData(ByVal inFile As String, ByVal outFile As String)
            Using aes As Aes = Aes.Create(), input As FileStream = File.OpenRead(inFile), output As FileStream = File.Create(outFile)
                Dim iv(15) As Byte
                input.Read(iv, 0, iv.Length)
                aes.Key = Key
                aes.IV = iv
                Using crypto As New CryptoStream(input, aes.CreateDecryptor(), CryptoStreamMode.Read)
                    crypto.CopyTo(output)
                End Using
            End Using
        End Sub

    End Class

End Namespace
