' Stand-in for the shell folder browser component the program was written against (not available
' here), over WinForms' FolderBrowserDialog. Only the members the program calls.
Imports System.Windows.Forms

Namespace CP.Windows.Forms

    ''' <summary>The shell's BIF_* options for the folder dialog.</summary>
    <Flags()> Public Enum BrowseFlags
        ReturnOnlyFSDirs = &H1
        DontGoBelowDomain = &H2
        StatusText = &H4
        ReturnFSAncestors = &H8
        EditBox = &H10
        Validate = &H20
        NewDialogStyle = &H40
        BrowseForComputer = &H1000
        BrowseForPrinter = &H2000
        BrowseForEverything = &H4000
    End Enum

    Public Class ShellFolderBrowser

        Public BrowseFlags As BrowseFlags = BrowseFlags.ReturnOnlyFSDirs
        Public Title As String = ""
        Private m_path As String = ""

        Public ReadOnly Property FolderPath() As String
            Get
                Return m_path
            End Get
        End Property

        ''' <summary>The chosen folder's own name, as the shell shows it.</summary>
        Public ReadOnly Property FolderDisplayName() As String
            Get
                Return System.IO.Path.GetFileName(m_path.TrimEnd(System.IO.Path.DirectorySeparatorChar))
            End Get
        End Property

        Public Function ShowDialog() As DialogResult
            Return Show(Nothing)
        End Function

        Public Function ShowDialog(ByVal owner As IWin32Window) As Boolean
            Return Show(owner) = DialogResult.OK
        End Function

        Private Function Show(ByVal owner As IWin32Window) As DialogResult
            Using dialog As New FolderBrowserDialog
                dialog.Description = Title
                dialog.ShowNewFolderButton = (BrowseFlags And BrowseFlags.NewDialogStyle) <> 0
                Dim result As DialogResult = dialog.ShowDialog(owner)
                If result = DialogResult.OK Then m_path = dialog.SelectedPath
                Return result
            End Using
        End Function

    End Class

End Namespace
