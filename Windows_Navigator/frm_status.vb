''' <summary>
''' Status form whose Cancel button shows an aborting message, stores Abort in LoginResult and
''' closes; each instance also creates a resource manager and three culture objects.
''' </summary>
Public Class frm_status
    Private m_ResourceManager As System.Resources.ResourceManager = New System.Resources.ResourceManager("Windows_Navigator.res", System.Reflection.Assembly.GetExecutingAssembly)
    Private m_cultureEnglish As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("en-US")
    Private m_cultureGerman As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("de")
    Private m_culturePortuguese As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("pt-BR")

    Public Sub New()
        MyBase.New()
        'Esta chamada é requerida pelo Windows Form Designer.
        InitializeComponent()
    End Sub 'New

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        lblStatus.Text = "Aborting Operation"
        ' Abort is stored before Close, so the value is already set when the form shuts.
        LoginResult = DialogResult.Abort
        Close()
    End Sub
End Class
