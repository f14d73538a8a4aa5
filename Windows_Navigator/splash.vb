Public Class splash

    <System.STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New splash())
    End Sub

    Public Sub New()
        MyBase.New()
        'Esta chamada é requerida pelo Windows Form Designer.
        InitializeComponent()

        'Adicione qualquer inicialização depois da chamada InitializeComponent()
    End Sub

    Private Sub splash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
        Timer1.Interval = 1000
        ' The handler is attached here, so the main window opens about one second after load.
        AddHandler Timer1.Tick, AddressOf Me.abre
    End Sub
    Sub abre(ByVal s As Object, ByVal e As System.EventArgs)
        ' Hidden, not closed: closing the form passed to Application.Run would end the program.
        Me.Hide()
        Timer1.Stop()
        Dim v As New frmMain
        v.Show()
    End Sub

End Class
