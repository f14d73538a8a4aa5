' Opens a file or program through the shell, joining folder and file name with no separator in
' between, so stPath must end with a backslash.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms

Module mProcess

    'Sub routines.
    Public Sub subShellApplication(ByVal stPath As String, ByVal stFileName As String)

        ' Only a Win32Exception is caught and shown in an error box; any other exception reaches
        ' the caller.
        Try
            Process.Start(stPath & stFileName)
        Catch ex As Win32Exception
            MessageBox.Show("Unable to open application." & vbCrLf & vbCrLf & _
                                    "Path.." & vbTab & stPath & vbCrLf & _
                                    "File.." & vbTab & stFileName & vbCrLf & _
                                    ex.Message & ".", "Windows Navigator.", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Module
