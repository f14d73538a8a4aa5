Imports _23053003_Criptograda.WEBINBR

' The credentials and the backup files go through the maker's ciphers and come back.
Public Class CryptoTests

    <Test> Public Sub CredentialsRoundTrip()
        ' The text mixes punctuation with accented letters, so the round trip also covers
        ' characters outside ASCII.
        Dim secret As String = FC_1WEB_Cripto.Encrypt("ftp.user:çã")
        ' This only shows that the plain text does not appear inside the cipher text; the next
        ' line checks that Decrypt gives it back exactly.
        Assert.That(secret, [Is].Not.Contains("ftp.user"))
        Assert.That(FC_1WEB_Cripto.Decrypt(secret), [Is].EqualTo("ftp.user:çã"))
    End Sub

    <Test> Public Sub BackupFileRoundTrip()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        ' Dim data(100000) sets the upper bound, so the buffer holds 100001 bytes, and seed 7
        ' fills it with the same bytes on every run.
        Dim data(100000) As Byte
        Call New Random(7).NextBytes(data)
        File.WriteAllBytes(Path.Combine(folder, "a.zip"), data)
        Dim cipher As New Sec_BCK.cript_File
        cipher.EncryptData(Path.Combine(folder, "a.zip"), Path.Combine(folder, "a.zip_FS.zip"))
        Assert.That(File.ReadAllBytes(Path.Combine(folder, "a.zip_FS.zip")), [Is].Not.EqualTo(data))
        cipher.DecryptData(Path.Combine(folder, "a.zip_FS.zip"), Path.Combine(folder, "b.zip"))
        Assert.That(File.ReadAllBytes(Path.Combine(folder, "b.zip")), [Is].EqualTo(data))
    End Sub

End Class
