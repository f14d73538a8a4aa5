Imports System.Xml
Imports Windows_Navigator

' The main window as a user drives it.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MainWindowTests

    Private form As frmMain

    <OneTimeSetUp> Public Sub Open()
        ' The folder is removed so the first test sees the program create it and its
        ' controle_ver.xml from nothing.
        If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
        Directory.CreateDirectory(Path.Combine(Drive, "Docs", "Sub"))
        File.WriteAllText(Path.Combine(Drive, "Docs", "a.txt"), "hello")
        File.WriteAllText(Path.Combine(Drive, "Docs", "Sub", "b.txt"), "world!")
        Directory.CreateDirectory(Path.Combine(Drive, "Big"))
        Using huge As FileStream = File.Create(Path.Combine(Drive, "Big", "huge.bin"))
            ' The 5L makes the product a Long. Integer arithmetic would overflow at 5 × 1024³ =
            ' 5368709120, which is past Integer.MaxValue.
            huge.SetLength(5L * 1024 * 1024 * 1024)
        End Using
        form = OpenMain()
    End Sub

    <OneTimeTearDown> Public Sub Close()
        form.Dispose()
    End Sub

    Private Function DriveNode() As TreeNode
        ' The drive node is Desktop, then My Computer, then the disk, as the FullPath check in the
        ' first test spells out.
        Return form.ExplorerTreeA.Nodes(0).Nodes(0).Nodes(0)
    End Function

    <Test, Order(1)> Public Sub StartCreatesTheDataFolderAndShowsTheDrive()
        Dim control As New XmlDocument
        control.Load(Path.Combine(DataFolder, "controle_ver.xml"))
        Assert.That(control.SelectSingleNode("/FS_CONTROLE_VER_BACKUP/arquivos"), [Is].Not.Null)
        ' On Mono the only drive is "/", so its node reads "Local Disk (/:)".
        Assert.That(DriveNode().FullPath, [Is].EqualTo("Desktop\My Computer\Local Disk (/:)"))
        Assert.That(DriveNode().Nodes.Cast(Of TreeNode).Select(Function(n) n.Text), Has.Some.EndsWith("Docs"))
        Assert.That(form.StatusBarPanel1.Text, [Is].EqualTo("onLineBackup"))
    End Sub

    <Test, Order(2)> Public Sub SelectingAFolderListsItsFiles()
        Dim docs As TreeNode = DriveNode().Nodes.Cast(Of TreeNode).First(Function(n) n.Text.EndsWith("Docs"))
        Run(Sub() form.TabControl2.SelectedTab = form.TabPage6)
        Run(Sub() form.ExplorerTreeA.SelectedNode = DriveNode().Nodes.Cast(Of TreeNode).First(Function(n) n.Text.EndsWith("Big")))
        Assert.That(form.FileListA.Items(1).SubItems(1).Text.Replace(",", "").Replace(".", ""), [Is].EqualTo("5368709120"))
        Run(Sub() form.ExplorerTreeA.SelectedNode = docs)
        Assert.That(form.UNCPath.Text, Does.EndWith("Docs\"))
        Dim names = form.FileListA.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
        ' The list shows "Root.." first, then folders, then files.
        Assert.That(names, [Is].EqualTo({"Root..", "Sub", "a.txt"}))
        ' The size "hello" is five bytes.
        Assert.That(form.FileListA.Items(2).SubItems(1).Text, [Is].EqualTo("5"))
    End Sub

    <Test, Order(3)> Public Sub AddingAFolderAddsItsFiles()
        ' Items 1 and 2 are the folder Sub and a.txt. Adding the folder puts in the files under
        ' it, with "/" joining the subfolder to the file name.
        form.FileListA.Items(1).Selected = True
        form.FileListA.Items(2).Selected = True
        Click(form.Button1)
        Dim paths = form.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
        Assert.That(paths, [Is].EqualTo({form.UNCPath.Text & "Sub/b.txt", form.UNCPath.Text & "a.txt"}))
        Assert.That(form.btn_NextPACKAGE.Enabled, [Is].True)
    End Sub

    <Test, Order(4)> Public Sub WrongPackagesAreRefused()
        ' Each step below raises one message box, which Host answers; the order of the expected
        ' messages at the end follows these steps.
        Click(form.Button9)
        Run(Sub() form.RadioButton4.Checked = True)
        ' An empty name and then "my.docs", which contains a dot, are each refused before the name
        ' "docs" gets through to the package-type check.
        form.txtFName.Text = ""
        Click(form.Button9)
        form.txtFName.Text = "my.docs"
        Click(form.btn_NextPACKAGE)
        form.txtFName.Text = "docs"
        Click(form.btn_NextPACKAGE)
        Assert.That(Messages, [Is].EqualTo({"Escolha Backup ou Restauração.", "Digite um nome para o pacote.", "O nome não pode conter @ ; % ^ | / . ou ,", "Escolha o tipo do pacote."}))
        Run(Sub() form.RadioButton2.Checked = True)
        Click(form.btn_NextPACKAGE)
        ' Once a type is chosen, Next moves on to the schedule tab.
        Assert.That(form.TabControl2.SelectedTab, [Is].SameAs(form.TabPage5))
        Messages.Clear()
        ' A weekly schedule with no day ticked is refused when Finish is pressed.
        Run(Sub() form.rsSemana.Checked = True)
        Click(form.Button10)
        Assert.That(Messages, [Is].EqualTo({"Escolha pelo menos um dia da semana."}))
    End Sub

    <Test, Order(5)> Public Sub FinishWritesTheScheduledPackage()
        form.CheckBox2.Checked = True
        form.CheckBox4.Checked = True
        ' Only the time of day is checked below, where it appears as hr:14:30:00 in the Agendado
        ' attribute.
        form.dt.Value = New Date(2026, 1, 1, 14, 30, 0)
        form.TextBox5.Text = "ana"
        form.TextBox6.Text = "secret"
        Messages.Clear()
        ' The current poll thread is kept, so the assertion after the save can tell that a new one
        ' was started.
        Dim poll As Threading.Thread = form.t1
        Click(form.Button10)
        Assert.That(Messages, [Is].EqualTo({"O pacote foi criado e agendado."}))
        ' The poll started for the saved schedule is the one the next save stops.
        Assert.That(form.t1, [Is].Not.SameAs(poll).And.Property("IsAlive").True)
        ' docs.txt holds one line per file added earlier: a.txt and Sub's b.txt.
        Assert.That(File.ReadAllLines(Path.Combine(DataFolder, "docs.txt")), Has.Length.EqualTo(2).And.Some.EndsWith("Docs\a.txt"))
        Dim extrato As New XmlDocument
        extrato.Load(Path.Combine(DataFolder, "extrato.xml"))
        Dim package As XmlElement = extrato.SelectSingleNode("//PacotePBackup")
        Assert.That(package.GetAttribute("Pacote"), [Is].EqualTo("docs"))
        Assert.That(package.GetAttribute("Agendado"), [Is].EqualTo("S[1][3][hr:14:30:00]"))
        Assert.That(form.ListView3.Items(0).SubItems(1).Text, [Is].EqualTo("docs"))
        ' The user name is stored as typed, but the password is not; the reopened window in test 6
        ' still shows it, so the program can turn the stored form back into "secret".
        Assert.That(File.ReadAllText(Path.Combine(DataFolder, "user.xml")), Does.Contain("ana").And.Not.Contain("secret"))
    End Sub

    <Test, Order(6)> Public Sub LanguageRelabelsAndIsRemembered()
        ' MenuItem12 switches the labels to German, and MenuItem15 switches them back to English.
        Run(Sub() form.MenuItem12.PerformClick())
        Assert.That(form.TabPage5.Text, [Is].EqualTo("Zeitplan"))
        Run(Sub() form.MenuItem15.PerformClick())
        Assert.That({form.TabPage5.Text, form.Button10.Text, form.MenuItem1.Text}, [Is].EqualTo({"Schedule", "Finish", "&File"}))
        Messages.Clear()
        ' With no package selected, MenuItem13 only reports that one must be chosen.
        form.ListView3.SelectedItems.Clear()
        Run(Sub() form.MenuItem13.PerformClick())
        Assert.That(Messages, [Is].EqualTo({"Select a package first."}))
        ' A second window reads back what the first one saved: the language, the package list and
        ' the password typed in test 5.
        Dim again As frmMain = OpenMain()
        Assert.That(again.TabPage5.Text, [Is].EqualTo("Schedule"))
        Assert.That(again.ListView3.Items(0).SubItems(1).Text, [Is].EqualTo("docs"))
        Assert.That(again.TextBox4.Text, [Is].EqualTo("secret"))
        again.Dispose()
    End Sub

    <Test, Order(7)> Public Sub WizardStepsAndCloses()
        ' These link handlers step the wizard forward and back. The "back" link is visible only
        ' after the first step, and LinkLabel1 hides the wizard panel.
        Handle(form, "LinkLabel2_LinkClicked")
        Assert.That(form.Label3.Text, Does.StartWith("Select the files from the Explorer"))
        Assert.That(form.LinkLabel3.Visible, [Is].True)
        Handle(form, "LinkLabel3_LinkClicked")
        Assert.That(form.Label3.Text, Does.StartWith("This Wizard will help you"))
        Assert.That(form.LinkLabel3.Visible, [Is].False)
        Handle(form, "LinkLabel1_LinkClicked")
        Assert.That(form.pnWizard.Visible, [Is].False)
    End Sub

    <Test, Order(8)> Public Sub StatusBarShowsTheConnection()
        Messages.Clear()
        Handle(form, "stbar_DoubleClick")
        ' The expected message depends on the machine: any non-loopback interface that is up
        ' counts as a LAN.
        Dim lan As Boolean = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().Any(Function(n) n.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up AndAlso n.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback)
        If lan Then
            Assert.That(Messages.Single(), Does.StartWith("Connect: YES").And.Contains("USE: LAN").And.Contains(">> ON-LINE <<"))
        Else
            Assert.That(Messages.Single(), [Is].EqualTo("Connect: NO"))
        End If
    End Sub

    <Test, Order(9)> Public Sub IncrementalTabBrowsesAndAddsFolderTrees()
        Dim folders = Function() form.ListView5.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
        ' Button19 lists the drive's folders in ListView5. Double-clicking a folder enters it,
        ' showing ".." and its subfolders joined with "/", and double-clicking ".." goes back up.
        Click(form.Button19)
        Dim docs As String = folders().Single(Function(f) f.EndsWith("Docs"))
        Run(Sub() form.ListView5.Items.Cast(Of ListViewItem).First(Function(i) i.Text = docs).Selected = True)
        Handle(form, "ListView5_DoubleClick")
        Assert.That(folders(), [Is].EqualTo({"..", docs & "/Sub"}))
        Run(Sub() form.ListView5.Items(0).Selected = True)
        Handle(form, "ListView5_DoubleClick")
        Assert.That(folders(), Has.Member(docs))
        Run(Sub() form.ListView5.Items.Cast(Of ListViewItem).First(Function(i) i.Text = docs).Selected = True)
        ' Adding a folder adds it together with each folder beneath it.
        Click(form.Button20)
        Assert.That(form.ListView6.Items.Cast(Of ListViewItem).Select(Function(i) i.Text), [Is].EqualTo({docs, docs & "/Sub"}))
    End Sub

    <Test, Order(10)> Public Sub APackageIsEditedAndDeleted()
        Run(Sub() form.ListView3.Items(0).Selected = True)
        ' MenuItem6 opens the selected package for editing, listing the two files from docs.txt.
        Run(Sub() form.MenuItem6.PerformClick())
        Assert.That(form.Label24.Text, [Is].EqualTo("docs"))
        Assert.That(form.ListView4.Items, Has.Count.EqualTo(2))
        Run(Sub() form.ListView4.Items(0).Selected = True)
        ' Button15 removes the selected file and Button16 saves, leaving one line in docs.txt.
        ' MenuItem8 then deletes the whole package from the list and from extrato.xml.
        Click(form.Button15)
        Click(form.Button16)
        Assert.That(File.ReadAllLines(Path.Combine(DataFolder, "docs.txt")), Has.Length.EqualTo(1))
        Run(Sub() form.MenuItem8.PerformClick())
        Assert.That(form.ListView3.Items, Has.Count.EqualTo(0))
        Assert.That(File.ReadAllText(Path.Combine(DataFolder, "extrato.xml")), Does.Not.Contain("docs"))
    End Sub

    <Test, Order(11)> Public Sub TheFileListFollowsTheDiskAtTheDriveRoot()
        Run(Sub() form.TabControl2.SelectedTab = form.TabPage6)
        ' A child is selected first so that choosing the drive node is a real change of selection,
        ' and its listing is built even if it was already selected.
        Run(Sub() form.ExplorerTreeA.SelectedNode = DriveNode().Nodes(0))
        Run(Sub() form.ExplorerTreeA.SelectedNode = DriveNode())
        Dim names = Function() form.FileListA.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
        File.WriteAllText(Path.Combine(Drive, "new.txt"), "new")
        ' Nothing here refreshes the list, so WaitFor (30 s at most) shows the window picking up
        ' the new file, and then its removal, by itself.
        WaitFor(Function() names().Any(Function(n) n.EndsWith("new.txt")))
        Assert.That(names(), Has.Some.EndsWith("new.txt"))
        File.Delete(Path.Combine(Drive, "new.txt"))
        WaitFor(Function() Not names().Any(Function(n) n.EndsWith("new.txt")))
        Assert.That(names(), Has.None.EndsWith("new.txt"))
    End Sub

    <Test, Order(12)> Public Sub DoubleClickOpensAFolderAndRootGoesUp()
        Dim docs As TreeNode = DriveNode().Nodes.Cast(Of TreeNode).First(Function(n) n.Text.EndsWith("Docs"))
        Run(Sub() form.ExplorerTreeA.SelectedNode = docs)
        Dim names = Function() form.FileListA.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
        ' The double-click handler works on the focused item, so each call focuses the named entry
        ' and then runs the handler.
        Dim open = Sub(name As String)
                       form.FileListA.FocusedItem = form.FileListA.Items.Cast(Of ListViewItem).First(Function(i) i.Text = name)
                       Handle(form, "FileListA_DoubleClick")
                   End Sub
        open("Sub")
        ' Inside Sub only b.txt is listed after "Root..". Opening "Root.." goes back to Docs, with
        ' the same three entries as in test 2.
        Assert.That(names(), [Is].EqualTo({"Root..", "b.txt"}))
        open("Root..")
        Assert.That(names(), [Is].EqualTo({"Root..", "Sub", "a.txt"}))
    End Sub

End Class
