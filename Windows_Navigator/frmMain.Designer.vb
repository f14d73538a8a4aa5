Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Código gerado pelo Windows Form Designer "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.ctmIBackup = New System.Windows.Forms.ContextMenu
        Me.ctmDELServer = New System.Windows.Forms.ContextMenu
        Me.ctxM = New System.Windows.Forms.ContextMenu
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.nftIco = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem41 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem39 = New System.Windows.Forms.MenuItem
        Me.MenuItem50 = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.Configurações = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.Label12 = New System.Windows.Forms.Label
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.Label13 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtFName = New System.Windows.Forms.TextBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.Button9 = New System.Windows.Forms.Button
        Me.UNCPath = New System.Windows.Forms.TextBox
        Me.ExplorerTreeA = New System.Windows.Forms.TreeView
        Me.FileListA = New System.Windows.Forms.ListView
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.btn_BackPACKAGE = New System.Windows.Forms.Button
        Me.btn_NextPACKAGE = New System.Windows.Forms.Button
        Me.btn_FiniPACKAGE = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdDia = New System.Windows.Forms.RadioButton
        Me.rsSemana = New System.Windows.Forms.RadioButton
        Me.rdMes = New System.Windows.Forms.RadioButton
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.chkb01 = New System.Windows.Forms.CheckBox
        Me.chkb02 = New System.Windows.Forms.CheckBox
        Me.chkb03 = New System.Windows.Forms.CheckBox
        Me.chkb04 = New System.Windows.Forms.CheckBox
        Me.chkb05 = New System.Windows.Forms.CheckBox
        Me.chkb06 = New System.Windows.Forms.CheckBox
        Me.chkb07 = New System.Windows.Forms.CheckBox
        Me.chkb08 = New System.Windows.Forms.CheckBox
        Me.chkb09 = New System.Windows.Forms.CheckBox
        Me.chkb10 = New System.Windows.Forms.CheckBox
        Me.chkb11 = New System.Windows.Forms.CheckBox
        Me.chkb12 = New System.Windows.Forms.CheckBox
        Me.chkb13 = New System.Windows.Forms.CheckBox
        Me.chkb14 = New System.Windows.Forms.CheckBox
        Me.chkb15 = New System.Windows.Forms.CheckBox
        Me.chkb16 = New System.Windows.Forms.CheckBox
        Me.chkb17 = New System.Windows.Forms.CheckBox
        Me.chkb18 = New System.Windows.Forms.CheckBox
        Me.chkb19 = New System.Windows.Forms.CheckBox
        Me.chkb20 = New System.Windows.Forms.CheckBox
        Me.chkb21 = New System.Windows.Forms.CheckBox
        Me.chkb22 = New System.Windows.Forms.CheckBox
        Me.chkb23 = New System.Windows.Forms.CheckBox
        Me.chkb24 = New System.Windows.Forms.CheckBox
        Me.chkb25 = New System.Windows.Forms.CheckBox
        Me.chkb26 = New System.Windows.Forms.CheckBox
        Me.chkb27 = New System.Windows.Forms.CheckBox
        Me.chkb28 = New System.Windows.Forms.CheckBox
        Me.chkb29 = New System.Windows.Forms.CheckBox
        Me.chkb30 = New System.Windows.Forms.CheckBox
        Me.chkb31 = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dt = New System.Windows.Forms.DateTimePicker
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.cmbUnidade = New System.Windows.Forms.ComboBox
        Me.Button19 = New System.Windows.Forms.Button
        Me.ListView5 = New System.Windows.Forms.ListView
        Me.Button20 = New System.Windows.Forms.Button
        Me.Button21 = New System.Windows.Forms.Button
        Me.ListView6 = New System.Windows.Forms.ListView
        Me.Button23 = New System.Windows.Forms.Button
        Me.Button24 = New System.Windows.Forms.Button
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.ListView4 = New System.Windows.Forms.ListView
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.lv_Server = New System.Windows.Forms.ListView
        Me.txtReturn = New System.Windows.Forms.TextBox
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.ListView3 = New System.Windows.Forms.ListView
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lstDialogFlags = New System.Windows.Forms.CheckedListBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.txtLinhas = New System.Windows.Forms.TextBox
        Me.txtArquivo = New System.Windows.Forms.TextBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button22 = New System.Windows.Forms.Button
        Me.pnWizard = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.pnFundo = New System.Windows.Forms.Panel
        Me.stbar = New System.Windows.Forms.StatusBar
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel
        Me.TabControl2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnWizard.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem11, Me.MenuItem9, Me.MenuItem21, Me.MenuItem16})
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.MenuItem5, Me.MenuItem19})
        '
        'MenuItem11
        '
        Me.MenuItem11.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem28, Me.MenuItem26, Me.MenuItem17, Me.MenuItem13, Me.MenuItem29, Me.MenuItem41})
        '
        'MenuItem9
        '
        Me.MenuItem9.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem10, Me.MenuItem12, Me.MenuItem15, Me.MenuItem18, Me.MenuItem2, Me.MenuItem3})
        '
        'MenuItem21
        '
        Me.MenuItem21.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem22, Me.MenuItem40, Me.MenuItem23, Me.MenuItem20, Me.MenuItem30, Me.MenuItem25, Me.MenuItem14})
        '
        'MenuItem14
        '
        Me.MenuItem14.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem24, Me.MenuItem32})
        '
        'ctmIBackup
        '
        Me.ctmIBackup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6, Me.MenuItem7, Me.MenuItem8})
        '
        'ctmDELServer
        '
        Me.ctmDELServer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem39, Me.MenuItem50})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "&Arquivo"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 1
        Me.MenuItem11.Text = "&Executar"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "&Sistema"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 3
        Me.MenuItem21.Text = "&Ferramentas"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 4
        Me.MenuItem16.Text = "S&obre"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Text = "Ocultar"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "-"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 2
        Me.MenuItem19.Text = "Sair"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 0
        Me.MenuItem28.Text = "Conectar"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 1
        Me.MenuItem26.Text = "Situação da conexão"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 2
        Me.MenuItem17.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 3
        Me.MenuItem13.Text = "Backup agora"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 4
        Me.MenuItem29.Text = "Excluir do servidor"
        '
        'MenuItem41
        '
        Me.MenuItem41.Index = 5
        Me.MenuItem41.Text = "Log de backup"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 0
        Me.MenuItem10.Text = "Português"
        Me.MenuItem10.Checked = True
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Text = "Deutsch"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 2
        Me.MenuItem15.Text = "English"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 3
        Me.MenuItem18.Text = "-"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 4
        Me.MenuItem2.Text = "Propriedades do sistema"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Text = "Usuários"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 0
        Me.MenuItem22.Text = "Outlook"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 1
        Me.MenuItem40.Text = "Antivírus"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 2
        Me.MenuItem23.Text = "-"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 3
        Me.MenuItem20.Text = "FTP passivo"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 4
        Me.MenuItem30.Text = "FTP ativo"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 5
        Me.MenuItem25.Text = "-"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 6
        Me.MenuItem14.Text = "Pasta de restauração"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 0
        Me.MenuItem24.Text = "Escolher pasta..."
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 1
        Me.MenuItem32.Text = "Pasta padrão"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 0
        Me.MenuItem6.Text = "Abrir"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "Backup agora"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 2
        Me.MenuItem8.Text = "Excluir"
        '
        'MenuItem39
        '
        Me.MenuItem39.Index = 0
        Me.MenuItem39.Text = "Baixar"
        '
        'MenuItem50
        '
        Me.MenuItem50.Index = 1
        Me.MenuItem50.Text = "Excluir"
        '
        'MenuItem34
        '
        Me.MenuItem34.Text = "Abrir"
        '
        'Configurações
        '
        Me.Configurações.Text = "Backup agora"
        '
        'MenuItem27
        '
        Me.MenuItem27.Text = "-"
        '
        'MenuItem31
        '
        '
        'MenuItem33
        '
        '
        'MenuItem35
        '
        '
        'MenuItem36
        '
        '
        'MenuItem38
        '
        '
        'ctxM
        '
        Me.ctxM.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem34, Me.Configurações, Me.MenuItem27, Me.MenuItem19.CloneMenu()})
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        '
        'ImageList2
        '
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'nftIco
        '
        Me.nftIco.ContextMenu = Me.ctxM
        Me.nftIco.Icon = Me.Icon
        Me.nftIco.Text = "DorsaNo :: OnLineBackup"
        Me.nftIco.Visible = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Multiselect = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage4, Me.TabPage6, Me.TabPage5, Me.TabPage2, Me.TabPage1, Me.TabPage3})
        Me.TabControl2.Location = New System.Drawing.Point(0, 0)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.Size = New System.Drawing.Size(792, 372)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox5, Me.GroupBox6, Me.Button9})
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(784, 346)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Tipo"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.AddRange(New System.Windows.Forms.Control() {Me.UNCPath, Me.ExplorerTreeA, Me.FileListA, Me.Button1, Me.Button2, Me.Button6, Me.ListView1, Me.btn_BackPACKAGE, Me.btn_NextPACKAGE, Me.btn_FiniPACKAGE})
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(784, 346)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "Pacotes"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox1, Me.GroupBox7, Me.GroupBox2, Me.GroupBox4, Me.Button11, Me.Button10})
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(784, 346)
        Me.TabPage5.TabIndex = 2
        Me.TabPage5.Text = "Configurações"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbUnidade, Me.Button19, Me.ListView5, Me.Button20, Me.Button21, Me.ListView6, Me.Button23, Me.Button24})
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(784, 346)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Text = "Arquivos/Pastas"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label24, Me.Label25, Me.Label26, Me.ListView4, Me.Button13, Me.Button15, Me.Button16, Me.Button14})
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(784, 346)
        Me.TabPage1.TabIndex = 4
        Me.TabPage1.Text = "Pacote"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label5, Me.TextBox3, Me.Label6, Me.TextBox4, Me.Button3, Me.Button18, Me.Button17, Me.lv_Server, Me.txtReturn, Me.ListView2})
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(784, 346)
        Me.TabPage3.TabIndex = 5
        Me.TabPage3.Text = "Backup / Restore"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.AddRange(New System.Windows.Forms.Control() {Me.RadioButton4, Me.Label12, Me.RadioButton5, Me.Label13})
        Me.GroupBox5.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(370, 150)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.Text = "Tipo"
        Me.GroupBox5.TabStop = False
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(12, 20)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(340, 20)
        Me.RadioButton4.TabIndex = 0
        Me.RadioButton4.Text = "Backup"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(30, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(330, 30)
        Me.Label12.TabIndex = 1
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(12, 76)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(340, 20)
        Me.RadioButton5.TabIndex = 2
        Me.RadioButton5.Text = "Restore"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(30, 98)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(330, 44)
        Me.Label13.TabIndex = 3
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label7, Me.txtFName, Me.RadioButton1, Me.RadioButton2})
        Me.GroupBox6.Location = New System.Drawing.Point(390, 8)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(380, 150)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.Text = "Propriedades"
        Me.GroupBox6.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(350, 16)
        Me.Label7.TabIndex = 0
        '
        'txtFName
        '
        Me.txtFName.Enabled = False
        Me.txtFName.Location = New System.Drawing.Point(12, 42)
        Me.txtFName.Name = "txtFName"
        Me.txtFName.Size = New System.Drawing.Size(350, 20)
        Me.txtFName.TabIndex = 1
        '
        'RadioButton1
        '
        Me.RadioButton1.Enabled = False
        Me.RadioButton1.Location = New System.Drawing.Point(12, 72)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(350, 20)
        Me.RadioButton1.TabIndex = 2
        Me.RadioButton1.Text = "Incremental"
        '
        'RadioButton2
        '
        Me.RadioButton2.Enabled = False
        Me.RadioButton2.Location = New System.Drawing.Point(12, 96)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(350, 20)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.Text = "Simples"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(690, 312)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(80, 24)
        Me.Button9.TabIndex = 2
        Me.Button9.Text = "Next"
        '
        'UNCPath
        '
        Me.UNCPath.Location = New System.Drawing.Point(8, 8)
        Me.UNCPath.Name = "UNCPath"
        Me.UNCPath.Size = New System.Drawing.Size(766, 20)
        Me.UNCPath.TabIndex = 0
        '
        'ExplorerTreeA
        '
        Me.ExplorerTreeA.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Desktop", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("My Computer")})})
        Me.ExplorerTreeA.ImageList = Me.ImageList1
        Me.ExplorerTreeA.HideSelection = False
        Me.ExplorerTreeA.Location = New System.Drawing.Point(8, 32)
        Me.ExplorerTreeA.Name = "ExplorerTreeA"
        Me.ExplorerTreeA.Size = New System.Drawing.Size(220, 272)
        Me.ExplorerTreeA.TabIndex = 1
        '
        'FileListA
        '
        Me.FileListA.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9})
        Me.FileListA.View = System.Windows.Forms.View.Details
        Me.FileListA.MultiSelect = True
        Me.FileListA.FullRowSelect = True
        Me.FileListA.HideSelection = False
        Me.FileListA.Location = New System.Drawing.Point(232, 32)
        Me.FileListA.Name = "FileListA"
        Me.FileListA.Size = New System.Drawing.Size(280, 272)
        Me.FileListA.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(518, 60)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = ">"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(518, 92)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 24)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "<"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(518, 124)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(72, 24)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "<<"
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader10, Me.ColumnHeader11})
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ListView1.MultiSelect = True
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(596, 32)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(178, 272)
        Me.ListView1.TabIndex = 6
        '
        'btn_BackPACKAGE
        '
        Me.btn_BackPACKAGE.Location = New System.Drawing.Point(520, 312)
        Me.btn_BackPACKAGE.Name = "btn_BackPACKAGE"
        Me.btn_BackPACKAGE.Size = New System.Drawing.Size(80, 24)
        Me.btn_BackPACKAGE.TabIndex = 7
        Me.btn_BackPACKAGE.Text = "Back"
        '
        'btn_NextPACKAGE
        '
        Me.btn_NextPACKAGE.Enabled = False
        Me.btn_NextPACKAGE.Location = New System.Drawing.Point(606, 312)
        Me.btn_NextPACKAGE.Name = "btn_NextPACKAGE"
        Me.btn_NextPACKAGE.Size = New System.Drawing.Size(80, 24)
        Me.btn_NextPACKAGE.TabIndex = 8
        Me.btn_NextPACKAGE.Text = "Next"
        '
        'btn_FiniPACKAGE
        '
        Me.btn_FiniPACKAGE.Visible = False
        Me.btn_FiniPACKAGE.Location = New System.Drawing.Point(692, 312)
        Me.btn_FiniPACKAGE.Name = "btn_FiniPACKAGE"
        Me.btn_FiniPACKAGE.Size = New System.Drawing.Size(80, 24)
        Me.btn_FiniPACKAGE.TabIndex = 9
        Me.btn_FiniPACKAGE.Text = "Finish"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdDia, Me.rsSemana, Me.rdMes})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(250, 100)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.Text = "Frequência"
        Me.GroupBox1.TabStop = False
        '
        'rdDia
        '
        Me.rdDia.Location = New System.Drawing.Point(12, 20)
        Me.rdDia.Name = "rdDia"
        Me.rdDia.Size = New System.Drawing.Size(220, 20)
        Me.rdDia.TabIndex = 0
        Me.rdDia.Text = "Diário"
        '
        'rsSemana
        '
        Me.rsSemana.Location = New System.Drawing.Point(12, 44)
        Me.rsSemana.Name = "rsSemana"
        Me.rsSemana.Size = New System.Drawing.Size(220, 20)
        Me.rsSemana.TabIndex = 1
        Me.rsSemana.Text = "Semanal"
        '
        'rdMes
        '
        Me.rdMes.Location = New System.Drawing.Point(12, 68)
        Me.rdMes.Name = "rdMes"
        Me.rdMes.Size = New System.Drawing.Size(220, 20)
        Me.rdMes.TabIndex = 2
        Me.rdMes.Text = "Mensal"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.AddRange(New System.Windows.Forms.Control() {Me.CheckBox1, Me.CheckBox2, Me.CheckBox3, Me.CheckBox4, Me.CheckBox5, Me.CheckBox6, Me.CheckBox7, Me.chkb01, Me.chkb02, Me.chkb03, Me.chkb04, Me.chkb05, Me.chkb06, Me.chkb07, Me.chkb08, Me.chkb09, Me.chkb10, Me.chkb11, Me.chkb12, Me.chkb13, Me.chkb14, Me.chkb15, Me.chkb16, Me.chkb17, Me.chkb18, Me.chkb19, Me.chkb20, Me.chkb21, Me.chkb22, Me.chkb23, Me.chkb24, Me.chkb25, Me.chkb26, Me.chkb27, Me.chkb28, Me.chkb29, Me.chkb30, Me.chkb31})
        Me.GroupBox7.Location = New System.Drawing.Point(266, 8)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(508, 200)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.Text = "Dias"
        Me.GroupBox7.TabStop = False
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(12, 20)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(66, 20)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Dom"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(82, 20)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(66, 20)
        Me.CheckBox2.TabIndex = 1
        Me.CheckBox2.Text = "Seg"
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(152, 20)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(66, 20)
        Me.CheckBox3.TabIndex = 2
        Me.CheckBox3.Text = "Ter"
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(222, 20)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(66, 20)
        Me.CheckBox4.TabIndex = 3
        Me.CheckBox4.Text = "Qua"
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(292, 20)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(66, 20)
        Me.CheckBox5.TabIndex = 4
        Me.CheckBox5.Text = "Qui"
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(362, 20)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(66, 20)
        Me.CheckBox6.TabIndex = 5
        Me.CheckBox6.Text = "Sex"
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(432, 20)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(66, 20)
        Me.CheckBox7.TabIndex = 6
        Me.CheckBox7.Text = "Sáb"
        '
        'chkb01
        '
        Me.chkb01.Location = New System.Drawing.Point(12, 56)
        Me.chkb01.Name = "chkb01"
        Me.chkb01.Size = New System.Drawing.Size(46, 24)
        Me.chkb01.TabIndex = 7
        Me.chkb01.Text = "1"
        '
        'chkb02
        '
        Me.chkb02.Location = New System.Drawing.Point(60, 56)
        Me.chkb02.Name = "chkb02"
        Me.chkb02.Size = New System.Drawing.Size(46, 24)
        Me.chkb02.TabIndex = 8
        Me.chkb02.Text = "2"
        '
        'chkb03
        '
        Me.chkb03.Location = New System.Drawing.Point(108, 56)
        Me.chkb03.Name = "chkb03"
        Me.chkb03.Size = New System.Drawing.Size(46, 24)
        Me.chkb03.TabIndex = 9
        Me.chkb03.Text = "3"
        '
        'chkb04
        '
        Me.chkb04.Location = New System.Drawing.Point(156, 56)
        Me.chkb04.Name = "chkb04"
        Me.chkb04.Size = New System.Drawing.Size(46, 24)
        Me.chkb04.TabIndex = 10
        Me.chkb04.Text = "4"
        '
        'chkb05
        '
        Me.chkb05.Location = New System.Drawing.Point(204, 56)
        Me.chkb05.Name = "chkb05"
        Me.chkb05.Size = New System.Drawing.Size(46, 24)
        Me.chkb05.TabIndex = 11
        Me.chkb05.Text = "5"
        '
        'chkb06
        '
        Me.chkb06.Location = New System.Drawing.Point(252, 56)
        Me.chkb06.Name = "chkb06"
        Me.chkb06.Size = New System.Drawing.Size(46, 24)
        Me.chkb06.TabIndex = 12
        Me.chkb06.Text = "6"
        '
        'chkb07
        '
        Me.chkb07.Location = New System.Drawing.Point(300, 56)
        Me.chkb07.Name = "chkb07"
        Me.chkb07.Size = New System.Drawing.Size(46, 24)
        Me.chkb07.TabIndex = 13
        Me.chkb07.Text = "7"
        '
        'chkb08
        '
        Me.chkb08.Location = New System.Drawing.Point(348, 56)
        Me.chkb08.Name = "chkb08"
        Me.chkb08.Size = New System.Drawing.Size(46, 24)
        Me.chkb08.TabIndex = 14
        Me.chkb08.Text = "8"
        '
        'chkb09
        '
        Me.chkb09.Location = New System.Drawing.Point(396, 56)
        Me.chkb09.Name = "chkb09"
        Me.chkb09.Size = New System.Drawing.Size(46, 24)
        Me.chkb09.TabIndex = 15
        Me.chkb09.Text = "9"
        '
        'chkb10
        '
        Me.chkb10.Location = New System.Drawing.Point(444, 56)
        Me.chkb10.Name = "chkb10"
        Me.chkb10.Size = New System.Drawing.Size(46, 24)
        Me.chkb10.TabIndex = 16
        Me.chkb10.Text = "10"
        '
        'chkb11
        '
        Me.chkb11.Location = New System.Drawing.Point(12, 86)
        Me.chkb11.Name = "chkb11"
        Me.chkb11.Size = New System.Drawing.Size(46, 24)
        Me.chkb11.TabIndex = 17
        Me.chkb11.Text = "11"
        '
        'chkb12
        '
        Me.chkb12.Location = New System.Drawing.Point(60, 86)
        Me.chkb12.Name = "chkb12"
        Me.chkb12.Size = New System.Drawing.Size(46, 24)
        Me.chkb12.TabIndex = 18
        Me.chkb12.Text = "12"
        '
        'chkb13
        '
        Me.chkb13.Location = New System.Drawing.Point(108, 86)
        Me.chkb13.Name = "chkb13"
        Me.chkb13.Size = New System.Drawing.Size(46, 24)
        Me.chkb13.TabIndex = 19
        Me.chkb13.Text = "13"
        '
        'chkb14
        '
        Me.chkb14.Location = New System.Drawing.Point(156, 86)
        Me.chkb14.Name = "chkb14"
        Me.chkb14.Size = New System.Drawing.Size(46, 24)
        Me.chkb14.TabIndex = 20
        Me.chkb14.Text = "14"
        '
        'chkb15
        '
        Me.chkb15.Location = New System.Drawing.Point(204, 86)
        Me.chkb15.Name = "chkb15"
        Me.chkb15.Size = New System.Drawing.Size(46, 24)
        Me.chkb15.TabIndex = 21
        Me.chkb15.Text = "15"
        '
        'chkb16
        '
        Me.chkb16.Location = New System.Drawing.Point(252, 86)
        Me.chkb16.Name = "chkb16"
        Me.chkb16.Size = New System.Drawing.Size(46, 24)
        Me.chkb16.TabIndex = 22
        Me.chkb16.Text = "16"
        '
        'chkb17
        '
        Me.chkb17.Location = New System.Drawing.Point(300, 86)
        Me.chkb17.Name = "chkb17"
        Me.chkb17.Size = New System.Drawing.Size(46, 24)
        Me.chkb17.TabIndex = 23
        Me.chkb17.Text = "17"
        '
        'chkb18
        '
        Me.chkb18.Location = New System.Drawing.Point(348, 86)
        Me.chkb18.Name = "chkb18"
        Me.chkb18.Size = New System.Drawing.Size(46, 24)
        Me.chkb18.TabIndex = 24
        Me.chkb18.Text = "18"
        '
        'chkb19
        '
        Me.chkb19.Location = New System.Drawing.Point(396, 86)
        Me.chkb19.Name = "chkb19"
        Me.chkb19.Size = New System.Drawing.Size(46, 24)
        Me.chkb19.TabIndex = 25
        Me.chkb19.Text = "19"
        '
        'chkb20
        '
        Me.chkb20.Location = New System.Drawing.Point(444, 86)
        Me.chkb20.Name = "chkb20"
        Me.chkb20.Size = New System.Drawing.Size(46, 24)
        Me.chkb20.TabIndex = 26
        Me.chkb20.Text = "20"
        '
        'chkb21
        '
        Me.chkb21.Location = New System.Drawing.Point(12, 116)
        Me.chkb21.Name = "chkb21"
        Me.chkb21.Size = New System.Drawing.Size(46, 24)
        Me.chkb21.TabIndex = 27
        Me.chkb21.Text = "21"
        '
        'chkb22
        '
        Me.chkb22.Location = New System.Drawing.Point(60, 116)
        Me.chkb22.Name = "chkb22"
        Me.chkb22.Size = New System.Drawing.Size(46, 24)
        Me.chkb22.TabIndex = 28
        Me.chkb22.Text = "22"
        '
        'chkb23
        '
        Me.chkb23.Location = New System.Drawing.Point(108, 116)
        Me.chkb23.Name = "chkb23"
        Me.chkb23.Size = New System.Drawing.Size(46, 24)
        Me.chkb23.TabIndex = 29
        Me.chkb23.Text = "23"
        '
        'chkb24
        '
        Me.chkb24.Location = New System.Drawing.Point(156, 116)
        Me.chkb24.Name = "chkb24"
        Me.chkb24.Size = New System.Drawing.Size(46, 24)
        Me.chkb24.TabIndex = 30
        Me.chkb24.Text = "24"
        '
        'chkb25
        '
        Me.chkb25.Location = New System.Drawing.Point(204, 116)
        Me.chkb25.Name = "chkb25"
        Me.chkb25.Size = New System.Drawing.Size(46, 24)
        Me.chkb25.TabIndex = 31
        Me.chkb25.Text = "25"
        '
        'chkb26
        '
        Me.chkb26.Location = New System.Drawing.Point(252, 116)
        Me.chkb26.Name = "chkb26"
        Me.chkb26.Size = New System.Drawing.Size(46, 24)
        Me.chkb26.TabIndex = 32
        Me.chkb26.Text = "26"
        '
        'chkb27
        '
        Me.chkb27.Location = New System.Drawing.Point(300, 116)
        Me.chkb27.Name = "chkb27"
        Me.chkb27.Size = New System.Drawing.Size(46, 24)
        Me.chkb27.TabIndex = 33
        Me.chkb27.Text = "27"
        '
        'chkb28
        '
        Me.chkb28.Location = New System.Drawing.Point(348, 116)
        Me.chkb28.Name = "chkb28"
        Me.chkb28.Size = New System.Drawing.Size(46, 24)
        Me.chkb28.TabIndex = 34
        Me.chkb28.Text = "28"
        '
        'chkb29
        '
        Me.chkb29.Location = New System.Drawing.Point(396, 116)
        Me.chkb29.Name = "chkb29"
        Me.chkb29.Size = New System.Drawing.Size(46, 24)
        Me.chkb29.TabIndex = 35
        Me.chkb29.Text = "29"
        '
        'chkb30
        '
        Me.chkb30.Location = New System.Drawing.Point(444, 116)
        Me.chkb30.Name = "chkb30"
        Me.chkb30.Size = New System.Drawing.Size(46, 24)
        Me.chkb30.TabIndex = 36
        Me.chkb30.Text = "30"
        '
        'chkb31
        '
        Me.chkb31.Location = New System.Drawing.Point(12, 146)
        Me.chkb31.Name = "chkb31"
        Me.chkb31.Size = New System.Drawing.Size(46, 24)
        Me.chkb31.TabIndex = 37
        Me.chkb31.Text = "31"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.dt, Me.RadioButton6, Me.RadioButton7})
        Me.GroupBox2.Location = New System.Drawing.Point(8, 112)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(250, 96)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.Text = "Horário"
        Me.GroupBox2.TabStop = False
        '
        'dt
        '
        Me.dt.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dt.ShowUpDown = True
        Me.dt.Location = New System.Drawing.Point(12, 24)
        Me.dt.Name = "dt"
        Me.dt.Size = New System.Drawing.Size(120, 20)
        Me.dt.TabIndex = 0
        '
        'RadioButton6
        '
        Me.RadioButton6.Visible = False
        Me.RadioButton6.Location = New System.Drawing.Point(140, 24)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(100, 20)
        Me.RadioButton6.TabIndex = 1
        '
        'RadioButton7
        '
        Me.RadioButton7.Visible = False
        Me.RadioButton7.Location = New System.Drawing.Point(140, 48)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(100, 20)
        Me.RadioButton7.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label19, Me.TextBox5, Me.Label20, Me.TextBox6, Me.Label21, Me.Label22, Me.Label23})
        Me.GroupBox4.Location = New System.Drawing.Point(8, 212)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(766, 92)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.Text = "Login"
        Me.GroupBox4.TabStop = False
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(12, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 16)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Login"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(96, 22)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(180, 20)
        Me.TextBox5.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(12, 52)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 16)
        Me.Label20.TabIndex = 2
        '
        'TextBox6
        '
        Me.TextBox6.PasswordChar = "*"c
        Me.TextBox6.Location = New System.Drawing.Point(96, 50)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(180, 20)
        Me.TextBox6.TabIndex = 3
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(290, 24)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(460, 16)
        Me.Label21.TabIndex = 4
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(290, 44)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(460, 16)
        Me.Label22.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(290, 64)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(460, 16)
        Me.Label23.TabIndex = 6
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(606, 312)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(80, 24)
        Me.Button11.TabIndex = 4
        Me.Button11.Text = "Back"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(692, 312)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(80, 24)
        Me.Button10.TabIndex = 5
        Me.Button10.Text = "Finish"
        '
        'cmbUnidade
        '
        Me.cmbUnidade.Location = New System.Drawing.Point(8, 8)
        Me.cmbUnidade.Name = "cmbUnidade"
        Me.cmbUnidade.Size = New System.Drawing.Size(200, 21)
        Me.cmbUnidade.TabIndex = 0
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(214, 6)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(80, 24)
        Me.Button19.TabIndex = 1
        Me.Button19.Text = "Open"
        '
        'ListView5
        '
        Me.ListView5.View = System.Windows.Forms.View.List
        Me.ListView5.HideSelection = False
        Me.ListView5.Location = New System.Drawing.Point(8, 36)
        Me.ListView5.Name = "ListView5"
        Me.ListView5.Size = New System.Drawing.Size(330, 268)
        Me.ListView5.TabIndex = 2
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(346, 120)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(80, 24)
        Me.Button20.TabIndex = 3
        Me.Button20.Text = "Add"
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(346, 152)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(80, 24)
        Me.Button21.TabIndex = 4
        Me.Button21.Text = "Remove"
        '
        'ListView6
        '
        Me.ListView6.View = System.Windows.Forms.View.List
        Me.ListView6.MultiSelect = True
        Me.ListView6.HideSelection = False
        Me.ListView6.Location = New System.Drawing.Point(434, 36)
        Me.ListView6.Name = "ListView6"
        Me.ListView6.Size = New System.Drawing.Size(340, 268)
        Me.ListView6.TabIndex = 5
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(606, 312)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(80, 24)
        Me.Button23.TabIndex = 6
        Me.Button23.Text = "Back"
        '
        'Button24
        '
        Me.Button24.Enabled = False
        Me.Button24.Location = New System.Drawing.Point(692, 312)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(80, 24)
        Me.Button24.TabIndex = 7
        Me.Button24.Text = "Next"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(250, 16)
        Me.Label24.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(266, 8)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(250, 16)
        Me.Label25.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(524, 8)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(250, 16)
        Me.Label26.TabIndex = 2
        '
        'ListView4
        '
        Me.ListView4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader17, Me.ColumnHeader18})
        Me.ListView4.View = System.Windows.Forms.View.Details
        Me.ListView4.MultiSelect = True
        Me.ListView4.FullRowSelect = True
        Me.ListView4.Location = New System.Drawing.Point(8, 30)
        Me.ListView4.Name = "ListView4"
        Me.ListView4.Size = New System.Drawing.Size(766, 274)
        Me.ListView4.TabIndex = 3
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(434, 312)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(80, 24)
        Me.Button13.TabIndex = 4
        Me.Button13.Text = "Add"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(520, 312)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(80, 24)
        Me.Button15.TabIndex = 5
        Me.Button15.Text = "Remove"
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(606, 312)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(80, 24)
        Me.Button16.TabIndex = 6
        Me.Button16.Text = "Save"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(692, 312)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(80, 24)
        Me.Button14.TabIndex = 7
        Me.Button14.Text = "Cancel"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 16)
        Me.Label5.TabIndex = 0
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(60, 8)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(150, 20)
        Me.TextBox3.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(220, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 16)
        Me.Label6.TabIndex = 2
        '
        'TextBox4
        '
        Me.TextBox4.PasswordChar = "*"c
        Me.TextBox4.Location = New System.Drawing.Point(272, 8)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(150, 20)
        Me.TextBox4.TabIndex = 3
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(430, 6)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 24)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Connect"
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(526, 6)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(90, 24)
        Me.Button18.TabIndex = 5
        Me.Button18.Text = "Download"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(622, 6)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(90, 24)
        Me.Button17.TabIndex = 6
        Me.Button17.Text = "Delete"
        '
        'lv_Server
        '
        Me.lv_Server.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader16, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader6})
        Me.lv_Server.View = System.Windows.Forms.View.Details
        Me.lv_Server.MultiSelect = True
        Me.lv_Server.FullRowSelect = True
        Me.lv_Server.HideSelection = False
        Me.lv_Server.ContextMenu = Me.ctmDELServer
        Me.lv_Server.SmallImageList = Me.ImageList2
        Me.lv_Server.Location = New System.Drawing.Point(8, 36)
        Me.lv_Server.Name = "lv_Server"
        Me.lv_Server.Size = New System.Drawing.Size(766, 190)
        Me.lv_Server.TabIndex = 7
        '
        'txtReturn
        '
        Me.txtReturn.Multiline = True
        Me.txtReturn.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReturn.ReadOnly = True
        Me.txtReturn.Location = New System.Drawing.Point(8, 232)
        Me.txtReturn.Name = "txtReturn"
        Me.txtReturn.Size = New System.Drawing.Size(380, 106)
        Me.txtReturn.TabIndex = 8
        '
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader3})
        Me.ListView2.View = System.Windows.Forms.View.Details
        Me.ListView2.Location = New System.Drawing.Point(394, 232)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(380, 106)
        Me.ListView2.TabIndex = 9
        '
        'ListView3
        '
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15})
        Me.ListView3.View = System.Windows.Forms.View.Details
        Me.ListView3.CheckBoxes = True
        Me.ListView3.FullRowSelect = True
        Me.ListView3.HideSelection = False
        Me.ListView3.ContextMenu = Me.ctmIBackup
        Me.ListView3.Location = New System.Drawing.Point(0, 376)
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(792, 120)
        Me.ListView3.TabIndex = 1
        '
        'LinkLabel6
        '
        Me.LinkLabel6.Location = New System.Drawing.Point(8, 500)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(300, 16)
        Me.LinkLabel6.TabIndex = 2
        Me.LinkLabel6.Text = "Suporte"
        '
        'LinkLabel7
        '
        Me.LinkLabel7.Location = New System.Drawing.Point(320, 500)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(200, 16)
        Me.LinkLabel7.TabIndex = 3
        Me.LinkLabel7.Text = "DorsaNo"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Visible = False
        Me.ProgressBar1.Maximum = 200
        Me.ProgressBar1.Location = New System.Drawing.Point(530, 500)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(254, 16)
        Me.ProgressBar1.TabIndex = 4
        '
        'lstDialogFlags
        '
        Me.lstDialogFlags.Visible = False
        Me.lstDialogFlags.Location = New System.Drawing.Point(0, 0)
        Me.lstDialogFlags.Name = "lstDialogFlags"
        Me.lstDialogFlags.Size = New System.Drawing.Size(120, 60)
        Me.lstDialogFlags.TabIndex = 5
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Label2, Me.Label4, Me.Label8, Me.Label9, Me.Label10, Me.Label11, Me.Label14, Me.Label15, Me.Label16, Me.Label17, Me.Label18, Me.TrackBar1, Me.txtLinhas, Me.txtArquivo, Me.Button5, Me.Button7, Me.Button8, Me.Button12, Me.Button22})
        Me.GroupBox3.Visible = False
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.Text = "Compactação"
        Me.GroupBox3.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(4, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 16)
        Me.Label10.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(4, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 16)
        Me.Label11.TabIndex = 6
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(4, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 16)
        Me.Label14.TabIndex = 7
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(4, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 16)
        Me.Label15.TabIndex = 8
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(4, 4)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 16)
        Me.Label16.TabIndex = 9
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(4, 4)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 16)
        Me.Label17.TabIndex = 10
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(4, 4)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 16)
        Me.Label18.TabIndex = 11
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(4, 20)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(100, 40)
        Me.TrackBar1.TabIndex = 12
        '
        'txtLinhas
        '
        Me.txtLinhas.Location = New System.Drawing.Point(4, 4)
        Me.txtLinhas.Name = "txtLinhas"
        Me.txtLinhas.Size = New System.Drawing.Size(100, 20)
        Me.txtLinhas.TabIndex = 13
        '
        'txtArquivo
        '
        Me.txtArquivo.Location = New System.Drawing.Point(4, 4)
        Me.txtArquivo.Name = "txtArquivo"
        Me.txtArquivo.Size = New System.Drawing.Size(100, 20)
        Me.txtArquivo.TabIndex = 14
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(4, 4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 15
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(4, 4)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 16
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(4, 4)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 23)
        Me.Button8.TabIndex = 17
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(4, 4)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(75, 23)
        Me.Button12.TabIndex = 18
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(4, 4)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(75, 23)
        Me.Button22.TabIndex = 19
        '
        'pnWizard
        '
        Me.pnWizard.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.LinkLabel3, Me.LinkLabel2, Me.LinkLabel1})
        Me.pnWizard.BackColor = System.Drawing.Color.LightYellow
        Me.pnWizard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnWizard.Location = New System.Drawing.Point(230, 214)
        Me.pnWizard.Name = "pnWizard"
        Me.pnWizard.Size = New System.Drawing.Size(330, 96)
        Me.pnWizard.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(312, 56)
        Me.Label3.TabIndex = 0
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Location = New System.Drawing.Point(8, 72)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(60, 16)
        Me.LinkLabel3.TabIndex = 1
        Me.LinkLabel3.Text = "<< Back"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(120, 72)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(60, 16)
        Me.LinkLabel2.TabIndex = 2
        Me.LinkLabel2.Text = "Next >>"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(260, 72)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(60, 16)
        Me.LinkLabel1.TabIndex = 3
        Me.LinkLabel1.Text = "Close"
        '
        'pnFundo
        '
        Me.pnFundo.BackColor = System.Drawing.Color.DimGray
        Me.pnFundo.Location = New System.Drawing.Point(233, 218)
        Me.pnFundo.Name = "pnFundo"
        Me.pnFundo.Size = New System.Drawing.Size(330, 96)
        Me.pnFundo.TabIndex = 8
        '
        'stbar
        '
        Me.stbar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.StatusBarPanel4})
        Me.stbar.ShowPanels = True
        Me.stbar.Location = New System.Drawing.Point(0, 520)
        Me.stbar.Name = "stbar"
        Me.stbar.Size = New System.Drawing.Size(792, 22)
        Me.stbar.TabIndex = 9
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Nome"
        Me.ColumnHeader7.Width = 140
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Tamanho"
        Me.ColumnHeader8.Width = 70
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Atributos"
        Me.ColumnHeader9.Width = 60
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Arquivo"
        Me.ColumnHeader10.Width = 400
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Arquivo(s)"
        Me.ColumnHeader11.Width = 100
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Arquivo"
        Me.ColumnHeader17.Width = 600
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Situação"
        Me.ColumnHeader18.Width = 140
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = ""
        Me.ColumnHeader16.Width = 20
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Arquivo"
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Data/Hora"
        Me.ColumnHeader2.Width = 140
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Tamanho"
        Me.ColumnHeader4.Width = 90
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Pasta de origem"
        Me.ColumnHeader6.Width = 300
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Agendamento"
        Me.ColumnHeader5.Width = 360
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Situação"
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Backup"
        Me.ColumnHeader12.Width = 60
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Pacote"
        Me.ColumnHeader13.Width = 250
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Tipo"
        Me.ColumnHeader14.Width = 200
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Agendamento"
        Me.ColumnHeader15.Width = 260
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Pasta"
        Me.ColumnHeader19.Width = 100
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel1.Text = "onLineBackup"
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Width = 160
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Width = 160
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.Width = 160
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 542)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnWizard, Me.pnFundo, Me.TabControl2, Me.ListView3, Me.LinkLabel6, Me.LinkLabel7, Me.ProgressBar1, Me.lstDialogFlags, Me.GroupBox3, Me.stbar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DorsaNo :: OnLineBackup"
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.pnWizard.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
