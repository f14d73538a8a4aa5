''' <summary>
''' Declares the Windows API constants, structures and functions the navigator calls directly, using
''' the ANSI "A" entry points so strings pass as single-byte text. The constants are the numbers
''' those functions take or return: GetDriveType yields a DRIVE_ value, GetFileAttributes a mask
''' tested against FILE_ATTRIBUTES bits, and SendMessage takes the LVM_ and TVM_ message numbers.
''' The API fills the structures in place, so their field order and fixed string sizes set the byte
''' layout.
''' </summary>
Module mWinAPI

#Region "API Declarations"

    'API Constants.
    Private Const AMAX_PATH As Short = 260
    ''' <summary>
    ''' The Windows path length limit; it sizes cFileName in WIN32_FIND_DATA.
    ''' </summary>
    Private Const MAX_PATH As Short = 260

    'Constants - Drives.
    Public Const DRIVE_UNKNOWN As Byte = 0
    ''' <summary>
    ''' These are the values GetDriveType returns; 1 means the root path given was not valid.
    ''' </summary>
    Public Const DRIVE_NO_ROOT_DIR As Byte = 1
    Public Const DRIVE_REMOVABLE As Byte = 2
    Public Const DRIVE_FIXED As Byte = 3
    Public Const DRIVE_REMOTE As Byte = 4
    Public Const DRIVE_CDROM As Byte = 5
    Public Const DRIVE_RAMDISK As Byte = 6
    ''' <summary>
    ''' Tested with And against a GetFileAttributes result; a failed call returns -1, whose bits
    ''' include this one.
    ''' </summary>
    Public Const FILE_ATTRIBUTE_DIRECTORY As Integer = &H10

    ' Constants - Imagelists.
    Public Const LVM_FIRST As Long = 4096
    ''' <summary>
    ''' The base of the list-view message numbers; the others are offsets from it, passed as wMsg to
    ''' SendMessage.
    ''' </summary>
    Public Const LVM_SETIMAGELIST As Long = LVM_FIRST + 3
    Public Const LVM_GETTOPINDEX As Long = LVM_FIRST + 39
    Public Const LVM_GETVIEWRECT As Long = LVM_FIRST + 34
    Public Const LVM_GETCOUNTPERPAGE As Long = LVM_FIRST + 40
    ''' <summary>
    ''' A tree view window style bit, not a message.
    ''' </summary>
    Public Const TVS_CHECKBOXES As Long = &H100
    ''' <summary>
    ''' The base of the tree-view message numbers.
    ''' </summary>
    Public Const TV_FIRST As Long = 4352
    Public Const TVIF_STATE As Long = &H8
    ''' <summary>
    ''' Bits 12 to 15 of an item state hold its state image index, which is the checkbox state when
    ''' TVS_CHECKBOXES is set.
    ''' </summary>
    Public Const TVIS_STATEIMAGEMASK As Long = &HF000
    Public Const TVM_GETIMAGELIST As Long = (TV_FIRST + 8)
    Public Const TVM_SETIMAGELIST As Long = (TV_FIRST + 9)
    Public Const TVSIL_NORMAL As Long = 0
    ''' <summary>
    ''' TVSIL_NORMAL or TVSIL_STATE goes in wParam of TVM_GETIMAGELIST or TVM_SETIMAGELIST to choose
    ''' which image list.
    ''' </summary>
    Public Const TVSIL_STATE As Long = 2

    'Constants - Files.
    Public Const OPEN_EXISTING As Short = 3
    Public Const FILE_SHARE_READ As Short = &H1
    ''' <summary>
    ''' With the top bit set, this value is negative as an Integer, matching the dwDesiredAccess
    ''' parameter of CreateFile.
    ''' </summary>
    Public Const GENERIC_READ As Integer = &H80000000

    'Enumerators - Files
    Public Enum FILE_ATTRIBUTES As Integer
        ''' <summary>
        ''' Single-bit flags, combined with Or and tested with And, as ftnAttributes does; they are
        ''' not listed in numeric order.
        ''' </summary>
        FILE_ATTRIBUTE_READONLY = &H1
        FILE_ATTRIBUTE_ARCHIVE = &H20
        FILE_ATTRIBUTE_SYSTEM = &H4
        FILE_ATTRIBUTE_HIDDEN = &H2
        FILE_ATTRIBUTE_NORMAL = &H80
        FILE_ATTRIBUTE_ENCRYPTED = &H4000
    End Enum

    'Enumerators - Folder Information.
    Public Enum SHGFI As Integer
        SMALLICON = &H1
        ''' <summary>
        ''' Zero, so a large icon is what SHGetFileInfo gives whenever SMALLICON is not set.
        ''' </summary>
        LARGEICON = &H0
        ICON = &H100
        DISPLAYNAME = &H200
        TYPENAME = &H400
        SYSICONINDEX = &H4000
        ''' <summary>
        ''' Makes SHGetFileInfo answer from dwFileAttributes and the name alone, without opening the
        ''' file.
        ''' </summary>
        USEFILEATTRIBUTES = &H10
        SHELLICONSIZE = &H4
        EXETYPE = &H2000
    End Enum

    'Special Types - Folder Information.
    Public Structure SHFILEINFO
        Dim hIcon As Integer 'handle to the icon that represents the file
        Dim iIcon As Integer 'index of the icon image within the system image list
        Dim dwAttributes As Integer
        ''' <summary>
        ''' ByValTStr embeds fixed character arrays in the structure, so the cbFileInfo passed to
        ''' SHGetFileInfo has to match this layout.
        ''' </summary>
        <VBFixedString(AMAX_PATH), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=AMAX_PATH)> Public szDisplayName As String 'name of the file as displayed in the Windows Explorer GUI
        <VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String 'description of the file.
    End Structure 'Private Structure SHFILEINFO

    'Special Types - Files.
    Public Structure SHFILEOPSTRUCT
        ''' <summary>
        ''' A handle, a message, a command word and source and target paths; no Declare in this
        ''' module takes this type.
        ''' </summary>
        Dim inHandle As Integer
        Dim stMsg As String
        Dim stCommand As String
        Dim stSourceOBPath As String
        Dim stTargetOBPath As String
    End Structure 'Public Structure SHFILEOPSTRUCT


    Public Structure FILETIME
        ''' <summary>
        ''' The two 32-bit halves of a 64-bit count of 100-nanosecond ticks since 1601 UTC; the low
        ''' half is signed here and must be masked before the halves are combined.
        ''' </summary>
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure 'Public Structure FILETIME
    Public Structure WIN32_FIND_DATA
        ''' <summary>
        ''' Filled by FindFirstFile and FindNextFile; the size is nFileSizeHigh * 2^32 +
        ''' nFileSizeLow.
        ''' </summary>
        Dim dwFileAttributes As Integer
        Dim ftCreationTime As FILETIME
        Dim ftLastAccessTime As FILETIME
        Dim ftLastWriteTime As FILETIME
        Dim nFileSizeHigh As Integer
        Dim nFileSizeLow As Integer
        Dim dwReserved0 As Integer
        Dim dwReserved1 As Integer
        <VBFixedString(MAX_PATH), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=MAX_PATH)> Public cFileName As String
        ''' <summary>
        ''' 14 characters hold an 8.3 short name and its terminating null.
        ''' </summary>
        <VBFixedString(14), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=14)> Public cAlternateFileName As String
    End Structure 'Public Structure WIN32_FIND_DATA

    'Functions.
    Public Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
    ''' <summary>
    ''' Takes a root path such as "C:\" and returns one of the DRIVE_ values.
    ''' </summary>
    Public Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal nDrive As String) As Integer

    'Functions.
    Public Declare Function FindFirstFile Lib "kernel32" Alias "FindFirstFileA" (ByVal lpFileName As String, ByRef lpFindFileData As WIN32_FIND_DATA) As Integer
    ''' <summary>
    ''' Returns nonzero while entries remain; the search handle from FindFirstFile must be closed
    ''' with FindClose.
    ''' </summary>
    Public Declare Function FindNextFile Lib "kernel32" Alias "FindNextFileA" (ByVal hFindFile As Integer, ByRef lpFindFileData As WIN32_FIND_DATA) As Integer 'API
    Public Declare Function FindClose Lib "kernel32" Alias "FindClose" (ByVal hFindFile As Integer) As Integer 'API
    ''' <summary>
    ''' With SYSICONINDEX the return value is a system image list handle, which can be passed to a
    ''' list view or tree view with LVM_SETIMAGELIST or TVM_SETIMAGELIST.
    ''' </summary>
    Public Declare Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfoA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As Integer
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' With GENERIC_READ, FILE_SHARE_READ and OPEN_EXISTING it opens an existing file for reading;
    ''' -1 means failure, and the handle is closed with CloseHandle.
    ''' </summary>
    Public Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    ''' <summary>
    ''' Returns the low 32 bits of the size and writes the high bits through lpFileSizeHigh.
    ''' </summary>
    Public Declare Function GetFileSize Lib "kernel32" Alias "GetFileSize" (ByVal hFile As Integer, ByRef lpFileSizeHigh As Integer) As Integer
    Public Declare Function CloseHandle Lib "kernel32" Alias "CloseHandle" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' Returns -1 when the path cannot be read.
    ''' </summary>
    Public Declare Function GetFileAttributes Lib "kernel32" Alias "GetFileAttributesA" (ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Milliseconds since boot; as a signed Integer it turns negative after about 24.8 days and
    ''' wraps after about 49.7.
    ''' </summary>
    Public Declare Function GetTickCount Lib "kernel32" () As Integer
    Public Declare Function ImageList_Destroy Lib "comctl32" (ByVal hIml As IntPtr) As Boolean

#End Region

End Module
