Imports Windows_Navigator

' The other host programs, the tray and a file opened from the file list, through the stand-ins of
' stubs/ (the commands of stubs/bin log to STUBS_LOG).
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class HostProgramsTests

    Private form As frmMain
    Private log As String

    <OneTimeSetUp> Public Sub Open()
        log = Path.Combine(Drive, "..", "stubs-test.log")
        Environment.SetEnvironmentVariable("STUBS_LOG", log)
        Directory.CreateDirectory(DataFolder)
        ' Worked example for test 2: the first path has a space and the second has none, so the
        ' expected command line is NAVW32.EXE "/:\Av\a b.txt" /:\Av\c.txt. Only c.txt is created
        ' on disk.
        File.WriteAllLines(Path.Combine(DataFolder, "av.txt"), {"/:\Av\a b.txt", "/:\Av\c.txt"})
        Directory.CreateDirectory(Path.Combine(Drive, "Av"))
        File.WriteAllText(Path.Combine(Drive, "Av", "c.txt"), "scan me")
        ' Registers av as a saved package the same way FinishWritesTheScheduledPackage in
        ' MainWindowTests finds docs in extrato.xml, with its file list in a text file of the same
        ' name.
        File.WriteAllText(Path.Combine(DataFolder, "extrato.xml"), "<FRONTSAFECONFIGURATION><PacotePBackup Pacote=""av"" Agendado=""S[0][hr:03:00:00]"" /></FRONTSAFECONFIGURATION>")
        ' File.Delete raises no error when the file is absent, so this setup also runs on a fresh
        ' drive.
        File.Delete(Path.Combine(DataFolder, "lg.xml"))
        ' The window opens only after the data folder holds the files above.
        form = OpenMain()
    End Sub

    <OneTimeTearDown> Public Sub Close()
        ' Host's Disposed handler also stops the window's scheduler poll.
        form.Dispose()
    End Sub

    <SetUp> Public Sub ClearLog()
        ' The log is cleared before each test, so Logged(count) counts only the lines the current
        ' test causes; deleting a missing file is not an error.
        File.Delete(log)
    End Sub

    ''' <summary>The stand-ins' log once it holds count lines.</summary>
    Private Function Logged(ByVal count As Integer) As String()
        ' WaitFor gives up after 30 s. If no command ever wrote, File.ReadAllLines then throws; if
        ' too few did, the caller's index or assertion fails.
        WaitFor(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length >= count)
        Return File.ReadAllLines(log)
    End Function

    <Test, Order(1)> Public Sub OutlookViewShowsTheMailbox()
        Dim mailbox As String = Path.Combine(Drive, "..", "mailbox.xml")
        ' The mailbox has one mail, one contact and one note, so each Outlook folder the view
        ' reads yields exactly one item.
        File.WriteAllText(mailbox, "<mailbox><mail sender=""Ana"" subject=""Hello"" /><contact name=""Bo"" company=""Acme"" mobile=""555"" email=""bo@acme.test"" /><note subject=""Todo"">buy milk</note></mailbox>")
        Environment.SetEnvironmentVariable("OUTLOOK_MAILBOX", mailbox)
        Run(Sub() form.MenuItem22.PerformClick())
        ' Single fails if the menu opened no view, or if a view is already open.
        Dim view As outExpress = Application.OpenForms.OfType(Of outExpress)().Single()
        Assert.That(view.ListView3.Items(0).SubItems(1).Text & " " & view.ListView3.Items(0).SubItems(2).Text, [Is].EqualTo("Ana Hello"))
        ' Skip(1) drops the item's own text (sub-item 0), leaving the four contact columns.
        Assert.That(view.ListView1.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text), [Is].EqualTo({"Bo", "Acme", "555", "bo@acme.test"}))
        ' Selecting the item does not raise Click, so the handler is then called directly.
        Run(Sub() view.ListView2.Items(0).Selected = True)
        Handle(view, "ListView2_Click", view.ListView2, EventArgs.Empty)
        Assert.That(view.txtBNotes.Text, [Is].EqualTo("buy milk"))
        view.Dispose()
    End Sub

    <Test, Order(2)> Public Sub AntivirusControlPanelAndSupportLinksStartTheirPrograms()
        Run(Sub() form.MenuItem40.PerformClick())
        ' Logged(n) waits until n lines exist, and each PerformClick appends one more line, so the
        ' indexes follow the order of the clicks.
        Assert.That(Logged(1)(0), [Is].EqualTo("NAVW32.EXE ""/:\Av\a b.txt"" /:\Av\c.txt"))
        Run(Sub() form.MenuItem2.PerformClick())
        Assert.That(Logged(2)(1), [Is].EqualTo("rundll32.exe shell32.dll,Control_RunDLL sysdm.cpl"))
        For Each link As String In {"LinkLabel6_LinkClicked", "LinkLabel7_LinkClicked"}
            Handle(form, link)
        Next
        ' Skip(2) removes the two lines from earlier in this same test, because the log is only
        ' cleared between tests. EquivalentTo ignores the order of the two browser commands.
        Assert.That(Logged(4).Skip(2), [Is].EquivalentTo({"iexplore.exe http://www.partner-portal.example/login.aspx?ReturnUrl=%2fSuportClient.aspx", "iexplore.exe http://www.backupservice.example/faqclient.aspx"}))
    End Sub

    <Test, Order(3)> Public Sub TheTrayHidesAndRestoresTheWindow()
        ' MenuItem4 hides the window to the tray, and MenuItem34 shows it again.
        Run(Sub() form.MenuItem4.PerformClick())
        Assert.That(form.Visible, [Is].False)
        Run(Sub() form.MenuItem34.PerformClick())
        Assert.That(form.Visible, [Is].True)
    End Sub

    <Test, Order(4)> Public Sub TheUninstallerRemovesThePackageItFinds()
        Directory.CreateDirectory(Path.Combine(Drive, "Setup", "Disk1"))
        File.WriteAllText(Path.Combine(Drive, "Setup", "Disk1", "dorsano.msi"), "")
        ' The uninstaller's Main runs in this process, so the command it starts also inherits
        ' STUBS_LOG.
        UnInstaller.Module1.Main()
        ' On Mono the second path does not start with "/", so Path.Combine appends it to the
        ' current directory. The expected line is therefore msiexec /x followed by the current
        ' directory and C:\/Setup/Disk1/dorsano.msi.
        Assert.That(Logged(1)(0), [Is].EqualTo("msiexec /x " & Path.Combine(Environment.CurrentDirectory, "C:\/Setup/Disk1/dorsano.msi")))
    End Sub

    <Test, Order(5)> Public Sub DoubleClickingAFileStartsItsProgram()
        Run(Sub() form.TabControl2.SelectedTab = form.TabPage6)
        ' The fourth-level node is the drive (Desktop, My Computer, the disk); the Av folder
        ' created in setup is looked up among its children.
        Run(Sub() form.ExplorerTreeA.SelectedNode = form.ExplorerTreeA.Nodes(0).Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text.EndsWith("Av")))
        ' The double-click handler works on the focused item, so focus is set rather than
        ' selection.
        form.FileListA.FocusedItem = form.FileListA.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "c.txt")
        Handle(form, "FileListA_DoubleClick")
        Dim started As String = Logged(1).Single()
        Assert.That(started, Does.StartWith("start "))
        ' Substring(6) removes "start " (six characters) to leave the opened path. Reading its
        ' contents accepts c.txt itself or any copy of it.
        Assert.That(File.ReadAllText(started.Substring(6)), [Is].EqualTo("scan me"))
    End Sub

End Class
