Imports System
Imports System.IO
Imports System.Drawing.Color
Imports System.Threading
Imports System.Data.DataSet
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32

Imports System.Configuration
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Outlook
Imports CP.Windows.Forms
Imports System.Xml

Imports System.Drawing
Imports System.ComponentModel
Imports Windows_Navigator.com.dorsano.www
Imports _23053003_Criptograda.WEBINBR
Imports System.Globalization
Imports System.Resources



Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend selectPoint As New System.Drawing.Point
    Private not_Icon As New Windows_Navigator.HansBlomme.Windows.Forms.NotifyIcon
    Private folderBrowser1 As New ShellFolderBrowser
    ''' <summary>
    ''' The base name must match the embedded resource, so the neutral table is
    ''' "Windows_Navigator.res.resources". The cultures below look up satellite versions of it.
    ''' </summary>
    Private m_ResourceManager As New ResourceManager("Windows_Navigator.res", System.Reflection.Assembly.GetExecutingAssembly)
    Private m_cultureEnglish As New CultureInfo("en-US")
    Private m_cultureGerman As New CultureInfo("de")
    Private m_culturePortuguese As New CultureInfo("pt-BR")

    ''' <summary>
    ''' A Thread object can be started only once, so each of these threads can run one time per form
    ''' instance. A second Start throws ThreadStateException.
    ''' </summary>
    Public t1 As New Thread(New ThreadStart(AddressOf Backup_Agendado))

    Public tAgora As New Thread(New ThreadStart(AddressOf Backup_now))

    Public tCompa As New Thread(New ThreadStart(AddressOf Compactar))

    Public tConn As New Thread(New ThreadStart(AddressOf Conectar))

    Public tRest As New Thread(New ThreadStart(AddressOf Restaurar))

    Public tDel As New Thread(New ThreadStart(AddressOf Deletar))

    Public tDELSPEC As New Thread(New ThreadStart(AddressOf delete_spec_file))

    Public tDOWSPEC As New Thread(New ThreadStart(AddressOf Download_spec_file))

    Private frmSt As New frm_status


    Private objFTP As New FTPWebService
    Private criFTP As New FC_1WEB_Cripto

    Private m_CD_ROM_DRIVE_STRINGS(0) As String
    Private m_CD_ROM_DRIVE_ENABLED(0) As Boolean

    Private m_D_FSW_DELETE(0) As String
    Private m_D_FSW_CREATE(0) As String
    Private m_D_FSW_RENAME(0) As String

    Private m_F_FSW_DELETE(0) As String
    Private m_F_FSW_CREATE(0) As String
    Private m_F_FSW_RENAME(0) As String

    Private m_INDEX_ITEM_COUNTER(0) As Short
    Private m_TOP_ITEM_INDEX(1) As Integer
    Private m_VISIBLE_ITEM_COUNT(0) As Short
    Private m_ITEMS_COUNT(1) As Integer
    Private m_ICON_ALREADY_ADDED_FA(0) As String

    Private dialogDisplayed As Boolean = False
    Private i_Pop As Integer = 0
    Private mensagem() As String = {"This Wizard will help you create and schedule the packages of files for backups.", _
        "Select the files from the Explorer by clicking on the arrows. If necessary, use the Search beside the buttons", _
        "These files will form a package, therefore we will save it. Click on Next", _
        "Type a name for the package. Then, click on ‘Save’", _
        "", _
        "", _
        ""}
    Private Compac As New zipar
    Friend WithEvents Client As New FtpConnection

    Public Abort As New Thread(New ThreadStart(AddressOf Abortar))
    ''' <summary>
    ''' Get returns Nothing when the "Usuario" key is absent.
    ''' </summary>
    Private user As String = System.Configuration.ConfigurationSettings.AppSettings.Get("Usuario")

    ''' <summary>
    ''' This is the standard config file name. For example, "C:\App\tool.exe" gives
    ''' "C:\App\tool.exe.config".
    ''' </summary>
    Private configFile As String = System.Windows.Forms.Application.ExecutablePath & ".config"
    Private Xml As New XmlDocument

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region

    Public Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fr As New splash

        fr.Close()
        If Directory.Exists(localiza_cam_com() & "\VELTALIABackup") = False Then
            Directory.CreateDirectory(localiza_cam_com() & "\VELTALIABackup")
        End If
        If Directory.Exists(localiza_cam_com() & "\VELTALIABackup_FilesReceived") = False Then
            Directory.CreateDirectory(localiza_cam_com() & "\VELTALIABackup_FilesReceived")
        End If

        ' The control file is created only when missing, with an empty "arquivos" element under
        ' FS_CONTROLE_VER_BACKUP. An existing file is never rewritten here. Passing Nothing as the
        ' encoding writes UTF-8.
        If File.Exists(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml") = False Then
            Dim xmlTW As New XmlTextWriter(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml", Nothing)

            With xmlTW
                .Indentation = 4
                .Formatting = Formatting.Indented
                .WriteStartDocument()
                .WriteComment("ARQUIVO DE CONTROLE DE VERSAO - SISTEMA DE BACKUP")
                .WriteStartElement("FS_CONTROLE_VER_BACKUP")
                .WriteStartElement("arquivos", "")
                .WriteEndElement()
                .WriteEndElement()
                .WriteEndDocument()
            End With

            xmlTW.Flush()
            xmlTW.Close()
        End If
        Dim intCount As Integer
        Dim intIndex As Short
        Dim intItem As Integer
        Dim strLogicalDriveStrings As String
        Dim explorerTree As cExplorerTree
        Dim fileList As cFileList
        Dim intReturn(1) As Integer
        Dim shellFileInfo As New mWinAPI.SHFILEINFO
        Dim shellFileInfoFlags As mWinAPI.SHGFI
        Dim shortIndex As Short
        Dim stDriveNameType As String

        strLogicalDriveStrings = mDrives.ftnGetLogicalDriveStrings()
        explorerTree = New cExplorerTree
        fileList = New cFileList
        mVariables.stfilepatterns(0) = "txt"
        ' The tree is stored as the focused tree before the walk below, which reads it through
        ' mVariables.
        mVariables.tvTreeViewWithFocus = ExplorerTreeA

        'Add all of the drive structures to the tree
        Dim nodeLocal As Windows.Forms.TreeNode
        Dim nodeLocal1 As Windows.Forms.TreeNode
        Dim nodeLocal2 As Windows.Forms.TreeNode
        With mVariables.tvTreeViewWithFocus
            ' Redraws are held until EndUpdate while drives and root folders are added.
            .BeginUpdate()
            For Each nodeLocal In .Nodes
                For Each nodeLocal1 In nodeLocal.Nodes
                    ' Only second-level nodes whose full path is exactly "Desktop\My Computer" get
                    ' drives. This depends on those node texts and on the tree using "\" as its
                    ' path separator.
                    If nodeLocal1.FullPath = "Desktop\My Computer" Then
                        explorerTree.subAddDrives(nodeLocal1, strLogicalDriveStrings)
                        nodeLocal.Expand()
                        For Each nodeLocal2 In nodeLocal1.Nodes
                            ' Takes the two characters before the last one of the drive node text.
                            ' For example, "Local Disk (C:)" has 15 characters, Mid(..., 13, 2)
                            ' gives "C:", and the path is "C:\". Drive nodes must end in "X:)" for
                            ' this to work.
                            explorerTree.subAddRootFolders(nodeLocal2, Mid(nodeLocal2.Text, Len(nodeLocal2.Text) - 2, 2) & "\")
                        Next
                    End If
                Next
            Next
            .EndUpdate()
        End With

        ' Each character is treated as one drive letter, so the string must hold bare letters. For
        ' example, "CD" yields "C:" and "D:".
        For intIndex = 1 To Len(strLogicalDriveStrings)
            stDriveNameType = Mid(strLogicalDriveStrings, intIndex, 1) & ":"
            intItem = mWinAPI.GetDriveType(stDriveNameType)

            ' Removable and network drives are neither recorded nor watched.
            If intItem = mWinAPI.DRIVE_CDROM Then
                'Save the information
                ReDim Preserve m_CD_ROM_DRIVE_STRINGS(UBound(m_CD_ROM_DRIVE_STRINGS) + 1)
                ' The arrays start with one slot and each hit grows them by one, then writes to
                ' UBound - 1. Filled entries are therefore 0 to UBound - 1 and the last slot stays
                ' empty. For example, two CD drives give UBound 2 with entries at 0 and 1. Both
                ' arrays grow together, so the same index links a drive string to its ready flag.
                m_CD_ROM_DRIVE_STRINGS(UBound(m_CD_ROM_DRIVE_STRINGS) - 1) = Mid(strLogicalDriveStrings, intIndex, 1) & ":\"
                ReDim Preserve m_CD_ROM_DRIVE_ENABLED(UBound(m_CD_ROM_DRIVE_ENABLED) + 1)
                ' Readiness is read once at load, so a disc inserted later is not reflected in
                ' this array.
                m_CD_ROM_DRIVE_ENABLED(UBound(m_CD_ROM_DRIVE_ENABLED) - 1) = mDrives.ftnIsDriveReady(Mid(strLogicalDriveStrings, intIndex, 1) & ":")
            ElseIf intItem = mWinAPI.DRIVE_FIXED Then
                'Add a FileSystemWatcher to monitor the file system
                subDirSystemWatcher(Mid(strLogicalDriveStrings, intIndex, 1) & ":\")
                ' Each fixed drive root gets both a folder watcher and a file watcher.
                subFileSystemWatcher(Mid(strLogicalDriveStrings, intIndex, 1) & ":\")
            End If
        Next intIndex

        'Add the system image lists to the FileListA listview
        For shortIndex = 0 To 1
            ' The loop index is both the icon-size flag and the image-list slot. With 0 it asks
            ' for the large system list and binds it as LVSIL_NORMAL, and with 1 it asks for the
            ' small list and binds it as LVSIL_SMALL, through LVM_SETIMAGELIST.
            ' SHGFI.SYSICONINDEX makes the call return the list handle.
            intReturn(shortIndex) = mWinAPI.SHGetFileInfo(Nothing, 0, shellFileInfo, System.Runtime.InteropServices.Marshal.SizeOf(shellFileInfo), mWinAPI.SHGFI.SYSICONINDEX Or shortIndex)
            mWinAPI.SendMessage(FileListA.Handle, mWinAPI.LVM_SETIMAGELIST, shortIndex, intReturn(shortIndex))
        Next shortIndex

        Dim vals As String() = System.Enum.GetNames(GetType(BrowseFlags))
        lstDialogFlags.Items.AddRange(vals)

        Dim itemCount As Integer = lstDialogFlags.Items.Count

        Dim n As Integer
        For n = 0 To itemCount - 1
            Dim item As Object = lstDialogFlags.Items(n)
            Dim enumItem As BrowseFlags = CType( _
                System.Enum.Parse( _
                GetType(BrowseFlags), item.ToString), BrowseFlags)

            ' A name counts as set when it shares any bit with the current flags. A name whose
            ' value is 0 is never checked by this test.
            If (enumItem And folderBrowser1.BrowseFlags) <> 0 Then
                lstDialogFlags.SetItemChecked(n, True)
            End If
        Next n
        ' These three items are checked by position whatever the current flags are, so BrowseFlags
        ' must have at least five names. GetNames orders them by value. Only the list changes
        ' here, and folderBrowser1.BrowseFlags is left as it was.
        lstDialogFlags.SetItemChecked(0, True)
        lstDialogFlags.SetItemChecked(2, True)
        lstDialogFlags.SetItemChecked(4, True)

        folderBrowser1.Title = "Please select the folder which you want to search."

        Me.LinkLabel3.Visible = False

        ' Label3 starts with the first wizard message. The last three messages are empty.
        Me.Label3.Text = mensagem(0)
        ' As a background thread it does not keep the process alive once the foreground threads
        ' end.
        t1.IsBackground = True
        t1.Start()

        If File.Exists(localiza_cam_com() & "\VELTALIABackup\lg.xml") = True Then
            read_language()
        Else
            ' With no lg.xml, Brazilian Portuguese is the default. It is set before
            ' Change_Language runs.
            System.Threading.Thread.CurrentThread.CurrentUICulture = m_culturePortuguese

            Me.StatusBarPanel1.Text = "onLineBackup"


            Change_Language()

        End If


        agente()

        DisableCloseButton(Me.Handle)
        Agendam()
        Read_Pass()
        listar("C:\")
        Listar_direct()
        cmbUnidade.Text = "C:\"
        ' The tab control needs at least three tabs, and the third starts disabled.
        TabControl2.TabPages(2).Enabled = False

    End Sub

    Public Sub agente()

    End Sub

    Private Sub frmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged


    End Sub

    Private Sub ExplorerTreeA_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ExplorerTreeA.AfterSelect
        Dim blnFound As Boolean = True
        Dim boolIsFolder As Boolean

        Try
            'Get the UNC path from the full tree path
            stPath = mStrings.ftnGetUNCExplorerPath(e.Node.FullPath)
            boolIsFolder = Directory.Exists(stPath)

            Dim fileList As cFileList
            fileList = New cFileList
            'Continue only if a folder
            If boolIsFolder = blnFound Then
                'Change the cursor to a wait cursor
                Cursor = Cursors.WaitCursor

                'Turn the timer off
                Timer1.Enabled = False

                'Add the files to the FileList listview
                fileList.subListFiles(stPath, FileListA, Nothing, False)

                Timer2.Enabled = False

                'Update the icon information
                subUpdateIconInfo("FileListA", FileListA)

                'Make the FileList listview the listview with the focus
                mVariables.lvListViewWithFocus = FileListA
                'Add icons to the listview
                subAddIcons(stPath)

                Timer2.Enabled = True

                'Make the ExplorerTree treeview the treeview with the focus
                mVariables.tvTreeViewWithFocus = ExplorerTreeA
                'Save the ExplorerTreeUNCPathA information
                mVariables.ExplorerTreeUNCPathA = stPath

                'Update the ShellFolderTextBox control
                UNCPath.Text = mVariables.ExplorerTreeUNCPathA

                'Turn on the timers
                Timer1.Enabled = True
                'Change the cursor to the default
                Cursor = Cursors.Default
            End If
        Catch
            Timer1.Enabled = True
            Timer2.Enabled = True
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ExplorerTreeA_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles ExplorerTreeA.BeforeExpand
        Dim blnFound As Boolean = True
        Dim stPath As String
        Dim boolIsFolder As Boolean

        Dim explorerTree As cExplorerTree

        Try
            'Get the UNC path from the full tree path
            stPath = mStrings.ftnGetUNCExplorerPath(e.Node.FullPath)

            'Check whether the path is a folder
            boolIsFolder = Directory.Exists(stPath)
            explorerTree = New cExplorerTree

            'Return if not a folder
            If boolIsFolder = blnFound Then
                'Turn the timer off
                Cursor = Cursors.WaitCursor
                Timer1.Enabled = False

                'Add the subfolders to the directory which has been selected
                explorerTree.subAddFolders(e.Node, stPath, ExplorerTreeA)

                'Turn on the timer
                Timer1.Enabled = True
                Cursor = Cursors.Default
            End If
        Catch
            Timer1.Enabled = True
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ExplorerTreeA_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        Dim stPath As String

        'Get the UNC path from the full tree path
        stPath = mStrings.ftnGetUNCExplorerPath(e.Node.FullPath)
        'If not a folder, cancel the event
        If Not Directory.Exists(stPath) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub ExplorerTreeA_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        UNCPath.Text = mVariables.ExplorerTreeUNCPathA
    End Sub

    Private Sub FileListA_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileListA.DoubleClick
        Dim blnFound As Boolean = True
        Dim boolIsFolder As Boolean
        Dim arrFileInfo(1) As String

        arrFileInfo(0) = mVariables.ExplorerTreeUNCPathA
        ' ExplorerTreeUNCPathA must end with "\" for this join. For example, "C:\Data\" and item
        ' "Docs" give "C:\Data\Docs\".
        arrFileInfo(1) = mVariables.ExplorerTreeUNCPathA & FileListA.FocusedItem.Text & "\"
        boolIsFolder = Directory.Exists(arrFileInfo(1))

        Dim fileList As cFileList
        fileList = New cFileList
        Dim treeNode As TreeNode
        ' The folder test runs before the "Root.." test, so a real subfolder named "Root.." is
        ' opened instead of going up.
        If boolIsFolder = blnFound Then
            'Change the cursor to a wait cursor

            Cursor = Cursors.WaitCursor

            'Turn the timer off
            Timer1.Enabled = False

            'Add the files to the FileList listview
            fileList.subListFiles(arrFileInfo(1), FileListA, Nothing, False)

            With ExplorerTreeA
                .BeginUpdate()
                For Each treeNode In .Nodes
                    'Add the folder to the ExplorerTree treeview
                    mSearchNodes.ftnSearchNodes("EXPAND_NODE", treeNode, arrFileInfo(0), Nothing)
                Next
                .EndUpdate()
            End With

            'Turn off the second timer
            Timer2.Enabled = False

            'Update the icon information
            subUpdateIconInfo("FileListA", FileListA)
            'Add icons to the listview
            subAddIcons(arrFileInfo(1))
            'Turn on the second timer
            Timer2.Enabled = True

            'Save the ExplorerTreeUNCPathA information
            mVariables.ExplorerTreeUNCPathA = arrFileInfo(1)
            'Update the ShellFolderTextBox control
            UNCPath.Text = mVariables.ExplorerTreeUNCPathA

            'Turn on the timer
            Timer1.Enabled = True
            'Change the cursor to the default
            Cursor = Cursors.Default

        ElseIf FileListA.FocusedItem.Text = "Root.." Then

            'Change the cursor to a wait cursor
            Cursor = Cursors.WaitCursor

            'Turn the timer off
            Timer1.Enabled = False

            'Get the parent directory path
            arrFileInfo(0) = mStrings.ftnStripUNCExtension(arrFileInfo(0))

            'Add the files to the FileList listview
            fileList.subListFiles(arrFileInfo(0), FileListA, Nothing, False)

            With ExplorerTreeA
                .BeginUpdate()
                For Each treeNode In .Nodes
                    'Collapse the folder in the ExplorerTree treeview
                    mSearchNodes.ftnSearchNodes("COLLAPSE_NODE", treeNode, arrFileInfo(0), Nothing)
                Next
                .EndUpdate()
            End With

            'Turn off the second timer
            Timer2.Enabled = False

            'Update the icon information
            subUpdateIconInfo("FileListA", FileListA)
            'Add icons to the listview
            subAddIcons(arrFileInfo(0))

            'Turn on the second timer
            Timer2.Enabled = True

            'Save the ExplorerTreeUNCPathA information
            mVariables.ExplorerTreeUNCPathA = arrFileInfo(0)
            'Update the ShellFolderTextBox control
            UNCPath.Text = mVariables.ExplorerTreeUNCPathA


            'Turn on the timer
            Timer1.Enabled = True
            'Change the cursor to the default
            Cursor = Cursors.Default

        Else
            'Change the cursor to a wait cursor
            Cursor = Cursors.WaitCursor
            boolIsFolder = File.Exists(arrFileInfo(0) & FileListA.FocusedItem.Text)

            If boolIsFolder = blnFound Then
                'Start the file in the application defined to open its files
                mProcess.subShellApplication(mVariables.ExplorerTreeUNCPathA, FileListA.FocusedItem.Text)
            End If
            'Change the cursor to the default
            Cursor = Cursors.Default

        End If
    End Sub

    Private Sub FileListA_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        UNCPath.Text = mVariables.ExplorerTreeUNCPathA
    End Sub

    End Class
