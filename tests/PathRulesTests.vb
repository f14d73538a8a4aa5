Imports Windows_Navigator

' The explorer's path rules and the file list's attribute text.
Public Class PathRulesTests

    ''' <summary>
    ''' The path under "Desktop\My Computer\&lt;label&gt; (X:)" is expected to become a drive path
    ''' that always ends in a backslash, including the bare drive. A "(C:)" label that is not under
    ''' My Computer gives Nothing rather than a path.
    ''' </summary>
    <Test> Public Sub TreePathBecomesDrivePath()
        Assert.That(mStrings.ftnGetUNCExplorerPath("Desktop\My Computer\Local Disk (C:)\Docs\Sub"), [Is].EqualTo("C:\Docs\Sub\"))
        Assert.That(mStrings.ftnGetUNCExplorerPath("Desktop\My Computer\Local Disk (C:)"), [Is].EqualTo("C:\"))
        Assert.That(mStrings.ftnGetUNCExplorerPath("Desktop\Other (C:)\Docs"), [Is].Null)
    End Sub

    ''' <summary>
    ''' The parent is expected to keep its trailing backslash whether or not the input ended with
    ''' one. The last part is expected without any backslash.
    ''' </summary>
    <Test> Public Sub ParentAndLastPart()
        Assert.That(mStrings.ftnStripUNCExtension("C:\A\B\"), [Is].EqualTo("C:\A\"))
        Assert.That(mStrings.ftnStripUNCExtension("C:\A\B"), [Is].EqualTo("C:\A\"))
        Assert.That(mStrings.ftnGetUNCExtension("C:\A\B\"), [Is].EqualTo("B"))
    End Sub

    ''' <summary>
    ''' The "¬" mark separates the old and new paths of a rename. The selector string picks which
    ''' side is returned.
    ''' </summary>
    <Test> Public Sub RenamePartsAreSplitAtTheMark()
        Assert.That(mStrings.ftnGetUNCRenameBefAftPaths("C:\old¬C:\new", "FIRST_PART"), [Is].EqualTo("C:\old"))
        Assert.That(mStrings.ftnGetUNCRenameBefAftPaths("C:\old¬C:\new", "SECOND_PART"), [Is].EqualTo("C:\new"))
    End Sub

    ''' <summary>
    ''' The expected strings fix the order in which set flags are written, with dots between
    ''' positions. &amp;H80 alone gives Nothing, not a string.
    ''' </summary>
    <Test> Public Sub AttributesInFixedOrder()
        Assert.That(mFiles.ftnAttributes(&H1S Or &H2S), [Is].EqualTo("r.h"))
        Assert.That(mFiles.ftnAttributes(&H20S Or &H4S), [Is].EqualTo(".a.s"))
        Assert.That(mFiles.ftnAttributes(&H80S), [Is].Null)
    End Sub

    ''' <summary>
    ''' Accents are expected to be dropped while letter case, spaces and the extension stay as they
    ''' are.
    ''' </summary>
    <Test> Public Sub AccentsAreRemovedFromUploadedNames()
        Assert.That(mStrings.remove_acento("relatório ação Über.doc"), [Is].EqualTo("relatorio acao Uber.doc"))
    End Sub

End Class
