Imports System.Reflection

''' <summary>
''' Runs the program's main window as splash opens it, and answers each message box it raises
''' (the first answers queued in Answers, then Yes), keeping their texts in Messages.
''' </summary>
Module Host

    Public Messages As New List(Of String)
    Public Answers As New Queue(Of DialogResult)
    Private WithEvents dismisser As Timer
    Private answered As New HashSet(Of Form)

    Public ReadOnly Property Drive() As String
        Get
            Return Environment.GetEnvironmentVariable("WIN32_DRIVE")
        End Get
    End Property

    ''' <summary>The program's data folder, WIN32_DRIVE\Program Files\VELTALIABackup.</summary>
    Public ReadOnly Property DataFolder() As String
        Get
            Return Path.Combine(Drive, "Program Files", "VELTALIABackup")
        End Get
    End Property

    Public Function OpenMain() As Windows_Navigator.frmMain
        Messages.Clear()
        dismisser = New Timer With {.Interval = 100}
        ' An exception in the window's thread (Mono's controls painting text a worker sets) is
        ' logged instead of opening Mono's exception dialog, which no test answers.
        RemoveHandler Application.ThreadException, AddressOf Logged
        AddHandler Application.ThreadException, AddressOf Logged
        Dim form As New Windows_Navigator.frmMain
        ' The program's window stays open until its exit ends the process; a window a test disposes
        ' ends its scheduler poll, which would otherwise go on handing changes to no window.
        AddHandler form.Disposed, Sub() form.t1.Abort()
        Run(Sub() form.Show())
        Return form
    End Function

    ''' <summary>Runs action, then lets the window handle its messages for a moment.</summary>
    Public Sub Run(ByVal action As Action)
        dismisser.Start()
        action()
        Dim until As Date = Date.Now.AddMilliseconds(300)
        While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Lets the window run until condition holds, 30 s at most.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(30)
        While Not condition() AndAlso Date.Now < until
            Run(Sub() Threading.Thread.Sleep(10))
        End While
    End Sub

    ''' <summary>Runs a form's private event handler as its event would (links, double-clicks).</summary>
    Public Sub Handle(ByVal form As Form, ByVal handler As String, Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        Run(Sub() form.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {sender, e}))
    End Sub

    ''' <summary>Clicks a button as a user does, on its tab page.</summary>
    Public Sub Click(ByVal button As Button)
        Dim page As Control = button.Parent
        While page IsNot Nothing AndAlso Not TypeOf page Is TabPage
            page = page.Parent
        End While
        If page IsNot Nothing Then Run(Sub() CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage))
        Run(Sub() button.PerformClick())
    End Sub

    Private Sub Logged(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Console.WriteLine(e.Exception)
    End Sub

    Private Sub Dismiss(ByVal sender As Object, ByVal e As EventArgs) Handles dismisser.Tick
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            If form.GetType().Name = "MessageBoxForm" AndAlso form.Visible AndAlso answered.Add(form) Then
                Dim text As FieldInfo = form.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Messages.Add(CStr(text.GetValue(form)))
                Dim answer As DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.Yes)
                ' Answered on the box's own thread, which may be a worker's.
                form.BeginInvoke(New MethodInvoker(Sub() form.DialogResult = answer))
            End If
        Next
    End Sub

End Module
