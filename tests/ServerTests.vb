Imports System.Xml
Imports ICSharpCode.SharpZipLib.Zip
Imports Windows_Navigator

' The main window against the web-service and FTP stand-ins that test.sh starts.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ServerTests

    ''' <summary>
    ''' This one window is shared by tests 1 to 9, which run in Order sequence. Each of them relies
    ''' on the connection state, server files and control records left by the ones before it.
    ''' </summary>
    Private form As frmMain

    ''' <summary>
    ''' This is the folder the FTP server serves. Tests read uploaded files and the server's
    ''' controle_ver.xml straight from disk here.
    ''' </summary>
    Private ReadOnly Property FtpRoot() As String
        Get
            Return Environment.GetEnvironmentVariable("FTP_ROOT")
        End Get
    End Property

    ''' <summary>A package "pk" of two files, one already a zip, and one that is missing.</summary>
    <OneTimeSetUp> Public Sub Open()
        Directory.CreateDirectory(Path.Combine(Drive, "Bk"))
        Directory.CreateDirectory(DataFolder)
        ' Any lg.xml left by an earlier run is removed before the window opens.
        File.Delete(Path.Combine(DataFolder, "lg.xml"))
        File.WriteAllText(Path.Combine(Drive, "Bk", "one.txt"), "first file")
        ' These bytes are later compared verbatim with what the download test writes back.
        File.WriteAllBytes(Path.Combine(Drive, "Bk", "two.zip"), New Byte() {80, 75, 5, 6, 1, 2, 3})
        ' Package lines use the "/:\" form for paths on the test drive. gone.txt is never created,
        ' so the backup is expected to record it as not found.
        File.WriteAllLines(Path.Combine(DataFolder, "pk.txt"), {"/:\Bk\one.txt", "/:\Bk\two.zip", "/:\Bk\gone.txt"})
        ' The package is scheduled twelve hours ahead so the scheduler stays idle and only the
        ' explicit "backup now" clicks upload it.
        Schedule("pk", Date.Now.AddHours(12))
        form = OpenMain()
    End Sub

    <OneTimeTearDown> Public Sub Close()
        form.Dispose()
    End Sub

    ''' <summary>
    ''' This overwrites extrato.xml with a single package entry, so any package scheduled before is
    ''' no longer listed. The time goes into the Agendado text as "[hr:&lt;long time&gt;]".
    ''' </summary>
    Private Sub Schedule(ByVal package As String, ByVal time As Date)
        File.WriteAllText(Path.Combine(DataFolder, "extrato.xml"), "<FRONTSAFECONFIGURATION><PacotePBackup Pacote=""" & package & """ Agendado=""D[Exclusivo][hr:" & time.ToLongTimeString() & "]"" /></FRONTSAFECONFIGURATION>")
    End Sub

    Private Sub Connect(ByVal password As String)
        form.TextBox3.Text = "demo"
        form.TextBox4.Text = password
        Click(form.Button3)
    End Sub

    Private Function ServerRows() As List(Of String)
        ' Each row joins the texts of SubItems 1, 3 and 4. SubItems 0 is dropped by Skip(1), and
        ' SubItems 2 by the n <> 1 filter. For example a backup row reads
        ' "one.txt_FS_1.zip;192;/:\Bk".
        Return form.lv_Server.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(";", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text).Where(Function(t, n) n <> 1))).ToList()
    End Function

    ''' <summary>The entry of a zip file, read whole.</summary>
    Private Function Unzip(ByVal zip As String) As String
        ' Only the first entry is read. The result is "<entry name>:<text>", e.g. "one.txt:first
        ' file".
        Using file As New ZipFile(zip)
            Using reader As New StreamReader(file.GetInputStream(file(0)))
                Return file(0).Name & ":" & reader.ReadToEnd()
            End Using
        End Using
    End Function

    <Test, Order(1)> Public Sub AWrongPasswordIsNotIdentified()
        Connect("wrong")
        ' Half a second passes on the UI thread before the message list is checked.
        Run(Sub() Threading.Thread.Sleep(500))
        Assert.That(Messages, [Is].EqualTo({"Usuário não encontrado ou conexão não estabelecida."}))
        Messages.Clear()
        ' After a failed login, MenuItem26 is expected to report that no connection exists.
        Run(Sub() form.MenuItem26.PerformClick())
        Assert.That(Messages, [Is].EqualTo({"Você não está conectado ao servidor."}))
    End Sub

    <Test, Order(2)> Public Sub ABackupWithAWrongPasswordSendsAndRecordsNothing()
        ' With no connection, "backup now" on the first package must only warn. The local control
        ' file must gain no <arq> element.
        Run(Sub() form.ListView3.Items(0).Selected = True)
        Messages.Clear()
        Run(Sub() form.MenuItem13.PerformClick())
        Assert.That(Messages, [Is].EqualTo({"Você não está conectado ao servidor."}))
        Assert.That(File.ReadAllText(Path.Combine(DataFolder, "controle_ver.xml")), Does.Not.Contain("<arq "))
    End Sub

    <Test, Order(3)> Public Sub BackupNowUploadsTheEncryptedZipsAndRecordsThem()
        Connect("demo123")
        ' The collected messages are passed as the failure text, so a failed login shows why.
        Assert.That(form.StatusBarPanel2.Text, [Is].EqualTo("Cota: 102400KB"), String.Join("|", Messages))
        Assert.That(form.txtReturn.Text, Does.Contain("230 Login successful."))
        ' Before any upload, only the ".." row is listed.
        Assert.That(ServerRows(), [Is].EqualTo({"..;..;.."}))
        Run(Sub() form.ListView3.Items(0).Selected = True)
        Messages.Clear()
        Run(Sub() form.MenuItem13.PerformClick())
        ' The server's control file is uploaded last in this flow, so waiting for it marks the
        ' end. The extra half second comes before the folder is listed.
        WaitFor(Function() File.Exists(Path.Combine(FtpRoot, "controle_ver.xml")))
        Run(Sub() Threading.Thread.Sleep(500))
        ' Each upload is named "<original name>_FS_<n>.zip". two.zip is zipped again like any
        ' other file.
        Assert.That(Directory.GetFiles(FtpRoot).Select(Function(f) Path.GetFileName(f)), [Is].EquivalentTo({"one.txt_FS_1.zip", "two.zip_FS_2.zip", "controle_ver.xml"}))
        Dim control As New XmlDocument
        control.Load(Path.Combine(FtpRoot, "controle_ver.xml"))
        Dim rows = control.SelectNodes("//arq").Cast(Of XmlElement).Select(Function(a) a.GetAttribute("ProtectedFile") & " " & a.GetAttribute("Status_Backup")).ToList()
        ' The missing file still gets a record with status "Arquivo nao localizado", and the order
        ' of the records follows the package list.
        Assert.That(rows, [Is].EqualTo({"one.txt_FS_1.zip Efetuado Com Sucesso", "two.zip_FS_2.zip Efetuado Com Sucesso", "gone.txt_FS_2.zip Arquivo nao localizado"}))
        ' The uploaded file must not begin with the two bytes a plain zip starts with, which shows
        ' that the contents are transformed before sending.
        Assert.That(File.ReadAllBytes(Path.Combine(FtpRoot, "one.txt_FS_1.zip")).Take(2), [Is].Not.EqualTo({80, 75}))
        ' After the backup finishes, the connection is expected to be closed.
        Run(Sub() form.MenuItem26.PerformClick())
        Assert.That(Messages, [Is].EqualTo({"Você não está conectado ao servidor."}))
    End Sub

    <Test, Order(4)> Public Sub AFileTheServerRefusesIsNotRecordedAsSent()
        ' A directory holding the name of the next upload makes the server refuse that file.
        ' Moving one.txt's write time ahead makes it changed, so it is sent again as number 4.
        Directory.CreateDirectory(Path.Combine(FtpRoot, "one.txt_FS_4.zip"))
        File.SetLastWriteTime(Path.Combine(Drive, "Bk", "one.txt"), Date.Now.AddMinutes(1))
        Run(Sub() form.ListView3.Items(0).Selected = True)
        Messages.Clear()
        Run(Sub() form.MenuItem13.PerformClick())
        ' The run is complete once gone.txt_FS_4.zip is recorded. The blocking directory is
        ' removed afterwards so later tests see only files.
        WaitFor(Function() File.ReadAllText(Path.Combine(FtpRoot, "controle_ver.xml")).Contains("gone.txt_FS_4.zip"))
        Directory.Delete(Path.Combine(FtpRoot, "one.txt_FS_4.zip"))
        Assert.That(Messages.Single(), Does.StartWith("erro::"))
        ' The refused file must not appear as a quoted name in the local record.
        Assert.That(File.ReadAllText(Path.Combine(DataFolder, "controle_ver.xml")), Does.Not.Contain("""one.txt_FS_4.zip"""))
    End Sub

    <Test, Order(5)> Public Sub ActiveModeListsTheBackupsWithTheirFolder()
        ' MenuItem30 switches the connection mode, and the next connect lists the server in that
        ' mode.
        Run(Sub() form.MenuItem30.PerformClick())
        Connect("demo123")
        Assert.That(ServerRows().First(), [Is].EqualTo("..;..;.."))
        ' gone.txt has no file on the server, so only the two uploads appear, each with its size
        ' and origin folder.
        Assert.That(ServerRows(), [Is].EquivalentTo({"..;..;..", "one.txt_FS_1.zip;192;/:\Bk", "two.zip_FS_2.zip;32;/:\Bk"}))
    End Sub

    <Test, Order(6)> Public Sub DownloadWritesTheDecryptedZipsIntoTheOriginFolder()
        For Each item As ListViewItem In form.lv_Server.Items
            ' Every row except the ".." row at index 0 is selected.
            item.Selected = item.Index > 0
        Next
        Click(form.Button18)
        ' Downloads are written below this folder, mirroring the origin folder, with ".zip" added
        ' to each original name.
        Dim received As String = Path.Combine(Drive, "Program Files", "VELTALIABackup_FilesReceived", "Bk")
        Assert.That(Unzip(Path.Combine(received, "one.txt.zip")), [Is].EqualTo("one.txt:first file"))
        ' The double-zipped file must come back byte for byte as it was at setup.
        Assert.That(File.ReadAllBytes(Path.Combine(received, "two.zip.zip")), [Is].EqualTo(New Byte() {80, 75, 5, 6, 1, 2, 3}))
    End Sub

    <Test, Order(7)> Public Sub DeleteRemovesTheFilesFromTheServerAndTheRecord()
        For Each item As ListViewItem In form.lv_Server.Items
            ' Only the row whose SubItems(1) matches the name is selected, so two.zip's backup is
            ' left on the server.
            item.Selected = item.SubItems(1).Text = "one.txt_FS_1.zip"
        Next
        Click(form.Button17)
        Assert.That(File.Exists(Path.Combine(FtpRoot, "one.txt_FS_1.zip")), [Is].False)
        Assert.That(File.ReadAllText(Path.Combine(DataFolder, "controle_ver.xml")), Does.Not.Contain("one.txt_FS_1.zip").And.Contain("two.zip_FS_2.zip"))
    End Sub

    <Test, Order(8)> Public Sub TheSchedulerBacksUpAtTheScheduledTime()
        File.WriteAllText(Path.Combine(Drive, "Bk", "three.txt"), "third")
        File.WriteAllLines(Path.Combine(DataFolder, "sched.txt"), {"/:\Bk\three.txt"})
        ' The stored password is the output of frmMain.Proteger, so the scheduled run can log in
        ' without any text typed into the window.
        File.WriteAllText(Path.Combine(DataFolder, "user.xml"), "<User><Name>demo</Name><Pass>" & frmMain.Proteger("demo123") & "</Pass></User>")
        Directory.CreateDirectory(Path.Combine(Drive, "Inc"))
        File.WriteAllText(Path.Combine(Drive, "Inc", "four.txt"), "fourth")
        ' This is a folder package, so its files are found at run time rather than listed one by
        ' one.
        File.WriteAllLines(Path.Combine(DataFolder, "Incremental_inc.txt"), {"/:\Inc"})
        ' Both packages fire five seconds after the new window opens, and that window is disposed
        ' once four.txt is recorded on the server.
        Dim time As String = Date.Now.AddSeconds(5).ToLongTimeString()
        File.WriteAllText(Path.Combine(DataFolder, "extrato.xml"), "<FRONTSAFECONFIGURATION><PacotePBackup Pacote=""sched"" Agendado=""D[Exclusivo][hr:" & time & "]"" /><PacotePBackup Pacote=""Incremental_inc"" Agendado=""D[Exclusivo][hr:" & time & "]"" /></FRONTSAFECONFIGURATION>")
        Using scheduled As frmMain = OpenMain()
            WaitFor(Function() File.Exists(Path.Combine(FtpRoot, "controle_ver.xml")) AndAlso File.ReadAllText(Path.Combine(FtpRoot, "controle_ver.xml")).Contains("four.txt"))
        End Using
        ' Each scheduled file is expected to be uploaded exactly once.
        Assert.That(Directory.GetFiles(FtpRoot, "three.txt_FS_*.zip"), Has.Length.EqualTo(1))
        Assert.That(Directory.GetFiles(FtpRoot, "four.txt_FS_*.zip"), Has.Length.EqualTo(1))
        Assert.That(File.ReadAllText(Path.Combine(FtpRoot, "controle_ver.xml")), Does.Contain("four.txt"))
    End Sub

    <Test, Order(9)> Public Sub TheLogListsTheBackedUpFiles()
        Dim names As New List(Of String), widths As New List(Of Integer)
        ' The delegate is queued before the menu click, so it can only find the log window once
        ' the click has opened it. It then reads the grid's names and the column widths of
        ' TableStyles(1), and closes the window so the click can return.
        form.BeginInvoke(New MethodInvoker(Sub()
                                               Dim log As frm_log_backup = Application.OpenForms.OfType(Of frm_log_backup)().Single()
                                               names.AddRange(CType(log.DataGrid1.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CStr(r("Name"))))
                                               widths.AddRange(log.DataGrid1.TableStyles(1).GridColumnStyles.Cast(Of DataGridColumnStyle).Select(Function(c) c.Width))
                                               log.Close()
                                           End Sub))
        Run(Sub() form.MenuItem41.PerformClick())
        Assert.That(names, Has.Member("/:\Bk\two.zip").And.Member("/:\Bk\three.txt"))
        ' Only the first six column widths are checked.
        Assert.That(widths.Take(6), [Is].EqualTo({300, 110, 110, 110, 110, 140}))
    End Sub

    <Test, Order(10)> Public Sub BackupNowOfAFolderUploadsEachFileUnderItsName()
        Directory.CreateDirectory(Path.Combine(Drive, "Fotos"))
        File.WriteAllText(Path.Combine(Drive, "Fotos", "f1.txt"), "one")
        File.WriteAllText(Path.Combine(Drive, "Fotos", "f2.txt"), "two")
        ' The path uses the "/:\/" form with an extra slash, and the folder package must still
        ' resolve it.
        File.WriteAllLines(Path.Combine(DataFolder, "Incremental_fotos.txt"), {"/:\/Fotos"})
        Schedule("Incremental_fotos", Date.Now.AddHours(12))
        ' A separate window is used, and disposing it at End Using leaves the shared one
        ' untouched.
        Using main As frmMain = OpenMain()
            main.TextBox3.Text = "demo"
            main.TextBox4.Text = "demo123"
            Run(Sub() main.ListView3.Items(0).Selected = True)
            Messages.Clear()
            Run(Sub() main.MenuItem13.PerformClick())
        End Using
        ' No message is expected. Each of the two files is uploaded under its own name, and no
        ' extra file is left in the source folder.
        Assert.That(Messages, [Is].Empty)
        Assert.That(Directory.GetFiles(FtpRoot, "f?.txt_FS_*.zip"), Has.Length.EqualTo(2))
        Assert.That(Directory.GetFiles(Path.Combine(Drive, "Fotos")), Has.Length.EqualTo(2))
    End Sub

    <Test, Order(11)> Public Sub CancelDuringABackupEndsTheConnection()
        ' The upper bound 40000000 gives 40,000,001 bytes. The seed makes the random content the
        ' same on every run.
        Dim data(40000000) As Byte
        Call New Random(1).NextBytes(data)
        File.WriteAllBytes(Path.Combine(Drive, "Bk", "big.bin"), data)
        File.WriteAllLines(Path.Combine(DataFolder, "big.txt"), {"/:\Bk\big.bin"})
        Schedule("big", Date.Now.AddHours(12))
        Using main As frmMain = OpenMain()
            main.TextBox3.Text = "demo"
            main.TextBox4.Text = "demo123"
            ' This timer ticks on the UI thread every 200 ms. When the visible status window shows
            ' the backup text, it stops itself, records whether the tAgora thread is alive and
            ' presses Cancel.
            Dim canceller As New Timer With {.Interval = 200}
            Dim running As Boolean
            AddHandler canceller.Tick, Sub()
                                           Dim status As frm_status = Application.OpenForms.OfType(Of frm_status)().FirstOrDefault(Function(f) f.Visible AndAlso f.lblStatus.Text = "Fazendo o backup...")
                                           If status IsNot Nothing Then
                                               canceller.Stop()
                                               running = main.tAgora.IsAlive
                                               status.Cancel.PerformClick()
                                           End If
                                       End Sub
            canceller.Start()
            Run(Sub() main.ListView3.Items(0).Selected = True)
            Run(Sub() main.MenuItem13.PerformClick())
            ' running must be True, which proves that Cancel was pressed while the backup thread
            ' was still working.
            Assert.That(running, [Is].True)
            ' The test waits up to two seconds for the backup thread to end after Cancel.
            Dim until As Date = Date.Now.AddSeconds(2)
            While main.tAgora.IsAlive AndAlso Date.Now < until
                Run(Sub() Threading.Thread.Sleep(10))
            End While
            Assert.That(main.tAgora.IsAlive, [Is].False, "the backup goes on after Cancel")
            ' A cancelled backup must leave no file of big.bin on the server, and the connection
            ' must be closed.
            Assert.That(Directory.GetFiles(FtpRoot, "big.bin_FS_*.zip"), [Is].Empty)
            Messages.Clear()
            Run(Sub() main.MenuItem26.PerformClick())
            Assert.That(Messages, [Is].EqualTo({"Você não está conectado ao servidor."}))
        End Using
    End Sub

End Class
