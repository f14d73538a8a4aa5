Imports System
Imports System.IO
Imports System.Xml
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Color
Public Class frm_log_backup
    Inherits System.Windows.Forms.Form

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim bitMaps As ArrayList

    Private Sub log_backup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The log is the control file the backups write, under Program Files; when the file is
        ' missing only a notice is shown and the grid stays empty.
        Dim Fi As New FileInfo(frmMain.localiza_cam_com() & "\VELTALIABackup\controle_ver.xml")
        If Not Fi.Exists = True Then
            MessageBox.Show("Nenhum Backup foi Executado")
        Else
            Try
                Dim ds As DataSet = New DataSet()

                ds.ReadXml(Fi.FullName)

                ' Index 1 is the second table ReadXml builds from the file, so the log needs at
                ' least two tables; with fewer, the catch below runs.
                Dim dt_log As DataTable = ds.Tables(1)

                'Criação do table style da dataGrid
                Dim dgts As DataGridTableStyle = New DataGridTableStyle()

                ' The style only applies when MappingName equals the bound table's name.
                dgts.MappingName = ds.Tables(1).TableName
                DataGrid1.TableStyles.Add(dgts)

                Dim filtrar As DataView = New DataView(dt_log)

                DataGrid1.DataSource = filtrar
                ' Item(1) is the style added above, since the designer style sits at 0; widths go
                ' by column position, so six columns are assumed.
                DataGrid1.TableStyles.Item(1).GridColumnStyles(0).Width = 300
                DataGrid1.TableStyles.Item(1).GridColumnStyles(1).Width = 110
                DataGrid1.TableStyles.Item(1).GridColumnStyles(2).Width = 110
                DataGrid1.TableStyles.Item(1).GridColumnStyles(3).Width = 110
                DataGrid1.TableStyles.Item(1).GridColumnStyles(4).Width = 110
                DataGrid1.TableStyles.Item(1).GridColumnStyles(5).Width = 140
            Catch ex As Exception
                ' Any failure here, from unreadable XML to missing tables or columns, ends in this
                ' same warning.
                MessageBox.Show("Arquivos de Log Não Existe", "On Line Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If

    End Sub

End Class
