Namespace getInfoD

    ''' <summary>
    ''' The machine's drives, for the incremental package's drive list.
    ''' </summary>
    Public Class enviroument_getDrive

        ' One root per drive letter of mDrives, as the explorer tree names it, e.g. "C:\"; Mono's only
        ' drive "/" is "/:\".
        Public Function GetLogicalDrives() As String()
            Return ftnGetLogicalDriveStrings().Select(Function(letter) letter & ":\").ToArray()
        End Function

    End Class

End Namespace
