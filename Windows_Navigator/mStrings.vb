''' <summary>
''' Path and text helpers. They turn a display path holding My Computer and a drive in parentheses
''' into a drive path, split a path into parent folder and last segment, cut paths and rename pairs
''' at a separator, read the computer name through the API, and strip accents from names.
''' </summary>
Module mStrings

    'Functions.
    Public Function ftnGetUNCExplorerPath(ByVal stPath As String) As String

        Dim shPosStart, shPosEnd, shPosMyComputer As Short
        Dim stDrive As String

        ' Example: "My Computer\Disk (C:)\Temp" takes "C:" after "(" and "\Temp" after ")", giving
        ' "C:\Temp\"; without "My Computer" the result is Nothing.
        shPosStart = InStr(stPath, "(", CompareMethod.Text)
        stDrive = Mid(stPath, shPosStart + 1, 2)
        shPosEnd = InStr(stPath, ")", CompareMethod.Text)
        shPosMyComputer = InStr(stPath, "My Computer", CompareMethod.Text)

        If shPosMyComputer > 0 Then
            If Right(stDrive, 1) <> "\" Then
                ftnGetUNCExplorerPath = stDrive & Mid$(stPath, shPosEnd + 1, Len(stPath)) & "\"
            Else
                ftnGetUNCExplorerPath = stDrive & Mid$(stPath, shPosEnd + 1, Len(stPath))
            End If
        Else
            Exit Function
        End If
    End Function

    'Functions.
    Public Function ftnStripUNCExtension(ByVal stPath As String) As String

        'Variables
        Dim shLastDirectorySeparator(1) As String

        If Right(stPath, 1) <> "\" Then
            stPath = stPath & "\"
        End If
        ' Searching back from Len-1 skips the trailing slash: "C:\Temp\Sub" becomes
        ' "C:\Temp\Sub\", the slash at 8 is found, and "C:\Temp\" is returned.
        shLastDirectorySeparator(0) = InStrRev(stPath, "\", Len(stPath) - 1, CompareMethod.Text)

        Return (Mid$(stPath, 1, shLastDirectorySeparator(0)))

    End Function


    Public Function ftnGetUNCExtension(ByVal stPath As String) As String

        'Variables
        Dim shLastDirectorySeparator(1) As String

        If Right(stPath, 1) = "\" Then
            stPath = Left(stPath, Len(stPath) - 1)
        End If
        ' Start -1 searches from the end, so "C:\Temp\Sub\" gives "Sub"; with no backslash the
        ' whole string comes back.
        shLastDirectorySeparator(0) = InStrRev(stPath, "\", -1, CompareMethod.Text)
        Return (Mid$(stPath, shLastDirectorySeparator(0) + 1, Len(stPath)))

    End Function


    Public Function ftnCDInserted(ByVal stPath As String) As String

        'Variables
        Dim shDirectorySeparator As Short

        ' "D:\Music" gives "Music"; with no backslash the result is Nothing.
        shDirectorySeparator = InStr(stPath, "\", CompareMethod.Text)
        If shDirectorySeparator > 0 Then
            Return (Mid$(stPath, shDirectorySeparator + 1, Len(stPath)))
        End If

    End Function


    'Functions.
    Public Function ftnGetUNCRenameBefAftPaths(ByVal stPath As String, ByVal stPart As String) As String

        'Variables
        Dim shSeparator As Short

        ' Input is "before¬after": FIRST_PART gives "before", SECOND_PART gives "after", and any
        ' other part gives Nothing.
        shSeparator = InStr(stPath, "¬", CompareMethod.Text)

        Select Case stPart
            Case "FIRST_PART"
                Return Mid$(stPath, 1, shSeparator - 1)
            Case "SECOND_PART"
                Return Mid$(stPath, shSeparator + 1, Len(stPath))
        End Select

    End Function


    Public Function ftnGetComputerName() As String
        Dim shSuccess As Integer
        Dim stComputerName As String
        Dim shLength As Integer

        stComputerName = New String(" "c, 260)
        shLength = Len(stComputerName)

        ' The ByRef length gives the API the buffer size, and the name it writes ends in a null
        ' that ftnStripNullChar cuts at.
        shSuccess = GetComputerName(stComputerName, shLength)

        Return ftnStripNullChar(stComputerName)

    End Function

    Public Function ftnStripNullChar(ByVal stString As String) As String

        'Variables
        Dim shEndChar As Short

        shEndChar = InStr(1, stString, Chr(0), CompareMethod.Text)
        If shEndChar > 0 Then
            Return Left(stString, (shEndChar - 1))
        End If

    End Function

    ' The file name with each accented letter replaced by its plain one, e.g. "relatório ação.doc"
    ' gives "relatorio acao.doc".
    Public Function remove_acento(ByVal stName As String) As String
        Dim stResult As New System.Text.StringBuilder
        ' FormD splits "ç" into "c" plus a combining cedilla; the mark is dropped and FormC
        ' recombines the rest.
        For Each chLetter As Char In stName.Normalize(System.Text.NormalizationForm.FormD)
            If Globalization.CharUnicodeInfo.GetUnicodeCategory(chLetter) <> Globalization.UnicodeCategory.NonSpacingMark Then
                stResult.Append(chLetter)
            End If
        Next
        Return stResult.ToString.Normalize(System.Text.NormalizationForm.FormC)
    End Function
End Module
