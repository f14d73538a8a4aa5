' Fills Windows Forms controls from the file system: cFileList lists one folder's subfolders and
' files in a ListView, and cExplorerTree builds a TreeView of drives and folders. Folder contents
' are read with the Win32 FindFirstFile/FindNextFile calls, each search closed with FindClose
' after its loop, and icons come from SHGetFileInfo. The tree grows in steps: subAddDrives adds
' one node per drive letter, subAddRootFolders fills a drive's top folders, and subAddFolders adds
' the next level under each child of a node.
Option Strict Off

Imports System
Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports System.IO.Path
Imports System.DirectoryServices
Imports System.DirectoryServices.DirectoryEntry
Imports System.Diagnostics.FileVersionInfo
Imports System.Net.Dns
Imports System.Net.Sockets
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices


Public Class cFileList

    ''' <summary>
    ''' stPath must end with a separator, because "*.*" and entry names are appended to it directly.
    ''' The ListView gets a leading "Root" item, then folders with the sub-item "File Folder", then
    ''' files with size and attribute sub-items; with boAddIcons each item also takes an icon index
    ''' from SHGetFileInfo.
    ''' </summary>
    Public Sub subListFiles(ByVal stPath As String, _
                    ByVal obListView As ListView, _
                    ByVal stPattern As String, _
                    ByVal boAddIcons As Boolean)

        Dim obLI As ListViewItem
        Dim ftnUniversalRet As Integer
        Dim ftnUniversalInt As Integer
        Dim stFindStr As String
        Dim udtFind As WIN32_FIND_DATA 'File information
        Dim shfi As SHFILEINFO 'Shell file information
        Dim shFlags As Integer
        ' Element 0 holds the folder count and element 1 the file count; these end the add loops.
        Dim nMaxFolder(1) As Short
        ' i(0) and i(1) fill the folder and file arrays during the search, and i(2) walks both
        ' arrays when items are added.
        Dim i(2) As Short
        Dim stName As String
        Dim stFolders() As String
        Dim stFiles() As String
        Dim nLoc(1) As Integer

        ' These calls only size the arrays; the FindFirstFile loop below overwrites their
        ' contents, so both listings must yield the same entries for the indexes to stay in range
        ' and every slot to be filled.
        stFolders = Directory.GetDirectories(stPath)
        stFiles = Directory.GetFiles(stPath)


        ' UBound of an empty array is -1, so an empty folder gives a count of 0.
        nMaxFolder(0) = UBound(stFolders) + 1
        nMaxFolder(1) = UBound(stFiles) + 1

        ' Requests the entry's index in the system image list, at large icon size, together with
        ' its type name.
        shFlags = SHGFI.SYSICONINDEX Or SHGFI.LARGEICON Or SHGFI.TYPENAME

        With obListView
            .BeginUpdate()
            'find files need '*.*'
            .Items.Clear()

            Dim diInfo As DirectoryInfo
            ' GetParent returns Nothing for a drive root such as "C:\", which gets the darker
            ' "Root Folder.." item instead of "Root..".
            diInfo = Directory.GetParent(stPath)
            If diInfo Is Nothing Then
                obLI = .Items.Add("Root Folder..")
                obLI.ForeColor = Color.WhiteSmoke
                obLI.BackColor = Color.SteelBlue

            Else
                obLI = .Items.Add("Root..")
                obLI.BackColor = Color.LightBlue

            End If

            stFindStr = stPath + "*.*"
            ' The first entry is already in udtFind, so the loop body handles it before
            ' FindNextFile is called; FindNextFile returns 0 when no entries remain, which ends
            ' the loop.
            ftnUniversalRet = FindFirstFile(stFindStr, udtFind)

            Do
                ' The "." and ".." entries are skipped, so they are neither counted nor listed.
                If udtFind.cFileName <> "." And _
                        udtFind.cFileName <> ".." Then

                    ' Under Option Strict Off the masked value works as a condition: any nonzero
                    ' result means a directory.
                    If udtFind.dwFileAttributes And FILE_ATTRIBUTE_DIRECTORY Then
                        stFolders(i(0)) = (udtFind.cFileName)
                        i(0) += 1
                    Else
                        ' Packs the name, size and attributes with "¬" between them. For example,
                        ' a.txt of 1234 bytes becomes "a.txt¬1,234¬" followed by the attribute
                        ' text. The size joins its high and low 32 bits.
                        stFiles(i(1)) = udtFind.cFileName & "¬" & Format(udtFind.nFileSizeHigh * 4294967296L + (udtFind.nFileSizeLow And &HFFFFFFFFL), "#,0") & "¬" & _
                                            ftnAttributes(udtFind.dwFileAttributes)
                        i(1) += 1
                    End If


                End If

                ftnUniversalInt = FindNextFile(ftnUniversalRet, udtFind)
            Loop Until ftnUniversalInt = 0

            ftnUniversalInt = FindClose(ftnUniversalRet)

            'Sort and alias paths
            Array.Sort(stFolders)
            ' Files sort on their packed strings, which begin with the name.
            Array.Sort(stFiles)

            'Add the directories first
            If boAddIcons = False Then

                ' Guards the Do loop, which runs its body once before testing and would index an
                ' empty array.
                If UBound(stFolders) >= 0 Then
                    Do
                        obLI = .Items.Add(stFolders(i(2)))
                        obLI.SubItems.Add("File Folder")
                        obLI.BackColor = Color.WhiteSmoke
                        i(2) += 1
                    Loop Until i(2) = nMaxFolder(0)
                    ' i(2) is shared with the file loops, so it restarts at 0 here.
                    i(2) = 0
                End If

            Else

                If UBound(stFolders) >= 0 Then

                    Do
                        'get the associated icon
                        stFindStr = stPath & stFolders(i(2))
                        SHGetFileInfo(stFindStr, _
                                        0, shfi, Marshal.SizeOf(shfi), shFlags)
                        obLI = .Items.Add(stFolders(i(2)), shfi.iIcon)

                        obLI.SubItems.Add("File Folder")
                        i(2) += 1
                    Loop Until i(2) = nMaxFolder(0)
                    i(2) = 0

                End If

            End If

            'Then add the files
            If boAddIcons = False Then

                If UBound(stFiles) >= 0 Then

                    Do
                        ' The first and last "¬" split the packed string. For "a.txt¬1,234¬A",
                        ' nLoc(0)=6 and nLoc(1)=12, so the name is characters 1 to 5 ("a.txt"),
                        ' the size is 5 characters from position 7 ("1,234"), and the attributes
                        ' start at position 13.
                        nLoc(0) = InStr(stFiles(i(2)), "¬", CompareMethod.Binary)
                        nLoc(1) = InStrRev(stFiles(i(2)), "¬", -1, CompareMethod.Binary)

                        stName = Mid(stFiles(i(2)), 1, nLoc(0) - 1)
                        obLI = .Items.Add(stName)
                        'Add the size and attributes
                        obLI.SubItems.Add(Mid$(stFiles(i(2)), nLoc(0) + 1, nLoc(1) - nLoc(0) - 1))
                        ' Shows at most 7 characters of attribute text.
                        obLI.SubItems.Add(Mid$(stFiles(i(2)), nLoc(1) + 1, 7))
                        i(2) += 1
                    Loop Until i(2) = nMaxFolder(1)
                End If

            Else

                If UBound(stFiles) >= 0 Then

                    Do
                        'get the associated icon
                        nLoc(0) = InStr(stFiles(i(2)), "¬", CompareMethod.Binary)
                        nLoc(1) = InStrRev(stFiles(i(2)), "¬", -1, CompareMethod.Binary)

                        stName = Mid(stFiles(i(2)), 1, nLoc(0) - 1)
                        stFindStr = stPath & stName

                        SHGetFileInfo(stFindStr, _
                                        0, shfi, Marshal.SizeOf(shfi), shFlags)
                        obLI = .Items.Add(stName, shfi.iIcon)

                        'Add the size and attributes
                        obLI.SubItems.Add(Mid$(stFiles(i(2)), nLoc(0) + 1, nLoc(1) - nLoc(0) - 1))
                        obLI.SubItems.Add(Mid$(stFiles(i(2)), nLoc(1) + 1, 7))
                        i(2) += 1
                    Loop Until i(2) = nMaxFolder(1)
                End If
            End If

            ' Pairs with BeginUpdate, so the ListView redraws once after all items are added.
            .EndUpdate()

        End With


    End Sub

