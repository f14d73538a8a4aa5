Imports System.Net.Sockets
Imports System.Xml
Imports System.Xml.XPath
Imports ICSharpCode
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Text
Imports System.IO
Imports System.Exception
Imports System.Threading
Imports System.Configuration
Imports System.Math
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Security.Cryptography
Imports _23053003_Criptograda.WEBINBR
Imports Microsoft.Office.Interop
Imports System.Threading.Thread
Imports System.IO.Directory
Imports Microsoft.Office.Core

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs Backup_Agendado on a new background thread so the form stays responsive. Because the
    ''' thread is background, it does not keep the process alive at exit. Each call replaces the
    ''' reference held in t1.
    ''' </summary>
    Public Sub Atualiza_Thread()
        t1 = New Thread(AddressOf Backup_Agendado)
        t1.IsBackground = True
        t1.Start()
    End Sub

    ''' <summary>
    ''' Hides the window to the tray. TabPage4 is selected first, so it is the tab showing when the
    ''' window is restored.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Me.WindowState = FormWindowState.Minimized
        TabControl2.SelectedTab = TabPage4
        Me.Visible = False
    End Sub


    ''' <summary>
    ''' Any minimize hides the form entirely, leaving only the tray icon. MenuItem34_Click, also run
    ''' by a double-click on nftIco, brings it back.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Visible = False
        End If

    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        Conf_language()
        Dim a As Integer
        a = MessageBox.Show(m_ResourceManager.GetString("msg11"), "Dorsano :: on Line Backup", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If a = DialogResult.Yes Then
            a = MessageBox.Show(m_ResourceManager.GetString("msg12"), "Dorsano :: on Line Backup", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Exiting needs two Yes answers. The tray icon is hidden before End because End stops
            ' the process at once, without the normal form closing.
            If a = DialogResult.Yes Then
                nftIco.Visible = False
                If Client.IsConnected Then
                    Me.Client.Disconnect()
                End If
                End
            End If
        End If

    End Sub


    ''' <summary>
    ''' Restores the window from the tray and brings the status bar and form to the front.
    ''' </summary>
    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem34.Click, nftIco.DoubleClick
        Me.Visible = True
        Me.WindowState = FormWindowState.Normal
        stbar.Show()
        stbar.Visible = True
        stbar.BringToFront()
        Me.BringToFront()
    End Sub


    ''' <summary>
    ''' Manual backup of the package selected in ListView3. The package row is found in extrato.xml,
    ''' and its list file &lt;name&gt;.txt gives the paths to scan. The FTP session is opened on
    ''' demand. Then each changed file is zipped, encrypted, uploaded and recorded with Criar.
    ''' Finally controle_ver.xml itself is uploaded.
    ''' </summary>
    Public Sub Backup_now()
        Try
            Dim dsetVERIFICA As New DataSet
            dsetVERIFICA.ReadXml(localiza_cam_com() & "\VELTALIABackup\extrato.xml")

            For Each row As DataRow In dsetVERIFICA.Tables(0).Rows

                Dim c As String = row(0)

                ' Requires a selected item in ListView3. With none selected, SelectedItems(0)
                ' throws, and the outer Catch resets the progress display and disconnects.
                If c = ListView3.SelectedItems(0).SubItems(1).Text Then

                    Dim consultar As New StreamReader(localiza_cam_com() & "\VELTALIABackup\" & c & ".txt")

                    ' A live Abort thread means the user asked to stop, so no further package rows
                    ' are processed.
                    If Abort.IsAlive = True Then
                        MessageBox.Show("Status: Aborting..please waiting...", "Abort", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Exit For
                    End If
                    Try
                        Dim connectionFlags As Integer = 0
                        ' With no internet connection and no dial-up handle yet, it dials.
                        ' InternetDial returns zero on success, so any other value ends the backup
                        ' here.
                        If Not InternetGetConnectedState(connectionFlags, 0) Then

                            If mlConnection = 0 Then
                                Dim nret As Integer
                                nret = InternetDial(Me.Handle, "My Connection", 32768, mlConnection, 0)
                                If nret Then
                                    Exit Sub
                                End If

                                Dim p As New Process
                                Process.Start("iexplore", "http://200.171.222.97/speedywebapp/servlet/logon?CPURL=http://www.provider.example/&opcion=internet")
                            End If
                        End If

                        ' Logs in only when not already connected, so later rows reuse the
                        ' session. The typed login and password go to the service encrypted, and
                        ' the host, user and password that come back are decrypted before
                        ' connecting.
                        If Me.Client.IsConnected = False Then
                            datSet = objFTP.Consultar_Dados(FC_1WEB_Cripto.Encrypt(Me.TextBox3.Text), FC_1WEB_Cripto.Encrypt(Me.TextBox4.Text))
                            Me.Client.Hostname = FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0)(0))
                            Me.Client.Username = FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0)(2))
                            Me.Client.Password = FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0)(1))
                            Me.Client.Connect()
                        End If

                        If Me.Client.IsConnected Then
                            MenuItem13.Enabled = False
                            MenuItem29.Enabled = False
                            Me.txtReturn.Text = Me.Client.GetReceivedHistory().ToString
                        End If

                    Catch

                        ' Any failure while connecting shows msg02, closes the list reader and
                        ' rethrows. The outer Catch then resets the UI and disconnects.
                        Conf_language()
                        MessageBox.Show(m_ResourceManager.GetString("msg02"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        consultar.Close()
                        Throw

                    End Try


                    ' For packages named Incremental_*, each line of the list is a folder whose
                    ' top-level files are all checked. For other packages, each line is one file
                    ' path.
                    If c Like "Incremental_*" Then

                        Dim varre As String

                        Do While consultar.Peek() > -1

                            varre = consultar.ReadLine

                            Dim ndir As New DirectoryInfo(varre)

                            If ndir.GetFiles.Length = 0 Then
                            Else
                                For Each File As FileInfo In ndir.GetFiles

                                    Dim arqprotegido As String
                                    ' Bare file name: reverse the path, cut at the first
                                    ' backslash, reverse back. For example, "C:\Docs\a.txt"
                                    ' becomes "txt.a\scoD\:C", then "txt.a", then "a.txt". Slashes
                                    ' are turned into backslashes first, so either separator
                                    ' works.
                                    arqprotegido = StrReverse(File.FullName.Replace("/"c, "\"c))
                                    arqprotegido = Mid(arqprotegido, 1, (InStr(arqprotegido, "\")) - 1)
                                    arqprotegido = StrReverse(arqprotegido)

                                    Dim validar_data As String
                                    ' Loc_Xml returns the Last_Writer time last recorded for this
                                    ' path, and as a side effect sets numb to the count of
                                    ' records. A file with no record gets Nothing, which never
                                    ' equals its time, so it is backed up. An unchanged time means
                                    ' the file is skipped.
                                    validar_data = Loc_Xml(File.FullName)

                                    If validar_data <> File.LastWriteTime.ToString Then

                                        Dim exten As Integer
                                        exten = File.FullName.LastIndexOf(".")

                                        Dim extende As String
                                        ' Takes the three characters after the last dot. Mid is
                                        ' 1-based, so exten + 2 starts just past the dot: "a.zip"
                                        ' has its dot at 0-based index 1, and Mid(…, 3, 3) gives
                                        ' "zip".
                                        extende = Mid(File.FullName, exten + 2, 3)

                                        Try
                                            If extende <> "zip" Then
                                                '----------empacotando arquivos----------------
                                                Dim empacota_arq As New ZipOutputStream(System.IO.File.Create(File.FullName & ".zip"))
                                                empacota_arq.SetLevel(9)
                                                Dim entr As New ZipEntry(arqprotegido)
                                                empacota_arq.PutNextEntry(entr)
                                                Dim leitorU As FileStream = System.IO.File.OpenRead(File.FullName)
                                                leitorU.CopyTo(empacota_arq)
                                                leitorU.Close()
                                                empacota_arq.Finish()
                                                empacota_arq.Close()
                                            End If
                                            If extende <> "zip" Then
                                                cripto_f.EncryptData(File.FullName & ".zip", File.FullName & "_FS.zip")
                                            Else
                                                cripto_f.EncryptData(File.FullName, File.FullName & "_FS.zip")
                                            End If

                                            ' The remote name is remove_acento of the bare name
                                            ' followed by "_FS_" and numb + 1 and ".zip". With
                                            ' "a.txt" and numb = 4, that is remove_acento("a.txt")
                                            ' & "_FS_5.zip". Criar writes the same name into
                                            ' ProtectedFile, which is how Loc_Xml_Cam maps it
                                            ' back.
                                            Me.Client.UploadFile(File.FullName & "_FS.zip", remove_acento(arqprotegido) + "_FS" + "_" + (numb + 1).ToString + ".zip")
                                            ' The record is written only after a successful
                                            ' upload. Its addition raises the count that the next
                                            ' Loc_Xml call puts in numb, so each upload gets a
                                            ' higher number.
                                            Criar(File, "Efetuado Com Sucesso")

                                            Me.txtReturn.Text = Me.Client.GetReceivedHistory().ToString
                                            frmSt.lblFile.Text = arqprotegido

                                            ' The temporary zip and encrypted copies are removed;
                                            ' the source file stays.
                                            If extende <> "zip" Then
                                                System.IO.File.Delete(File.FullName & ".zip")
                                            End If
                                            System.IO.File.Delete(File.FullName & "_FS.zip")

                                        Catch ex As System.Exception
                                            MessageBox.Show("erro:: " & ex.ToString)
                                        End Try
                                    End If
                                Next

                            End If

                        Loop

                    Else
                        Dim varre As String
                        Dim exten As Integer
                        Do While consultar.Peek() > -1

                            varre = consultar.ReadLine
                            Dim arqprotegido As String
                            arqprotegido = StrReverse(varre.Replace("/"c, "\"c))
                            arqprotegido = Mid(arqprotegido, 1, (InStr(arqprotegido, "\")) - 1)
                            arqprotegido = StrReverse(arqprotegido)

                            ' Files listed but not found are written to the log and recorded with
                            ' the status "Arquivo nao localizado", with no upload.
                            Dim file As New FileInfo(varre)
                            If file.Exists Then

                                Dim validar_data As String
                                validar_data = Loc_Xml(varre)

                                If validar_data <> file.LastWriteTime.ToString Then

                                    exten = varre.LastIndexOf(".")

                                    Dim extende As String = Mid(varre, exten + 2, 3)

                                    Try
                                        If extende <> "zip" Then
                                            '----------empacotando arquivos----------------
                                            Dim s As New ZipOutputStream(System.IO.File.Create(varre + ".zip"))
                                            s.SetLevel(9)
                                            Dim entry As New ZipEntry(arqprotegido)
                                            s.PutNextEntry(entry)
                                            Dim fs2 As FileStream = System.IO.File.OpenRead(varre)
                                            fs2.CopyTo(s)
                                            fs2.Close()
                                            s.Finish()
                                            s.Close()

                                        End If

                                        If extende <> "zip" Then
                                            cripto_f.EncryptData(varre & ".zip", varre & "_FS.zip")
                                            If System.IO.File.Exists(varre & "_FS.zip") Then
                                            End If
                                        Else
                                            cripto_f.EncryptData(varre, varre & "_FS.zip")
                                        End If
                                        ' Binary mode keeps the encrypted bytes unchanged in
                                        ' transfer.
                                        Me.Client.UploadFile(varre & "_FS.zip", remove_acento(arqprotegido) + "_FS" + "_" + (numb + 1).ToString + ".zip", FtpConnection.StreamModes.Binary)
                                        Criar(file, "Efetuado Com Sucesso")

                                        Me.txtReturn.Text = Me.Client.GetReceivedHistory().ToString
                                        frmSt.lblFile.Text = arqprotegido

                                        If extende <> "zip" Then
                                            System.IO.File.Delete(varre & ".zip")
                                        End If
                                        System.IO.File.Delete(varre & "_FS.zip")


                                    Catch ex As System.Exception
                                        MessageBox.Show("erro:: " & ex.ToString)
                                    End Try

                                End If

                            Else

                                Writer_log(file.FullName & " - NOT FIND - ")

                                Criar(file, "Arquivo nao localizado")

                            End If

                        Loop
                    End If
                    consultar.Close()


                End If
            Next


            ' Success path: stops the progress timer and hides the bar. It then uploads
            ' controle_ver.xml so the server holds the current record log, and disconnects.
            Timer4.Stop()
            ProgressBar1.ForeColor = Color.Red
            ProgressBar1.Value = 200
            ProgressBar1.Visible = False
            StOperacao(0, "", 1)
            Me.StatusBarPanel1.Text = "Files Successfuly Backuped"
            Client.UploadFile(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml", "controle_ver.xml")
            Call Desconectar()
        Catch ex As System.Exception
            ' Any failure that reaches here resets the same progress display and drops the FTP
            ' connection.
            Timer4.Stop()
            ProgressBar1.ForeColor = Color.Red
            ProgressBar1.Value = 200
            Me.Client.Disconnect()
            ProgressBar1.Visible = False
            StOperacao(0, "", 1, "")

            txtReturn.Text = Me.Client.GetReceivedHistory()

        End Try
        ' Runs after both the success path and the failure path.
        tAgora.Abort()
    End Sub

    Private Sub MenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim bq As New cota()
        bq.Show()

    End Sub


    ''' <summary>
    ''' Toggles checkboxes on the folder tree, on and off.
    ''' </summary>
    Private Sub MenuItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ExplorerTreeA.CheckBoxes = False Then
            ExplorerTreeA.CheckBoxes = True
        Else
            ExplorerTreeA.CheckBoxes = False
        End If
    End Sub

    ''' <summary>
    ''' Gathers every line of every package list named in extrato.xml into one argument string and
    ''' starts NAVW32.EXE with it. Each path is quoted so that spaces stay inside one argument;
    ''' lines "C:\a" and "C:\b" give ` "C:\a"  "C:\b" `. If extrato.xml cannot be read, Obj_ARGS
    ''' stays Nothing and the program starts with no paths.
    ''' </summary>
    Public Sub Virus()
        Dim delim02 As String = "["
        Dim j As Integer
        Dim delim01 As New DataSet
        j = 0

        Try
            delim01.ReadXml(localiza_cam_com() & "\VELTALIABackup\extrato.xml")
        Catch
        End Try

        Dim Obj_ARGS As String
        Dim strr() As String
        Dim x As Integer
        Try
            For Each row As DataRow In delim01.Tables(0).Rows

                Dim diretorios As String
                diretorios = row(1)
                Dim nome_backup As String
                nome_backup = row(0)

                strr = (diretorios.Split(delim02))
                x = strr.GetUpperBound(0)
                Dim consultar As New StreamReader(localiza_cam_com() & "\VELTALIABackup\" & nome_backup & ".txt")

                Dim varre As String
                Try
                    Do While consultar.Peek() > -1
                        varre = consultar.ReadLine
                        Try
                            Obj_ARGS = Obj_ARGS & " " & """" & varre & """" & " "

                        Catch

                        End Try
                    Loop
                    consultar.Close()
                Catch
                    MessageBox.Show("teste..erro2")
                End Try
            Next
        Catch ex As System.Exception
        End Try
        Dim obj_Test As New Process()
        Process.Start("NAVW32.EXE", Obj_ARGS)
        obj_Test.Dispose()

    End Sub


    ''' <summary>
    ''' Runs the scan launch off the UI thread; a background thread does not hold the process open.
    ''' </summary>
    Private Sub MenuItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem40.Click
        Dim thrVirus As New Thread(AddressOf Virus)
        thrVirus.IsBackground = True
        thrVirus.Start()
    End Sub

    Private Sub MenuItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem35.Click

    End Sub

    Private Sub ExplorerTreeA_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

        'If the afternode's checked change was made programmatically, exit this method.
        If e.Action <> TreeViewAction.Unknown Then

            If e.Node.Nodes.Count > 0 Then
                CheckTodosFilhos(e.Node, e.Node.Checked)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Depth-first: sets every descendant of treeNode to nodeChecked.
    ''' </summary>
    Private Sub CheckTodosFilhos(ByVal treeNode As TreeNode, ByVal nodeChecked As Boolean)
        Dim node As TreeNode

        'For each child node of the current node, set the parent's check value, checking children recursively

        For Each node In treeNode.Nodes

            node.Checked = nodeChecked

            If node.Nodes.Count > 0 Then
                CheckTodosFilhos(node, nodeChecked)
            End If

        Next

    End Sub
    ''' <summary>
    ''' ProtectedFile takes the name after the last \ or /, as the upload does: under Mono,
    ''' FileInfo.Name of a \-joined path is the whole path.
    ''' </summary>
    Public Sub Criar(ByVal entry As FileInfo, Optional ByVal status As String = "Efetuado Com Sucesso")
        ' Appends one <arq> record to controle_ver.xml with the file's path, its three timestamps,
        ' the backup time, a status, and the uploaded name. Escape keeps quotes, ampersands and
        ' angle brackets in paths from breaking the XML. Times use the current culture's ToString,
        ' the same format Loc_Xml compares against. ProtectedFile uses numb + 1, matching the name
        ' the upload used.
        Try

            Dim xmlControle As New XmlDocument()
            xmlControle.Load(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml")
            Dim xmlComment As XmlDocumentFragment
            xmlComment = xmlControle.CreateDocumentFragment()
            With xmlComment
                .InnerXml = "<arq Name=" & """" & System.Security.SecurityElement.Escape(entry.FullName) & """" & " Created=" & """" & entry.CreationTime.ToString & """" & " Last_Access=" & """" & entry.LastAccessTime.ToString & """" & " Last_Writer=" & """" & entry.LastWriteTime.ToString & """" & " Backup_Effected=" & """" & Date.Now.ToString & """" & " Status_Backup=" & """" & status & """" & " ProtectedFile=" & """" & System.Security.SecurityElement.Escape(remove_acento(Path.GetFileName(entry.FullName.Replace("\"c, "/"c)))) & "_FS_" & (numb + 1).ToString & ".zip" & """" & "/>"
                ' The root's last child is the container that Loc_Xml's XPath calls arquivos.
                ' Inserting after its last child appends the record at the end.
                Dim nArquivos As XmlNode = xmlControle.DocumentElement.LastChild
                nArquivos.InsertAfter(xmlComment, nArquivos.LastChild)
                xmlControle.Save(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml")
            End With
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)

        End Try
    End Sub
    Public Sub Not_Del(ByVal file As String)

        Try

            Dim xmlControle As New XmlDocument()
            xmlControle.Load(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml")
            Dim xmlComment As XmlDocumentFragment
            xmlComment = xmlControle.CreateDocumentFragment()
            With xmlComment
                .InnerXml = "<arq Nome=" & """" & System.Security.SecurityElement.Escape(file) & """" & " Criado=" & """" & """" & " Ultimo_Acesso=" & """" & """" & " Ultima_Escrita=" & """" & """" & " Backup_Efetuado=" & """" & """" & " Status_Backup=" & """" & "DELETED" & """" & "/>"
                Dim nArquivos As XmlNode = xmlControle.DocumentElement.LastChild
                nArquivos.InsertAfter(xmlComment, nArquivos.LastChild)
                xmlControle.Save(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml")
            End With
        Catch ex As System.Exception

            MessageBox.Show(ex.ToString)

        End Try
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItem43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        pnWizard.Visible = True
        pnWizard.Left = 230
        pnWizard.Top = 214
        pnFundo.Visible = True
        pnFundo.Left = 233
        pnFundo.Top = 218
        Label3.Text = "This Wizard will help you create and schedule the packages of files for backups"
        LinkLabel3.Visible = False
        i_Pop = 0 'POR CAUSA DO TIMER
    End Sub

    Private Sub MenuItem41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem41.Click
        Dim bq As New frm_log_backup()
        bq.ShowDialog()
    End Sub
    ''' <summary>
    ''' Returns the Last_Writer of the last &lt;arq&gt; whose Name equals the path, since each match
    ''' overwrites valor. It returns Nothing when there is no match or the file cannot be read. It
    ''' also sets numb to the total number of records, which the upload name and Criar both use.
    ''' </summary>
    Public Function Loc_Xml(ByVal arquivo As String) As String

        Try


            Dim xpathDoc As XPathDocument = _
           New XPathDocument(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml")

            Dim navigadorXPath As XPathNavigator = xpathDoc.CreateNavigator()

            Dim resultados As XPathNodeIterator = _
               navigadorXPath.Select("/FS_CONTROLE_VER_BACKUP/arquivos/arq")

            ' numb counts all records, including those for other files, so the number it yields is
            ' unique across the log.
            numb = resultados.Count

            Dim result As XPathNodeIterator = _
               navigadorXPath.Select("/FS_CONTROLE_VER_BACKUP/arquivos/arq[@Name=""" & arquivo & """]")

            Dim valor As String

            While result.MoveNext()


                valor = result.Current.GetAttribute( _
                                   "Last_Writer", "")


            End While

            Return valor
        Catch

        End Try

    End Function

    ''' <summary>
    ''' Maps an uploaded name back to its source folder: it finds the record whose ProtectedFile
    ''' matches and returns Name up to its last separator. For "C:\Docs\a.txt", the last backslash
    ''' is at index 7, and Mid(…, 1, 7) gives "C:\Docs".
    ''' </summary>
    Public Function Loc_Xml_Cam(ByVal arquivo As String) As String

        Try


            Dim xpathDoc As XPathDocument = _
           New XPathDocument(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml")

            Dim navigadorXPath As XPathNavigator = xpathDoc.CreateNavigator()

            Dim resultados As XPathNodeIterator = _
               navigadorXPath.Select("/FS_CONTROLE_VER_BACKUP/arquivos/arq[@ProtectedFile=""" & arquivo & """]")
            Dim valor As String

            While resultados.MoveNext()


                valor = Mid(resultados.Current.GetAttribute( _
                                   "Name", ""), 1, resultados.Current.GetAttribute( _
                "Name", "").LastIndexOfAny({"\"c, "/"c}))

            End While

            Return valor

        Catch
        End Try

    End Function


    Private Sub FileListA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If (e.KeyCode = Keys.Delete) Then
            Dim resp As DialogResult
            resp = MessageBox.Show("Deseja Excluir o arquivo " & FileListA.SelectedItems(0).Text & "?")
        End If

    End Sub


    ''' <summary>
    ''' Reloads configFile into the shared Xml document. If a user is already stored, the old
    ''' Usuario and Senha entries are removed first, so only one pair remains after salvar_Elm_AS.
    ''' </summary>
    Private Sub MenuItem47_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Xml.Load(configFile)
        If user Is Nothing Then
            salvar_Elm_AS()
        Else
            remov_Elm_AS("Usuario")
            remov_Elm_AS("Senha")
            salvar_Elm_AS()

        End If
    End Sub
    ''' <summary>
    ''' Appends Usuario, taken from TextBox3, and Senha, which is TextBox4 passed through Proteger,
    ''' to appSettings, then saves. It works on whatever Xml currently holds, so configFile must be
    ''' loaded into Xml first.
    ''' </summary>
    Public Sub salvar_Elm_AS()
        Dim appSettingsNode As XmlNode = Xml.SelectSingleNode("//configuration/appSettings")
        Dim customSetting As XmlElement = Xml.CreateElement("add")
        customSetting.SetAttribute("key", "Usuario")
        customSetting.SetAttribute("value", TextBox3.Text)
        appSettingsNode.AppendChild(customSetting)
        Dim customSetting2 As XmlElement = Xml.CreateElement("add")
        customSetting2.SetAttribute("key", "Senha")
        customSetting2.SetAttribute("value", Proteger(TextBox4.Text))
        appSettingsNode.AppendChild(customSetting2)
        Xml.Save(configFile)

    End Sub
    Public Sub remov_Elm_AS(ByVal el As String)
        Try
            Dim objXmlElm As XmlNode = Xml.SelectSingleNode("//configuration/appSettings")
            If objXmlElm Is Nothing Then
                MessageBox.Show("Nada q foda")
            End If

            MessageBox.Show(objXmlElm.SelectSingleNode("//add[@key='" & el & "']").Value)
            ' The XPath starts with //, so it searches the whole document for the key, not only
            ' appSettings. A missing key makes RemoveChild throw, and the Catch shows the error.
            objXmlElm.RemoveChild(objXmlElm.SelectSingleNode("//add[@key='" & el & "']"))
            Xml.Save(configFile)
        Catch ex As System.Exception
            MessageBox.Show(ex.ToString)
        End Try


    End Sub


    ''' <summary>
    ''' Removes the stored login pair from the Xml document as it is loaded now, without reloading
    ''' configFile first.
    ''' </summary>
    Private Sub MenuItem48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        remov_Elm_AS("Usuario")
        remov_Elm_AS("Senha")
    End Sub


    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WM_MOVING carries the window's proposed rectangle in LParam. The rectangle is read and
        ' written back, and any change made to rc before StructureToPtr would change where the
        ' window is placed.
        If m.Msg = WM_MOVING Then
            Dim rc As WM_MOVINGRECT = CType( _
                    m.GetLParam(GetType(WM_MOVINGRECT)), _
                    WM_MOVINGRECT)
            Marshal.StructureToPtr(rc, m.LParam, True)
        ElseIf m.Msg = WM_CLOSE Then

        End If

        MyBase.WndProc(m)
    End Sub

    Public Sub DisableCloseButton(ByVal hwnd As IntPtr)
        '//get the HMENU of our form's systemmenu
        Dim hMenu As IntPtr = GetSystemMenu(hwnd, False)
        '//get the amount of menu-entries in the systemmenu
        Dim menuItemCount As Integer = GetMenuItemCount(hMenu)

        '//remove the close entry (our X-button) and the entry before it
        RemoveMenu(hMenu, menuItemCount - 1, MF_BYPOSITION Or MF_DISABLED)
        ' menuItemCount was read before the first removal. After the last entry goes, position
        ' count − 2 is the new last entry, the one that stood before Close. With 7 entries,
        ' positions 6 and then 5 are removed.
        RemoveMenu(hMenu, menuItemCount - 2, MF_BYPOSITION Or MF_DISABLED)

        '//update the caption of the window
        DrawMenuBar(hwnd)
    End Sub

    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Process.Start("iexplore.exe", "http://www.backupservice.example/faqclient.aspx")
    End Sub

    ''' <summary>
    ''' Works only while connected. It starts delete_spec_file on a background thread unless the
    ''' previous one is still running. tDELSPEC is read before it is replaced, so it must already
    ''' hold a Thread.
    ''' </summary>
    Public Sub Deletar_Sct()
        If Me.Client.IsConnected Then
            Try
                Try
                    If Not tDELSPEC.IsAlive Then
                        tDELSPEC = New Thread(AddressOf delete_spec_file)
                        tDELSPEC.IsBackground = True
                        tDELSPEC.Start()

                    Else
                        tDELSPEC.IsBackground = True
                    End If

                Catch x As System.Exception
                    MessageBox.Show(x.ToString)
                End Try

                ' The status line is updated whether a new thread was started or not.
                Call StOperacao(56, m_ResourceManager.GetString("msg10"), 0, "")

            Catch
                MessageBox.Show("No folder was selected.")

            End Try
        Else
            MessageBox.Show("Not Connected to Server", "On Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub


End Class
