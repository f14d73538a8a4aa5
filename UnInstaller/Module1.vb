Imports System.IO

Module Module1
    Dim Encontrado As Boolean
    <STAThread()>
    Sub Main()
        Console.Write("DorsaNo :: OnLineBackup - UnInstaller")
        Localizar_Arquivo("C:\")
    End Sub

    Sub Localizar_Arquivo(ByVal cam As String)
        Dim localizador As DirectoryInfo
        Dim arquivo As FileInfo
        Dim arquivos() As FileInfo
        Dim arq_Cam As String
        Dim Cam_Arquivos() As String
        Try
            localizador = New DirectoryInfo(cam)
            arquivos = localizador.GetFiles("dorsano.msi")

            For Each arquivo In arquivos
                ' Quotes keep a path with spaces as one msiexec argument; Start returns without
                ' waiting for the uninstall.
                System.Diagnostics.Process.Start("msiexec", "/x " & Chr(34) & arquivo.FullName & Chr(34))
                Encontrado = True
                Return
            Next
            ' Reached only when this folder holds no match; an unreadable folder skips just its
            ' own branch. The search ends at the first package found.
            Cam_Arquivos = System.IO.Directory.GetDirectories(cam)
            For Each arq_Cam In Cam_Arquivos
                Localizar_Arquivo(arq_Cam)
                If Encontrado Then Return
            Next
        Catch ex As Exception
        End Try
    End Sub

End Module
