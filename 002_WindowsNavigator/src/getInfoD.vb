Namespace getInfoD

    ''' <summary>
    ''' The machine's drives, for the incremental package's drive list.
    ''' </summary>
    Public Class enviroument_getDrive

        ' One root per logical drive, e.g. "C:\".
        Public Function GetLogicalDrives() As String()
            Return System.Environment.GetLogicalDrives()
        End Function

    End Class

End Namespace
