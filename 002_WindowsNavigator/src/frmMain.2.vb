Option Strict Off
Option Explicit On
Imports stdole
Imports Microsoft
Imports Microsoft.Win32
Imports AgentObjects
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports FolderBrowserDialog
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Código gerado pelo Windows Form Designer "

#End Region

End Class
