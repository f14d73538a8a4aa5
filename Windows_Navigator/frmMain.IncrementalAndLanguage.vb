' Runs the main form's backup wizard steps. It browses drives and folders, collects folders for a
' package, checks the package name and moves between wizard tabs. It also saves a package's item
' list, deletes entries from the XML control files, writes to the Windows event log and switches
' the interface language. Browsing goes from cmbUnidade (filled by Listar_direct) through
' list_unidade and listar into ListView5; Button20 copies the chosen folder into ListView6, and
' Button24 checks the name before the settings tab opens. The form fields caminho, int and origem
' carry state between handlers. The check marks on MenuItem10/12/15 are the one record of the
' chosen language, and Conf_language and LinkLabel6 read them.
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports System.Data
Imports Microsoft.Office.Core
Imports OShared = Microsoft.Office.Core
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports System.Resources
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports ConnectionNetwork.ConnectionNetwork
Imports Windows_Navigator.getInfoD
Imports System.Windows.Forms

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens a login page in Internet Explorer chosen by which language item is checked: the
    ''' Portuguese item (MenuItem10) opens one page, while the German (MenuItem12) and English
    ''' (MenuItem15) items open the same other page and also set the status bar caption. With no
    ''' item checked nothing opens.
    ''' </summary>
    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        If MenuItem10.Checked Then
            System.Diagnostics.Process.Start("iexplore.exe", "http://www.partner-portal.example/login.aspx?ReturnUrl=%2fSuportClient.aspx")
        ElseIf MenuItem12.Checked Then
            System.Diagnostics.Process.Start("iexplore.exe", "http://www.vendor-portal.example/login.aspx?ReturnUrl=%2fSuportClient.aspx")
            StatusBarPanel1.Text = "DorsaNo"
        ElseIf MenuItem15.Checked Then
            System.Diagnostics.Process.Start("iexplore.exe", "http://www.vendor-portal.example/login.aspx?ReturnUrl=%2fSuportClient.aspx")
            StatusBarPanel1.Text = "DorsaNo"
        End If
    End Sub


    ''' <summary>
    ''' Lists the top-level folders of a drive into ListView5. Unless the argument equals the
    ''' Program Files path plus "\", it is replaced by the item selected in cmbUnidade, so the
    ''' default "C:\" and the text Button19 passes give way to the combo selection. Unlike listar,
    ''' it adds no ".." row and leaves UNCPath alone; a failed folder read leaves ListView5 empty
    ''' because it was cleared first.
    ''' </summary>
    Function list_unidade(Optional ByVal vUnid As String = "C:\") As Object
        If vUnid <> localiza_cam_com() & "\" Then
            Dim vIndex As Integer
            ' With no selection SelectedIndex is -1, and Items.Item throws here, outside the Try,
            ' so the exception reaches the caller.
            vIndex = cmbUnidade.SelectedIndex
            vUnid = cmbUnidade.Items.Item(vIndex)
        End If

        'This line clears the list-box below
        ListView5.Clear()
        Dim i As String

        Dim aPasta() As String

        'Exception handling to avoid a program crash in case System.IO.Directory class throws an exception

        Try
            ' Entries are full paths such as "C:\Windows", which ListView5_DoubleClick passes
            ' straight back to listar.
            aPasta = System.IO.Directory.GetDirectories(vUnid)
            vUnid = vUnid.ToUpper
            For Each i In aPasta
                ListView5.Items.Add(i, 0)
            Next
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Shows the subfolders of cam in ListView5 and records cam in UNCPath, which the ".."
    ''' navigation later cuts back. Upper-casing happens after the folder read, so the comparison
    ''' below ignores case, the listed entries keep the case GetDirectories returned, and UNCPath
    ''' shows the upper-cased path. Any error leaves ListView5 cleared and UNCPath unchanged.
    ''' </summary>
    Function listar(Optional ByVal cam As String = "C:\") As Object
        'This line clears the list-box below
        ListView5.Clear()
        Dim i As String

        Dim aPasta() As String

        'Exception handling to avoid a program crash in case System.IO.Directory class throws an exception

        Try
            aPasta = System.IO.Directory.GetDirectories(cam)
            cam = cam.ToUpper
            ' The ".." row is left out for the drive roots listed here and for the Program Files
            ' path. For example, "c:\windows" becomes "C:\WINDOWS", matches none of them, and gets
            ' a ".." row; "D:\" gets none.
            If cam <> localiza_cam_com().ToUpper & "\" And cam <> "D:\" _
            And cam <> "A:\" And cam <> "B:\" And cam <> "E:\" _
            And cam <> "F:\" And cam <> "G:\" And cam <> "H:\" _
            And cam <> "I:\" And cam <> "L:\" And cam <> "L:\" _
            And cam <> "M:\" And cam <> "N:\" And cam <> "O:\" _
            And cam <> "P:\" And cam <> "Q:\" And cam <> "R:\" _
            And cam <> "S:\" And cam <> "T:\" And cam <> "U:\" _
            And cam <> "V:\" And cam <> "X:\" And cam <> "Z:\" Then
                ListView5.Items.Add("..", 0)
            End If
            If cam = ".." Then
                Call listar(caminho)
            End If
            UNCPath.Text = cam
            For Each i In aPasta
                ListView5.Items.Add(i, 0)
            Next
        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' list_unidade swaps the passed text for the drive selected in the combo, so this reloads that
    ''' drive's folders.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Call list_unidade(cmbUnidade.SelectedText)
    End Sub
    ''' <summary>
    ''' Fills cmbUnidade with the strings GetLogicalDrives returns and selects the first one; an
    ''' empty array makes the SelectedIndex assignment throw. Items are appended, so a second call
    ''' lists each drive twice.
    ''' </summary>
    Sub Listar_direct()
        Dim enviroum As New getInfoD.enviroument_getDrive
        Dim dir1 As String
        Dim dirs() As String = enviroum.GetLogicalDrives()

        For Each dir1 In dirs
            cmbUnidade.Items.Add(dir1)
        Next
        cmbUnidade.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' ".." moves up one level by cutting UNCPath at its last backslash. "C:\WINDOWS\SYSTEM32"
    ''' gives index 10 and "C:\WINDOWS"; from "C:\WINDOWS" the index is 2, leaving "C:", which gets
    ''' its backslash back so listar reads the drive root and not the current folder on that drive.
    ''' Any other row holds a full path and is opened directly; with no selection the click is
    ''' ignored.
    ''' </summary>
    Private Sub ListView5_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView5.DoubleClick
        Try
            If ListView5.SelectedItems(0).Text = ".." Then
                caminho = UNCPath.Text
                ' The index is kept in the form field int and serves as the Substring length.
                int = caminho.LastIndexOf("\").ToString
                caminho = caminho.Substring(0, int)
                If caminho.Length = 2 Then
                    caminho = caminho & "\"
                End If
                Call listar(caminho)
            Else
                Call listar(ListView5.SelectedItems(0).Text)
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Removes the selected ListView6 rows after a Yes/No confirmation, or shows msg32 when nothing
    ''' is selected. Conf_language runs first so m_ResourceManager returns text in the chosen
    ''' language. After the prompt, Button24 is disabled once ListView6 is empty, whether or not the
    ''' user confirmed.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Try
            Dim Qtd As Integer
            Qtd = ListView6.SelectedItems.Count
            Dim mensa As String
            If Qtd <> 0 Then
                Conf_language()
                If Qtd = 1 Then
                    mensa = m_ResourceManager.GetString("msg33") 'este arquivo/pasta foi encontrado
                ElseIf Qtd > 1 Then
                    mensa = m_ResourceManager.GetString("msg33") 'estes arquivos/pastas foram encontrados
                End If
                If Windows.Forms.DialogResult.Yes = MessageBox.Show(mensa, "DorsaNo :: onLineBackup", MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    Dim selIndices As Windows.Forms.ListView.SelectedIndexCollection = ListView6.SelectedIndices
                    Dim Q1 As Integer
                    ' SelectedIndices shrinks as rows go, so removal runs from the highest index
                    ' down. With rows 1 and 3 selected, row 3 goes first and the remaining entry
                    ' still points at row 1; a forward loop would read a stale or missing index.
                    For Q1 = selIndices.Count - 1 To 0 Step -1
                        ListView6.Items.RemoveAt(selIndices(Q1))
                    Next Q1
                End If
                Qtd = ListView6.Items.Count
                If Qtd = 0 Then
                    Button24.Enabled = False
                End If
            Else
                Conf_language()
                MessageBox.Show(m_ResourceManager.GetString("msg32"), "DorsaNo :: onLineBackup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Adds the path selected in ListView5 to ListView6. If that path is an existing directory,
    ''' Proc_Folders then adds all its subfolders at every depth after it. Button24 is enabled
    ''' before anything else, so it stays enabled even when adding fails. A missing selection or an
    ''' error during the walk shows msg31, and rows added before the error remain.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Dim folderExists As Boolean = True
        Try
            Button24.Enabled = True

            'verifica na pasta existe
            If System.IO.Directory.Exists(ListView5.SelectedItems(0).Text) = folderExists Then
                ListView6.Items.Add(ListView5.SelectedItems(0).Text, 0)
                Proc_Folders(ListView5.SelectedItems(0).Text)
            Else
                ListView6.Items.Add(ListView5.SelectedItems(0).Text, 0)
            End If

        Catch
            Conf_language()
            MessageBox.Show(m_ResourceManager.GetString("msg31"), "DorsaNo :: onLineBackup", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Walks depth-first, adding each subfolder before its own children, e.g. A, A\x, A\x\y, B.
    ''' Exceptions from GetDirectories, such as denied access, are not caught here and end the whole
    ''' walk in the caller. ListView6 does not skip duplicates, so adding the same folder twice
    ''' lists its tree twice.
    ''' </summary>
    Sub Proc_Folders(ByVal targetDirectory As String)
        Dim fileEntry As String
        Dim directories As String() = Directory.GetDirectories(targetDirectory)

        For Each fileEntry In directories
            ' Display the path to the file. 
            ListView6.Items.Add(fileEntry, 0)
            Proc_Folders(fileEntry)
        Next fileEntry

    End Sub

    ''' <summary>
    ''' Checks the package name in txtFName in this order: non-empty (msg22), not equal to the
    ''' second column of any ListView3 row (msg20), free of @ ; % ^ | / . and , (msg25), and
    ''' RadioButton1 or RadioButton2 checked (msg21). Any failure shows its message and leaves the
    ''' tab unchanged; "Docs.v2", for example, stops at the "." test. On success the settings tab
    ''' opens and origem records which page started the step.
    ''' </summary>
    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click, btn_NextPACKAGE.Click
        Dim folderExists As Boolean = True

        If txtFName.Text <> "" Then
            Dim x As Integer
            For x = 0 To ListView3.Items.Count - 1
                If txtFName.Text = ListView3.Items.Item(x).SubItems(1).Text Then
                    Conf_language()
                    MessageBox.Show(m_ResourceManager.GetString("msg20"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Next
            ' Like with "*x*" is true when x appears anywhere, and none of these characters is
            ' special to Like outside brackets, so each test matches the literal character.
            If Not (txtFName.Text Like "*@*") And Not (txtFName.Text Like "*;*") And Not (txtFName.Text Like "*%*") And Not (txtFName.Text Like "*^*") And Not (txtFName.Text Like "*|*") And Not (txtFName.Text Like "*/*") And Not (txtFName.Text Like "*.*") And Not (txtFName.Text Like "*,*") Then
                If RadioButton1.Checked = folderExists Or RadioButton2.Checked = folderExists Then
                Else
                    Conf_language()
                    MessageBox.Show(m_ResourceManager.GetString("msg21"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                TabControl2.SelectedTab = TabPage5

                TabControl2.TabPages.Item(2).Enabled = True

                ' Works because both handled controls are Buttons, told apart by Name: "TabPage2"
                ' for Button24 and "TabPage6" for btn_NextPACKAGE.
                If CType(sender, Button).Name = "Button24" Then
                    origem = "TabPage2"
                Else
                    origem = "TabPage6"
                End If
            Else
                MessageBox.Show(m_ResourceManager.GetString("msg25"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            Conf_language()
            MessageBox.Show(m_ResourceManager.GetString("msg22"), "DorsaNo", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Steps back to the TabPage4 page of the wizard.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        TabControl2.SelectedTab = TabPage4
    End Sub

    ''' <summary>
    ''' Saves ListView4 as the item list of the package selected in ListView3; the file name comes
    ''' from that row's second column.
    ''' </summary>
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim sr As StreamWriter
        Try

            ' With no package selected this throws and the whole save is skipped with the error shown.
            Dim Indice As Integer = ListView3.SelectedIndices(0)
            Dim i As Integer
            ' The package file is rebuilt from scratch under Program Files\VELTALIABackup, one line
            ' per ListView4 item. Deleting a file that does not exist raises no error.
            File.Delete(localiza_cam_com() & "\VELTALIABackup\" & ListView3.Items(Indice).SubItems(1).Text & ".txt")
            sr = New StreamWriter(localiza_cam_com() & "\VELTALIABackup\" & ListView3.Items(Indice).SubItems(1).Text & ".txt")
            ' Writes one line per ListView4 row in display order; an empty list leaves an empty
            ' file.
            For i = 0 To ListView4.Items.Count - 1
                sr.WriteLine(ListView4.Items(i).Text)
            Next
            sr.Close()
            sr = Nothing
        Catch ex As Exception
            ' Shows the raw exception text, not a resource string like the other handlers.
            MessageBox.Show(ex.Message, "DorsaNo :: onLineBackup", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Discards ListView4's rows and returns to TabPage4 without writing anything; only Button16
    ''' writes the package file.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ListView4.Items.Clear()
        TabControl2.SelectedTab = TabPage4

    End Sub

    ''' <summary>
    ''' Each of the day/week/month radio buttons and RadioButton6/7 enables Button10. CheckedChanged
    ''' fires for both the newly checked and the unchecked button, so either event is enough.
    ''' </summary>
    Private Sub rdDia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdDia.CheckedChanged
        Button10.Enabled = True
    End Sub

    Private Sub rdMes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdMes.CheckedChanged
        Button10.Enabled = True
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        Button10.Enabled = True
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged
        Button10.Enabled = True
    End Sub

    Private Sub rsSemana_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rsSemana.CheckedChanged
        Button10.Enabled = True
    End Sub
    ''' <summary>
    ''' Removes the arq entry whose ProtectedFile attribute equals nome_file from controle_ver.xml
    ''' in the backup folder under Program Files, then writes the file back. The ".." placeholder
    ''' row from the folder browser is ignored. Every error, including a missing file, is swallowed,
    ''' so the caller gets no sign of failure.
    ''' </summary>
    Function localiza_exclui(ByVal nome_file As String, Optional ByVal ult_escr As String = "", Optional ByVal dt_cr As String = "") As Object
        Try
            If nome_file = ".." Then Exit Function

            Dim reader As New System.Xml.XmlTextReader(localiza_cam_com() & "\VELTALIABackup\" & "controle_ver.xml")
            ' With no resolver the reader does not fetch external DTDs or entities while loading.
            reader.XmlResolver = Nothing
            Dim doc As New System.Xml.XmlDocument

            doc.Load(reader)
            ' Closing the reader releases the file before Save overwrites it.
            reader.Close()
            Dim temp As System.Xml.XmlNode = doc.SelectSingleNode("/FS_CONTROLE_VER_BACKUP/arquivos")
            ' The name sits inside double quotes in the XPath, which a file name cannot contain.
            ' "//arq" searches the whole document, but RemoveChild only accepts a
            ' direct child of arquivos; no match or a deeper match throws, the error is swallowed
            ' and the file is not saved.
            Dim alvo As System.Xml.XmlNode = temp.SelectSingleNode("//arq[@ProtectedFile=""" & nome_file & """]")
            temp.RemoveChild(alvo)

            doc.Save(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml")

        Catch ex As Exception
        End Try


    End Function
    ''' <summary>
    ''' Does the same removal in extrato.xml, matching PacotePBackup elements by their Pacote
    ''' attribute. It has no Try, so several cases reach the caller and leave the file unchanged: a
    ''' missing file, no match, a match that is not a direct child of FRONTSAFECONFIGURATION, and a
    ''' name with a single quote (which ends the XPath literal early).
    ''' </summary>
    Function extrato_exclui(ByVal nome_file As String) As Object

        Dim reader As New System.Xml.XmlTextReader(localiza_cam_com() & "\VELTALIABackup\" & "extrato.xml")
        reader.XmlResolver = Nothing
        Dim doc As New System.Xml.XmlDocument

        doc.Load(reader)
        reader.Close()
        Dim temp As System.Xml.XmlNode = doc.SelectSingleNode("/FRONTSAFECONFIGURATION")
        Dim alvo As System.Xml.XmlNode = temp.SelectSingleNode("//PacotePBackup[@Pacote='" & nome_file & "']")
        temp.RemoveChild(alvo)

        doc.Save(localiza_cam_com() & "\VELTALIABackup\extrato.xml")


    End Function
    ''' <summary>
    ''' One constant serves as both the event source name and the name of the log it is registered
    ''' in.
    ''' </summary>
    ReadOnly Property File_Name()
        Get
            Return "VELTALIABackup"
        End Get
    End Property

    ''' <summary>
    ''' Registers the source once; later calls see SourceExists true and do nothing. Creating a
    ''' source needs administrative rights and nothing here catches the failure. It should run
    ''' before Writer_log, because WriteEntry on a missing source registers it under the Application
    ''' log.
    ''' </summary>
    Sub Make_Log_Windows()
        If System.Diagnostics.EventLog.SourceExists(File_Name) = False Then
            System.Diagnostics.EventLog.CreateEventSource(File_Name, File_Name)
        End If
    End Sub

    ''' <summary>
    ''' The date and time are formatted with the thread's CurrentCulture, not the UI culture that
    ''' Conf_language sets, e.g. "&lt;date&gt; &lt;time&gt;: disk full".
    ''' </summary>
    Private Shared Function Formatted(ByVal Mensagem As String) As String
        Return String.Format("{0}: {1}", Date.Now, Mensagem)
    End Function

    ''' <summary>
    ''' Every message is written with the Error entry type, whatever its content.
    ''' </summary>
    Sub Writer_log(ByVal Mensagem As String)
        System.Diagnostics.EventLog.WriteEntry(File_Name, _
        Formatted(Mensagem), _
        EventLogEntryType.Error)
    End Sub


    ''' <summary>
    ''' Relabels the form from m_ResourceManager using the thread's CurrentUICulture, so the
    ''' language menu handlers set the culture before calling it. Several keys are shared, such as
    ''' "btn20", "next", "back" and "finish". A key missing from the active culture falls back to
    ''' the neutral resources; if it is absent everywhere, GetString returns Nothing and that
    ''' control's text becomes empty. StatusBarPanel1 changes only while Client reports a
    ''' connection.
    ''' </summary>
    Private Function Change_Language()
        Button1.Text = m_ResourceManager.GetString("btn20") 'Adicionar
        Button2.Text = m_ResourceManager.GetString("btn21") 'Alterar
        Button5.Text = m_ResourceManager.GetString("btn05") 'Ativar
        Button6.Text = m_ResourceManager.GetString("btn06") 'Desativar
        Button7.Text = m_ResourceManager.GetString("finish") 'finish
        Button8.Text = m_ResourceManager.GetString("back") 'back
        Button9.Text = m_ResourceManager.GetString("next") 'next
        Button10.Text = m_ResourceManager.GetString("finish") 'finish
        Button11.Text = m_ResourceManager.GetString("back") 'back
        Button12.Text = m_ResourceManager.GetString("next") 'next
        Button14.Text = m_ResourceManager.GetString("btn14") 'Salvar
        Button13.Text = m_ResourceManager.GetString("btn20") 'Adicionar
        Button15.Text = m_ResourceManager.GetString("btn21") 'Alterar
        Button16.Text = m_ResourceManager.GetString("btn16") 'Salvar
        Button17.Text = m_ResourceManager.GetString("btn17") 'Cancelar
        Button19.Text = m_ResourceManager.GetString("btn19") 'Abrir
        Button20.Text = m_ResourceManager.GetString("btn20") 'Associar
        Button21.Text = m_ResourceManager.GetString("btn21") 'Remover
        Button22.Text = m_ResourceManager.GetString("finish") 'Finalizar
        Button23.Text = m_ResourceManager.GetString("back") 'Voltar
        Button24.Text = m_ResourceManager.GetString("next") 'Próximo

        btn_BackPACKAGE.Text = m_ResourceManager.GetString("back") 'back
        btn_NextPACKAGE.Text = m_ResourceManager.GetString("next") 'next
        btn_FiniPACKAGE.Text = m_ResourceManager.GetString("finish") 'finish

        RadioButton1.Text = m_ResourceManager.GetString("iInc") 'Incremental Inteligente
        RadioButton2.Text = m_ResourceManager.GetString("iNInc") 'Incremental Simples
        RadioButton4.Text = m_ResourceManager.GetString("ib") 'Backup Incremental
        RadioButton5.Text = m_ResourceManager.GetString("rb") 'Backup Restore 

        GroupBox1.Text = m_ResourceManager.GetString("bfreq") 'Frequência 
        GroupBox2.Text = m_ResourceManager.GetString("btime") 'Horário 
        GroupBox3.Text = m_ResourceManager.GetString("bzip") 'Compactação 
        GroupBox4.Text = m_ResourceManager.GetString("bconfig") 'Configurações Extras 
        GroupBox5.Text = m_ResourceManager.GetString("btype") '"Tipo"
        GroupBox6.Text = m_ResourceManager.GetString("bProp") 'Propriedades
        TabPage3.Text = m_ResourceManager.GetString("tPag3") 'Backup / Restore 
        TabPage5.Text = m_ResourceManager.GetString("tPag5") 'Configurações 
        TabPage2.Text = m_ResourceManager.GetString("tPag2") 'Arquivos/Pastas 
        TabPage6.Text = m_ResourceManager.GetString("tPag6") 'Pacotes
        TabPage1.Text = m_ResourceManager.GetString("tPag1") 'Nova Pasta 

        Label1.Text = m_ResourceManager.GetString("lb_adre") 'Endereço  
        Label5.Text = m_ResourceManager.GetString("lb_login") 'Login     
        Label6.Text = m_ResourceManager.GetString("lb_pass") 'Senha     
        Label7.Text = m_ResourceManager.GetString("lb_fnam") 'Nome do arquivo do backup
        Label8.Text = m_ResourceManager.GetString("txt_bconfig") 'Movimento da Compactação
        Label9.Text = m_ResourceManager.GetString("lbl09") 'Senha
        Label10.Text = m_ResourceManager.GetString("lbl10") 'Confirmar senha
        Label11.Text = m_ResourceManager.GetString("lbl11") 'Confirmar senha

        Label12.Text = m_ResourceManager.GetString("txt_iBackup") 'Backup incremental 
        Label13.Text = m_ResourceManager.GetString("txt_rBackup") 'Possibilita recuperar sua máquina através de um usb ou pasta de rede utilizando o pc restore.

        Label14.Text = m_ResourceManager.GetString("lbl14")
        Label15.Text = m_ResourceManager.GetString("lbl15")
        Label16.Text = m_ResourceManager.GetString("lbl16")
        Label17.Text = m_ResourceManager.GetString("lbl17")
        Label18.Text = m_ResourceManager.GetString("lbl18")
        Label20.Text = m_ResourceManager.GetString("lb_pass") 'Senha
        Label21.Text = m_ResourceManager.GetString("lbl21") 'Confirmar senha
        Label22.Text = m_ResourceManager.GetString("lbl22") 'Confirmar senha
        Label23.Text = m_ResourceManager.GetString("lbl23") 'Confirmar senha

        MenuItem1.Text = m_ResourceManager.GetString("mFile") 'Arquivo
        MenuItem11.Text = m_ResourceManager.GetString("mRun") 'Executar
        MenuItem20.Text = m_ResourceManager.GetString("ftpPa") 'FTP Passivo
        MenuItem30.Text = m_ResourceManager.GetString("ftpAt") 'FTP Ativo
        MenuItem4.Text = m_ResourceManager.GetString("sm1")
        MenuItem28.Text = m_ResourceManager.GetString("sm2")
        MenuItem26.Text = m_ResourceManager.GetString("sm3")
        MenuItem13.Text = m_ResourceManager.GetString("sm4")
        MenuItem29.Text = m_ResourceManager.GetString("sm5")
        MenuItem41.Text = m_ResourceManager.GetString("sm6") 'Instalação remota do client
        MenuItem9.Text = m_ResourceManager.GetString("sm7") 'Sistema
        MenuItem10.Text = m_ResourceManager.GetString("sm71")
        MenuItem12.Text = m_ResourceManager.GetString("sm72")
        MenuItem15.Text = m_ResourceManager.GetString("sm73")
        MenuItem2.Text = m_ResourceManager.GetString("sm8") 'grupos
        MenuItem3.Text = m_ResourceManager.GetString("sm9") 'Usuários
        MenuItem21.Text = m_ResourceManager.GetString("mTools") 'Ferramentas
        MenuItem16.Text = m_ResourceManager.GetString("mAbout") 'Sobre
        MenuItem34.Text = m_ResourceManager.GetString("mOpen") '"Abrir"
        Configurações.Text = m_ResourceManager.GetString("mRBN")
        MenuItem19.Text = m_ResourceManager.GetString("mClose") '"Sair"
        MenuItem6.Text = m_ResourceManager.GetString("pop1") 'abrir 
        MenuItem7.Text = m_ResourceManager.GetString("pop2") 'recortar
        MenuItem8.Text = m_ResourceManager.GetString("pop3") 'Copiar 
        LinkLabel6.Text = m_ResourceManager.GetString("lnkL6") 'lnkL6
        MenuItem14.Text = m_ResourceManager.GetString("msg40")
        MenuItem24.Text = m_ResourceManager.GetString("msg41")
        ' A fixed folder suffix follows the translated caption.
        MenuItem32.Text = m_ResourceManager.GetString("msg42") & "(\VELTALIABackup_FilesReceived)"
        ColumnHeader1.Text = m_ResourceManager.GetString("clH13") 'Descrição
        ColumnHeader2.Text = m_ResourceManager.GetString("clH02") 'Data/Hora
        ColumnHeader3.Text = m_ResourceManager.GetString("clH18") 'Situação
        ColumnHeader5.Text = m_ResourceManager.GetString("clH05") 'Data/Hora
        rdDia.Text = m_ResourceManager.GetString("rdDia") 'Todos os dias
        rsSemana.Text = m_ResourceManager.GetString("rsSemana") 'Todas as semanas
        rdMes.Text = m_ResourceManager.GetString("rdMes") 'Todos os meses
        RadioButton6.Text = m_ResourceManager.GetString("rdB6") 'nenhum
        RadioButton7.Text = m_ResourceManager.GetString("rdB7") 'Diretório completo

        CheckBox1.Text = m_ResourceManager.GetString("chk1") 'Habilita log de backup/restauração
        CheckBox2.Text = m_ResourceManager.GetString("chk2") 'Modo de compactação 7z(Carrega lentamente)
        CheckBox3.Text = m_ResourceManager.GetString("chk3") 'Modo de compactação zip 
        CheckBox4.Text = m_ResourceManager.GetString("chk4") 'Modo de criptografia 
        CheckBox5.Text = m_ResourceManager.GetString("chk5") 'Método de codificação da senha RIJNDAEL (SUPER)
        CheckBox6.Text = m_ResourceManager.GetString("chk6")
        CheckBox7.Text = m_ResourceManager.GetString("chk7") 'Método de codificação da senha Tripler DES (SEGURO)
        ColumnHeader12.Text = m_ResourceManager.GetString("clH12")
        ColumnHeader13.Text = m_ResourceManager.GetString("clH13")
        ColumnHeader14.Text = m_ResourceManager.GetString("clH14")
        ColumnHeader15.Text = m_ResourceManager.GetString("clH15")
        ColumnHeader7.Text = m_ResourceManager.GetString("clH07")

        ColumnHeader17.Text = m_ResourceManager.GetString("clH17")
        ColumnHeader18.Text = m_ResourceManager.GetString("clH18")

        StatusBarPanel2.Text = m_ResourceManager.GetString("stFS") 'DorsaNo
        StatusBarPanel3.Text = m_ResourceManager.GetString("stEU")
        If Client.IsConnected Then
            StatusBarPanel1.Text = m_ResourceManager.GetString("stCE") 'Conectado Online
        End If

    End Function
    ''' <summary>
    ''' Sets the culture first so Change_Language reads German strings, then passes the choice to
    ''' Save_Language. The three check marks then leave exactly one language item checked, which is
    ''' the state Conf_language and LinkLabel6 read later.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click

        System.Threading.Thread.CurrentThread.CurrentUICulture = m_cultureGerman
        Change_Language()
        Save_Language("de")
        MenuItem12.Checked = True
        MenuItem15.Checked = False
        MenuItem10.Checked = False
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        ' Same sequence as the German item, with the English culture and "en-US".
        System.Threading.Thread.CurrentThread.CurrentUICulture = m_cultureEnglish
        Change_Language()
        Save_Language("en-US")
        MenuItem12.Checked = False
        MenuItem15.Checked = True
        MenuItem10.Checked = False
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        ' Same sequence with the Portuguese culture and "pt-BR".
        System.Threading.Thread.CurrentThread.CurrentUICulture = m_culturePortuguese
        Change_Language()
        Save_Language("pt-BR")
        MenuItem12.Checked = False
        MenuItem15.Checked = False
        MenuItem10.Checked = True
    End Sub

    ''' <summary>
    ''' Re-applies the UI culture from the check marks before a resource lookup, using Portuguese
    ''' when neither German nor English is checked, and resets StatusBarPanel1 to a fixed caption.
    ''' That caption replaces any connection text Change_Language set. Invoke runs the update on the
    ''' form's UI thread and waits for it, which needs the form's handle to exist. The culture
    ''' change affects only the calling thread.
    ''' </summary>
    Sub Conf_language()
        If MenuItem12.Checked Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = m_cultureGerman
            Invoke(New MethodInvoker(Sub() StatusBarPanel1.Text = "DorsaNo"))
        ElseIf MenuItem15.Checked Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = m_cultureEnglish
            Invoke(New MethodInvoker(Sub() StatusBarPanel1.Text = "DorsaNo"))
        Else
            System.Threading.Thread.CurrentThread.CurrentUICulture = m_culturePortuguese
            Invoke(New MethodInvoker(Sub() StatusBarPanel1.Text = "OnLineBackup"))
        End If
    End Sub

    ''' <summary>
    ''' MenuItem20 and MenuItem30 are the only places here that set Client.Passive, to True and
    ''' False respectively.
    ''' </summary>
    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        Client.Passive = True


    End Sub

    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        Client.Passive = False
    End Sub

    ''' <summary>
    ''' Double-clicking the status bar builds a new backup object each time and runs its
    ''' verificar_con.
    ''' </summary>
    Private Sub stbar_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stbar.DoubleClick
        Dim backup As New VELTALIABackup
        backup.verificar_con()
    End Sub
    ''' <summary>
    ''' Returns the Program Files folder without a trailing backslash, e.g. "C:\Program Files",
    ''' which callers extend with "\VELTALIABackup\". If the value is empty the result is "Erro", so
    ''' those paths become relative ones.
    ''' </summary>
    Shared Function localiza_cam_com() As String
        Dim strReturn As String = ""

        Dim ProgramFileDir As New ProgramFileDir
        Dim Nom_Key2 As String = ProgramFileDir.RegValue(Microsoft.Win32.RegistryHive.LocalMachine, _
        "SOFTWARE\Microsoft\Windows\CurrentVersion", "ProgramFilesDir", strReturn)
        If Nom_Key2 <> "" Then
            Return Nom_Key2
        Else
            Return "Erro"
        End If

    End Function
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        ' On OK the folder's path goes to UNCPath, otherwise UNCPath stays; MenuItem24 and
        ' MenuItem32 are kept mutually exclusive.
        Dim s As DialogResult = folderBrowser1.ShowDialog()
        If s = DialogResult.OK Then
            ' Both message boxes appear before the chosen path is stored.
            MessageBox.Show(folderBrowser1.FolderDisplayName)
            MessageBox.Show(folderBrowser1.Title)
            UNCPath.Text = folderBrowser1.FolderPath
        End If
        MenuItem24.Checked = True
        MenuItem32.Checked = False
    End Sub

    ''' <summary>
    ''' Choosing this item only moves the check mark; UNCPath keeps its last value.
    ''' </summary>
    Private Sub MenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem32.Click
        MenuItem24.Checked = False
        MenuItem32.Checked = True
    End Sub

    ''' <summary>
    ''' Asks Client to delete the file named extrato.xml, the same name extrato_exclui edits
    ''' locally.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Client.Delete("extrato.xml")

    End Sub

    ''' <summary>
    ''' Asks Client to delete controle_ver.xml, the file localiza_exclui edits locally.
    ''' </summary>
    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Client.Delete("controle_ver.xml")
    End Sub

End Class
