' Runs an endless poll over the schedule table loaded from extrato.xml and starts a backup of a
' package's list whenever a row's day and time match the current second. A matching run opens the
' package's .txt list and makes sure there is a network link and a connected Client session, using
' the shared fields mlConnection, objFTP and datSet. Each listed file, or each file in a listed
' folder, is checked with Loc_Xml against its last-write time; when the two differ it is zipped,
' encrypted with cripto_f, uploaded under a name built from numb, and recorded with Criar. Loc_Xml
' must run before the upload, because the remote name reads the numb it leaves. After the list,
' controle_ver.xml is uploaded and Desconectar is called. The daily, weekly and monthly branches
' repeat the same send sequence and differ only in how they match the day.
Imports System.IO
Imports _23053003_Criptograda

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' This method polls the schedules read from extrato.xml once per second. For each entry whose
    ''' day and time match now, it connects, then compresses, encrypts and uploads the changed files
    ''' of the named list. It runs on its own thread (t1), so its changes to the window's controls are
    ''' handed to the window's thread.
    ''' </summary>
    Public Sub Backup_Agendado()
        ' vvalor in the daily branch and vsienvio in the weekly and monthly branches each hold the
        ' index of the schedule's last field, which carries the time; a string cut into four
        ' fields gives 3.
        Dim vvalor As Integer
        Dim vrec() As String
        Dim tabela1 As New DataSet
        Dim delimitador As String
        Dim vsienvio As Integer
        Dim agenda, pacote As String
        delimitador = "["
        Try
            ' A missing or unreadable extrato.xml leaves no table, and the method ends below.
            ' Schedules are read only once, so later edits to
            ' the file are not seen while this method runs.
            tabela1.ReadXml(localiza_cam_com() & "\VELTALIABackup\extrato.xml")
        Catch
        End Try
        ' With no schedule (no package yet) there is nothing to poll.
        If tabela1.Tables.Count = 0 Then Exit Sub
        Try
            ' While (1) converts to True. The loop ends only through an abort of t1 or an exception
            ' reaching the outer Catch.
            While (1)
                Dim Value As Object
                Dim Row As DataRow

                ' Value is taken once per pass, so every row and field in the pass is compared
                ' with the same second. While one row's backup runs, the seconds that pass are
                ' never compared, so a schedule that falls inside that time does not run.
                Value = FormatDateTime(Date.Now(), DateFormat.LongTime)
                ' Each row is one package schedule. Row(0) names the package, whose list is the
                ' file of that name plus .txt in the same folder, and Row(1) is the schedule
                ' string.
                For Each Row In tabela1.Tables(0).Rows
                    agenda = Row(1)
                    pacote = Row(0)
                    ' The schedule string is cut at every "[". The kind ("D", "S"
                    ' or "M") is one field, the time is always the last field, and weekly or
                    ' monthly entries hold the fields in between.
                    vrec = agenda.Split(delimitador)
                    ' Every field is tested against all three kind letters, so a string holding
                    ' more than one kind letter runs each matching branch in the same pass.
                    For Ctr As Integer = vrec.GetLowerBound(0) To vrec.GetUpperBound(0)
                        vvalor = vrec.GetUpperBound(0)
                        ' Daily: only the time is compared, so a match happens on any day of the
                        ' week.
                        If vrec(Ctr) = "D" Then
                            Dim Dataenv As Date
                            ' Characters 4 to 11 of the last field are converted to a Date. Text
                            ' that is not a valid time throws here, outside any inner Try, reaches
                            ' the outer Catch, and polling ends. The date part of Dataenv is never
                            ' used, because both sides of the next test are reduced to the long
                            ' time text.
                            Dataenv = Mid(vrec(vvalor), 4, 8)
                            ' The match needs the exact second. With a long time format of hours,
                            ' minutes and seconds, a field time of 14:30:00 runs only in the pass
                            ' whose Value is also 14:30:00.
                            If FormatDateTime(Dataenv, DateFormat.LongTime) = Value.ToString Then
                                ' A match is logged with a leading ">>". The Else below logs a
                                ' non-matching second without it, adding one item every second for
                                ' each daily field.
                                BeginInvoke(New Action(Of String)(Sub(texto) ListView2.Items.Add(texto)), ">>" & FormatDateTime(Dataenv, DateFormat.LongTime) & " ... " & Value.ToString)
                                ' The list is opened before any connection attempt. The dial
                                ' failure and the Catch below close it before they leave, and the
                                ' normal path closes it after the list is done. A missing list
                                ' file throws here and ends polling through the outer Catch.
                                Dim L_conta As New StreamReader(localiza_cam_com() & "\VELTALIABackup\" & pacote & ".txt")
                                Dim resultado As Integer
                                Dim mserver As Process

                                Try
                                    Dim conexao As Integer = 0
                                    ' InternetGetConnectedState returns False when the machine
                                    ' reports no network link. A dial is tried only in that case,
                                    ' and only while mlConnection holds no handle. A nonzero
                                    ' mlConnection with no link goes straight on to the connect
                                    ' attempt.
                                    If Not (InternetGetConnectedState(conexao, 0)) Then
                                        If mlConnection = 0 Then
                                            ' InternetDial returns zero on success and fills
                                            ' mlConnection with the connection handle. Later runs
                                            ' skip dialing for as long as that handle stays
                                            ' nonzero.
                                            resultado = InternetDial(Handle, "My Connection", INTERNET_DIAL_UNATTENDED, mlConnection, 0)
                                            ' A failed dial skips this run; later checks go on.
                                            If resultado <> 0 Then L_conta.Close() : Continue For
                                            ' After a successful dial, a browser is started on a
                                            ' logon page. The process is not waited on, so the
                                            ' connect step below runs at once.
                                            mserver = New Process
                                            mserver.Start("iexplore", "http://203.0.113.10/speedywebapp/servlet/logon?CPURL=http://www.vendor.example/&opcion=internet")
                                        End If
                                    End If
                                    ' A new session is opened only when Client is not already
                                    ' connected, so a session still open from an earlier run is
                                    ' reused as it is.
                                    If Not Client.IsConnected Then
                                        ' The contents of TextBox3 and TextBox4 are encrypted and
                                        ' passed to Consultar_Dados. The first row of the first
                                        ' returned table holds the encrypted host in column 0, the
                                        ' password in column 1 and the user name in column 2, and
                                        ' each is decrypted before use. An empty result makes
                                        ' Rows(0) throw, which lands in the Catch below.
                                        datSet = objFTP.Consultar_Dados(WEBINBR.FC_1WEB_Cripto.Encrypt(TextBox3.Text), WEBINBR.FC_1WEB_Cripto.Encrypt(TextBox4.Text))
                                        Client.Hostname = WEBINBR.FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0).Item(0))
                                        Client.Username = WEBINBR.FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0).Item(2))
                                        Client.Password = WEBINBR.FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0).Item(1))
                                        Client.Connect()
                                    End If
                                    ' If Connect returns without connecting, this block is skipped
                                    ' and the list is still processed.
                                    If Client.IsConnected Then
                                        Call StOperacao(0, "", 1, "")
                                        BeginInvoke(New Action(Of String)(Sub(texto) txtReturn.Text = texto), Client.GetReceivedHistory)
                                        BeginInvoke(New MethodInvoker(Sub() MenuItem13.Enabled = True))
                                        BeginInvoke(New MethodInvoker(Sub() MenuItem29.Enabled = True))
                                    End If
                                Catch
                                    ' Conf_language runs before m_ResourceManager is read for the
                                    ' message. After this Catch the run is skipped, so no file is
                                    ' recorded as sent.
                                    Conf_language()
                                    ' MessageBox.Show runs on the polling thread and blocks it
                                    ' until the message is closed, so no schedule is checked
                                    ' meanwhile.
                                    MessageBox.Show(m_ResourceManager.GetString("msg01"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    L_conta.Close()
                                    Continue For
                                End Try
                                ' A package name beginning with "Incremental_" makes each list
                                ' line a folder whose files are sent. Any other name makes each
                                ' line one file path.
                                If pacote Like "Incremental_*" Then
                                    While L_conta.Peek() > -1
                                        Dim linha As String
                                        linha = L_conta.ReadLine()
                                        ' GetFiles with no arguments returns only the files
                                        ' directly inside the folder, not those in subfolders. In
                                        ' this daily branch the folder loop has no enclosing Try,
                                        ' so a folder that does not exist throws out to the outer
                                        ' Catch and ends polling.
                                        Dim di As DirectoryInfo = New DirectoryInfo(linha)
                                        If (di.GetFiles.Length <> 0) Then
                                            Dim fi2 As FileInfo() = di.GetFiles
                                            Dim fi As FileInfo
                                            For Each fi In fi2
                                                'pegando so o nome do arquivo
                                                Dim Str_rev, Str_copy, str1, Str_aut As String
                                                Str_rev = StrReverse(fi.FullName.Replace("/"c, "\"c))
                                                ' Reversing the path and cutting at the first "\"
                                                ' or "/" keeps only the file name. For example,
                                                ' "C:\dados\rel.doc" reverses to "cod.ler\sodad\:C",
                                                ' InStr gives 8, and the result is "rel.doc". A path
                                                ' without "\" or "/" makes Mid throw, because the
                                                ' length becomes -1.
                                                Str_rev = Mid(Str_rev, 1, InStr(Str_rev, "\") - 1)
                                                ' Str_copy keeps the bare name for the zip entry and
                                                ' the remote name. Str_rev is free after this point
                                                ' and is reused for the Loc_Xml result.
                                                Str_copy = StrReverse(Str_rev)

                                                ' This call must come before UploadFile, since the
                                                ' remote name built below reads the numb value it
                                                ' leaves.
                                                Str_rev = Loc_Xml(fi.FullName)

                                                ' The status bar shows each file as it is checked,
                                                ' including files that turn out to be unchanged and
                                                ' are skipped.
                                                BeginInvoke(New Action(Of String)(Sub(texto) StatusBarPanel1.Text = texto), fi.FullName)
                                                ' The empty first Case skips a file whose recorded
                                                ' text equals its current last-write time as text.
                                                ' Any other returned value sends the file.
                                                Select Case Str_rev
                                                    Case fi.LastWriteTime.ToString
                                                    Case Else
                                                        ' The record is written once the file is sent.
                                                        Dim pontoDeInicio, pontoDeSaida As Integer
                                                        ' LastIndexOf gives a 0-based index while Mid counts
                                                        ' from 1, so Mid at index + 2 takes the three
                                                        ' characters after the last dot. For "C:\d\a.zip"
                                                        ' the dot is at index 6 and Mid starts at 8, giving
                                                        ' "zip". With no dot the index is -1 and Mid starts
                                                        ' at 1, giving the path's first three characters. A
                                                        ' name like "a.zipped" also gives "zip".
                                                        pontoDeInicio = fi.FullName.LastIndexOf(".")
                                                        pontoDeSaida = pontoDeInicio + 1
                                                        Str_aut = Mid(fi.FullName, pontoDeSaida + 1, 3)
                                                        Try
                                                            ' Files whose extension reads "zip" are not zipped
                                                            ' again. Every other file is packed first.
                                                            Select Case Str_aut
                                                                Case "zip"
                                                                Case Else
                                                                    Dim NomeDoArquivo As String = fi.FullName & ".zip"
                                                                    ' File.Create makes the archive beside the original,
                                                                    ' overwriting any file of that name, so the folder
                                                                    ' must be writable. Level 9 is SharpZipLib's
                                                                    ' strongest compression.
                                                                    Dim oStream As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(NomeDoArquivo))
                                                                    oStream.SetLevel(9)
                                                                    ' The single entry is named with the bare file name,
                                                                    ' so the archive carries no folder path.
                                                                    Dim oZipEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(Str_copy)
                                                                    oStream.PutNextEntry(oZipEntry)
                                                                    Dim oFileStream As FileStream = File.OpenRead(fi.FullName)
                                                                    ' The file is copied in blocks, so any size fits.
                                                                    oFileStream.CopyTo(oStream)
                                                                    oFileStream.Close()
                                                                    ' Finish writes the archive's closing directory, and
                                                                    ' Close then releases the file, so the archive is
                                                                    ' complete before it is encrypted.
                                                                    oStream.Finish()
                                                                    oStream.Close()
                                                            End Select
                                                            Select Case Str_aut
                                                                Case "zip"
                                                                    ' The encrypted copy is written to the path plus
                                                                    ' "_FS.zip". A file that already was a zip is
                                                                    ' encrypted directly; any other file is encrypted
                                                                    ' through the archive just made.
                                                                    cripto_f.EncryptData(fi.FullName, fi.FullName & "_FS.zip")
                                                                Case Else
                                                                    cripto_f.EncryptData(fi.FullName & ".zip", fi.FullName & "_FS.zip")
                                                            End Select

                                                            ' The remote name is the bare file name after
                                                            ' remove_acento, plus "_FS_" and numb + 1. For
                                                            ' example, "rel.doc" with numb 4 becomes
                                                            ' "rel.doc_FS_5.zip". Loc_Xml counts the records into
                                                            ' numb for each file, and each sent file adds one, so
                                                            ' equal file names from different folders get
                                                            ' different remote names.
                                                            Client.UploadFile(fi.FullName & "_FS.zip", remove_acento(Str_copy) + "_FS" + "_" + (numb + 1).ToString + ".zip")
                                                            ' Criar is given the original FileInfo and the
                                                            ' success text, not the temporary files.
                                                            Criar(fi, "Efetuado Com Sucesso")
                                                            ' The server history is refreshed after every sent
                                                            ' file, not only at the end of the list.
                                                            BeginInvoke(New Action(Of String)(Sub(texto) txtReturn.Text = texto), Client.GetReceivedHistory.ToString)
                                                            Select Case Str_aut
                                                                Case "zip"
                                                                Case Else
                                                                    ' Only the archive made here is deleted, so an
                                                                    ' original zip file is left in place. The encrypted
                                                                    ' copy is deleted on the next line.
                                                                    File.Delete(fi.FullName & ".zip")
                                                            End Select
                                                            File.Delete(fi.FullName & "_FS.zip")
                                                        Catch err As Exception
                                                            ' An error in any step from zipping to deleting
                                                            ' skips the rest of that file. The file gets no
                                                            ' record, its temporary .zip and _FS.zip files can
                                                            ' remain, and the loop goes on with the next file
                                                            ' once the message is closed.
                                                            MessageBox.Show("erro:: " & err.ToString)
                                                        End Try

                                                End Select
                                            Next
                                        End If
                                    End While
                                    Try
                                        ' controle_ver.xml is uploaded once, after the whole list,
                                        ' always under the same remote name.
                                        Client.UploadFile(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml", "controle_ver.xml")
                                        ' Desconectar follows the control upload, so the control
                                        ' file goes over the same session as the listed files.
                                        Call Desconectar()
                                    Catch ex As Exception
                                        MessageBox.Show(ex.ToString)
                                    End Try
                                Else
                                    ' This Try spans the whole list and the closing steps. An
                                    ' error outside the per-line Try skips the rest of the list
                                    ' and the control upload, and the list file is still closed
                                    ' after it.
                                    Try
                                        While L_conta.Peek() > -1
                                            ' Here each line is a full file path, and str1
                                            ' receives the text that Loc_Xml returns for it.
                                            Dim linha, Str_copy, str1 As String
                                            linha = L_conta.ReadLine()
                                            'pegando só o nome do arquivo
                                            Str_copy = StrReverse(linha.Replace("/"c, "\"c))
                                            ' The same cut is made on the raw list line. This line
                                            ' is outside the per-file Try, so a line without "\" or "/"
                                            ' ends the rest of the list through the outer Catch.
                                            Str_copy = Mid(Str_copy, 1, InStr(Str_copy, "\") - 1)
                                            Str_copy = StrReverse(Str_copy)
                                            Try

                                                ' Creating a FileInfo does not throw for a missing
                                                ' file, so Exists decides between sending the file
                                                ' and recording it as missing.
                                                Dim fi As FileInfo = New FileInfo(linha)
                                                If fi.Exists Then
                                                    ' Loc_Xml runs before the upload so that numb is set
                                                    ' when the remote name is built.
                                                    str1 = Loc_Xml(linha)

                                                    BeginInvoke(New Action(Of String)(Sub(texto) StatusBarPanel1.Text = texto), linha)
                                                    Select Case str1
                                                        Case fi.LastWriteTime.ToString
                                                        Case Else
                                                            Dim pontoDeInicio, pontoDeSaida As Integer
                                                            Dim Str_aut As String
                                                            pontoDeInicio = linha.LastIndexOf(".")
                                                            pontoDeSaida = pontoDeInicio + 1
                                                            ' The three characters after the last dot are taken
                                                            ' from the raw line, in the same way as in the
                                                            ' folder variant.
                                                            Str_aut = Mid(linha, pontoDeSaida + 1, 3)
                                                            Select Case Str_aut
                                                                Case "zip"
                                                                Case Else
                                                                    Dim NomeDoArquivo As String = linha & ".zip"
                                                                    Dim oStream As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(NomeDoArquivo))
                                                                    oStream.SetLevel(9)
                                                                    Dim oZipEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(Str_copy)
                                                                    oStream.PutNextEntry(oZipEntry)
                                                                    Dim oFileStream As FileStream = File.OpenRead(linha)
                                                                    oFileStream.CopyTo(oStream)
                                                                    oFileStream.Close()
                                                                    oStream.Finish()
                                                                    oStream.Close()
                                                            End Select

                                                            Select Case Str_aut
                                                                Case "zip"
                                                                    cripto_f.EncryptData(linha, linha & "_FS.zip")
                                                                Case Else
                                                                    cripto_f.EncryptData(linha & ".zip", linha & "_FS.zip")
                                                            End Select

                                                            ' The local encrypted copy sits next to the
                                                            ' original, while the remote name uses only the bare
                                                            ' file name.
                                                            Client.UploadFile(linha & "_FS.zip", remove_acento(Str_copy) + "_FS" + "_" + (numb + 1).ToString + ".zip")
                                                            Criar(fi, "Efetuado Com Sucesso")
                                                            BeginInvoke(New Action(Of String)(Sub(texto) txtReturn.Text = texto), Client.GetReceivedHistory.ToString)
                                                            Select Case Str_aut
                                                                Case "zip"
                                                                Case Else
                                                                    File.Delete(linha & ".zip")
                                                            End Select
                                                            File.Delete(linha & "_FS.zip")

                                                    End Select
                                                Else
                                                    ' A missing file is written to the log and also
                                                    ' recorded through Criar with the not-found text, so
                                                    ' the miss shows up in the same record as the
                                                    ' successful sends.
                                                    Writer_log(fi.FullName & " - NOT FIND - ")
                                                    Criar(fi, "Arquivo nao localizado")
                                                End If
                                            Catch
                                                ' A per-line error here shows a fixed text without
                                                ' the exception, and the loop then goes on with the
                                                ' next line.
                                                MessageBox.Show("teste..erro")
                                            End Try
                                        End While
                                        ' The closing order is: control file upload, StOperacao,
                                        ' the server history, Desconectar, and then Conf_language,
                                        ' which runs before m_ResourceManager is read for the
                                        ' msg30 status text.
                                        Client.UploadFile(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml", "controle_ver.xml")
                                        Call StOperacao(0, "", 1, "")
                                        BeginInvoke(New Action(Of String)(Sub(texto) txtReturn.Text = texto), Client.GetReceivedHistory)
                                        Call Desconectar()
                                        Conf_language()
                                        BeginInvoke(New Action(Of String)(Sub(texto) StatusBarPanel1.Text = texto), m_ResourceManager.GetString("msg30"))

                                    Catch ex As Exception
                                        ' Reaching this Catch skips the remaining lines and the
                                        ' closing steps of this run only; polling goes on.
                                        MessageBox.Show(ex.ToString)
                                    End Try
                                End If
                                ' The list reader is closed whichever list kind ran, provided no
                                ' exception escaped to the outer Catch.
                                L_conta.Close()
                            Else
                                ' A non-matching second adds one item that pairs the scheduled
                                ' time with the current one.
                                BeginInvoke(New Action(Of String)(Sub(texto) ListView2.Items.Add(texto)), FormatDateTime(Dataenv, DateFormat.LongTime) & " ... " & Value.ToString)
                            End If
                        End If
                        ' Weekly: every field between the first and the last is tested as a day of
                        ' the week. The first field and the time field are skipped.
                        If vrec(Ctr) = "S" Then
                            Dim temp_1 As String
                            vsienvio = vrec.GetUpperBound(0)
                            For Ctr2 As Integer = vrec.GetLowerBound(0) To vrec.GetUpperBound(0)
                                ' And evaluates both sides. The test only excludes the first field
                                ' and the last, time-carrying field.
                                If Ctr2 <> vrec.GetLowerBound(0) And Ctr2 <> vrec.GetUpperBound(0) Then
                                    temp_1 = temp_1 + vrec(Ctr2)
                                    ' The first character is converted to a number and compared
                                    ' with DayOfWeek, which runs from 0 for Sunday to 6 for
                                    ' Saturday, so on a Wednesday a field starting with "3"
                                    ' matches. A field that is empty or starts with a non-digit
                                    ' throws here and ends polling through the outer Catch.
                                    Select Case Mid(vrec(Ctr2), 1, 1)
                                        Case System.DateTime.Now.DayOfWeek
                                            ' The time text is compared directly with the current
                                            ' long time, without converting it to Date. It must
                                            ' therefore match the long time format character for
                                            ' character: "14:30:00" can match, but text in another
                                            ' format never does.
                                            If Mid(vrec(vsienvio), 4, 8) = FormatDateTime(Date.Now(), DateFormat.LongTime) Then
                                                BeginInvoke(New Action(Of String)(Sub(texto) ListView2.Items.Add(texto)), ">>" & Mid(vrec(vsienvio), 4, 8) & " ... " & Value.ToString)
                                                ' If two middle fields start with the same day
                                                ' digit, each one opens the list and runs the whole
                                                ' backup in the same pass.
                                                Dim L_conta As New StreamReader(localiza_cam_com() & "\VELTALIABackup\" & pacote & ".txt")

                                                Dim resultado As Integer
                                                Dim mserver As Process

                                                Try
                                                    Dim conexao As Integer = 0
                                                    If Not (InternetGetConnectedState(conexao, 0)) Then
                                                        If mlConnection = 0 Then
                                                            resultado = InternetDial(Handle, "My Connection", INTERNET_DIAL_UNATTENDED, mlConnection, 0)
                                                            ' A failed dial skips this run; later checks go on.
                                                            If resultado <> 0 Then L_conta.Close() : Continue For
                                                            mserver = New Process
                                                            mserver.Start("iexplore", "http://203.0.113.10/speedywebapp/servlet/logon?CPURL=http://www.vendor.example/&opcion=internet")
                                                        End If
                                                    End If
                                                    ' As in the daily branch, the host, user name and
                                                    ' password come from the first row returned by
                                                    ' Consultar_Dados and are decrypted before Connect.
                                                    If Not Client.IsConnected Then
                                                        datSet = objFTP.Consultar_Dados(WEBINBR.FC_1WEB_Cripto.Encrypt(TextBox3.Text), WEBINBR.FC_1WEB_Cripto.Encrypt(TextBox4.Text))
                                                        Client.Hostname = WEBINBR.FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0).Item(0))
                                                        Client.Username = WEBINBR.FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0).Item(2))
                                                        Client.Password = WEBINBR.FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0).Item(1))
                                                        Client.Connect()
                                                    End If
                                                    If Client.IsConnected Then
                                                        BeginInvoke(New MethodInvoker(Sub() MenuItem13.Enabled = True))
                                                        BeginInvoke(New MethodInvoker(Sub() MenuItem29.Enabled = True))
                                                        BeginInvoke(New Action(Of String)(Sub(texto) txtReturn.Text = texto), Client.GetReceivedHistory.ToString)
                                                    End If
                                                Catch
                                                    Conf_language()
                                                    ' This branch shows msg02 where the daily branch
                                                    ' shows msg01. Conf_language still runs before the
                                                    ' resource manager is read.
                                                    MessageBox.Show(m_ResourceManager.GetString("msg02"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    L_conta.Close()
                                                    Continue For
                                                End Try
                                                ' This Try covers both list kinds. A missing folder
                                                ' or a bad list line therefore ends only this run,
                                                ' and polling goes on.
                                                Try
                                                    If pacote Like "Incremental_*" Then
                                                        While L_conta.Peek() > -1
                                                            Dim linha As String
                                                            linha = L_conta.ReadLine()
                                                            ' In this branch a folder that does not exist throws
                                                            ' out of GetFiles into the Catch of this run, which
                                                            ' skips the remaining lines.
                                                            Dim di As DirectoryInfo = New DirectoryInfo(linha)
                                                            If (di.GetFiles.Length <> 0) Then
                                                                Dim fi2 As FileInfo() = di.GetFiles
                                                                Dim fi As FileInfo
                                                                For Each fi In fi2
                                                                    'pegando so o nome do arquivo
                                                                    Dim Str_rev, Str_copy, str1, Str_aut As String
                                                                    Str_rev = StrReverse(fi.FullName.Replace("/"c, "\"c))
                                                                    Str_rev = Mid(Str_rev, 1, InStr(Str_rev, "\") - 1)
                                                                    Str_copy = StrReverse(Str_rev)

                                                                    ' Loc_Xml runs before the upload, so the numb value
                                                                    ' used in the remote name belongs to this file.
                                                                    str1 = Loc_Xml(fi.FullName)

                                                                    BeginInvoke(New Action(Of String)(Sub(texto) StatusBarPanel1.Text = texto), fi.FullName)
                                                                    Select Case str1
                                                                        Case fi.LastWriteTime.ToString
                                                                        Case Else
                                                                            ' As in the daily branch, the record is written
                                                                            ' once the file is sent.
                                                                            Dim pontoDeInicio, pontoDeSaida As Integer
                                                                            pontoDeInicio = fi.FullName.LastIndexOf(".")
                                                                            pontoDeSaida = pontoDeInicio + 1
                                                                            ' The extension is the three characters after the
                                                                            ' last dot. For example, "C:\d\a.txt" gives "txt",
                                                                            ' so the file is zipped before it is encrypted.
                                                                            Str_aut = Mid(fi.FullName, pontoDeSaida + 1, 3)
                                                                            Try
                                                                                Select Case Str_aut
                                                                                    Case "zip"
                                                                                    Case Else
                                                                                        Dim NomeDoArquivo As String = fi.FullName & ".zip"
                                                                                        Dim oStream As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(NomeDoArquivo))
                                                                                        oStream.SetLevel(9)
                                                                                        Dim oZipEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(Str_copy)
                                                                                        oStream.PutNextEntry(oZipEntry)
                                                                                        Dim oFileStream As FileStream = File.OpenRead(fi.FullName)
                                                                                        oFileStream.CopyTo(oStream)
                                                                                        oFileStream.Close()
                                                                                        oStream.Finish()
                                                                                        oStream.Close()
                                                                                End Select

                                                                                Select Case Str_aut
                                                                                    Case "zip"
                                                                                        cripto_f.EncryptData(fi.FullName, fi.FullName & "_FS.zip")
                                                                                    Case Else
                                                                                        cripto_f.EncryptData(fi.FullName & ".zip", fi.FullName & "_FS.zip")
                                                                                End Select
                                                                                ' Equal bare names from different folders get
                                                                                ' different remote names, through numb.
                                                                                Client.UploadFile(fi.FullName & "_FS.zip", remove_acento(Str_copy) + "_FS" + "_" + (numb + 1).ToString + ".zip")
                                                                                Criar(fi, "Efetuado Com Sucesso")
                                                                                BeginInvoke(New Action(Of String)(Sub(texto) txtReturn.Text = texto), Client.GetReceivedHistory.ToString)
                                                                                Select Case Str_aut
                                                                                    Case "zip"
                                                                                    Case Else
                                                                                        File.Delete(fi.FullName & ".zip")
                                                                                End Select
                                                                                File.Delete(fi.FullName & "_FS.zip")
                                                                            Catch err As Exception
                                                                                ' An error skips only this file and leaves its
                                                                                ' temporary files and missing record as they are.
                                                                                ' The folder loop goes on after the message is
                                                                                ' closed.
                                                                                MessageBox.Show("erro:: " & err.ToString)
                                                                            End Try

                                                                    End Select
                                                                Next
                                                            End If
                                                        End While
                                                    Else
                                                        ' Each line is one file path. A missing file is
                                                        ' logged, not sent.
                                                        While L_conta.Peek() > -1
                                                            Dim linha, Str_copy, str1 As String
                                                            linha = L_conta.ReadLine()
                                                            'pegando só o nome do arquivo
                                                            Str_copy = StrReverse(linha.Replace("/"c, "\"c))
                                                            ' A list line without "\" or "/" throws here, outside the
                                                            ' per-file Try, and ends this run through the outer
                                                            ' Catch.
                                                            Str_copy = Mid(Str_copy, 1, InStr(Str_copy, "\") - 1)
                                                            Str_copy = StrReverse(Str_copy)
                                                            Try

                                                                ' Exists chooses between the send path and the
                                                                ' not-found record.
                                                                Dim fi As FileInfo = New FileInfo(linha)
                                                                If fi.Exists Then
                                                                    str1 = Loc_Xml(linha)

                                                                    BeginInvoke(New Action(Of String)(Sub(texto) StatusBarPanel1.Text = texto), linha)
                                                                    Select Case str1
                                                                        Case fi.LastWriteTime.ToString
                                                                        Case Else
                                                                            Dim pontoDeInicio, pontoDeSaida As Integer
                                                                            Dim Str_aut As String
                                                                            pontoDeInicio = linha.LastIndexOf(".")
                                                                            pontoDeSaida = pontoDeInicio + 1
                                                                            Str_aut = Mid(linha, pontoDeSaida + 1, 3)
                                                                            Select Case Str_aut
                                                                                Case "zip"
                                                                                Case Else
                                                                                    Dim NomeDoArquivo As String = linha & ".zip"
                                                                                    Dim oStream As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(NomeDoArquivo))
                                                                                    oStream.SetLevel(9)
                                                                                    Dim oZipEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(Str_copy)
                                                                                    oStream.PutNextEntry(oZipEntry)
                                                                                    Dim oFileStream As FileStream = File.OpenRead(linha)
                                                                                    oFileStream.CopyTo(oStream)
                                                                                    oFileStream.Close()
                                                                                    oStream.Finish()
                                                                                    oStream.Close()
                                                                            End Select

                                                                            Select Case Str_aut
                                                                                Case "zip"
                                                                                    cripto_f.EncryptData(linha, linha & "_FS.zip")
                                                                                Case Else
                                                                                    cripto_f.EncryptData(linha & ".zip", linha & "_FS.zip")
                                                                            End Select

                                                                            ' The remote name has the same form as in the daily
                                                                            ' branch: bare name after remove_acento, "_FS_", and
                                                                            ' numb + 1.
                                                                            Client.UploadFile(linha & "_FS.zip", remove_acento(Str_copy) + "_FS" + "_" + (numb + 1).ToString + ".zip")
                                                                            Criar(fi, "Efetuado Com Sucesso")
                                                                            BeginInvoke(New Action(Of String)(Sub(texto) txtReturn.Text = texto), Client.GetReceivedHistory.ToString)
                                                                            Select Case Str_aut
                                                                                Case "zip"
                                                                                Case Else
                                                                                    File.Delete(linha & ".zip")
                                                                            End Select
                                                                            File.Delete(linha & "_FS.zip")

                                                                    End Select
                                                                Else
                                                                    ' The miss goes both to the log and to a Criar
                                                                    ' record with the not-found text.
                                                                    Writer_log(fi.FullName & " - NOT FIND - ")
                                                                    Criar(fi, "Arquivo nao localizado")
                                                                End If
                                                            Catch
                                                                MessageBox.Show("teste..erro")
                                                            End Try
                                                        End While
                                                    End If
                                                    ' The control file is uploaded after either list
                                                    ' kind, before Desconectar. Unlike the daily branch,
                                                    ' StOperacao is not called at this point.
                                                    Client.UploadFile(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml", "controle_ver.xml")

                                                    Call Desconectar()
                                                    Conf_language()
                                                    ' Conf_language runs first so that m_ResourceManager
                                                    ' supplies msg30 for the status bar.
                                                    BeginInvoke(New Action(Of String)(Sub(texto) StatusBarPanel1.Text = texto), m_ResourceManager.GetString("msg30"))
                                                Catch ex As Exception
                                                    MessageBox.Show(ex.ToString)
                                                End Try
                                                ' The list reader is closed here after both a normal
                                                ' end and a Catch of this run.
                                                L_conta.Close()
                                            Else
                                                ' A non-matching second logs the day field's first
                                                ' character, the scheduled time and the current
                                                ' time, joined by "..". One item is added per day
                                                ' field per second.
                                                BeginInvoke(New Action(Of String)(Sub(texto) ListView2.Items.Add(texto)), Mid(vrec(Ctr2), 1, 1) & ".." & Mid(vrec(vsienvio), 4, 8) & ".." & FormatDateTime(Date.Now(), DateFormat.LongTime))
                                            End If
                                    End Select
                                End If
                            Next
                        End If
                        ' Monthly: each middle field is a day of the month, compared through its
                        ' first two characters.
                        If vrec(Ctr) = "M" Then
                            Dim temp_1 As String
                            vsienvio = vrec.GetUpperBound(0)
                            For Ctr2 As Integer = vrec.GetLowerBound(0) To vrec.GetUpperBound(0)
                                If Ctr2 <> vrec.GetLowerBound(0) And Ctr2 <> vrec.GetUpperBound(0) Then
                                    temp_1 = temp_1 + vrec(Ctr2)
                                    ' Up to two characters are converted to a number and compared
                                    ' with Now.Day, which runs from 1 to 31, so "05" and "5" both
                                    ' match the fifth. A day the current month does not have, such
                                    ' as 31 in a 30-day month, never matches that month.
                                    Select Case Mid(vrec(Ctr2), 1, 2)
                                        Case System.DateTime.Now.Day
                                            ' The time test is the same exact text comparison used
                                            ' in the weekly branch.
                                            If Mid(vrec(vsienvio), 4, 8) = FormatDateTime(Date.Now(), DateFormat.LongTime) Then
                                                BeginInvoke(New Action(Of String)(Sub(texto) ListView2.Items.Add(texto)), ">>" & Mid(vrec(vsienvio), 4, 8) & " ... " & Value.ToString)

                                                ' As in the other branches, the list opens before
                                                ' the connection, and every exit from this block
                                                ' closes it.
                                                Dim L_conta As New StreamReader(localiza_cam_com() & "\VELTALIABackup\" & pacote & ".txt")

                                                Dim resultado As Integer
                                                Dim mserver As Process
                                                Try
                                                    Dim conexao As Integer = 0
                                                    If Not (InternetGetConnectedState(conexao, 0)) Then
                                                        If mlConnection = 0 Then
                                                            resultado = InternetDial(Handle, "My Connection", INTERNET_DIAL_UNATTENDED, mlConnection, 0)
                                                            ' A failed dial skips this run; later checks go on.
                                                            If resultado <> 0 Then L_conta.Close() : Continue For
                                                            mserver = New Process
                                                            mserver.Start("iexplore", "http://203.0.113.10/speedywebapp/servlet/logon?CPURL=http://www.vendor.example/&opcion=internet")
                                                        End If
                                                    End If
                                                    If Not Client.IsConnected Then
                                                        ' The connection data come from the first row
                                                        ' returned by Consultar_Dados: host in column 0,
                                                        ' password in column 1, user name in column 2.
                                                        datSet = objFTP.Consultar_Dados(WEBINBR.FC_1WEB_Cripto.Encrypt(TextBox3.Text), WEBINBR.FC_1WEB_Cripto.Encrypt(TextBox4.Text))
                                                        Client.Hostname = WEBINBR.FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0).Item(0))
                                                        Client.Username = WEBINBR.FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0).Item(2))
                                                        Client.Password = WEBINBR.FC_1WEB_Cripto.Decrypt(datSet.Tables(0).Rows(0).Item(1))
                                                        Client.Connect()
                                                    End If
                                                    If Client.IsConnected Then
                                                        BeginInvoke(New MethodInvoker(Sub() MenuItem13.Enabled = True))
                                                        BeginInvoke(New MethodInvoker(Sub() MenuItem29.Enabled = True))

                                                        BeginInvoke(New Action(Of String)(Sub(texto) txtReturn.Text = texto), Client.GetReceivedHistory.ToString)
                                                    End If
                                                Catch
                                                    Conf_language()
                                                    MessageBox.Show(m_ResourceManager.GetString("msg02"), "Dorsano :: on Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    L_conta.Close()
                                                    Continue For
                                                End Try
                                                ' One Try covers both list kinds and the closing
                                                ' steps, so an error here ends only this run.
                                                Try
                                                    If pacote Like "Incremental_*" Then
                                                        While L_conta.Peek() > -1
                                                            Dim linha As String
                                                            linha = L_conta.ReadLine()
                                                            ' Only files directly in the folder are sent, and a
                                                            ' folder with no files adds nothing.
                                                            Dim di As DirectoryInfo = New DirectoryInfo(linha)
                                                            If (di.GetFiles.Length <> 0) Then
                                                                Dim fi2 As FileInfo() = di.GetFiles
                                                                Dim fi As FileInfo
                                                                For Each fi In fi2
                                                                    'pegando so o nome do arquivo
                                                                    Dim Str_rev, Str_copy, str1, Str_aut As String
                                                                    Str_rev = StrReverse(fi.FullName.Replace("/"c, "\"c))
                                                                    Str_rev = Mid(Str_rev, 1, InStr(Str_rev, "\") - 1)
                                                                    Str_copy = StrReverse(Str_rev)

                                                                    ' The Loc_Xml result decides whether the file is
                                                                    ' skipped, and it also sets numb for the remote
                                                                    ' name.
                                                                    str1 = Loc_Xml(fi.FullName)

                                                                    BeginInvoke(New Action(Of String)(Sub(texto) StatusBarPanel1.Text = texto), fi.FullName)
                                                                    Select Case str1
                                                                        Case fi.LastWriteTime.ToString
                                                                        Case Else
                                                                            ' As in the other branches, the record is written
                                                                            ' once the file is sent.
                                                                            Dim pontoDeInicio, pontoDeSaida As Integer
                                                                            pontoDeInicio = fi.FullName.LastIndexOf(".")
                                                                            pontoDeSaida = pontoDeInicio + 1
                                                                            ' The extension is the three characters after the
                                                                            ' last dot, the same rule as in the other branches.
                                                                            Str_aut = Mid(fi.FullName, pontoDeSaida + 1, 3)
                                                                            Try
                                                                                Select Case Str_aut
                                                                                    Case "zip"
                                                                                    Case Else
                                                                                        Dim NomeDoArquivo As String = fi.FullName & ".zip"
                                                                                        Dim oStream As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(NomeDoArquivo))
                                                                                        oStream.SetLevel(9)
                                                                                        Dim oZipEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(Str_copy)
                                                                                        oStream.PutNextEntry(oZipEntry)
                                                                                        Dim oFileStream As FileStream = File.OpenRead(fi.FullName)
                                                                                        oFileStream.CopyTo(oStream)
                                                                                        oFileStream.Close()
                                                                                        oStream.Finish()
                                                                                        oStream.Close()
                                                                                End Select

                                                                                Select Case Str_aut
                                                                                    Case "zip"
                                                                                        cripto_f.EncryptData(fi.FullName, fi.FullName & "_FS.zip")
                                                                                    Case Else
                                                                                        cripto_f.EncryptData(fi.FullName & ".zip", fi.FullName & "_FS.zip")
                                                                                End Select
                                                                                ' The upload uses the numb value left by the Loc_Xml
                                                                                ' call for this same file.
                                                                                Client.UploadFile(fi.FullName & "_FS.zip", remove_acento(Str_copy) + "_FS" + "_" + (numb + 1).ToString + ".zip")
                                                                                Criar(fi, "Efetuado Com Sucesso")
                                                                                BeginInvoke(New Action(Of String)(Sub(texto) txtReturn.Text = texto), Client.GetReceivedHistory.ToString)
                                                                                Select Case Str_aut
                                                                                    Case "zip"
                                                                                    Case Else
                                                                                        File.Delete(fi.FullName & ".zip")
                                                                                End Select
                                                                                File.Delete(fi.FullName & "_FS.zip")
                                                                            Catch err As Exception
                                                                                MessageBox.Show("erro:: " & err.ToString)
                                                                            End Try

                                                                    End Select
                                                                Next
                                                            End If
                                                        End While
                                                    Else
                                                        ' Each line is one file path, as in the daily and
                                                        ' weekly branches.
                                                        While L_conta.Peek() > -1
                                                            Dim linha, Str_copy, str1 As String
                                                            linha = L_conta.ReadLine()
                                                            'pegando só o nome do arquivo
                                                            Str_copy = StrReverse(linha.Replace("/"c, "\"c))
                                                            ' A list line without "\" or "/" throws outside the
                                                            ' per-file Try and ends this run.
                                                            Str_copy = Mid(Str_copy, 1, InStr(Str_copy, "\") - 1)
                                                            Str_copy = StrReverse(Str_copy)
                                                            Try

                                                                ' A missing file does not throw here; it is sent to
                                                                ' the not-found record below.
                                                                Dim fi As FileInfo = New FileInfo(linha)
                                                                If fi.Exists Then
                                                                    str1 = Loc_Xml(linha)

                                                                    BeginInvoke(New Action(Of String)(Sub(texto) StatusBarPanel1.Text = texto), linha)
                                                                    Select Case str1
                                                                        Case fi.LastWriteTime.ToString
                                                                        Case Else
                                                                            Dim pontoDeInicio, pontoDeSaida As Integer
                                                                            Dim Str_aut As String
                                                                            pontoDeInicio = linha.LastIndexOf(".")
                                                                            pontoDeSaida = pontoDeInicio + 1
                                                                            Str_aut = Mid(linha, pontoDeSaida + 1, 3)
                                                                            Select Case Str_aut
                                                                                Case "zip"
                                                                                Case Else
                                                                                    Dim NomeDoArquivo As String = linha & ".zip"
                                                                                    Dim oStream As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(NomeDoArquivo))
                                                                                    oStream.SetLevel(9)
                                                                                    Dim oZipEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(Str_copy)
                                                                                    oStream.PutNextEntry(oZipEntry)
                                                                                    Dim oFileStream As FileStream = File.OpenRead(linha)
                                                                                    oFileStream.CopyTo(oStream)
                                                                                    oFileStream.Close()
                                                                                    oStream.Finish()
                                                                                    oStream.Close()
                                                                            End Select

                                                                            Select Case Str_aut
                                                                                Case "zip"
                                                                                    cripto_f.EncryptData(linha, linha & "_FS.zip")
                                                                                Case Else
                                                                                    cripto_f.EncryptData(linha & ".zip", linha & "_FS.zip")
                                                                            End Select

                                                                            ' The remote name has the same form in every branch,
                                                                            ' so daily, weekly and monthly runs of one file
                                                                            ' share a naming scheme.
                                                                            Client.UploadFile(linha & "_FS.zip", remove_acento(Str_copy) + "_FS" + "_" + (numb + 1).ToString + ".zip")
                                                                            Criar(fi, "Efetuado Com Sucesso")
                                                                            BeginInvoke(New Action(Of String)(Sub(texto) txtReturn.Text = texto), Client.GetReceivedHistory.ToString)
                                                                            Select Case Str_aut
                                                                                Case "zip"
                                                                                Case Else
                                                                                    File.Delete(linha & ".zip")
                                                                            End Select
                                                                            File.Delete(linha & "_FS.zip")

                                                                    End Select
                                                                Else
                                                                    ' A missing file is both logged and recorded through
                                                                    ' Criar.
                                                                    Writer_log(fi.FullName & " - NOT FIND - ")
                                                                    Criar(fi, "Arquivo nao localizado")
                                                                End If
                                                            Catch
                                                                MessageBox.Show("teste..erro")
                                                            End Try
                                                        End While
                                                    End If

                                                    ' The control file goes up once after the list,
                                                    ' under the fixed remote name.
                                                    Client.UploadFile(localiza_cam_com() & "\VELTALIABackup\controle_ver.xml", "controle_ver.xml")

                                                    Call Desconectar()
                                                    Conf_language()
                                                    ' The status text is read only after Conf_language
                                                    ' has run.
                                                    BeginInvoke(New Action(Of String)(Sub(texto) StatusBarPanel1.Text = texto), m_ResourceManager.GetString("msg30"))
                                                Catch ex As Exception
                                                    MessageBox.Show(ex.ToString)
                                                End Try
                                                ' The list reader is closed after the closing steps,
                                                ' or after the Catch of this run.
                                                L_conta.Close()
                                            Else
                                                ' Only the first character of the day field is
                                                ' logged, so a field "15" appears as "1" even though
                                                ' two characters were matched.
                                                BeginInvoke(New Action(Of String)(Sub(texto) ListView2.Items.Add(texto)), Mid(vrec(Ctr2), 1, 1) & ".." & Mid(vrec(vsienvio), 4, 8) & ".." & FormatDateTime(Date.Now(), DateFormat.LongTime))
                                            End If

                                    End Select
                                End If
                            Next
                        End If
                    Next
                Next
                ' The next check falls in the next second, so no second is skipped while a pass
                ' takes under a second.
                System.Threading.Thread.Sleep(1000 - Date.Now.Millisecond)
            End While
        Catch ex As Exception When Not TypeOf ex Is System.Threading.ThreadAbortException
            ' Any exception that escapes the inner handlers ends the endless loop here, is shown,
            ' and calls t1.Abort. An abort of t1 (saving the packages aborts it) ends it unshown.
            MessageBox.Show(ex.ToString)
            t1.Abort()
        End Try

    End Sub

End Class
