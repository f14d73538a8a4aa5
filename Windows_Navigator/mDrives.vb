Module mDrives

    Function ftnGetLogicalDriveStrings() As String

        'Variables
        Dim strc_drive() As String
        Dim stDrive As String
        Dim shDrive As Short

        'Get all the logical drives present in the client.
        'Add all the logical drives to an array.
        strc_drive = System.IO.Directory.GetLogicalDrives()
        ' Keeps only the drive letter of each root, so "C:\" and "D:\" give "CD"; with no drives
        ' the result is Nothing.
        For shDrive = LBound(strc_drive) To UBound(strc_drive)
            stDrive = stDrive & Left(strc_drive(shDrive), 1)
        Next shDrive

        Return stDrive
    End Function

    Function ftnIsDriveReady(ByVal stDrivePath As String) As Boolean
        'Variables
        Dim FSObj
        Dim obDrive

        'Check if drive is ready.
        FSObj = CreateObject("Scripting.FileSystemObject")
        obDrive = FSObj.GetDrive(stDrivePath)
        If obDrive.IsReady Then
            Return True
        Else
            Return False
        End If
    End Function

End Module
