' Reports a proxy host and port for connection settings: the system default proxy's address when
' it can be read, otherwise local fallbacks.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Net.Dns
Imports System.Net
Imports System.Net.Sockets

Public Class config_App

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub config_App_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Function GetServerName() As String

        ' If reading the default proxy's host fails, the first address resolved for an empty host
        ' name is returned.
        Try
            Return WebProxy.GetDefaultProxy.Address.Host
        Catch
            Return Dns.Resolve("").AddressList(0).ToString

        End Try

    End Function

    Public Function GetServerPort() As String

        Try
            ' If this fails, the port falls back to "21".
            Return WebProxy.GetDefaultProxy.Address.Port
        Catch
            Return "21"

        End Try

    End Function

End Class
