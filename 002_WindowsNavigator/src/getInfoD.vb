Namespace getInfoD

    ''' <summary>
    ''' The machine's drives, for the incremental package's drive list.
    ''' </summary>
    Public Class enviroument_getDrive

        ' One root per logical drive, named by its first letter as the explorer tree names it (mDrives),
        ' e.g. "C:\"; Mono's only drive "/" is "/:\".
        Public Function GetLogicalDrives() As String()
            Return System.Environment.GetLogicalDrives().Select(Function(d) Left(d, 1) & ":\").ToArray()
        End Function

    End Class

End Namespace
