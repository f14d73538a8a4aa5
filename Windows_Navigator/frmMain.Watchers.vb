' Keeps a folder tree (ExplorerTreeA) and a file list (FileListA) in step with the disk, and
' handles a file-selection list, a step-by-step help panel and a few menu commands. Two
' FileSystemWatchers, one for folder names and one for file names, append paths to six queue
' arrays. Timer1_Tick empties those queues, updates tree nodes through ftnSearchNodes, reloads the
' file list when a change touches the open folder, and also polls CD-ROM drives for media changes.
' Timer2_Tick watches the list's scroll position and calls subAddIcons to fetch shell icons only
' for the rows on screen, using counters that subUpdateIconInfo sets. Button1 fills ListView1 with
' selected files, expanding folders recursively, and Detalhes_File and itens total their sizes for
' the status bar.
Option Strict Off
Option Explicit On 
Imports System.Drawing.Printing
Imports System.DirectoryServices
Imports System.IO
Imports System.IO.Directory
Imports System.Data.DataTable
Imports System.Data.OleDb
Imports System.IO.Compression
Imports System.Threading.Thread
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Text
Imports CP.Windows.Forms
Imports System.Runtime.InteropServices
Imports FolderBrowser
Imports System.io.StreamReader
Imports System.io.StreamWriter
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices.ComTypes

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "FileSystemWatcher()"

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Try
            ' Both drive readiness and ftnSearchNodes results are compared against this True
            ' value, and g_CON_A_DRIVE_CHANGED holds both kinds of result at different points in
            ' the tick.
            Const g_CON_ENABLED_DRIVE_MSG As Boolean = True

            Dim g_CON_DRIVE_NUMBER As Integer
            Dim g_CON_A_DRIVE_CHANGED As Boolean
            Dim g_VAR_DRIVE_LETTER As String
            Dim g_CON_VAR As Int16

            Dim t_TreeNodeLevel1 As TreeNode
            Dim t_TreeNodeLevel2 As TreeNode
            Dim t_TreeNodeLevel3 As TreeNode
            Dim t_FL As cFileList

            Dim m_path_stripped_files() As String

            t_FL = New cFileList
            ' Two slots are used by the file-rename step: slot 0 gets the old path taken from the
            ' queued rename, and slot 1 gets that path passed through ftnStripUNCExtension, which
            ' is then compared with the open folder.
            ReDim m_path_stripped_files(1)

            ' The last slot is skipped. These arrays, like the watcher queues, are read only up to
            ' UBound - 1.
            For g_CON_VAR = LBound(m_CD_ROM_DRIVE_STRINGS) To UBound(m_CD_ROM_DRIVE_STRINGS) - 1
                g_CON_A_DRIVE_CHANGED = ftnIsDriveReady(m_CD_ROM_DRIVE_STRINGS(g_CON_VAR))
                ' Work is done only when readiness differs from the value stored last time. A
                ' drive that stays empty or stays loaded costs one ftnIsDriveReady call per tick.
                If g_CON_A_DRIVE_CHANGED <> m_CD_ROM_DRIVE_ENABLED(g_CON_VAR) Then

                    With ExplorerTreeA
                        Cursor = Cursors.WaitCursor
                        .BeginUpdate()
                        ' The first two characters of the drive string, for example "D:", serve
                        ' both for GetDriveType and for matching the open folder path.
                        g_VAR_DRIVE_LETTER = Strings.Left(m_CD_ROM_DRIVE_STRINGS(g_CON_VAR), 2)
                        For Each t_TreeNodeLevel1 In .Nodes
                            For Each t_TreeNodeLevel2 In t_TreeNodeLevel1.Nodes
                                For Each t_TreeNodeLevel3 In t_TreeNodeLevel2.Nodes
                                    ' Drive type is checked inside the third-level loop. A level-2
                                    ' node with no children never reaches this test, so
                                    ' ftnSearchNodes is not called for it.
                                    g_CON_DRIVE_NUMBER = GetDriveType(g_VAR_DRIVE_LETTER)
                                    If g_CON_DRIVE_NUMBER = DRIVE_CDROM Then
                                        If g_CON_A_DRIVE_CHANGED = g_CON_ENABLED_DRIVE_MSG Then
                                            ftnSearchNodes("MEDIA_INSERTED", t_TreeNodeLevel2, g_VAR_DRIVE_LETTER & "\", Nothing)
                                            If StrComp(Strings.Left(ExplorerTreeUNCPathA, 2), g_VAR_DRIVE_LETTER) = 0 Then
                                                With (FileListA)
                                                    t_FL.subListFiles(g_VAR_DRIVE_LETTER & "\", FileListA, Nothing, False)
                                                End With
                                            End If
                                        Else
                                            ftnSearchNodes("MEDIA_REMOVED", t_TreeNodeLevel2, g_VAR_DRIVE_LETTER & "\", Nothing)
                                            If StrComp(Strings.Left(ExplorerTreeUNCPathA, 2), g_VAR_DRIVE_LETTER) = 0 Then
                                                With (FileListA)
                                                    .Items.Clear()
                                                End With
                                            End If
                                        End If
                                        ' This leaves only the level-3 loop. ftnSearchNodes
                                        ' therefore runs once for each level-2 node that has
                                        ' children, not once for each child.
                                        Exit For
                                    End If
                                Next t_TreeNodeLevel3
                            Next t_TreeNodeLevel2
                        Next t_TreeNodeLevel1

                        Cursor = Cursors.Default
                        .EndUpdate()
                    End With
                    ' Storing the new state means the insert or remove handling runs once per
                    ' change and not on every tick after it.
                    m_CD_ROM_DRIVE_ENABLED(g_CON_VAR) = g_CON_A_DRIVE_CHANGED
                End If
            Next g_CON_VAR


            ' A queue counts as empty when its first slot holds no path, which is how ReDim (0)
            ' leaves it after each drain.
            If m_D_FSW_CREATE(0) <> Trim("") Then
                For g_CON_VAR = LBound(m_D_FSW_CREATE) To UBound(m_D_FSW_CREATE) - 1
                    Cursor = Cursors.WaitCursor
                    With ExplorerTreeA
                        .BeginUpdate()
                        For Each t_TreeNodeLevel1 In .Nodes
                            ' Each queued folder is offered to the root nodes in turn, split into
                            ' the part from ftnStripUNCExtension and the part from
                            ' ftnGetUNCExtension. The search stops at the first root for which
                            ' ftnSearchNodes returns True.
                            g_CON_A_DRIVE_CHANGED = ftnSearchNodes("CREATE_FOLDER", t_TreeNodeLevel1, ftnStripUNCExtension(m_D_FSW_CREATE(g_CON_VAR)), ftnGetUNCExtension(m_D_FSW_CREATE(g_CON_VAR)))
                            If g_CON_A_DRIVE_CHANGED = g_CON_ENABLED_DRIVE_MSG Then
                                Exit For
                            End If
                        Next t_TreeNodeLevel1
                        .EndUpdate()
                    End With
                Next g_CON_VAR

                ' The file list is reloaded when any queued path lies in the open folder.
                If ftnQueueInOpenFolder(m_D_FSW_CREATE) Then
                    With (FileListA)
                        ' Timer2 is paused while the list is rebuilt so subAddIcons cannot read
                        ' items or icon markers halfway through. m_ITEMS_COUNT(1) is then set to
                        ' the new item count, which Timer2_Tick compares with the length of
                        ' m_ICON_ALREADY_ADDED_FA.
                        Timer2.Enabled = False
                        t_FL.subListFiles(ExplorerTreeUNCPathA, FileListA, Nothing, True)
                        m_ITEMS_COUNT(1) = .Items.Count
                        Timer2.Enabled = True
                    End With
                End If

                ' The queue is reset to a single empty slot. Events that arrive later grow it
                ' again from there.
                ReDim m_D_FSW_CREATE(0)
                Cursor = Cursors.Default

            End If

            If m_D_FSW_DELETE(0) <> Trim("") Then
                For g_CON_VAR = LBound(m_D_FSW_DELETE) To UBound(m_D_FSW_DELETE) - 1
                    Cursor = Cursors.WaitCursor
                    With ExplorerTreeA
                        .BeginUpdate()
                        For Each t_TreeNodeLevel1 In .Nodes
                            g_CON_A_DRIVE_CHANGED = ftnSearchNodes("DELETE_FOLDER", t_TreeNodeLevel1, m_D_FSW_DELETE(g_CON_VAR), Nothing)
                            If g_CON_A_DRIVE_CHANGED = g_CON_ENABLED_DRIVE_MSG Then Exit For
                        Next t_TreeNodeLevel1
                        .EndUpdate()
                    End With
                Next g_CON_VAR

                If ftnQueueInOpenFolder(m_D_FSW_DELETE) Then
                    With (FileListA)
                        Timer2.Enabled = False
                        t_FL.subListFiles(ExplorerTreeUNCPathA, FileListA, Nothing, True)
                        m_ITEMS_COUNT(1) = .Items.Count
                        Timer2.Enabled = True
                    End With
                End If

                ReDim m_D_FSW_DELETE(0)
                Cursor = Cursors.Default

            End If

            If m_D_FSW_RENAME(0) <> Trim("") Then
                For g_CON_VAR = LBound(m_D_FSW_RENAME) To UBound(m_D_FSW_RENAME) - 1
                    Cursor = Cursors.WaitCursor
                    With ExplorerTreeA
                        .BeginUpdate()
                        For Each t_TreeNodeLevel1 In .Nodes
                            ' A rename entry holds old and new paths joined by a separator. The
                            ' tree search gets the part ftnGetUNCRenameBefAftPaths returns for
                            ' "FIRST_PART", plus ftnGetUNCExtension of the whole entry.
                            g_CON_A_DRIVE_CHANGED = ftnSearchNodes("RENAME_FOLDER", t_TreeNodeLevel1, ftnGetUNCRenameBefAftPaths(m_D_FSW_RENAME(g_CON_VAR), "FIRST_PART"), ftnGetUNCExtension(m_D_FSW_RENAME(g_CON_VAR)))
                            If g_CON_A_DRIVE_CHANGED = g_CON_ENABLED_DRIVE_MSG Then Exit For
                        Next t_TreeNodeLevel1
                        .EndUpdate()
                    End With
                Next g_CON_VAR
                ' Folder renames only update the tree. Unlike folder create and delete, this step
                ' never reloads the file list.
                ReDim m_D_FSW_RENAME(0)
                Cursor = Cursors.Default
            End If

            If m_F_FSW_CREATE(0) <> Trim("") Then
                If ftnQueueInOpenFolder(m_F_FSW_CREATE) Then
                    Cursor = Cursors.WaitCursor
                    With FileListA
                        If ftnQueueInOpenFolder(m_F_FSW_CREATE) Then
                            Timer2.Enabled = False
                            t_FL.subListFiles(ExplorerTreeUNCPathA, FileListA, Nothing, True)
                            m_ITEMS_COUNT(1) = .Items.Count
                            Timer2.Enabled = True
                        End If
                    End With
                    ReDim m_F_FSW_CREATE(0)
                    Cursor = Cursors.Default
                Else
                    ReDim m_F_FSW_CREATE(0)
                    ' When no queued file is in the open folder, the queue is dropped and the
                    ' tick ends here. The delete and rename queues then wait for the next
                    ' tick.
                    Exit Sub
                End If
            End If

            If m_F_FSW_DELETE(0) <> Trim("") Then
                If ftnQueueInOpenFolder(m_F_FSW_DELETE) Then
                    Cursor = Cursors.WaitCursor
                    With FileListA
                        If ftnQueueInOpenFolder(m_F_FSW_DELETE) Then
                            Timer2.Enabled = False
                            t_FL.subListFiles(ExplorerTreeUNCPathA, FileListA, Nothing, True)
                            m_ITEMS_COUNT(1) = .Items.Count
                            Timer2.Enabled = True
                        End If
                    End With
                    ReDim m_F_FSW_DELETE(0)
                    Cursor = Cursors.Default
                Else
                    ' As with file creations, a delete queue that misses the open folder is
                    ' dropped and the tick ends. Any queued file renames wait until the next tick.
                    ReDim m_F_FSW_DELETE(0)
                    Exit Sub
                End If
            End If

            If m_F_FSW_RENAME(0) <> Trim("") Then
                ' Only the first queued file rename is checked, and its old path decides whether
                ' the list is reloaded. The whole rename queue is cleared either way.
                m_path_stripped_files(0) = ftnGetUNCRenameBefAftPaths(m_F_FSW_RENAME(0), "FIRST_PART")
                m_path_stripped_files(1) = ftnStripUNCExtension(m_path_stripped_files(0))
                If LCase(ExplorerTreeUNCPathA) = LCase(m_path_stripped_files(1)) Then
                    Cursor = Cursors.WaitCursor
                    With FileListA
                        If LCase(ExplorerTreeUNCPathA) = LCase(m_path_stripped_files(1)) Then
                            Timer2.Enabled = False
                            t_FL.subListFiles(ExplorerTreeUNCPathA, FileListA, Nothing, True)
                            m_ITEMS_COUNT(1) = .Items.Count
                            Timer2.Enabled = True
                        End If
                    End With
                    ReDim m_F_FSW_RENAME(0)
                    Cursor = Cursors.Default
                Else
                    ReDim m_F_FSW_RENAME(0)
                    Exit Sub
                End If
            End If

        Catch exPt As Exception
            ' Any error is shown in full and the rest of this tick is skipped. The tree is released
            ' and the queues are emptied first, so the same error does not come back every tick.
            ExplorerTreeA.EndUpdate()
            Cursor = Cursors.Default
            ReDim m_D_FSW_CREATE(0) : ReDim m_D_FSW_DELETE(0) : ReDim m_D_FSW_RENAME(0)
            ReDim m_F_FSW_CREATE(0) : ReDim m_F_FSW_DELETE(0) : ReDim m_F_FSW_RENAME(0)
            MessageBox.Show(exPt.ToString)
        End Try

    End Sub

    ''' <summary>True when a queued path lies in the folder open in the file list.</summary>
    Private Function ftnQueueInOpenFolder(ByVal queue() As String) As Boolean
        ' Empty slots, including the spare last one, are skipped. The match ignores case, so
        ' "C:\Data" and "c:\data" count as the same folder.
        Return queue.Any(Function(p) p <> "" AndAlso LCase(ftnStripUNCExtension(p)) = LCase(ExplorerTreeUNCPathA))
    End Function

    Private Sub subDirSystemWatcher(ByVal stPath As String)

        ' SynchronizingObject is the form, so these events arrive on the window's thread, as
        ' Timer1_Tick does. The handlers only queue paths, and Timer1_Tick applies them to the
        ' tree and the file list.
        Dim m_dirSystemWatcher As New System.IO.FileSystemWatcher()
        With m_dirSystemWatcher
            .SynchronizingObject = Me
            .Path = stPath
            .IncludeSubdirectories = True
            ' Only folder-name changes raise events here. File names are watched by the separate
            ' watcher that subFileSystemWatcher creates, which feeds the m_F_ queues.
            .NotifyFilter = System.IO.NotifyFilters.DirectoryName
            .InternalBufferSize = 12
            AddHandler .Changed, New System.IO.FileSystemEventHandler(AddressOf OnDirChanged)
            AddHandler .Created, New System.IO.FileSystemEventHandler(AddressOf OnDirCreated)
            AddHandler .Deleted, New System.IO.FileSystemEventHandler(AddressOf OnDirDeleted)
            AddHandler .Renamed, New System.IO.RenamedEventHandler(AddressOf OnDirRenamed)
            .EnableRaisingEvents = True
        End With

    End Sub

    Private Sub OnDirChanged(ByVal obSource As Object, ByVal SIF As System.IO.FileSystemEventArgs)

    End Sub

    Private Sub OnDirCreated(ByVal obSource As Object, ByVal SIF As System.IO.FileSystemEventArgs)
        ' The array grows by one and the path goes into the slot before the new last one, so one
        ' empty spare always stays at the end. Starting from ReDim (0): the first event makes
        ' UBound 1 and writes slot 0, and the second makes UBound 2 and writes slot 1. Timer1_Tick
        ' reads slots 0 to UBound - 1.
        ReDim Preserve m_D_FSW_CREATE(UBound(m_D_FSW_CREATE) + 1)
        m_D_FSW_CREATE(UBound(m_D_FSW_CREATE) - 1) = SIF.FullPath()
    End Sub

    Private Sub OnDirDeleted(ByVal obSource As Object, ByVal SIF As System.IO.FileSystemEventArgs)
        ReDim Preserve m_D_FSW_DELETE(UBound(m_D_FSW_DELETE) + 1)
        m_D_FSW_DELETE(UBound(m_D_FSW_DELETE) - 1) = SIF.FullPath()
    End Sub

    Private Sub OnDirRenamed(ByVal obSource As Object, ByVal SIF As System.IO.RenamedEventArgs)
        ReDim Preserve m_D_FSW_RENAME(UBound(m_D_FSW_RENAME) + 1)
        ' Old and new paths are stored in one string with "¬" between them. Timer1_Tick splits it
        ' again with ftnGetUNCRenameBefAftPaths.
        m_D_FSW_RENAME(UBound(m_D_FSW_RENAME) - 1) = SIF.OldFullPath & "¬" & SIF.FullPath()
    End Sub

    Private Sub subFileSystemWatcher(ByVal stPath As String)

        Dim m_fileSystemWatcher As New System.IO.FileSystemWatcher()
        With m_fileSystemWatcher
            .SynchronizingObject = Me
            .Path = stPath
            .IncludeSubdirectories = True
            ' With IncludeSubdirectories on, file creations, deletions and renames anywhere under
            ' stPath are queued, not only those in the open folder. Timer1_Tick filters them
            ' against the open folder later.
            .NotifyFilter = System.IO.NotifyFilters.FileName
            .InternalBufferSize = 12
            AddHandler .Changed, New System.IO.FileSystemEventHandler(AddressOf OnFileChanged)
            AddHandler .Created, New System.IO.FileSystemEventHandler(AddressOf OnFileCreated)
            AddHandler .Deleted, New System.IO.FileSystemEventHandler(AddressOf OnFileDeleted)
            AddHandler .Renamed, New System.IO.RenamedEventHandler(AddressOf OnFileRenamed)
            .EnableRaisingEvents = True
        End With

    End Sub

    Private Sub OnFileChanged(ByVal obSource As Object, ByVal SIF As System.IO.FileSystemEventArgs)

    End Sub

    Private Sub OnFileCreated(ByVal obSource As Object, ByVal SIF As System.IO.FileSystemEventArgs)
        ReDim Preserve m_F_FSW_CREATE(UBound(m_F_FSW_CREATE) + 1)
        m_F_FSW_CREATE(UBound(m_F_FSW_CREATE) - 1) = SIF.FullPath()
    End Sub

    Private Sub OnFileDeleted(ByVal obSource As Object, ByVal SIF As System.IO.FileSystemEventArgs)
        ReDim Preserve m_F_FSW_DELETE(UBound(m_F_FSW_DELETE) + 1)
        m_F_FSW_DELETE(UBound(m_F_FSW_DELETE) - 1) = SIF.FullPath()
    End Sub

    Private Sub OnFileRenamed(ByVal obSource As Object, ByVal SIF As System.IO.RenamedEventArgs)
        ReDim Preserve m_F_FSW_RENAME(UBound(m_F_FSW_RENAME) + 1)
        m_F_FSW_RENAME(UBound(m_F_FSW_RENAME) - 1) = SIF.OldFullPath & "¬" & SIF.FullPath()
    End Sub

    Private Sub subUpdateIconInfo(ByVal stFileList As String, ByVal obFileList As System.Windows.Forms.ListView)
        Select Case stFileList
            Case Is = "FileListA"
                With obFileList
                    ' Only the list named "FileListA" is handled. For that list, the number of
                    ' fully visible rows and the index of the top row are recorded, and the icon
                    ' counter m_ITEMS_COUNT(1) restarts at 1.
                    m_VISIBLE_ITEM_COUNT(0) = SendMessage(obFileList.Handle, LVM_GETCOUNTPERPAGE, 0, 0)
                    m_TOP_ITEM_INDEX(0) = If(.TopItem Is Nothing, 0, .TopItem.Index)
                    m_ITEMS_COUNT(1) = 1
                    ' m_ITEMS_COUNT(0) is the size of the icon window plus one. With 20 rows per
                    ' page and 100 items it is 21, and with 5 items it is 6. subAddIcons subtracts
                    ' the one again, giving 20 rows or 5 rows.
                    If m_VISIBLE_ITEM_COUNT(0) < .Items.Count Then
                        m_ITEMS_COUNT(0) = m_VISIBLE_ITEM_COUNT(0) + 1
                    Else
                        m_ITEMS_COUNT(0) = .Items.Count + 1
                    End If
                    ' The marker array gets one slot per item plus one. Its length is the limit
                    ' that m_ITEMS_COUNT(1) is compared against in Timer2_Tick and subAddIcons.
                    ReDim m_ICON_ALREADY_ADDED_FA(.Items.Count)
                End With
        End Select
    End Sub

    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Icons are loaded only when the top visible row differs from the one seen on the last
        ' tick. m_TOP_ITEM_INDEX(1) holds that previous value.
        m_TOP_ITEM_INDEX(0) = SendMessage(FileListA.Handle, LVM_GETTOPINDEX, 0, 0)
        If m_TOP_ITEM_INDEX(0) <> m_TOP_ITEM_INDEX(1) Then
            m_TOP_ITEM_INDEX(1) = m_TOP_ITEM_INDEX(0)
            ' Once the counter has reached the marker array's length, every item has had its icon
            ' fetched, so the timer stops for good until a relist enables it again.
            If m_ITEMS_COUNT(1) < m_ICON_ALREADY_ADDED_FA.Length Then
                subAddIcons(ExplorerTreeUNCPathA)
            Else
                Timer2.Enabled = False
            End If
        End If

    End Sub

    Private Sub subAddIcons(ByVal stPath As String)

        Dim m_int_count1 As Integer
        Dim m_int_Item_Counter_Index As Integer
        Dim m_int_IconFlags As Integer = 16384 Or 512
        Dim m_lvItem As System.Windows.Forms.ListViewItem
        Dim m_shinfo As SHFILEINFO
        Dim m_File_Name_Path As String

        With Me.FileListA

            ' The loop covers the rows from the top index up to the top index plus
            ' m_ITEMS_COUNT(0) minus 2. With a top index of 40 and m_ITEMS_COUNT(0) = 21, that is
            ' rows 40 to 59. The loop variable is a shared field element, not a local.
            For m_INDEX_ITEM_COUNTER(0) = m_TOP_ITEM_INDEX(0) To (m_TOP_ITEM_INDEX(0) + m_ITEMS_COUNT(0) - 1) - 1
                ' An "I" marks a row whose icon has already been fetched, so scrolling back over
                ' it costs nothing.
                If m_ICON_ALREADY_ADDED_FA(m_INDEX_ITEM_COUNTER(0)) <> "I" Then
                    m_ICON_ALREADY_ADDED_FA(m_INDEX_ITEM_COUNTER(0)) = "I"
                    m_ITEMS_COUNT(1) += 1

                    ' Each newly marked row increases the counter. Once it passes the marker
                    ' array's length, the timer stops and the method returns before fetching any
                    ' more icons.
                    If m_ITEMS_COUNT(1) <= m_ICON_ALREADY_ADDED_FA.Length Then
                        ' The item text is appended straight to stPath, so stPath has to end with
                        ' a path separator for the file name to resolve.
                        m_File_Name_Path = stPath & .Items(m_INDEX_ITEM_COUNTER(0)).Text
                        m_int_count1 = SHGetFileInfo(m_File_Name_Path, 0, m_shinfo, _
                             Marshal.SizeOf(m_shinfo), m_int_IconFlags)
                        ' SHGetFileInfo returns zero on failure. In that case the row keeps its
                        ' current ImageIndex and stays marked, so it is not tried again.
                        If m_int_count1 Then
                            .Items(m_INDEX_ITEM_COUNTER(0)).ImageIndex = m_shinfo.iIcon
                        End If
                    Else
                        Timer2.Enabled = False
                        Exit Sub
                    End If
                End If
            Next m_INDEX_ITEM_COUNTER(0)

        End With

    End Sub

#End Region

#Region "List Files"

    Private Sub mnuFileTest_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        FileListA.View = System.Windows.Forms.View.LargeIcon
    End Sub

#End Region

#Region "Button1, Button2"

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles Button1.Click
        ' The next-step button and TabPage4 are enabled only when something is selected. Neither
        ' is disabled here when the selection is empty.
        Dim l_ITEM_COUNT As Integer = FileListA.SelectedItems.Count
        If l_ITEM_COUNT > 0 Then
            btn_NextPACKAGE.Enabled = True
            Me.TabPage4.Enabled = True
        End If

        Dim x As Integer
        Dim colColunm As ListView.SelectedIndexCollection
        colColunm = Me.FileListA.SelectedIndices
        For x = 0 To colColunm.Count - 1
            ' Each selected name is joined to UNCPath.Text. Folders are expanded into every file
            ' beneath them, and anything else is added as a single path.
            If IO.Directory.Exists(UNCPath.Text & FileListA.Items(colColunm.Item(x)).Text) = True Then
                ProcDirect(UNCPath.Text & FileListA.Items(colColunm.Item(x)).Text)
            Else
                ListView1.Items.Add(UNCPath.Text & FileListA.Items(colColunm.Item(x)).Text)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks depth first: files in a folder are added before any of its subfolders are entered. An
    ''' access error from Directory.GetFiles or GetDirectories in any folder stops the walk and
    ''' propagates to the caller.
    ''' </summary>
    Sub ProcDirect(ByVal targetDirectory As String)
        ' Procesa arquivo
        Dim fileEntries As String() = Directory.GetFiles(targetDirectory)
        Dim fileName As String

        ' Processa arquivos
        For Each fileName In fileEntries
            ProcessFile(fileName)
        Next

        ' Recurse recursing 
        Dim subdirectoryEntries As String() = Directory.GetDirectories(targetDirectory)
        Dim subdirectory As String
        For Each subdirectory In subdirectoryEntries
            ProcDirect(subdirectory)
        Next
    End Sub

    ' Arquivos processados
    Public Sub ProcessFile(ByVal path As String)
        ' The item text is the full path. Detalhes_File builds a FileInfo from this text, so it
        ' must stay a complete path.
        ListView1.Items.Add(path)
    End Sub

    Sub itens()
        Dim number_item As Integer = Me.ListView1.Items.Count()
        ListView1.Columns(1).Text = number_item & " Arquivo(s)"
        stbar.Panels(0).Text = "Selected Files (" & number_item & ")"
        ' The size shown is whatever s_Util holds at the time, so Detalhes_File has to run first
        ' for the total to match the current list.
        stbar.Panels(1).Text = "Tamanho Total (" & s_Util & " bytes)"
    End Sub

    Sub Detalhes_File()
        s_Util = 0
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            ' FileInfo.Length throws FileNotFoundException when a listed file no longer exists,
            ' which stops the total partway through.
            Dim fi As New FileInfo(ListView1.Items(i).Text)
            s_Util += fi.Length
        Next
    End Sub

    Sub Destalhes_File_Compac()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles Button2.Click
        Dim l_ITEM_COUNT As Integer = ListView1.SelectedItems.Count
        Dim x As Integer
        If l_ITEM_COUNT = 0 Then
            btn_NextPACKAGE.Enabled = False
        End If
        Dim colColunm As ListView.SelectedIndexCollection
        colColunm = ListView1.SelectedIndices
        ' Removal runs from the last selected index down to the first, so each removal leaves the
        ' lower indices still to be removed unchanged. With rows 1 and 3 selected, 3 goes first;
        ' removing 1 first would shift row 3 to index 2.
        For x = colColunm.Count - 1 To 0 Step -1
            ListView1.Items.RemoveAt(colColunm.Item(x))
        Next
        itens()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim strShellStatement As String
        Dim varExecuted As Integer
        strShellStatement = "rundll32.exe shell32.dll,Control_RunDLL sysdm.cpl"
        ' Shell starts the control-panel process and returns at once. The returned process id is
        ' kept only in a local variable.
        varExecuted = Shell(strShellStatement, AppWinStyle.NormalFocus)
    End Sub

    Private Sub MenuItem22_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        Dim frm As New outExpress()
        ' Each click opens a new, non-modal outExpress window.
        frm.Show()
    End Sub

#End Region

    Private Sub showDialogButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        dialogDisplayed = True

        Dim flags As System.Windows.Forms.CheckedListBox.CheckedItemCollection = lstDialogFlags.CheckedItems
        Dim flag As CP.Windows.Forms.BrowseFlags = 0
        Dim item As Object

        For Each item In flags
            ' Each checked item's text must match a BrowseFlags member name, otherwise Enum.Parse
            ' throws. The parsed values are ORed together, so with nothing checked the flags stay
            ' 0.
            flag = flag Or CType([Enum].Parse(GetType(CP.Windows.Forms.BrowseFlags), item.ToString), CP.Windows.Forms.BrowseFlags)
        Next item

        folderBrowser1.BrowseFlags = flag

        folderBrowser1.Title = "Por favor selecione a pasta onde você deseja fazer a pesquisa."

        ' The dialog's result is ignored. dialogDisplayed stays True only while the dialog is
        ' open.
        If folderBrowser1.ShowDialog(frmMain.NullWindow.Window) Then
        End If

        dialogDisplayed = False

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        ' i_Pop is the current help step. Each click moves forward one step, shows mensagem at
        ' that index, and from step 1 on shows the back link.
        i_Pop = i_Pop + 1
        Label3.Text = mensagem(i_Pop)
        LinkLabel3.Visible = True
        If i_Pop = 1 Then
            pnWizard.Top = 350
            ' The background panel pnFundo follows pnWizard with a fixed offset of 4 down and 3
            ' across at every step.
            pnFundo.Top = pnWizard.Top + 4
            pnWizard.Left = 10
            pnFundo.Left = pnWizard.Left + 3
        End If
        If i_Pop = 2 Then
            Dim l_ITEM_COUNT As Integer = ListView1.Items.Count
            ' With no files in ListView1, the step counter falls back to 1, so the next click
            ' tries step 2 again. The panel still moves to the step-2 position.
            If l_ITEM_COUNT = 0 Then
                Label3.Text = "You not select files. Do it."
                i_Pop = i_Pop - 1
            End If
            pnWizard.Top = 250
            pnFundo.Top = pnWizard.Top + 4
            pnWizard.Left = 50
            pnFundo.Left = pnWizard.Left + 3
        End If
        If i_Pop = 3 Then
            pnWizard.Top = 400
            pnFundo.Top = pnWizard.Top + 4
            pnWizard.Left = 10
            pnFundo.Left = pnWizard.Left + 3
        End If
        If i_Pop = 4 Then
            Label3.Text = "Package save as " & Arquivo & ". Click in NEXT for scheduling."
            pnWizard.Top = 250
            pnFundo.Top = pnWizard.Top + 4
            pnWizard.Left = 50
            pnFundo.Left = pnWizard.Left + 3
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        pnWizard.Visible = False
        pnFundo.Visible = False
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        ' Going back changes only the message text, not the panel's position. At step 0 the back
        ' link is hidden again.
        i_Pop = i_Pop - 1
        Label3.Text = mensagem(i_Pop)
        If i_Pop = 0 Then LinkLabel3.Visible = False
    End Sub


#Region "options.vb"


    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click

        ' Caixa de dialogo com Mensagem
        Call Conf_language()
        ' The message is chosen by the client's connection state: resource "msg04" as information
        ' when connected, "msg02" as an error otherwise. Conf_language runs before either lookup.
        If Client.IsConnected Then
            MessageBox.Show(m_ResourceManager.GetString("msg04"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(m_ResourceManager.GetString("msg02"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#End Region

End Class