End Class

Public Class cExplorerTree

    ''' <summary>
    ''' stLogicalDrives holds one letter per drive, so "ACD" gives A:, C: and D:. Each letter
    ''' becomes a child labelled by its GetDriveType result, and a type outside the six handled
    ''' cases adds no node.
    ''' </summary>
    Public Sub subAddDrives(ByVal tnNode As TreeNode, ByVal stLogicalDrives As String)

        Dim i As Short
        Dim ftnUniversalRet As Integer
        Dim stDrives As String

        'Add the drive letters
        With tnNode
            ' Image index 11 and a gray color mark the node that holds the drives.
            .ImageIndex = 11
            .SelectedImageIndex = 11
            .ForeColor = Color.DarkGray
        End With

        For i = 1 To Len(stLogicalDrives)
            stDrives = Mid$(stLogicalDrives, i, 1) & ":"

            Select Case GetDriveType(stDrives)
                Case DRIVE_UNKNOWN
                    tnNode.Nodes.Add("Unknown Disk (" & Mid$(stLogicalDrives, i, 1) & ":)")
                Case DRIVE_REMOVABLE
                    tnNode.Nodes.Add("3.5 Floppy (" & Mid$(stLogicalDrives, i, 1) & ":)")
                Case DRIVE_FIXED
                    tnNode.Nodes.Add("Local Disk (" & Mid$(stLogicalDrives, i, 1) & ":)")
                Case DRIVE_REMOTE
                    tnNode.Nodes.Add("Remote Disk (" & Mid$(stLogicalDrives, i, 1) & ":)")
                Case DRIVE_CDROM
                    tnNode.Nodes.Add("CD Drive (" & Mid$(stLogicalDrives, i, 1) & ":)")
                Case DRIVE_RAMDISK
                    tnNode.Nodes.Add("Ram Disk (" & Mid$(stLogicalDrives, i, 1) & ":)")

            End Select

        Next

        tnNode.Expand()

    End Sub

    ''' <summary>
    ''' stDrivePath is a drive root such as "C:\". Its top-level folders are sorted and added as
    ''' children, and each child's icon is then chosen from its attributes.
    ''' </summary>
    Public Sub subAddRootFolders(ByVal tnNode As TreeNode, ByVal stDrivePath As String)
        'Add the root folders in the relevant disk
        Dim boFound As Boolean = True
        Dim enAttributes As FileAttribute
        Dim ftnUniversalRet As Integer
        Dim nCounter As Short
        Dim nLoc As Short
        Dim stPath() As String
        Dim nFound As TreeNode
        Dim stDrive As String

        'Check if it's a floppy drive, if it is don't add anything
        'or it will crash
        stDrive = Mid$(stDrivePath, 1, 2)
        ' GetDriveType receives the first two characters, for example "C:".
        ftnUniversalRet = GetDriveType(stDrive)

        If ftnUniversalRet <> DRIVE_REMOVABLE Then
            'if it's a CD Drive, will no proceed.
            boFound = IO.Directory.Exists(stDrivePath)

            If boFound = True Then

                stPath = Directory.GetDirectories(stDrivePath)
                Array.Sort(stPath)

                For nCounter = LBound(stPath) To UBound(stPath)
                    ' The text after the last backslash is the folder name: in "C:\Windows" that
                    ' backslash is at position 3, so Mid from 4 gives "Windows". The length
                    ' argument only needs to reach the end of the string.
                    nLoc = InStrRev(stPath(nCounter), "\", -1, CompareMethod.Text)
                    tnNode.Nodes.Add(Microsoft.VisualBasic.Mid$(stPath(nCounter), nLoc + 1, _
                                            Microsoft.VisualBasic.Len(stPath(nCounter))))
                Next


            End If
        End If

        With tnNode
            ' The drive type value is reused as the image index, so a removable drive, which gets
            ' no children, still gets its icon here.
            .ImageIndex = ftnUniversalRet
            .SelectedImageIndex = ftnUniversalRet
        End With

        For Each nFound In tnNode.Nodes
            ' The path built from the node's FullPath has its last character dropped before
            ' GetAttr reads the attributes.
            enAttributes = GetAttr(Mid(ftnGetUNCExplorerPath(nFound.FullPath), 1, Len(ftnGetUNCExplorerPath(nFound.FullPath)) - 1))
            With nFound
                ' A bit test: a folder that also has hidden, system or read-only flags keeps the
                ' folder icons.
                If (enAttributes And FileAttribute.Directory) = 0 Then
                    .ImageIndex = 8 'file icon image index
                    .SelectedImageIndex = 10 'file icon image index
                    .ForeColor = Color.LightSteelBlue
                Else
                    .ImageIndex = 7 'folder icon image index
                    .SelectedImageIndex = 9 'folder icon image index
                End If

                ' A folder named "recycled", in any letter case, gets images 17 and 18 in place of
                ' the ones set above.
                If Microsoft.VisualBasic.LCase(nFound.Text) = _
                    Microsoft.VisualBasic.LCase("recycled") Then
                    .ImageIndex = 17 'folder icon image index
                    .SelectedImageIndex = 18 'folder icon image index
                End If

            End With

        Next


    End Sub

#Region " AddFolders "

    ''' <summary>
    ''' Adds one more level to the tree: for each child of tnNode it searches that child's folder
    ''' and adds the subfolders it finds as children of that child.
    ''' </summary>
    Public Sub subAddFolders(ByVal tnNode As TreeNode, ByVal stPath As String, _
                ByVal obExplorerTree As TreeView)

        Dim ftnUniversalRet As Integer
        Dim ftnUniversalInt As Integer
        Dim udtFindFile As WIN32_FIND_DATA
        Dim nFound As TreeNode
        Dim nFound2 As TreeNode
        Dim nNode As TreeNode
        Dim stFindStr As String

        With obExplorerTree
            .BeginUpdate()

            ' With Sorted on, the TreeView keeps nodes sorted by text even though they are added
            ' in search order.
            .Sorted = True

            For Each nNode In tnNode.Nodes

                ' This inner loop runs only when the child already has nodes, and then
                ' LastNode.Index is at least 0. So the first populated child ends the whole
                ' method, and a level is filled only once.
                For Each nFound In nNode.Nodes
                    If nNode.LastNode.Index >= 0 Then
                        obExplorerTree.EndUpdate()
                        Exit Sub
                    End If
                Next nFound

                ' Builds the search pattern from the child's full tree path.
                stFindStr = ftnGetUNCExplorerPath(nNode.FullPath) & "*.*"

                ftnUniversalRet = FindFirstFile(stFindStr, _
                                                udtFindFile)
                ' A child that cannot be searched gets no subfolders.
                If ftnUniversalRet = -1 Then Continue For

                Do

                    If udtFindFile.cFileName <> "." And _
                            udtFindFile.cFileName <> ".." Then

                        If udtFindFile.dwFileAttributes And FILE_ATTRIBUTE_DIRECTORY Then

                            ' tnNode.Nodes.Item(nNode.Index) is nNode itself, so each found folder
                            ' becomes a child of the node just searched.
                            nFound2 = tnNode.Nodes.Item(nNode.Index).Nodes.Add(udtFindFile.cFileName)

                            ' Only entries with the directory bit get here; a bit test keeps
                            ' those with extra flags as folders.
                            If (udtFindFile.dwFileAttributes And FILE_ATTRIBUTE_DIRECTORY) = 0 Then
                                With nFound2
                                    .ImageIndex = 8 'file icon image index
                                    .SelectedImageIndex = 10 'file icon image index
                                    .ForeColor = Color.LightSteelBlue
                                End With
                            Else
                                With nFound2
                                    .ImageIndex = 7 'folder icon image index
                                    .SelectedImageIndex = 9 'folder icon image index
                                End With
                            End If
                        End If
                    End If

                    ftnUniversalInt = FindNextFile(ftnUniversalRet, udtFindFile)

                Loop Until ftnUniversalInt = 0

                ' Each child's search handle is closed before the next child is searched.
                ftnUniversalInt = FindClose(ftnUniversalRet)
            Next nNode
        End With

        obExplorerTree.EndUpdate()
    End Sub

#End Region


End Class
