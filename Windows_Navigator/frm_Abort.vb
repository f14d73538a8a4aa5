Option Explicit On 
Option Strict Off

Imports System.Data.SqlClient

Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.VisualBasic
Imports System.Data.OleDb

Public Class frm_Abort

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private WithEvents Client As FtpConnection = Application.OpenForms.OfType(Of frmMain)().First().Client
    ''' <summary>
    ''' On load, disconnects and then aborts the main window's FtpConnection, ending the transfer it
    ''' runs.
    ''' </summary>
    Private Sub frm_Abort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Client.Disconnect()
        Client.Abort()


    End Sub

End Class
