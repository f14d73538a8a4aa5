Option Strict Off
Option Explicit On 

Imports System
Imports System.Text
Imports System.IO
Imports System.String
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Xml
imports System.Xml.XPath
Imports System.Data.SqlClient
Imports System.Data
Imports System.Threading
Imports System.Security
Imports Microsoft.win32

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Calls Client.Delete and localiza_exclui for each selected server entry, then
    ''' Client.UploadFile with the local controle_ver.xml path and that file name, and finally drops
    ''' the selected rows from lv_Server before refreshing the list. Deletion runs only when
    ''' Client.GetList returns True. The upload call sits after that If, so it also runs when
    ''' GetList returns False. An exception there is only shown in a message box, and the rows below
    ''' are still removed.
    ''' </summary>
    Public Sub delete_spec_file()
        Dim ctindex As Integer
        Dim selitem As ListView.SelectedIndexCollection

        ' SelectedIndices is read once, up front. Column 1 of each row holds the remote file name,
        ' which is passed to both Client.Delete and localiza_exclui.
        selitem = lv_Server.SelectedIndices
        Try
            If Client.GetList Then
                For ctindex = 0 To selitem.Count - 1
                    Client.Delete((lv_Server.Items.Item(selitem(ctindex))).SubItems.Item(1).Text)
                    localiza_exclui(lv_Server.Items.Item(selitem(ctindex)).SubItems.Item(1).Text, "", "")
                Next ctindex
            End If
            Client.UploadFile(localiza_cam_com() + "\VELTALIABackup\controle_ver.xml", "controle_ver.xml")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        ' The loop bound is fixed at the starting selection count, and each pass removes whatever
        ' is currently the first selected row. With three rows selected, three passes remove all
        ' three while the rows after them shift down.
        For ctindex = 0 To lv_Server.SelectedItems.Count - 1
            If lv_Server.SelectedItems.Count <> 0 Then
                lv_Server.Items.RemoveAt(lv_Server.SelectedItems.Item(0).Index)
            Else
                MsgBox("No item has been selected.", MsgBoxStyle.Information, "No selection")
            End If
        Next
        ' After removal the list is rebuilt by listar_server_files2. StOperacao is then called
        ' with the same arguments Download_spec_file uses when it finishes.
        listar_server_files2()
        StOperacao(0, "", 1, "")
    End Sub

    ''' <summary>
    ''' Shared handler for two menu items and a button. With nothing selected in lv_Server it shows
    ''' the localized msg34 warning; otherwise it passes control to Deletar_Sct.
    ''' </summary>
    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem50.Click, Button17.Click, MenuItem29.Click

        If lv_Server.SelectedItems.Count = 0 Then
            Conf_language()
            MessageBox.Show(m_ResourceManager.GetString("msg34"), "DorsaNo :: onLineBackup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Deletar_Sct()
        End If
    End Sub

    ''' <summary>
    ''' Starts Download_spec_file on a background thread when Client.IsConnected is True. The thread
    ''' is kept in tDOWSPEC, so a second request while it is still alive does not start another one.
    ''' Without a connection it shows the localized msg02 warning instead.
    ''' </summary>
    Sub Download_Sct()
        Dim threaDOW As Thread
        If Client.IsConnected Then
            Try
                Try
                    ' tDOWSPEC must already hold a Thread here. Once that thread has finished,
                    ' IsAlive is False and a fresh thread replaces it.
                    If tDOWSPEC.IsAlive = False Then
                        threaDOW = New Thread(AddressOf Download_spec_file)
                        threaDOW.IsBackground = True
                        tDOWSPEC = threaDOW
                        threaDOW.Start()
                    Else
                        tDOWSPEC.IsBackground = True
                    End If

                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                End Try
                ' StOperacao is called with 56 and the localized msg08 text right after the thread
                ' starts, so it runs while the download may still be in progress. Any exception
                ' from these two calls is swallowed by the empty outer Catch.
                Conf_language()
                StOperacao(56, m_ResourceManager.GetString("msg08"), 0, "")
            Catch
            End Try
        Else
            Conf_language()
            MessageBox.Show(m_ResourceManager.GetString("msg02"), "On Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Calls Client.DownloadFile for every selected server file, targeting a per-file folder under
    ''' the received-files folder. It then turns every "_FS_" file found in that folder into a .zip
    ''' through cripto_f.DecryptData and deletes the source. Nothing happens when Client.GetList
    ''' returns False. The first exception stops the remaining files and is shown with its message
    ''' and source.
    ''' </summary>
    Public Sub Download_spec_file()
        Dim ctindex As Integer
        Dim selitem As ListView.SelectedIndexCollection
        selitem = lv_Server.SelectedIndices
        If Client.GetList Then
            Try
                ' Walks the selection from the last index to the first. For each row, column 1
                ' holds the remote file name, and Loc_Xml_Cam turns it into the folder string used
                ' below.
                For ctindex = selitem.Count - 1 To 0 Step -1
                    Dim ways As String = Loc_Xml_Cam(lv_Server.Items.Item(selitem(ctindex)).SubItems.Item(1).Text)
                    ' Mid starting at 4 keeps everything after the first three characters, so a
                    ' value such as C:\Data becomes Data and the drive part is not repeated under
                    ' the download folder.
                    ways = Mid(ways, 4)
                    Dim cam_download As String
                    ' When MenuItem24 is checked, the files go below the path typed in UNCPath;
                    ' otherwise they go below the path returned by localiza_cam_com.
                    If MenuItem24.Checked = True Then
                        cam_download = UNCPath.Text
                    Else
                        cam_download = localiza_cam_com()
                    End If
                    ' A file is skipped unless its folder resolves inside the received-files
                    ' folder and its target file resolves inside that folder. For example, with
                    ' ways equal to ..\Other the folder lands beside the received-files folder, so
                    ' the first test fails and Continue For moves on.
                    If Not IsInsideFolder(cam_download + "\VELTALIABackup_FilesReceived", cam_download + "\VELTALIABackup_FilesReceived" + "\" + ways) OrElse Not IsInsideFolder(cam_download + "\VELTALIABackup_FilesReceived" + "\" + ways, cam_download + "\VELTALIABackup_FilesReceived" + "\" + ways + "\" + lv_Server.Items.Item(selitem(ctindex)).SubItems.Item(1).Text) Then
                        Continue For
                    End If
                    ' The per-file folder is created before the download because the target path
                    ' includes it.
                    If Not Directory.Exists(cam_download + "\VELTALIABackup_FilesReceived" + "\" + ways) = True Then
                        Directory.CreateDirectory(cam_download + "\VELTALIABackup_FilesReceived" + "\" + ways)
                    End If
                    Client.DownloadFile((lv_Server.Items.Item(selitem(ctindex))).SubItems.Item(1).Text, cam_download + "\VELTALIABackup_FilesReceived" + "\" + ways + "\" + lv_Server.Items.Item(selitem(ctindex)).SubItems.Item(1).Text)
                    Dim newd_fs As System.IO.DirectoryInfo

                    ' After each download the whole folder is listed again, so every "_FS_" file
                    ' in it is handled, including ones that were already there before this
                    ' download.
                    newd_fs = New System.IO.DirectoryInfo(cam_download + "\VELTALIABackup_FilesReceived" + "\" + ways + "\")
                    Dim filesrc() As FileInfo = newd_fs.GetFiles
                    For Each fileo As FileInfo In filesrc
                        If fileo.FullName.LastIndexOf("_FS_") >= 0 Then
                            ' The new name cuts the full path at the last "_FS_" and appends .zip,
                            ' so ...\Data\report_FS_01 becomes ...\Data\report.zip. The source
                            ' file is deleted only after DecryptData returns without throwing.
                            cripto_f.DecryptData(fileo.FullName, fileo.FullName.Substring(0, fileo.FullName.LastIndexOf("_FS_")) + ".zip")
                            fileo.Delete()
                        End If
                    Next
                Next
                ' This runs only when every selected file went through without an exception.
                StOperacao(0, "", 1, "")
            Catch ex As Exception
                MessageBox.Show(ex.Message + "-source-" + ex.Source)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when target, once made absolute with . and .. resolved, starts with
    ''' baseDir followed by a separator, compared without regard to case.
    ''' </summary>
    Private Function IsInsideFolder(ByVal baseDir As String, ByVal target As String) As Boolean
        ' Trimming and then appending one backslash makes the root end with exactly one separator.
        ' C:\Recv and C:\Recv\ both give C:\Recv\, and a sibling such as C:\RecvOld\x fails the
        ' prefix test.
        Dim root As String = Path.GetFullPath(baseDir).TrimEnd("\"c) & "\"
        Dim full As String = Path.GetFullPath(target)
        ' A target equal to the base folder with no trailing separator, C:\Recv itself, does not
        ' start with C:\Recv\ and so returns False.
        Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Handler for MenuItem39 and Button18; Button9_Click also calls it directly after selecting
    ''' every row. It warns with msg34 when no server row is selected and otherwise calls
    ''' Download_Sct.
    ''' </summary>
    Private Sub MenuItem39_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem39.Click, Button18.Click
        If lv_Server.SelectedItems.Count = 0 Then
            Conf_language()
            MessageBox.Show(m_ResourceManager.GetString("msg34"), "DorsaNo :: onLineBackup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Download_Sct()
        End If
    End Sub

    ''' <summary>
    ''' Marks every row of ListView1 as selected.
    ''' </summary>
    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim iter As Integer
        For iter = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(iter).Selected = True
        Next
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ListView1.Items.Clear()
    End Sub

    Private Sub txtFName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If txtFName.TextLength < 4 Then
        End If
    End Sub

    ''' <summary>
    ''' Fills ListView3 with one checked row per PacotePBackup element of extrato.xml. It reads the
    ''' attributes in the order Save_Bac_Package writes them: package name first, schedule second.
    ''' Returns without changes when the file does not exist.
    ''' </summary>
    Sub Agendam()
        Dim d_b As String() = Directory.GetFileSystemEntries(localiza_cam_com() + "\VELTALIABackup")
        Dim fstato As FileInfo
        fstato = New FileInfo(localiza_cam_com() + "\VELTALIABackup\extrato.xml")
        If Not fstato.Exists Then
            Exit Sub
        End If
        Dim xPathDoc As XPathDocument
        Dim xNav As XPathNavigator
        Dim xIter As XPathNodeIterator
        xPathDoc = New XPathDocument(localiza_cam_com() + "\VELTALIABackup\extrato.xml")
        xNav = xPathDoc.CreateNavigator()
        ' Rows get the same layout as those added by Save_Bac_Package: empty text, then name, type
        ' description and schedule in sub-items 1 to 3.
        xIter = xNav.Select("/FRONTSAFECONFIGURATION/PacotePBackup")
        While xIter.MoveNext()
            'Enquanto houver elemento filho

            If xIter.Current.HasAttributes Then
                ' Attributes are read by position, not by name, so an element listing Agendado
                ' before Pacote would swap name and schedule.
                If xIter.Current.MoveToFirstAttribute = True Then

                    Dim ly As New ListViewItem("", 0)
                    ly.Checked = True
                    ly.SubItems.Add(xIter.Current.Value)
                    ' The type comes only from the name. A name starting with Incremental_, the
                    ' prefix Save_Bac_Package and Button10_Click give incremental packages, is
                    ' shown as incremental.
                    If xIter.Current.Value Like "Incremental_*" Then
                        ly.SubItems.Add("backup type - incremental")
                    Else
                        ly.SubItems.Add("backup type - not incremental")
                    End If

                    ' If the element has only one attribute, this move fails and stays put, so the
                    ' name is added again as the schedule.
                    xIter.Current.MoveToNextAttribute()

                    ly.SubItems.Add(xIter.Current.Value)

                    ' MoveToParent takes the iterator's current navigator from the attribute back
                    ' to the element before MoveNext advances.
                    ListView3.Items.AddRange(New ListViewItem() {ly})
                    'Retornar para o elemento
                    xIter.Current.MoveToParent()
                End If
            End If
        End While


    End Sub

    ''' <summary>
    ''' The RadioButton5 mode disables the name box and the incremental/full choice, which only
    ''' apply when building a new package under RadioButton4.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        txtFName.Enabled = False

        RadioButton1.Enabled = False
        RadioButton2.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-enables the name box and both type options for the RadioButton4 mode.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        txtFName.Enabled = True
        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
    End Sub

    ''' <summary>
    ''' Final step of the package wizard. It checks that a weekday is chosen for a weekly schedule,
    ''' a day for a monthly one, that the login and password boxes are filled, and that a package
    ''' name is given. It then writes the package's file list, saves credentials and schedule, and
    ''' resets the wizard to TabPage4. Any exception shows only its source.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try
            If rsSemana.Checked = True Then
                If CheckBox1.Checked = False And CheckBox2.Checked = False And CheckBox3.Checked = False And CheckBox4.Checked = False And CheckBox5.Checked = False And CheckBox6.Checked = False And CheckBox7.Checked = False Then
                    Conf_language()
                    MessageBox.Show(m_ResourceManager.GetString("msg36"), "DorsaNo :: OnLineBackup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            If rdMes.Checked = True Then
                If chkb01.Checked = False And chkb02.Checked = False And chkb03.Checked = False And chkb04.Checked = False And chkb05.Checked = False And chkb06.Checked = False And chkb07.Checked = False And chkb08.Checked = False And chkb09.Checked = False And chkb10.Checked = False And chkb11.Checked = False And chkb12.Checked = False And chkb13.Checked = False And chkb14.Checked = False And chkb15.Checked = False And chkb16.Checked = False And chkb17.Checked = False And chkb18.Checked = False And chkb19.Checked = False And chkb20.Checked = False And chkb21.Checked = False And chkb22.Checked = False And chkb23.Checked = False And chkb24.Checked = False And chkb25.Checked = False And chkb26.Checked = False And chkb27.Checked = False And chkb28.Checked = False And chkb29.Checked = False And chkb30.Checked = False And chkb31.Checked = False Then
                    MessageBox.Show("You have to select a day of the mounth", "Create backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            ' TextBox5 and TextBox6 are the login and password that Save_Pass stores. Read_Pass
            ' depends on both being non-empty, because it matches values by position.
            If TextBox5.TextLength <> 0 And TextBox6.TextLength <> 0 Then

                If txtFName.Text.Length <> 0 Then
                    Dim s As StreamWriter
                    Dim i As Integer

                    ' Incremental packages write ListView6 to Incremental_<name>.txt; full
                    ' packages write ListView1 to <name>.txt, one path per line. These file names
                    ' match the package name stored by Save_Bac_Package, which MenuItem6_Click
                    ' uses to reopen the list.
                    If RadioButton1.Checked = True Then
                        s = New StreamWriter(localiza_cam_com() + "\VELTALIABackup\Incremental_" & txtFName.Text & ".txt")

                        For i = 0 To ListView6.Items.Count - 1
                            s.WriteLine(ListView6.Items.Item(i).Text)
                        Next
                    ElseIf RadioButton2.Checked = True Then
                        s = New StreamWriter(localiza_cam_com() + "\VELTALIABackup\" & txtFName.Text & ".txt")

                        For i = 0 To ListView1.Items.Count - 1
                            s.WriteLine(ListView1.Items.Item(i).Text)
                        Next
                    Else
                        Conf_language()
                        MessageBox.Show(m_ResourceManager.GetString("msg21"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' s is assigned in both branches that reach this line, since the third branch
                    ' exits first.
                    s.Close()
                    Conf_language()
                    MessageBox.Show(m_ResourceManager.GetString("msg14"), "DorsaNo :: onLineBackup", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Save_Bac_Package reads txtFName and RadioButton1, so it has to run before
                    ' the reset below clears them. Read_Pass then reloads the saved credentials
                    ' into both pairs of boxes.
                    Save_Pass()
                    Save_Bac_Package()
                    Read_Pass()
                    Atualiza_Thread()

                    ' Clears the wizard fields and lists and disables the name and type controls
                    ' until RadioButton4 is chosen again.
                    txtFName.Text = ""
                    txtFName.Enabled = False
                    lv_Server.Items.Clear()
                    FileListA.Items.Clear()
                    ListView4.Items.Clear()
                    ListView6.Items.Clear()
                    ListView1.Items.Clear()
                    RadioButton1.Checked = False
                    RadioButton1.Enabled = False
                    RadioButton2.Checked = False
                    RadioButton2.Enabled = False
                    RadioButton4.Checked = False
                    Button24.Enabled = False
                    btn_NextPACKAGE.Enabled = False
                    TabControl2.TabPages.Item(2).Enabled = False

                    UNCPath.Text = ""
                    TabControl2.SelectedTab = TabPage4
                Else
                    Conf_language()
                    MessageBox.Show(m_ResourceManager.GetString("msg22"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                MessageBox.Show("Login and Password can't blank or null", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show("erro" + ex.Source)

        End Try
    End Sub
    ''' <summary>
    ''' Replaces lg.xml with a single Language element whose L_Selected child holds the given code;
    ''' read_language reads it back.
    ''' </summary>
    Sub Save_Language(ByVal lingua As String)
        Dim fl As FileInfo
        fl = New FileInfo(localiza_cam_com() + "\VELTALIABackup\lg.xml")
        If fl.Exists Then
            fl.Delete()
        End If
        Dim xmlWrite As XmlTextWriter = Nothing
        xmlWrite = New XmlTextWriter(localiza_cam_com() + "\VELTALIABackup\lg.xml", Nothing)
        xmlWrite.Formatting = System.Xml.Formatting.Indented
        xmlWrite.Indentation = 4
        xmlWrite.IndentChar = " "
        xmlWrite.WriteStartDocument(True)
        xmlWrite.WriteComment("language - Dratato - backup - DorsaNo")
        xmlWrite.WriteStartElement("Language")
        xmlWrite.WriteElementString("L_Selected", lingua)
        xmlWrite.WriteEndElement()
        xmlWrite.Close()
    End Sub
    ''' <summary>
    ''' Applies the saved language. The first text node of lg.xml picks the UI culture, the checked
    ''' menu item and the status bar text, and then Change_Language is called. With no file, nothing
    ''' changes.
    ''' </summary>
    Sub read_language()
        Dim i As Integer = 1
        Dim file As FileInfo
        file = New FileInfo(localiza_cam_com() + "\VELTALIABackup\lg.xml")
        If file.Exists Then
            Dim xmlReader As XmlTextReader
            xmlReader = New XmlTextReader(localiza_cam_com() + "\VELTALIABackup\lg.xml")
            ' With XmlResolver set to Nothing, the reader does not fetch any external DTD or
            ' entity the file refers to.
            xmlReader.XmlResolver = Nothing
            While xmlReader.Read()
                ' The XML comment is a Comment node, not a Text node, so the first Text node is
                ' the L_Selected value.
                If xmlReader.NodeType = XmlNodeType.Text Then

                    ' pt-BR and de are matched exactly and case-sensitively. Any other code, such
                    ' as en or pt-PT, falls back to English.
                    If i = 1 Then
                        If xmlReader.Value = "pt-BR" Then
                            Thread.CurrentThread.CurrentUICulture = m_culturePortuguese
                            MenuItem10.Checked = True
                            StatusBarPanel1.Text = "onLineBackup"
                        ElseIf xmlReader.Value = "de" Then
                            Thread.CurrentThread.CurrentUICulture = m_cultureGerman
                            MenuItem12.Checked = True
                            MenuItem10.Checked = False
                            StatusBarPanel1.Text = "DorsaNo"
                        Else
                            Thread.CurrentThread.CurrentUICulture = m_cultureEnglish
                            MenuItem15.Checked = True
                            MenuItem10.Checked = False
                            StatusBarPanel1.Text = "DorsaNo"
                        End If
                        Change_Language()
                    ElseIf i = 2 Then
                        MessageBox.Show(xmlReader.Value)
                    End If
                    i = i + 1
                End If
            End While
            xmlReader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Replaces user.xml with the login as Name and the password as Pass; only the password goes
    ''' through Proteger.
    ''' </summary>
    Sub Save_Pass()
        Dim fl As FileInfo
        fl = New FileInfo(localiza_cam_com() + "\VELTALIABackup\user.xml")
        If fl.Exists Then
            fl.Delete()
        End If
        Dim xmlWrite As XmlTextWriter = Nothing
        xmlWrite = New XmlTextWriter(localiza_cam_com() + "\VELTALIABackup\user.xml", Nothing)
        xmlWrite.Formatting = System.Xml.Formatting.Indented
        xmlWrite.Indentation = 4
        xmlWrite.IndentChar = " "
        xmlWrite.WriteStartDocument(True)
        xmlWrite.WriteComment("user - Dratato - backup - DorsaNo")
        xmlWrite.WriteStartElement("User")
        xmlWrite.WriteElementString("Name", String.Format("{0}", TextBox5.Text))
        xmlWrite.WriteElementString("Pass", Proteger(TextBox6.Text))
        xmlWrite.WriteEndElement()
        xmlWrite.Close()
    End Sub
    ''' <summary>
    ''' Loads user.xml back. The first text node fills both login boxes, TextBox5 and TextBox3. The
    ''' second is decrypted by Desproteger into TextBox6 and copied to TextBox4.
    ''' </summary>
    Sub Read_Pass()
        Dim i As Integer = 1
        Dim file As FileInfo
        file = New FileInfo(localiza_cam_com() + "\VELTALIABackup\user.xml")
        If file.Exists Then
            Dim xmlReader As XmlTextReader
            xmlReader = New XmlTextReader(localiza_cam_com() + "\VELTALIABackup\user.xml")
            xmlReader.XmlResolver = Nothing
            While xmlReader.Read()
                If xmlReader.NodeType = XmlNodeType.Text Then
                    ' Values are matched by their position among text nodes, not by element name.
                    ' An empty Name element has no text node, so the encrypted password would land
                    ' in the login boxes. Button10_Click saves only when both boxes are non-empty.
                    If i = 1 Then
                        TextBox5.Text = xmlReader.Value
                        TextBox3.Text = xmlReader.Value
                    ElseIf i = 2 Then
                        ' A password that does not decrypt for the current Windows user, for
                        ' example one saved under another account, comes back as an empty string
                        ' rather than an exception.
                        TextBox6.Text = Desproteger(xmlReader.Value)
                        TextBox4.Text = TextBox6.Text
                    End If
                    i = i + 1
                End If
            End While
            xmlReader.Close()
        End If
    End Sub
    ''' <summary>
    ''' The password is kept encrypted for the Windows user (DPAPI), as Base64. A value that does
    ''' not decrypt for this user reads as empty.
    ''' </summary>
    Shared Function Proteger(ByVal texto As String) As String
        ' UTF-8 bytes are encrypted with no extra entropy in the CurrentUser scope. The Base64
        ' form lets the result sit as XML text.
        Return Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(texto), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
    End Function
    Shared Function Desproteger(ByVal texto As String) As String
        ' Reverses Proteger: Base64 back to bytes, decrypted for the current user, then read as
        ' UTF-8.
        Try
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(texto), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is System.Security.Cryptography.CryptographicException
            ' Only non-Base64 input (FormatException) or data that cannot be decrypted for this
            ' user (CryptographicException) yields "". Any other exception, such as from a Nothing
            ' argument, still reaches the caller.
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Builds the schedule string for the new package and adds the package as a checked row of
    ''' ListView3. It then rewrites extrato.xml from the checked rows of ListView3, which Agendam
    ''' reads back.
    ''' </summary>
    Sub Save_Bac_Package()
        Dim agen As String
        ' Daily gives D[Exclusivo][hr:<time>]. Weekly gives S plus one bracketed index, 0 to 6,
        ' per checked CheckBox1 to CheckBox7. Monthly gives M plus two-digit days. For example,
        ' CheckBox1 and CheckBox3 with the picker at 14:30:00 give S[0][2][hr:14:30:00]. The time
        ' text comes from ToLongTimeString, so its format follows the current culture.
        If rdDia.Checked = True Then
            agen = "D"
            agen = agen + "[Exclusivo]" + "[hr:" + dt.Value.ToLongTimeString + "]"
        ElseIf rsSemana.Checked = True Then
            agen = "S"
            If CheckBox1.Checked = True Then
                agen = agen + "[0]"
            End If
            If CheckBox2.Checked = True Then
                agen = agen + "[1]"
            End If
            If CheckBox3.Checked = True Then
                agen = agen + "[2]"
            End If
            If CheckBox4.Checked = True Then
                agen = agen + "[3]"
            End If
            If CheckBox5.Checked = True Then
                agen = agen + "[4]"
            End If
            If CheckBox6.Checked = True Then
                agen = agen + "[5]"
            End If
            If CheckBox7.Checked = True Then
                agen = agen + "[6]"
            End If
            agen = agen + "[hr:" + dt.Value.ToLongTimeString + "]"
        Else
            ' Any state other than daily or weekly lands here, so monthly is used whenever neither
            ' rdDia nor rsSemana is checked.
            agen = "M"
            If chkb01.Checked = True Then
                agen = agen + "[01]"
            End If
            If chkb02.Checked = True Then
                agen = agen + "[02]"
            End If
            If chkb03.Checked = True Then
                agen = agen + "[03]"
            End If
            If chkb04.Checked = True Then
                agen = agen + "[04]"
            End If
            If chkb05.Checked = True Then
                agen = agen + "[05]"
            End If
            If chkb06.Checked = True Then
                agen = agen + "[06]"
            End If
            If chkb07.Checked = True Then
                agen = agen + "[07]"
            End If
            If chkb08.Checked = True Then
                agen = agen + "[08]"
            End If
            If chkb09.Checked = True Then
                agen = agen + "[09]"
            End If
            If chkb10.Checked = True Then
                agen = agen + "[10]"
            End If
            If chkb11.Checked = True Then
                agen = agen + "[11]"
            End If
            If chkb12.Checked = True Then
                agen = agen + "[12]"
            End If
            If chkb13.Checked = True Then
                agen = agen + "[13]"
            End If
            If chkb14.Checked = True Then
                agen = agen + "[14]"
            End If
            If chkb15.Checked = True Then
                agen = agen + "[15]"
            End If
            If chkb16.Checked = True Then
                agen = agen + "[16]"
            End If
            If chkb17.Checked = True Then
                agen = agen + "[17]"
            End If
            If chkb18.Checked = True Then
                agen = agen + "[18]"
            End If
            If chkb19.Checked = True Then
                agen = agen + "[19]"
            End If
            If chkb20.Checked = True Then
                agen = agen + "[20]"
            End If
            If chkb21.Checked = True Then
                agen = agen + "[21]"
            End If
            If chkb22.Checked = True Then
                agen = agen + "[22]"
            End If
            If chkb23.Checked = True Then
                agen = agen + "[23]"
            End If

            If chkb24.Checked = True Then
                agen = agen + "[24]"
            End If
            If chkb25.Checked = True Then
                agen = agen + "[25]"
            End If
            If chkb26.Checked = True Then
                agen = agen + "[26]"
            End If
            If chkb27.Checked = True Then
                agen = agen + "[27]"
            End If
            If chkb28.Checked = True Then
                agen = agen + "[28]"
            End If
            If chkb29.Checked = True Then
                agen = agen + "[29]"
            End If
            If chkb30.Checked = True Then
                agen = agen + "[30]"
            End If
            If chkb31.Checked = True Then
                agen = agen + "[31]"
            End If
            agen = agen + "[hr:" + dt.Value.ToLongTimeString + "]"
        End If
        ' Sub-item 1 carries the Incremental_ prefix for incremental packages. That prefix is how
        ' Agendam and the list file name tell the two types apart.
        Dim lyn As New ListViewItem("", 0)
        lyn.Checked = True
        If RadioButton1.Checked = True Then
            lyn.SubItems.Add("Incremental_" + txtFName.Text)
            lyn.SubItems.Add("backup type - incremental")
        Else
            lyn.SubItems.Add(txtFName.Text)
            lyn.SubItems.Add("backup type - not incremental")
        End If

        lyn.SubItems.Add(agen)

        ListView3.Items.AddRange(New ListViewItem() {lyn})

        Dim itens As ListView.CheckedIndexCollection
        Dim iter As Integer

        ' Only checked rows are written, so a package unchecked in ListView3 is left out of the
        ' rewritten file and will not come back through Agendam. The row just added is checked and
        ' is always included.
        itens = ListView3.CheckedIndices

        Dim fl As FileInfo

        fl = New FileInfo(localiza_cam_com() + "\VELTALIABackup\extrato.xml")
        If fl.Exists Then
            fl.Delete()
        End If
        Dim xmlWrite As XmlTextWriter
        xmlWrite = New XmlTextWriter(localiza_cam_com() + "\VELTALIABackup\extrato.xml", Nothing)


        With xmlWrite
            .Indentation = 4
            .Formatting = System.Xml.Formatting.Indented

            ' Grava declaração xml
            .WriteStartDocument()

            ' Grava comentário
            .WriteComment("ARQUIVO DE CONFIGURACAO DO BACKUP")

            ' Grava elemento raiz
            .WriteStartElement("FRONTSAFECONFIGURATION")


            ' Grava atributos
            For iter = 0 To itens.Count - 1

                ' Each package becomes one PacotePBackup element with the attributes Pacote
                ' (sub-item 1) and Agendado (sub-item 3), in that order; Agendam reads them by
                ' position.
                .WriteStartElement("PacotePBackup")
                .WriteAttributeString("Pacote", ListView3.Items.Item(itens(iter)).SubItems.Item(1).Text)
                .WriteAttributeString("Agendado", ListView3.Items.Item(itens(iter)).SubItems.Item(3).Text)
                .WriteEndElement()
            Next

            .WriteEndElement()

            ' Termina documento xml
            .WriteEndDocument()
        End With

        xmlWrite.Flush()

        xmlWrite.Close()

        ' t1.Abort() runs after the file is closed; Button10_Click then calls Read_Pass and
        ' Atualiza_Thread.
        t1.Abort()
    End Sub

    ''' <summary>
    ''' Next button of the first wizard page. In RadioButton4 mode it checks that the new name is
    ''' given, is not already in column 1 of ListView3, and contains none of @ ; % ^ | / . or comma.
    ''' It then opens TabPage2 for incremental or TabPage6 for full packages. In RadioButton5 mode
    ''' it needs a connection and starts a download of every server row.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim iter As Integer
        ListView6.Clear()
        If RadioButton4.Checked = True Then
            If txtFName.Text <> "" Then
                For iter = 0 To ListView3.Items.Count - 1
                    If txtFName.Text = ListView3.Items.Item(iter).SubItems.Item(1).Text Then
                        Conf_language()
                        MessageBox.Show(m_ResourceManager.GetString("msg20"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                Next
                ' Each pattern such as *@* matches when that character appears anywhere in the
                ' name. None of these eight characters is a Like wildcard, so each is tested
                ' literally.
                If (txtFName.Text Like "*@*") = False And (txtFName.Text Like "*;*") = False And (txtFName.Text Like "*%*") = False And (txtFName.Text Like "*^*") = False And (txtFName.Text Like "*|*") = False And (txtFName.Text Like "*/*") = False And (txtFName.Text Like "*.*") = False And (txtFName.Text Like "*,*") = False Then
                    If RadioButton1.Checked = True Then
                        TabControl2.SelectedTab = TabPage2
                    ElseIf RadioButton2.Checked = True Then
                        TabControl2.SelectedTab = TabPage6
                    Else
                        Conf_language()
                        MessageBox.Show(m_ResourceManager.GetString("msg21"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                Else
                    MessageBox.Show("Format name Invalid", "Name Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                Conf_language()
                MessageBox.Show(m_ResourceManager.GetString("msg22"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf RadioButton5.Checked = True Then
            ' Every lv_Server row is selected before the download handler is called, so
            ' Download_spec_file walks all listed server files.
            If Client.IsConnected Then
                lv_Server.HideSelection = True
                lv_Server.Focus()
                With lv_Server
                    For iter = 0 To .Items.Count - 1
                        .Items.Item(iter).Selected = True
                    Next
                End With
                MenuItem39_Click_1(sender, e)
            Else
                Conf_language()
                MessageBox.Show(m_ResourceManager.GetString("msg23"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            Conf_language()
            MessageBox.Show(m_ResourceManager.GetString("msg24"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' After a Yes to the localized msg13 question, removes the selected packages from ListView3
    ''' and passes each name to extrato_exclui.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim msg As String
        Dim mensagem As DialogResult
        Dim ctindex As Integer
        Dim selitems As ListView.SelectedIndexCollection
        Conf_language()
        Dim selcount As Integer = ListView3.SelectedItems.Count
        Select Case selcount
            Case 1
                msg = m_ResourceManager.GetString("msg13")
            Case Is > 1
                msg = m_ResourceManager.GetString("msg13")
        End Select
        mensagem = MessageBox.Show(msg, "Remover Arquivos da Selecao", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If mensagem = System.Windows.Forms.DialogResult.Yes Then

            selitems = ListView3.SelectedIndices

            ' Works from the last selected index down, so each index still points at the intended
            ' row after the rows above it are removed.
            For ctindex = selitems.Count - 1 To 0 Step -1
                extrato_exclui(ListView3.Items.Item(selitems.Item(ctindex)).SubItems.Item(1).Text)
                ListView3.Items.RemoveAt(selitems.Item(ctindex))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Opens the first selected package: reads &lt;name&gt;.txt from the backup folder line by line
    ''' into ListView4 and shows the name, type and schedule in three labels.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click


        If ListView3.SelectedItems.Count = 0 Then Exit Sub
        TabControl2.SelectedTab = TabPage1
        ' Sub-item 1 already carries the Incremental_ prefix for incremental packages, matching
        ' the file name Button10_Click writes.
        Dim f_lish As String = localiza_cam_com() + "\VELTALIABackup\" & ListView3.SelectedItems.Item(0).SubItems.Item(1).Text & ".txt"
        Try
            Dim s As StreamReader = New StreamReader(f_lish)
            ListView4.Items.Clear()
            ' Peek returns -1 at end of file, so the loop adds one row per line, empty lines
            ' included.
            While s.Peek() > -1
                ListView4.Items.Add(s.ReadLine())
            End While
            Label24.Text = ListView3.SelectedItems.Item(0).SubItems.Item(1).Text
            Label25.Text = ListView3.SelectedItems.Item(0).SubItems.Item(2).Text
            Label26.Text = ListView3.SelectedItems.Item(0).SubItems.Item(3).Text
            TabControl2.SelectedTab = TabPage1
            s.Close()
            s = Nothing
        Catch exc As Exception
            MessageBox.Show(exc.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Adds each path the open-file dialog returns to ListView4, the list MenuItem6_Click fills
    ''' from a package file.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        OpenFileDialog1.Title = "Select Files For Add List -  Backup"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            For Each str As String In OpenFileDialog1.FileNames
                ListView4.Items.Add(str.ToString)
            Next
        End If
    End Sub

    ''' <summary>
    ''' After a Yes to msg35, removes the selected rows of ListView4; with no selection it shows
    ''' msg50 instead. Exceptions are swallowed by the empty Catch.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim mensagem As DialogResult
        Dim msg As String
        Dim ctindex As Integer
        Try
            Dim selitem As Integer = ListView4.SelectedItems.Count
            Conf_language()
            If selitem <> 0 Then
                Select Case selitem
                    Case 1
                        msg = m_ResourceManager.GetString("msg35")
                    Case Is > 1
                        msg = m_ResourceManager.GetString("msg35")
                End Select
                mensagem = MessageBox.Show(msg, "DorsaNo :: onLineBackup", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If mensagem = System.Windows.Forms.DialogResult.Yes Then
                    Dim itens As ListView.SelectedIndexCollection
                    itens = ListView4.SelectedIndices

                    ' Removal runs from the last selected index down, so earlier indices still
                    ' point to the same rows.
                    For ctindex = itens.Count - 1 To 0 Step -1
                        ListView4.Items.Item(itens(ctindex)).Remove()
                    Next
                End If
            Else
                Conf_language()
                MessageBox.Show(m_ResourceManager.GetString("msg50"), "DorsaNo :: onLineBackup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Back button that returns to the first wizard page, TabPage4.
    ''' </summary>
    Private Sub btn_BackPACKAGE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BackPACKAGE.Click
        TabControl2.SelectedTab = TabPage4
    End Sub

    ''' <summary>
    ''' Back button of the last page. It returns to TabPage2 when origem holds "TabPage2" and
    ''' otherwise to TabPage6; these are the two list pages Button9_Click opens.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If origem = "TabPage2" Then
            TabControl2.SelectedTab = TabPage2
        Else
            TabControl2.SelectedTab = TabPage6
        End If
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
    End Sub

End Class
