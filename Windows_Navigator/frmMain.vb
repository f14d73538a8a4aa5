Imports System.ComponentModel
Imports System.Xml
Imports System.Security.Principal
Imports System.Security.Permissions
Imports System.Threading
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.ServiceProcess
Imports System.Security.Principal.WindowsImpersonationContext
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal

Imports SharpZipLib.Zip
Imports SharpZipLib.Checksums
Imports SharpZipLib.GZip
Imports SharpZipLib.Tar
Imports SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Checksums
Imports stdole
Imports AgentObjects
Imports FolderBrowserDialog
Imports System.DirectoryServices
Imports System.Net.NetworkCredential
Imports System.Net.CredentialCache
Imports System.Web
Imports System.Deployment.Application
Imports System.Security.Cryptography

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Returns True when the system reports a connection, and lpdwFlags receives bit flags
    ''' describing its kind. dwReserved must be 0.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" _
        (ByRef lpdwFlags As Integer, _
        ByVal dwReserved As Integer) As Boolean
    ''' <summary>
    ''' Returns ERROR_SUCCESS (0) when the connection is made. The number written to lpdwConnection
    ''' identifies that connection and is the value InternetHangUp takes. dwReserved must be 0.
    ''' </summary>
    Private Declare Function InternetDial Lib "Wininet.dll" (ByVal hwndParent As IntPtr, _
    ByVal lpszConnectoid As String, ByVal dwFlags As Integer, _
    ByRef lpdwConnection As Integer, ByVal dwReserved As Integer) _
    As Integer
    ''' <summary>
    ''' lpdwConnection must be the number InternetDial produced. Returns ERROR_SUCCESS (0) once that
    ''' connection is closed, and dwReserved must be 0.
    ''' </summary>
    Private Declare Function InternetHangUp Lib "Wininet.dll" _
    (ByVal lpdwConnection As Integer, ByVal dwReserved As Integer) _
     As Integer
    ''' <summary>
    ''' Each control field is declared WithEvents, so a method with a Handles clause naming the
    ''' field is attached to that event. Assigning another control to the field moves those handlers
    ''' to the new control. Friend makes the field visible to any code in the same assembly, not
    ''' only to this form.
    ''' </summary>
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' The chkb fields cover every number from chkb01 to chkb31, but they are declared out of
    ''' numeric order. The number is only part of each name, so code that must visit them in
    ''' sequence has to list them explicitly or look them up by name.
    ''' </summary>
    Friend WithEvents chkb26 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb31 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb30 As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents chkb25 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb23 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb29 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb27 As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents chkb22 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb28 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' By default, RadioButtons that share the same parent container uncheck each other when one is
    ''' checked. Which buttons act as one group therefore depends on which GroupBox or panel holds
    ''' them, not on their names.
    ''' </summary>
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents chkb24 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb16 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb21 As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkb19 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb15 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb20 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb17 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A ListView shows its ColumnHeaders only in Details view. The position of a column in the
    ''' Columns collection matches the index of the SubItems entry it displays, so reordering the
    ''' headers changes which value appears under each title.
    ''' </summary>
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents chkb18 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb13 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb12 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb14 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' This is the classic ContextMenu, which holds MenuItem objects. It appears only when it is
    ''' assigned to a control's ContextMenu property or when Show is called with a control and a
    ''' point.
    ''' </summary>
    Friend WithEvents ctmIBackup As System.Windows.Forms.ContextMenu
    Friend WithEvents chkb08 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb09 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb10 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb11 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb01 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb02 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb03 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb04 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb07 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb05 As System.Windows.Forms.CheckBox
    Friend WithEvents chkb06 As System.Windows.Forms.CheckBox
    Friend WithEvents rdMes As System.Windows.Forms.RadioButton
    Friend WithEvents rsSemana As System.Windows.Forms.RadioButton
    Friend WithEvents rdDia As System.Windows.Forms.RadioButton
    Friend WithEvents Button14 As System.Windows.Forms.Button
    ''' <summary>
    ''' ShowDialog returns a DialogResult, and FileName is meaningful only when that result is OK. A
    ''' cancelled dialog returns Cancel instead.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' A ColumnHeader belongs to one ListView's Columns collection at a time. Its Width is in
    ''' pixels, and with -1 or -2 the column is sized to its content or to its header.
    ''' </summary>
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_NextPACKAGE As System.Windows.Forms.Button
    Friend WithEvents btn_BackPACKAGE As System.Windows.Forms.Button
    Friend WithEvents btn_FiniPACKAGE As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Every TreeNode owns its child Nodes collection, so removing or clearing a node drops its
    ''' whole subtree. Events such as AfterSelect run on the UI thread, like other control events.
    ''' </summary>
    Friend WithEvents ExplorerTreeA As System.Windows.Forms.TreeView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents FileListA As System.Windows.Forms.ListView
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' TrackBar.Value must stay between Minimum and Maximum, and setting it outside that range
    ''' throws ArgumentOutOfRangeException. With the default range of 0 to 10, a value of 11 is
    ''' rejected.
    ''' </summary>
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    ''' <summary>
    ''' DateTimePicker.Value must lie between MinDate and MaxDate. Assigning a date outside that
    ''' range throws ArgumentOutOfRangeException instead of clamping the value.
    ''' </summary>
    Friend WithEvents dt As System.Windows.Forms.DateTimePicker
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents txtFName As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Like the other ListViews, this one keeps its rows as ListViewItem objects. SelectedItems is
    ''' empty when no row is selected, so code that reads SelectedItems(0) must check the Count
    ''' first.
    ''' </summary>
    Friend WithEvents lv_Server As System.Windows.Forms.ListView
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem50 As System.Windows.Forms.MenuItem
    Friend WithEvents ctmDELServer As System.Windows.Forms.ContextMenu
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when a link is clicked, but it opens nothing by itself. Any
    ''' navigation or action happens only in a handler for that event.
    ''' </summary>
    Friend WithEvents LinkLabel7 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
    Friend WithEvents txtReturn As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ProgressBar.Value must stay between Minimum and Maximum, which default to 0 and 100. Setting
    ''' 101 with those defaults throws ArgumentOutOfRangeException, so a count of finished items has
    ''' to be scaled or the Maximum raised first.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button13 As System.Windows.Forms.Button
    ''' <summary>
    ''' This and the other Windows Forms timers raise Tick on the UI thread. A handler may therefore
    ''' use controls directly, but a long-running handler freezes the window until it returns.
    ''' </summary>
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    ''' <summary>
    ''' One ToolTip serves many controls. SetToolTip links a text to each control, and passing
    ''' Nothing as the text removes the tip from that control.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    Friend WithEvents ListView5 As System.Windows.Forms.ListView
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents pnFundo As System.Windows.Forms.Panel
    Friend WithEvents pnWizard As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' In a CheckedListBox, CheckedItems and SelectedItems are separate collections. While
    ''' CheckOnClick is False, the first click only selects an item and a second click toggles its
    ''' check mark.
    ''' </summary>
    Friend WithEvents lstDialogFlags As System.Windows.Forms.CheckedListBox
    ''' <summary>
    ''' The classic StatusBar shows its StatusBarPanels only while ShowPanels is True. When
    ''' ShowPanels is False it shows its own Text, and whatever the panels hold stays hidden.
    ''' </summary>
    Friend WithEvents stbar As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ListView6 As System.Windows.Forms.ListView
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents UNCPath As System.Windows.Forms.TextBox
    Friend WithEvents txtLinhas As System.Windows.Forms.TextBox
    Friend WithEvents txtArquivo As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Visual Basic accepts Unicode letters in identifiers. The source file must keep an encoding
    ''' that preserves the accented characters, or this name and every Handles clause that uses it
    ''' will stop compiling.
    ''' </summary>
    Friend WithEvents Configurações As System.Windows.Forms.MenuItem
    Friend WithEvents ctxM As System.Windows.Forms.ContextMenu
    ''' <summary>
    ''' A NotifyIcon stays in the notification area until it is hidden or disposed. Closing the form
    ''' without doing either can leave a stale icon until the mouse passes over it.
    ''' </summary>
    Friend WithEvents nftIco As System.Windows.Forms.NotifyIcon
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Interval is in milliseconds, and a value below 1 throws ArgumentOutOfRangeException. A Timer
    ''' raises Tick only while Enabled is True, so setting Interval alone starts nothing.
    ''' </summary>
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    ''' <summary>
    ''' ImageIndex values on nodes and list items are positions in an ImageList. Inserting or
    ''' removing an image shifts every later index, so each item after that point shows a different
    ''' icon.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The classic MainMenu shows only when it is assigned to the form's Menu property. Its
    ''' top-level MenuItems raise Popup before their submenus open, which lets a handler enable or
    ''' disable entries.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button24 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' SelectedIndex is -1 and SelectedItem is Nothing until an entry is chosen. Code that reads
    ''' the selection has to allow for that case.
    ''' </summary>
    Friend WithEvents cmbUnidade As System.Windows.Forms.ComboBox

#End Region


    ''' <summary>
    ''' A String field starts as Nothing. Visual Basic functions such as Len return 0 for Nothing,
    ''' but calling a String instance member on it before it is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Private Arquivo As String
    ''' <summary>
    ''' Integer fields start at 0 when the form is created and keep their values between event
    ''' handlers for the lifetime of this form instance.
    ''' </summary>
    Private numb As Integer
    Private origem As String

    ''' <summary>
    ''' This is the value InternetDial and InternetHangUp return on success.
    ''' </summary>
    Const ERROR_SUCCESS As Integer = 0
    Const ERROR_INVALID_PARAMETER As Integer = 135
    ''' <summary>
    ''' This is an Integer, the same type InternetDial writes through lpdwConnection and
    ''' InternetHangUp takes back.
    ''' </summary>
    Dim mlConnection As Integer
    ''' <summary>
    ''' The DataSet is Nothing until it is created with New. Its Tables collection is empty until
    ''' tables are added or filled, so indexing Tables(0) before that throws.
    ''' </summary>
    Dim datSet As System.Data.DataSet
    ''' <summary>
    ''' Components created with this container are disposed when the container itself is disposed.
    ''' The field holds Nothing until a container is assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Private s_Util As Integer


    Private stPath As String

    ''' <summary>
    ''' WM_MOVING is sent while the user drags the window, and WM_CLOSE asks a window to close. Both
    ''' are standard Windows message numbers.
    ''' </summary>
    Public Const WM_MOVING As Integer = &H216
    ''' <summary>
    ''' Const members are implicitly Shared, so code can read frmMain.WM_CLOSE and frmMain.WM_MOVING
    ''' without a form instance.
    ''' </summary>
    Public Const WM_CLOSE As Integer = &H10
    ''' <summary>
    ''' With MF_BYPOSITION in wFlags, RemoveMenu treats nPosition as a zero-based index into the
    ''' menu rather than a command ID.
    ''' </summary>
    Private Const MF_BYPOSITION As Integer = &H400
    ''' <summary>
    ''' These values are single bits that combine with Or. For example, MF_BYPOSITION Or MF_REMOVE
    ''' gives &amp;H1400, and adding MF_DISABLED gives &amp;H1402. RemoveMenu takes its by-position
    ''' or by-command mode from wFlags.
    ''' </summary>
    Private Const MF_REMOVE As Integer = &H1000
    Private Const MF_DISABLED As Integer = &H2

    ''' <summary>
    ''' It returns a nonzero handle value on success and IntPtr.Zero on failure. Removing an item by
    ''' position shifts every later item down by one. With 7 items, the last two should be removed
    ''' by calling position 6 and then position 5, not 5 and then 6, which would leave the wrong
    ''' item.
    ''' </summary>
    Private Declare Function RemoveMenu Lib "user32" (ByVal hMenu As IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As IntPtr
    ''' <summary>
    ''' With bRevert False this returns a handle to the window menu that can then be changed. With
    ''' True the menu is reset to its default and no usable handle is returned.
    ''' </summary>
    Private Declare Function GetSystemMenu Lib "user32" (ByVal hWnd As IntPtr, ByVal bRevert As Boolean) As IntPtr
    ''' <summary>
    ''' Returns -1 on failure. Otherwise the valid MF_BYPOSITION indexes run from 0 to the count
    ''' minus 1, so with 7 items the last one is at position 6.
    ''' </summary>
    Private Declare Function GetMenuItemCount Lib "user32" (ByVal hMenu As IntPtr) As Integer
    ''' <summary>
    ''' After items are removed from a window's menu, this redraws the menu bar so the change is
    ''' shown.
    ''' </summary>
    Private Declare Function DrawMenuBar Lib "user32" (ByVal hwnd As IntPtr) As Boolean

    ''' <summary>
    ''' The String field starts as Nothing, like the other String fields on this form.
    ''' </summary>
    Private caminho As String
    ''' <summary>
    ''' In Visual Basic, int is an ordinary identifier rather than a keyword, so it can name this
    ''' Integer field, which starts at 0.
    ''' </summary>
    Private int As Integer

    ''' <summary>
    ''' InternetDial's flag for dialing with no prompt.
    ''' </summary>
    Const INTERNET_DIAL_UNATTENDED As Integer = &H8000

    ''' <summary>
    ''' The rectangle (screen coordinates) that WM_MOVING's lParam points to.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure WM_MOVINGRECT
        ''' <summary>
        ''' Sequential layout keeps the fields in native RECT order: Left, Top, Right, Bottom.
        ''' Reordering them would swap coordinates when the rectangle is marshalled. Width is Right
        ''' minus Left, so Left 100 and Right 740 give 640. A WM_MOVING handler that changes these
        ''' values and writes them back moves the drag rectangle.
        ''' </summary>
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        ''' <summary>
        ''' Height is Bottom minus Top, so Top 50 and Bottom 530 give a height of 480.
        ''' </summary>
        Public Bottom As Integer
    End Structure

    ''' <summary>
    ''' An owner with no window, for dialogs that need one.
    ''' </summary>
    Public Class NullWindow
        Implements System.Windows.Forms.IWin32Window
        ''' <summary>
        ''' One Shared ReadOnly instance serves every caller. ReadOnly stops the field from being
        ''' reassigned after the class's shared fields are first initialized.
        ''' </summary>
        Public Shared ReadOnly Window As New NullWindow
        ''' <summary>
        ''' Win32 functions read a zero window handle as no window. A dialog shown with this owner
        ''' is therefore not tied to any form, and it does not stay in front of one.
        ''' </summary>
        Public ReadOnly Property Handle() As IntPtr Implements System.Windows.Forms.IWin32Window.Handle
            Get
                Return IntPtr.Zero
            End Get
        End Property
    End Class
End Class
