Imports System.Xml
Imports Windows_Navigator

' J1, J2, J4, J5, J6, J7, J16, J22, J24: the main window as a user drives it.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MainWindowTests

    Private form As frmMain

    <OneTimeSetUp> Public Sub Open()
        Directory.CreateDirectory(Path.Combine(Drive, "Docs", "Sub"))
        File.WriteAllText(Path.Combine(Drive, "Docs", "a.txt"), "hello")
        File.WriteAllText(Path.Combine(Drive, "Docs", "Sub", "b.txt"), "world!")
        form = OpenMain()
    End Sub

    <OneTimeTearDown> Public Sub Close()
        form.Dispose()
    End Sub

    Private Function DriveNode() As TreeNode
        Return form.ExplorerTreeA.Nodes(0).Nodes(0).Nodes(0)
    End Function

    <Test, Order(1)> Public Sub StartCreatesTheDataFolderAndShowsTheDrive()
        Dim control As New XmlDocument
        control.Load(Path.Combine(DataFolder, "controle_ver.xml"))
        Assert.That(control.SelectSingleNode("/FS_CONTROLE_VER_BACKUP/arquivos"), [Is].Not.Null)
        Assert.That(DriveNode().FullPath, [Is].EqualTo("Desktop\My Computer\Local Disk (/:)"))
        Assert.That(DriveNode().Nodes.Cast(Of TreeNode).Select(Function(n) n.Text), Has.Some.EndsWith("Docs"))
        Assert.That(form.StatusBarPanel1.Text, [Is].EqualTo("onLineBackup"))
    End Sub

    <Test, Order(2)> Public Sub SelectingAFolderListsItsFiles()
        Dim docs As TreeNode = DriveNode().Nodes.Cast(Of TreeNode).First(Function(n) n.Text.EndsWith("Docs"))
        Run(Sub() form.TabControl2.SelectedTab = form.TabPage6)
        Run(Sub() form.ExplorerTreeA.SelectedNode = docs)
        Assert.That(form.UNCPath.Text, Does.EndWith("Docs\"))
        Dim names = form.FileListA.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
        Assert.That(names, [Is].EqualTo({"Root..", "Sub", "a.txt"}))
        Assert.That(form.FileListA.Items(2).SubItems(1).Text, [Is].EqualTo("5"))
    End Sub

End Class
