' The partial form class drives the server side of an online backup tool. It connects a
' file-transfer client with host and login details fetched from a web service, lists the remote
' backups with their total size, and restores or deletes them. Long work runs on background
' threads (tConn, tRest, tAgora). Meanwhile the UI thread shows frmSt modally through StOperacao,
' and the worker closes that dialog by calling StOperacao with model 1 when it finishes. Listing
' and restore check Client.IsConnected first, and Restaurar and Deletar end by disconnecting, so
' each restore or delete needs a fresh connection.
Imports Affirma.ThreeNine.Compression.Filter
Imports Affirma.ThreeNine.Compression
Imports Windows_Navigator.com.dorsano.www.FTPWebService
Imports Windows_Navigator.Utils.FC_Functions
Imports System.Text
Imports _23053003_Criptograda.WEBINBR.FC_1WEB_Cripto
Imports System.Runtime.InteropServices
Imports System.Resources

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on the tConn thread started by the connect button. The modal status dialog the button
    ''' opened is closed by one of the StOperacao(0, "", 1) calls here. Any exception in the lookup,
    ''' quota display or Connect reaches the outer handler, which shows msg01 and writes a log
    ''' entry.
    ''' </summary>
    Sub Conectar()

        Dim rst As Integer
        If Not Client.IsConnected Then
            Try
                Dim conex As Integer = 0
                ' A dial is attempted only when no internet connection is reported and
                ' mlConnection is still 0. A nonzero result from InternetDial ends the sub without
                ' connecting.
                If InternetGetConnectedState(conex, 0) = False Then
                    If mlConnection = 0 Then

                        rst = InternetDial(Me.Handle, "My Connection", INTERNET_DIAL_UNATTENDED, mlConnection, 0)

                        If rst Then
                            Exit Sub
                        End If
                        Dim prc As New Process
                        Process.Start("iexplore", "http://200.171.222.97/speedywebapp/servlet/logon?CPURL=http://www.backupvendor.example/&opcion=internet")
                    End If
                End If
                Try
                    ' Both text box values are encrypted before the lookup. Row 0 of the reply
                    ' holds the host in column 0, the password in column 1, the username in column
                    ' 2 and the quota in column 3, and the first three are decrypted.
                    datSet = objFTP.Consultar_Dados(Encrypt(TextBox3.Text), Encrypt(TextBox4.Text))
                    Client.Hostname = Decrypt(datSet.Tables(0).Rows(0).Item(0))
                    Client.Username = Decrypt(datSet.Tables(0).Rows(0).Item(2))
                    Client.Password = Decrypt(datSet.Tables(0).Rows(0).Item(1))

                Catch
                    ' Execution goes on after this handler, so the quota line below reads datSet
                    ' again; if that read throws, the outer handler reports the failure.
                    StOperacao(0, "", 1)
                    txtReturn.Text = Client.GetReceivedHistory.ToString
                    StatusBarPanel1.Text = "User not identified"
                End Try
                Conf_language()
                ' Column 3 is shown as a number of kilobytes in the second status panel.
                StatusBarPanel2.Text = m_ResourceManager.GetString("stFS") & " " & datSet.Tables(0).Rows(0).Item(3) & "KB"
                Client.Connect()
            Catch
                Conf_language()
                MessageBox.Show(m_ResourceManager.GetString("msg01"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Make_Log_Windows()
                Writer_log("User not Find or Connection Established")
            End Try
        End If
        ' Reached both after a successful Connect and when the client was already connected. It
        ' enables the menus, closes the status dialog and refreshes the control file and the
        ' server listing.
        If Client.IsConnected Then

            MenuItem13.Enabled = True
            MenuItem29.Enabled = True
            MenuItem41.Enabled = True
            StOperacao(0, "", 1)
            txtReturn.Text = Client.GetReceivedHistory.ToString
            Conf_language()
            StatusBarPanel1.Text = m_ResourceManager.GetString("stCE")
            ' The control file is first downloaded to a temporary name so that its size can be
            ' checked before the local copy is touched.
            Client.DownloadFile("controle_ver.xml", localiza_cam_com() & "\VELTALIABackup\tmpcontrole_ver.xml")
            Dim f As IO.FileInfo = New IO.FileInfo((localiza_cam_com() & "\VELTALIABackup\tmpcontrole_ver.xml"))
            ' The Long length converts to Boolean, so any nonzero size counts as True and an empty
            ' download takes the Else branch. A local copy is replaced by a fresh download only
            ' when it already exists; otherwise the temporary file is left in place.
            If f.Length Then
                If System.IO.File.Exists(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml") = True Then
                    System.IO.File.Delete(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml")

                    System.IO.File.Delete(localiza_cam_com() & "\VELTALIABackup\tmpcontrole_ver.xml")
                    Client.DownloadFile("controle_ver.xml", localiza_cam_com() & "\VELTALIABackup\controle_ver.xml")
                End If
            Else


                System.IO.File.Delete(localiza_cam_com() & "\VELTALIABackup\tmpcontrole_ver.xml")
            End If
            listar_server_files()

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds lv_Server from the server listing and writes the used space to StatusBarPanel3.
    ''' With x = 1 the list is still cleared, but no rows are added and only the total is updated.
    ''' </summary>
    Public Sub listar_server_files(Optional ByVal x As Integer = 0)
        If Client.IsConnected = True Then
            Try
                Try
                    lv_Server.Items.Clear()
                    If Client.GetList() = True Then
                        If Client.GetDirectoryListCount() = 0 Then
                            lv_Server.Items.Add(("Dont Have backups in Server."))
                        Else
                            Dim y As Object = 0, itemX As System.Windows.Forms.ListViewItem
                            ' The loop starts at 1, so listing entry 0 is neither shown nor
                            ' counted.
                            For i As Integer = 1 To Client.GetDirectoryListCount() - 1

                                itemX = New  _
                                    System.Windows.Forms.ListViewItem _
                                    ("", 0)
                                ' The control file is left out of both the rows and the size
                                ' total.
                                If Client.GetDirectoryListing().Item(i).FileTitle <> "controle_ver.xml" Then
                                    itemX.SubItems.Add(Client.GetDirectoryListing().Item(i).FileTitle)

                                    ' The first shown entry gets ".." placeholders instead of a
                                    ' date, size and path, and it is also kept out of the
                                    ' directory colouring below; its size still enters the total.
                                    If i = 1 Then
                                        itemX.SubItems.Add("..")
                                        itemX.SubItems.Add("..")
                                        itemX.SubItems.Add("..")
                                    Else
                                        itemX.SubItems.Add(Client.GetDirectoryListing().Item(i).FileDate)
                                        itemX.SubItems.Add(Client.GetDirectoryListing().Item(i).FileSize)
                                        itemX.SubItems.Add(Loc_Xml_Cam(Client.GetDirectoryListing().Item(i).FileTitle))

                                    End If


                                    If x <> 1 Then

                                        lv_Server.Items.AddRange(New System.Windows.Forms.ListViewItem() {itemX})
                                        If (Client.GetDirectoryListing().Item(i).IsDirectory And i <> 1) Then
                                            itemX.ForeColor = System.Drawing.Color.IndianRed
                                        End If
                                    End If

                                    ' Example: sizes 2048 and 1536 sum to 3584, and dividing by
                                    ' 1024 shows "3.50 KB".
                                    y = y + Client.GetDirectoryListing().Item(i).FileSize
                                End If
                            Next
                            y = y / 1024
                            Conf_language()
                            StatusBarPanel3.Text = m_ResourceManager.GetString("stEU") & " " & FormatNumber(y, 2) & " KB "
                        End If
                    Else
                        MessageBox.Show("not getList")
                    End If
                Catch erx As Exception
                    MessageBox.Show("listar - " & erx.ToString)

                End Try
            Catch
                MessageBox.Show("erro")

            End Try
        Else
            Conf_language()
            MessageBox.Show(m_ResourceManager.GetString("msg02"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If


    End Sub
    ''' <summary>
    ''' Computes the same used-space total without touching the list view. It counts every entry
    ''' from index 1, the control file included. It is called from worker threads, so the status
    ''' text is set through Invoke.
    ''' </summary>
    Public Sub listar_server_files2()
        If Client.IsConnected = True Then
            Try
                Try
                    If Client.GetList() = True Then
                        If Client.GetDirectoryListCount() = 0 Then
                        Else
                            Dim y As Object = 0
                            For i As Integer = 1 To Client.GetDirectoryListCount() - 1

                                y += Client.GetDirectoryListing().Item(i).FileSize

                            Next
                            y = y / 1024
                            Conf_language()
                            ' Invoke runs the setter on the form's thread and waits for it to
                            ' finish.
                            Invoke(New Action(Of String)(Sub(texto) StatusBarPanel3.Text = texto), m_ResourceManager.GetString("stEU") & " " & FormatNumber(y, 2) & " Kb")
                        End If
                    Else
                        MessageBox.Show("not getList")
                    End If

                Catch erx As Exception
                    MessageBox.Show("listar - " & erx.ToString)
                End Try
            Catch
                MessageBox.Show("erro")
            End Try
        Else
            Conf_language()
            MessageBox.Show(m_ResourceManager.GetString("msg02"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub
    ''' <summary>
    ''' Needs both login fields. While a connection is pending, the modal msg05 dialog blocks this
    ''' handler until Conectar closes it.
    ''' </summary>
    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click, Button3.Click
        Conf_language()
        If TextBox3.Text = "" Or TextBox4.Text = "" Then
            MessageBox.Show(m_ResourceManager.GetString("msg03"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else

            If Client.IsConnected = False Then
                Conf_language()
                StatusBarPanel1.Text = m_ResourceManager.GetString("stBT")
                ' A new thread is kept in tConn whenever it is not running; while it runs, another
                ' click starts nothing.
                If tConn.IsAlive = False Then
                    tConn = New System.Threading.Thread(AddressOf Conectar) : tConn.IsBackground = True : tConn.Start()
                Else
                    tConn.IsBackground = True
                End If

                ' The thread is started before the dialog because ShowDialog blocks here. The
                ' worker's closing call is posted to the window, so it takes effect once the
                ' dialog is running.
                StOperacao(56, m_ResourceManager.GetString("msg05"))

            Else
                MessageBox.Show(m_ResourceManager.GetString("msg04"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on its own thread, started by Abortar_Backup. It aborts the client transfer and does
    ''' not close the status dialog until Client.IsConnected is False.
    ''' </summary>
    Sub Abortar()
        Client.Abort()
        While Client.IsConnected = True
            MessageBox.Show("teste")
        End While
        StOperacao(0, "", 1)
    End Sub
    ''' <summary>
    ''' model 0 shows frmSt modally and blocks until it closes. Any other value ends it. tam is
    ''' the dialog height, and callers pass 56 or 88.
    ''' </summary>
    Public Sub StOperacao(Optional ByVal tam As Integer = 0, Optional ByVal st As String = "", Optional ByVal model As Integer = 0, Optional ByVal thr As Object = "")
        frmSt.lblStatus.Text = st
        frmSt.Height = tam
        If model = 0 Then

            frmSt.ShowDialog()

            ' LoginResult is reset to None before the abort is handled, so a later dialog does not
            ' act on a stale Abort.
            If LoginResult = Windows.Forms.DialogResult.Abort Then

                LoginResult = Windows.Forms.DialogResult.None
                If tAgora.IsAlive Then
                    ' Abortar_Backup shows the status dialog again, so this call returns only
                    ' after Abortar has closed it.
                    Abortar_Backup()

                    If tAgora.ThreadState = Threading.ThreadState.Running Then
                        StatusBarPanel1.Text = "Aborted Operation"
                        ProgressBar1.Visible = False
                        tAgora.Suspend()

                    End If
                    tAgora.Abort()

                End If
            End If
        Else

            ' Posted to the window's thread, so a worker's call ends the dialog once it is shown;
            ' a dialog result ends it even while a message box has disabled it.
            BeginInvoke(New MethodInvoker(Sub() frmSt.DialogResult = DialogResult.Cancel))
        End If

    End Sub


    ''' <summary>
    ''' Shows "Aborted Operation", hides the progress bar and runs Abortar on a new background
    ''' thread when Abort is not alive. It then blocks in the msg16 dialog until Abortar ends it.
    ''' </summary>
    Sub Abortar_Backup()
        StatusBarPanel1.Text = "Aborted Operation"
        ProgressBar1.Visible = False

        If Abort.IsAlive = False Then
            Dim tAbort As New System.Threading.Thread(AddressOf Abortar) : tAbort.IsBackground = True : tAbort.Start()
        Else
            Abort.IsBackground = True : Abort.Start()
        End If
        Conf_language()
        StOperacao(56, m_ResourceManager.GetString("msg16"))
    End Sub

    ''' <summary>
    ''' Called at the end of Restaurar and Deletar on their worker thread. The size total is
    ''' refreshed while the client is still connected, and the menu changes go through Invoke
    ''' because controls belong to the UI thread.
    ''' </summary>
    Sub Desconectar()

        listar_server_files2()
        tConn.Abort()
        Client.Disconnect()
        Invoke(New MethodInvoker(Sub() MenuItem13.Enabled = False))
        Invoke(New MethodInvoker(Sub() MenuItem29.Enabled = False))

    End Sub

    ''' <summary>
    ''' Runs on tRest. It downloads every listed entry into a new timestamped folder and turns each
    ''' encrypted part back into a zip. It then closes the status dialog, disconnects and minimises
    ''' the form.
    ''' </summary>
    Sub Restaurar()
        If Client.GetList() = True Then

            Dim directs As String
            Dim DirInfo As System.IO.DirectoryInfo
            Dim arquivos() As System.IO.FileInfo
            Dim rn As String
            Dim rf As String
            ' The date and time parts are zero-padded, so 9:05:02 contributes "090502" to the
            ' folder name.
            directs = System.DateTime.Now.ToString("yyyyMMdd_HHmmss")
            If Client.GetDirectoryListCount = 0 Then
                MessageBox.Show("Dont Have backups in Server.")
            Else
                If System.IO.Directory.Exists(localiza_cam_com() & "\VELTALIABackup_FilesReceived\" & directs) = False Then
                    System.IO.Directory.CreateDirectory(localiza_cam_com() & "\VELTALIABackup_FilesReceived\" & directs)


                End If
                ' Unlike the listing, this loop starts at index 0.
                For i As Integer = 0 To Client.GetDirectoryListCount() - 1
                    frmSt.lblFile.Text = Client.GetDirectoryListing().Item(i).FileTitle & "..."
                    rn = Client.GetDirectoryListing().Item(i).FileTitle
                    rf = localiza_cam_com() & "\VELTALIABackup_FilesReceived\" & directs & "\" & Client.GetDirectoryListing().Item(i).FileTitle
                    ' A title such as "..\x" would resolve outside the restore folder; such
                    ' entries, and any whose path resolves to the folder itself, are not
                    ' downloaded.
                    If CaminhoDentroDe(localiza_cam_com() & "\VELTALIABackup_FilesReceived\" & directs, rf) Then
                        Client.DownloadFile(rn, rf)
                    End If
                    txtReturn.Text = Client.GetReceivedHistory.ToString
                Next
                DirInfo = New System.IO.DirectoryInfo(localiza_cam_com() & "\VELTALIABackup_FilesReceived\" & directs)

                arquivos = DirInfo.GetFiles
                Dim x As System.IO.FileInfo
                For Each x In arquivos

                    ' The output name is the part before the last "_FS" plus ".zip", so
                    ' "docs_FS_1.zip" becomes "docs.zip". Files without "_FS_", such as the
                    ' control file, are left as they are.
                    If x.FullName.LastIndexOf("_FS_") >= 0 Then
                        cripto_f.DecryptData(x.FullName, x.FullName.Substring(0, x.FullName.LastIndexOf("_FS")) & ".zip")
                        ' The encrypted part is deleted only after DecryptData returns. If
                        ' DecryptData throws, the loop stops and the remaining files stay
                        ' encrypted.
                        x.Delete()
                    End If
                Next

                StOperacao(0, "", 1)
                Desconectar()

            End If

            StatusBarPanel1.Text = Client.GetDirectoryListCount.ToString & " itens restored"
            Me.WindowState = FormWindowState.Minimized

        End If
    End Sub


    ''' <summary>
    ''' Returns True when caminho resolves to a path strictly inside pasta, comparing without regard
    ''' to case. Example: for pasta "C:\a\b", basePath is "C:\a\b\"; "C:\a\b\f" passes, while
    ''' "C:\a\bc\f" fails because of the trailing separator, and "C:\a\b\..\c" resolves to "C:\a\c"
    ''' and fails. If GetFullPath throws, for instance on invalid characters, the result is False.
    ''' </summary>
    Private Function CaminhoDentroDe(ByVal pasta As String, ByVal caminho As String) As Boolean
        Try
            Dim basePath As String = System.IO.Path.GetFullPath(pasta).TrimEnd("\"c) & "\"
            Dim alvo As String = System.IO.Path.GetFullPath(caminho)
            Return alvo.Length > basePath.Length AndAlso String.Compare(alvo, 0, basePath, 0, basePath.Length, True) = 0
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes every listed entry from index 1, mirroring the rows the listing shows. It then
    ''' closes the dialog, refreshes the list and disconnects.
    ''' </summary>
    Public Sub Deletar()
        If Client.GetList() = True Then
            If Client.GetDirectoryListCount = 0 Then
                MessageBox.Show("Dont Have backups in Server.")
            Else
                For i As Integer = 1 To Client.GetDirectoryListCount() - 1
                    frmSt.lblFile.Text = Client.GetDirectoryListing().Item(i).FileTitle & "..."
                    Client.Delete(Client.GetDirectoryListing().Item(i).FileTitle)
                    Try
                        ' Each pass removes the list view row at index 1 so that the remaining
                        ' rows shift up; when too few rows remain, the error is ignored.
                        lv_Server.Items.RemoveAt(1)
                    Catch
                    End Try
                    txtReturn.Text = Client.GetReceivedHistory.ToString
                Next
                StOperacao(0, "", 1)
                tRest.Abort()
                listar_server_files()
                Desconectar()

                StatusBarPanel1.Text = "All Files Deleteds"
                StatusBarPanel2.Text = ""

            End If
        End If
        ' The msg06 box is shown whatever happened above, including when GetList fails.
        Conf_language()
        MessageBox.Show(m_ResourceManager.GetString("msg06"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    ''' <summary>
    ''' Asks for confirmation and then runs Restaurar on tRest. It shows the taller msg08 dialog
    ''' until Restaurar closes it, and warns with msg02 when the client is not connected.
    ''' </summary>
    Private Sub Pre_Rest()
        If Client.IsConnected Then
            Try
                Conf_language()
                Dim x = MessageBox.Show(m_ResourceManager.GetString("msg07"), "DorsaNo :: onLineBackup", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If x = DialogResult.Yes Then
                    Try

                        ' The same pattern applies to tRest: a fresh thread, kept in tRest, runs
                        ' Restaurar unless tRest is alive.
                        If tRest.IsAlive = False Then
                            tRest = New System.Threading.Thread(AddressOf Restaurar) : tRest.IsBackground = True : tRest.Start()
                        Else
                            tRest.IsBackground = True
                        End If


                    Catch ex As Exception
                        MessageBox.Show(ex.ToString)
                    End Try
                    Conf_language()
                    StOperacao(88, m_ResourceManager.GetString("msg08"))
                End If
            Catch
                MessageBox.Show("No folder was selected.")
            End Try

        Else
            Conf_language()
            MessageBox.Show(m_ResourceManager.GetString("msg02"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If


    End Sub

    ''' <summary>
    ''' Starts a backup for the item selected in ListView3. The progress bar is moved into the
    ''' status bar and animated by Timer4, while Backup_now runs on tAgora behind the modal msg15
    ''' dialog.
    ''' </summary>
    Public Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click, MenuItem7.Click, Configurações.Click
        If ListView3.SelectedItems.Count = 0 Then
            Conf_language()
            MessageBox.Show(m_ResourceManager.GetString("msg37"), "DorsaNo :: onLineBackup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ProgressBar1.Parent = stbar

        With ProgressBar1
            ' stbar.Height / 4 is a Double that is rounded on conversion to Integer, so a height
            ' of 22 gives 5.5 and a Y offset of 6.
            .Location = New Point(22, (stbar.Height / 4))
            .Size = New Size(167, 13)
        End With
        StatusBarPanel1.Text = ""

        ' Removing the handler before adding it keeps repeated clicks from attaching stCorrido
        ' more than once.
        RemoveHandler Timer4.Tick, AddressOf stCorrido
        AddHandler Timer4.Tick, AddressOf stCorrido
        Timer4.Interval = 500
        Timer4.Enabled = True
        Timer4.Start()
        ProgressBar1.Visible = True
        Try
            If tAgora.IsAlive = False Then
                ' Priority 2 is ThreadPriority.Normal.
                tAgora = New System.Threading.Thread(AddressOf Backup_now) : tAgora.IsBackground = True : tAgora.Priority = 2 : tAgora.Start()
                Conf_language()
                StOperacao(88, m_ResourceManager.GetString("msg15"))
            Else
                tAgora.IsBackground = True
                Conf_language()
                StOperacao(88, m_ResourceManager.GetString("msg15"))
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Timer tick that makes the bar move. Value grows by 30 per tick while it is at most 200. When
    ''' the new value exceeds the bar's Maximum, the setter throws and the handler sets 200 minus
    ''' the current value instead, so with a Maximum of 200 a value of 180 becomes 20 on the next
    ''' tick.
    ''' </summary>
    Sub stCorrido(ByVal s As Object, ByVal e As System.EventArgs)

        Try
            If ProgressBar1.Value <= 200 Then ProgressBar1.Value += 30

        Catch
            ProgressBar1.Value = 200 - ProgressBar1.Value
            ProgressBar1.SendToBack()
        End Try

    End Sub

    Sub Compactar()


    End Sub
End Class
