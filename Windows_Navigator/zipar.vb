' Compresses one file with SharpZipLib's GZip stream into a same-named .gz file in a fixed
' temporary folder, reading the whole source into memory first.
Imports System.IO

Public Class zipar

    Sub Compactar(ByVal nome_arquivo As String, ByVal path As String)

        Dim buffer() As Byte
        Dim tamanho As Integer

        Using objGzipStream As Stream = New ICSharpCode.SharpZipLib.GZip.GZipOutputStream(File.Create("C:\VELTALIABackup\" + _
                                      "Temp\" + nome_arquivo & ".gz"))
            ' The path is joined by plain concatenation, so it must end with a directory
            ' separator.
            Using objFileStream As FileStream = File.OpenRead(path + nome_arquivo)
                tamanho = objFileStream.Length
                ReDim buffer(tamanho)

                objFileStream.Read(buffer, 0, tamanho)
                objGzipStream.Write(buffer, 0, tamanho)

                objGzipStream.Flush()
            End Using
        End Using

    End Sub
End Class
