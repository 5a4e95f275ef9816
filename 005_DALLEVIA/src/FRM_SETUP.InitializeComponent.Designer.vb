Partial Class FRM_SETUP
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_SETUP))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me._Fme_5 = New System.Windows.Forms.Panel()
		Me.LBL_ModuloCorrente = New System.Windows.Forms.Label()
		Me.Lbl_InCorso = New System.Windows.Forms.Label()
		Me.LST_RIEPILOGO = New System.Windows.Forms.ListBox()
		Me.Lvw_Moduli = New System.Windows.Forms.ListView()
		Me._Lvw_Moduli_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
		Me.Fme_Pulsantiera = New System.Windows.Forms.Panel()
		Me.Cmd_Indietro = New System.Windows.Forms.Button()
		Me.Cmd_Avanti = New System.Windows.Forms.Button()
		Me.Cmd_Fine = New System.Windows.Forms.Button()
		Me.Bar_Progress = New System.Windows.Forms.ProgressBar()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me._Fme_2 = New System.Windows.Forms.Panel()
		Me.Fme_DirScript = New System.Windows.Forms.GroupBox()
		Me.Cmd_SfogliaScript = New System.Windows.Forms.Button()
		Me.Txt_DirScript = New System.Windows.Forms.TextBox()
		Me._Fme_4 = New System.Windows.Forms.Panel()
		Me.LST_DATABASE = New System.Windows.Forms.ListView()
		Me._LST_DATABASE_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
		Me._LST_DATABASE_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader()
		Me.Cmd_AllineaDB = New System.Windows.Forms.Button()
		Me.Lbl_DatabaseServer = New System.Windows.Forms.Label()
		Me.Txt_ErrScript = New System.Windows.Forms.TextBox()
		Me._Fme_0 = New System.Windows.Forms.Panel()
		Me.PictureBox2 = New System.Windows.Forms.PictureBox()
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me._Lbl_Install_1 = New System.Windows.Forms.Label()
		Me._Lbl_Install_0 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me._Fme_7 = New System.Windows.Forms.Panel()
		Me.Lbl_CopiaInCorso = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.lbl_AggSystem32 = New System.Windows.Forms.Label()
		Me._Fme_6 = New System.Windows.Forms.Panel()
		Me.Txt_ErroriInst = New System.Windows.Forms.TextBox()
		Me.Chk_Shortcut = New System.Windows.Forms.CheckBox()
		Me._Fme_3 = New System.Windows.Forms.Panel()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me.Txt_SaWorkstation = New System.Windows.Forms.TextBox()
		Me.Txt_Database = New System.Windows.Forms.TextBox()
		Me.Txt_SaPassword = New System.Windows.Forms.TextBox()
		Me.Txt_SaLogin = New System.Windows.Forms.TextBox()
		Me._Label6_5 = New System.Windows.Forms.Label()
		Me.Lbl_Database = New System.Windows.Forms.Label()
		Me.Label15 = New System.Windows.Forms.Label()
		Me._Label6_3 = New System.Windows.Forms.Label()
		Me._Label6_4 = New System.Windows.Forms.Label()
		Me._Fme_1 = New System.Windows.Forms.Panel()
		Me.Fme_DirLocale = New System.Windows.Forms.GroupBox()
		Me.Txt_DirLocale = New System.Windows.Forms.TextBox()
		Me.Cmd_SfogliaClient = New System.Windows.Forms.Button()
		Me.Lbl_SpazioRichiestoW = New System.Windows.Forms.Label()
		Me.Lbl_SpazioDisponibileW = New System.Windows.Forms.Label()
		Me.Lbl_SpazioRichiesto = New System.Windows.Forms.Label()
		Me.Lbl_SpazioDisponibile = New System.Windows.Forms.Label()
		Me._Fme_8 = New System.Windows.Forms.Panel()
		Me.List5Sistema = New System.Windows.Forms.ListView()
		Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
		Me.List2 = New System.Windows.Forms.ListView()
		Me._List2_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
		Me.picListSistema = New System.Windows.Forms.PictureBox()
		Me.picListUser = New System.Windows.Forms.PictureBox()
		Me.picUser = New System.Windows.Forms.PictureBox()
		Me.picList = New System.Windows.Forms.PictureBox()
		Me.picLstComp = New System.Windows.Forms.PictureBox()
		Me.picListPath = New System.Windows.Forms.PictureBox()
		Me.picComp = New System.Windows.Forms.PictureBox()
		Me.picMinReq = New System.Windows.Forms.PictureBox()
		Me.picProc = New System.Windows.Forms.PictureBox()
		Me._Lbl_Install_10 = New System.Windows.Forms.Label()
		Me._Lbl_Install_4 = New System.Windows.Forms.Label()
		Me.List3 = New System.Windows.Forms.ListView()
		Me._List3_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
		Me.List4 = New System.Windows.Forms.ListView()
		Me._List4_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
		Me.List1 = New System.Windows.Forms.ListView()
		Me._List1_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader()
		Me._Lbl_Install_11 = New System.Windows.Forms.Label()
		Me._Lbl_Install_9 = New System.Windows.Forms.Label()
		Me._Lbl_Install_6 = New System.Windows.Forms.Label()
		Me._Lbl_Install_7 = New System.Windows.Forms.Label()
		Me._Lbl_install_Sistema = New System.Windows.Forms.Label()
		Me.picSistema = New System.Windows.Forms.PictureBox()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.Banner = New System.Windows.Forms.PictureBox()
		Me.Lbl_Commento = New System.Windows.Forms.Label()
		Me._Fme_5.SuspendLayout()
		Me.Fme_Pulsantiera.SuspendLayout()
		Me._Fme_2.SuspendLayout()
		Me.Fme_DirScript.SuspendLayout()
		Me._Fme_4.SuspendLayout()
		Me._Fme_0.SuspendLayout()
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._Fme_7.SuspendLayout()
		Me._Fme_6.SuspendLayout()
		Me._Fme_3.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me._Fme_1.SuspendLayout()
		Me.Fme_DirLocale.SuspendLayout()
		Me._Fme_8.SuspendLayout()
		CType(Me.picListSistema, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picListUser, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picUser, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picList, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picLstComp, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picListPath, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picComp, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picMinReq, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picProc, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picSistema, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Banner, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'_Fme_5
		'
		Me._Fme_5.BackColor = System.Drawing.Color.Transparent
		Me._Fme_5.Controls.Add(Me.LBL_ModuloCorrente)
		Me._Fme_5.Controls.Add(Me.Lbl_InCorso)
		Me._Fme_5.Controls.Add(Me.LST_RIEPILOGO)
		Me._Fme_5.Controls.Add(Me.Lvw_Moduli)
		Me._Fme_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Fme_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Fme_5.Location = New System.Drawing.Point(0, 98)
		Me._Fme_5.Name = "_Fme_5"
		Me._Fme_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Fme_5.Size = New System.Drawing.Size(443, 270)
		Me._Fme_5.TabIndex = 1
		'
		'LBL_ModuloCorrente
		'
		Me.LBL_ModuloCorrente.BackColor = System.Drawing.Color.Transparent
		Me.LBL_ModuloCorrente.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ModuloCorrente.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ModuloCorrente.Location = New System.Drawing.Point(16, 235)
		Me.LBL_ModuloCorrente.Name = "LBL_ModuloCorrente"
		Me.LBL_ModuloCorrente.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ModuloCorrente.Size = New System.Drawing.Size(415, 15)
		Me.LBL_ModuloCorrente.TabIndex = 41
		Me.LBL_ModuloCorrente.Text = "Aggiornamento moduli in corso ..."
		'
		'Lbl_InCorso
		'
		Me.Lbl_InCorso.BackColor = System.Drawing.Color.Transparent
		Me.Lbl_InCorso.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_InCorso.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_InCorso.Location = New System.Drawing.Point(16, 251)
		Me.Lbl_InCorso.Name = "Lbl_InCorso"
		Me.Lbl_InCorso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_InCorso.Size = New System.Drawing.Size(415, 15)
		Me.Lbl_InCorso.TabIndex = 39
		Me.Lbl_InCorso.Text = "Aggiornamento moduli in corso ..."
		'
		'LST_RIEPILOGO
		'
		Me.LST_RIEPILOGO.BackColor = System.Drawing.SystemColors.Window
		Me.LST_RIEPILOGO.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_RIEPILOGO.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_RIEPILOGO.Location = New System.Drawing.Point(6, 7)
		Me.LST_RIEPILOGO.Name = "LST_RIEPILOGO"
		Me.LST_RIEPILOGO.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_RIEPILOGO.Size = New System.Drawing.Size(431, 212)
		Me.LST_RIEPILOGO.TabIndex = 40
		'
		'Lvw_Moduli
		'
		Me.Lvw_Moduli.Alignment = System.Windows.Forms.ListViewAlignment.Left
		Me.Lvw_Moduli.BackColor = System.Drawing.SystemColors.ScrollBar
		Me.Lvw_Moduli.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Lvw_Moduli.CheckBoxes = True
		Me.Lvw_Moduli.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._Lvw_Moduli_ColumnHeader_1})
		Me.Lvw_Moduli.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Lvw_Moduli.Location = New System.Drawing.Point(6, 22)
		Me.Lvw_Moduli.Name = "Lvw_Moduli"
		Me.Lvw_Moduli.Size = New System.Drawing.Size(429, 189)
		Me.Lvw_Moduli.TabIndex = 38
		Me.Lvw_Moduli.UseCompatibleStateImageBehavior = False
		Me.Lvw_Moduli.View = System.Windows.Forms.View.List
		'
		'_Lvw_Moduli_ColumnHeader_1
		'
		Me._Lvw_Moduli_ColumnHeader_1.Width = 170
		'
		'Fme_Pulsantiera
		'
		Me.Fme_Pulsantiera.BackColor = System.Drawing.Color.Transparent
		Me.Fme_Pulsantiera.Controls.Add(Me.Cmd_Indietro)
		Me.Fme_Pulsantiera.Controls.Add(Me.Cmd_Avanti)
		Me.Fme_Pulsantiera.Controls.Add(Me.Cmd_Fine)
		Me.Fme_Pulsantiera.Controls.Add(Me.Bar_Progress)
		Me.Fme_Pulsantiera.Cursor = System.Windows.Forms.Cursors.Default
		Me.Fme_Pulsantiera.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Fme_Pulsantiera.Location = New System.Drawing.Point(0, 371)
		Me.Fme_Pulsantiera.Name = "Fme_Pulsantiera"
		Me.Fme_Pulsantiera.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Fme_Pulsantiera.Size = New System.Drawing.Size(443, 41)
		Me.Fme_Pulsantiera.TabIndex = 46
		'
		'Cmd_Indietro
		'
		Me.Cmd_Indietro.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_Indietro.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_Indietro.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_Indietro.Location = New System.Drawing.Point(186, 10)
		Me.Cmd_Indietro.Name = "Cmd_Indietro"
		Me.Cmd_Indietro.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_Indietro.Size = New System.Drawing.Size(80, 24)
		Me.Cmd_Indietro.TabIndex = 49
		Me.Cmd_Indietro.Text = "< &Indietro"
		Me.Cmd_Indietro.UseVisualStyleBackColor = False
		'
		'Cmd_Avanti
		'
		Me.Cmd_Avanti.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_Avanti.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_Avanti.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_Avanti.Location = New System.Drawing.Point(265, 10)
		Me.Cmd_Avanti.Name = "Cmd_Avanti"
		Me.Cmd_Avanti.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_Avanti.Size = New System.Drawing.Size(80, 24)
		Me.Cmd_Avanti.TabIndex = 48
		Me.Cmd_Avanti.Text = "&Avanti >"
		Me.Cmd_Avanti.UseVisualStyleBackColor = False
		'
		'Cmd_Fine
		'
		Me.Cmd_Fine.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_Fine.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_Fine.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_Fine.Location = New System.Drawing.Point(353, 10)
		Me.Cmd_Fine.Name = "Cmd_Fine"
		Me.Cmd_Fine.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_Fine.Size = New System.Drawing.Size(80, 24)
		Me.Cmd_Fine.TabIndex = 47
		Me.Cmd_Fine.Text = "&Fine"
		Me.Cmd_Fine.UseVisualStyleBackColor = False
		'
		'Bar_Progress
		'
		Me.Bar_Progress.Location = New System.Drawing.Point(12, 14)
		Me.Bar_Progress.Name = "Bar_Progress"
		Me.Bar_Progress.Size = New System.Drawing.Size(155, 15)
		Me.Bar_Progress.TabIndex = 50
		Me.Bar_Progress.Visible = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(-4, 369)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(455, 4)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		'
		'_Fme_2
		'
		Me._Fme_2.BackColor = System.Drawing.Color.Transparent
		Me._Fme_2.Controls.Add(Me.Fme_DirScript)
		Me._Fme_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Fme_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Fme_2.Location = New System.Drawing.Point(0, 98)
		Me._Fme_2.Name = "_Fme_2"
		Me._Fme_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Fme_2.Size = New System.Drawing.Size(443, 270)
		Me._Fme_2.TabIndex = 5
		'
		'Fme_DirScript
		'
		Me.Fme_DirScript.BackColor = System.Drawing.Color.Transparent
		Me.Fme_DirScript.Controls.Add(Me.Cmd_SfogliaScript)
		Me.Fme_DirScript.Controls.Add(Me.Txt_DirScript)
		Me.Fme_DirScript.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Fme_DirScript.Location = New System.Drawing.Point(8, 194)
		Me.Fme_DirScript.Name = "Fme_DirScript"
		Me.Fme_DirScript.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Fme_DirScript.Size = New System.Drawing.Size(427, 63)
		Me.Fme_DirScript.TabIndex = 21
		Me.Fme_DirScript.TabStop = False
		Me.Fme_DirScript.Text = "Directory Script"
		'
		'Cmd_SfogliaScript
		'
		Me.Cmd_SfogliaScript.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_SfogliaScript.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_SfogliaScript.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_SfogliaScript.Location = New System.Drawing.Point(334, 28)
		Me.Cmd_SfogliaScript.Name = "Cmd_SfogliaScript"
		Me.Cmd_SfogliaScript.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_SfogliaScript.Size = New System.Drawing.Size(80, 24)
		Me.Cmd_SfogliaScript.TabIndex = 23
		Me.Cmd_SfogliaScript.Text = "Sfoglia..."
		Me.Cmd_SfogliaScript.UseVisualStyleBackColor = False
		'
		'Txt_DirScript
		'
		Me.Txt_DirScript.AcceptsReturn = True
		Me.Txt_DirScript.BackColor = System.Drawing.SystemColors.Control
		Me.Txt_DirScript.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_DirScript.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_DirScript.Location = New System.Drawing.Point(12, 30)
		Me.Txt_DirScript.MaxLength = 0
		Me.Txt_DirScript.Name = "Txt_DirScript"
		Me.Txt_DirScript.ReadOnly = True
		Me.Txt_DirScript.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_DirScript.Size = New System.Drawing.Size(307, 22)
		Me.Txt_DirScript.TabIndex = 22
		'
		'_Fme_4
		'
		Me._Fme_4.BackColor = System.Drawing.Color.Transparent
		Me._Fme_4.Controls.Add(Me.LST_DATABASE)
		Me._Fme_4.Controls.Add(Me.Cmd_AllineaDB)
		Me._Fme_4.Controls.Add(Me.Lbl_DatabaseServer)
		Me._Fme_4.Controls.Add(Me.Txt_ErrScript)
		Me._Fme_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Fme_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Fme_4.Location = New System.Drawing.Point(0, 98)
		Me._Fme_4.Name = "_Fme_4"
		Me._Fme_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Fme_4.Size = New System.Drawing.Size(443, 270)
		Me._Fme_4.TabIndex = 11
		'
		'LST_DATABASE
		'
		Me.LST_DATABASE.BackColor = System.Drawing.SystemColors.Window
		Me.LST_DATABASE.CheckBoxes = True
		Me.LST_DATABASE.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._LST_DATABASE_ColumnHeader_1, Me._LST_DATABASE_ColumnHeader_2})
		Me.LST_DATABASE.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_DATABASE.Location = New System.Drawing.Point(11, 22)
		Me.LST_DATABASE.Name = "LST_DATABASE"
		Me.LST_DATABASE.Size = New System.Drawing.Size(340, 221)
		Me.LST_DATABASE.TabIndex = 55
		Me.LST_DATABASE.UseCompatibleStateImageBehavior = False
		Me.LST_DATABASE.View = System.Windows.Forms.View.Details
		'
		'_LST_DATABASE_ColumnHeader_1
		'
		Me._LST_DATABASE_ColumnHeader_1.Text = "Database"
		Me._LST_DATABASE_ColumnHeader_1.Width = 196
		'
		'_LST_DATABASE_ColumnHeader_2
		'
		Me._LST_DATABASE_ColumnHeader_2.Text = "Versione"
		Me._LST_DATABASE_ColumnHeader_2.Width = 120
		'
		'Cmd_AllineaDB
		'
		Me.Cmd_AllineaDB.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_AllineaDB.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_AllineaDB.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_AllineaDB.Location = New System.Drawing.Point(357, 22)
		Me.Cmd_AllineaDB.Name = "Cmd_AllineaDB"
		Me.Cmd_AllineaDB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_AllineaDB.Size = New System.Drawing.Size(80, 26)
		Me.Cmd_AllineaDB.TabIndex = 20
		Me.Cmd_AllineaDB.Text = "Aggiorna"
		Me.Cmd_AllineaDB.UseVisualStyleBackColor = False
		'
		'Lbl_DatabaseServer
		'
		Me.Lbl_DatabaseServer.BackColor = System.Drawing.Color.Transparent
		Me.Lbl_DatabaseServer.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_DatabaseServer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_DatabaseServer.Location = New System.Drawing.Point(12, 248)
		Me.Lbl_DatabaseServer.Name = "Lbl_DatabaseServer"
		Me.Lbl_DatabaseServer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_DatabaseServer.Size = New System.Drawing.Size(233, 17)
		Me.Lbl_DatabaseServer.TabIndex = 33
		'
		'Txt_ErrScript
		'
		Me.Txt_ErrScript.AcceptsReturn = True
		Me.Txt_ErrScript.BackColor = System.Drawing.Color.White
		Me.Txt_ErrScript.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Txt_ErrScript.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_ErrScript.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_ErrScript.Location = New System.Drawing.Point(10, 22)
		Me.Txt_ErrScript.MaxLength = 0
		Me.Txt_ErrScript.Multiline = True
		Me.Txt_ErrScript.Name = "Txt_ErrScript"
		Me.Txt_ErrScript.ReadOnly = True
		Me.Txt_ErrScript.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_ErrScript.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.Txt_ErrScript.Size = New System.Drawing.Size(427, 222)
		Me.Txt_ErrScript.TabIndex = 56
		Me.Txt_ErrScript.Visible = False
		Me.Txt_ErrScript.WordWrap = False
		'
		'_Fme_0
		'
		Me._Fme_0.BackColor = System.Drawing.Color.Transparent
		Me._Fme_0.Controls.Add(Me.PictureBox2)
		Me._Fme_0.Controls.Add(Me.PictureBox1)
		Me._Fme_0.Controls.Add(Me._Lbl_Install_1)
		Me._Fme_0.Controls.Add(Me._Lbl_Install_0)
		Me._Fme_0.Controls.Add(Me.Label10)
		Me._Fme_0.Controls.Add(Me.Label9)
		Me._Fme_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Fme_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Fme_0.Location = New System.Drawing.Point(0, 98)
		Me._Fme_0.Name = "_Fme_0"
		Me._Fme_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Fme_0.Size = New System.Drawing.Size(443, 271)
		Me._Fme_0.TabIndex = 2
		'
		'PictureBox2
		'
		Me.PictureBox2.Image = My.Resources.Resources.client
		Me.PictureBox2.Location = New System.Drawing.Point(10, 73)
		Me.PictureBox2.Name = "PictureBox2"
		Me.PictureBox2.Size = New System.Drawing.Size(28, 28)
		Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.PictureBox2.TabIndex = 39
		Me.PictureBox2.TabStop = False
		'
		'PictureBox1
		'
		Me.PictureBox1.Image = My.Resources.Resources.network_server
		Me.PictureBox1.Location = New System.Drawing.Point(10, 27)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(28, 31)
		Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.PictureBox1.TabIndex = 38
		Me.PictureBox1.TabStop = False
		'
		'_Lbl_Install_1
		'
		Me._Lbl_Install_1.BackColor = System.Drawing.Color.Transparent
		Me._Lbl_Install_1.Cursor = System.Windows.Forms.Cursors.Hand
		Me._Lbl_Install_1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Lbl_Install_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_Install_1.Location = New System.Drawing.Point(44, 69)
		Me._Lbl_Install_1.Name = "_Lbl_Install_1"
		Me._Lbl_Install_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_Install_1.Size = New System.Drawing.Size(333, 19)
		Me._Lbl_Install_1.TabIndex = 37
		Me._Lbl_Install_1.Text = "Aggiornamento client"
		'
		'_Lbl_Install_0
		'
		Me._Lbl_Install_0.BackColor = System.Drawing.Color.Transparent
		Me._Lbl_Install_0.Cursor = System.Windows.Forms.Cursors.Hand
		Me._Lbl_Install_0.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Lbl_Install_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_Install_0.Location = New System.Drawing.Point(44, 26)
		Me._Lbl_Install_0.Name = "_Lbl_Install_0"
		Me._Lbl_Install_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_Install_0.Size = New System.Drawing.Size(309, 24)
		Me._Lbl_Install_0.TabIndex = 36
		Me._Lbl_Install_0.Text = "Aggiornamento server"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.Color.Transparent
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlDarkDark
		Me.Label10.Location = New System.Drawing.Point(45, 46)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(389, 13)
		Me.Label10.TabIndex = 14
		Me.Label10.Text = "per macchine server in configurazione client-server o terminal server"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlDarkDark
		Me.Label9.Location = New System.Drawing.Point(45, 90)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(300, 13)
		Me.Label9.TabIndex = 13
		Me.Label9.Text = "per macchine client in configurazione client-server"
		'
		'_Fme_7
		'
		Me._Fme_7.BackColor = System.Drawing.Color.Transparent
		Me._Fme_7.Controls.Add(Me.Lbl_CopiaInCorso)
		Me._Fme_7.Controls.Add(Me.Label12)
		Me._Fme_7.Controls.Add(Me.lbl_AggSystem32)
		Me._Fme_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Fme_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Fme_7.Location = New System.Drawing.Point(0, 98)
		Me._Fme_7.Name = "_Fme_7"
		Me._Fme_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Fme_7.Size = New System.Drawing.Size(443, 270)
		Me._Fme_7.TabIndex = 51
		'
		'Lbl_CopiaInCorso
		'
		Me.Lbl_CopiaInCorso.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_CopiaInCorso.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_CopiaInCorso.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_CopiaInCorso.Location = New System.Drawing.Point(16, 326)
		Me.Lbl_CopiaInCorso.Name = "Lbl_CopiaInCorso"
		Me.Lbl_CopiaInCorso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_CopiaInCorso.Size = New System.Drawing.Size(415, 15)
		Me.Lbl_CopiaInCorso.TabIndex = 54
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.Color.Transparent
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(10, 232)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(415, 15)
		Me.Label12.TabIndex = 53
		Me.Label12.Text = "Installazione file di sistema - Passo 1/1"
		Me.Label12.Visible = False
		'
		'lbl_AggSystem32
		'
		Me.lbl_AggSystem32.BackColor = System.Drawing.Color.Transparent
		Me.lbl_AggSystem32.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl_AggSystem32.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl_AggSystem32.Location = New System.Drawing.Point(10, 248)
		Me.lbl_AggSystem32.Name = "lbl_AggSystem32"
		Me.lbl_AggSystem32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl_AggSystem32.Size = New System.Drawing.Size(415, 15)
		Me.lbl_AggSystem32.TabIndex = 52
		Me.lbl_AggSystem32.Text = "Aggiornamento moduli in corso ..."
		Me.lbl_AggSystem32.Visible = False
		'
		'_Fme_6
		'
		Me._Fme_6.BackColor = System.Drawing.Color.Transparent
		Me._Fme_6.Controls.Add(Me.Txt_ErroriInst)
		Me._Fme_6.Controls.Add(Me.Chk_Shortcut)
		Me._Fme_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Fme_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Fme_6.Location = New System.Drawing.Point(0, 98)
		Me._Fme_6.Name = "_Fme_6"
		Me._Fme_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Fme_6.Size = New System.Drawing.Size(443, 270)
		Me._Fme_6.TabIndex = 4
		'
		'Txt_ErroriInst
		'
		Me.Txt_ErroriInst.AcceptsReturn = True
		Me.Txt_ErroriInst.BackColor = System.Drawing.Color.White
		Me.Txt_ErroriInst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Txt_ErroriInst.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_ErroriInst.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_ErroriInst.Location = New System.Drawing.Point(6, 4)
		Me.Txt_ErroriInst.MaxLength = 0
		Me.Txt_ErroriInst.Multiline = True
		Me.Txt_ErroriInst.Name = "Txt_ErroriInst"
		Me.Txt_ErroriInst.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_ErroriInst.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.Txt_ErroriInst.Size = New System.Drawing.Size(429, 235)
		Me.Txt_ErroriInst.TabIndex = 19
		Me.Txt_ErroriInst.WordWrap = False
		'
		'Chk_Shortcut
		'
		Me.Chk_Shortcut.BackColor = System.Drawing.Color.Transparent
		Me.Chk_Shortcut.Checked = True
		Me.Chk_Shortcut.CheckState = System.Windows.Forms.CheckState.Checked
		Me.Chk_Shortcut.Cursor = System.Windows.Forms.Cursors.Default
		Me.Chk_Shortcut.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Chk_Shortcut.Location = New System.Drawing.Point(8, 244)
		Me.Chk_Shortcut.Name = "Chk_Shortcut"
		Me.Chk_Shortcut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Chk_Shortcut.Size = New System.Drawing.Size(417, 21)
		Me.Chk_Shortcut.TabIndex = 10
		Me.Chk_Shortcut.Text = "Aggiungi collegamenti sul Desktop e nel Menu Start"
		Me.Chk_Shortcut.UseVisualStyleBackColor = False
		'
		'_Fme_3
		'
		Me._Fme_3.BackColor = System.Drawing.Color.Transparent
		Me._Fme_3.Controls.Add(Me.Frame3)
		Me._Fme_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Fme_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Fme_3.Location = New System.Drawing.Point(0, 98)
		Me._Fme_3.Name = "_Fme_3"
		Me._Fme_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Fme_3.Size = New System.Drawing.Size(443, 270)
		Me._Fme_3.TabIndex = 9
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.Transparent
		Me.Frame3.Controls.Add(Me.Txt_SaWorkstation)
		Me.Frame3.Controls.Add(Me.Txt_Database)
		Me.Frame3.Controls.Add(Me.Txt_SaPassword)
		Me.Frame3.Controls.Add(Me.Txt_SaLogin)
		Me.Frame3.Controls.Add(Me._Label6_5)
		Me.Frame3.Controls.Add(Me.Lbl_Database)
		Me.Frame3.Controls.Add(Me.Label15)
		Me.Frame3.Controls.Add(Me._Label6_3)
		Me.Frame3.Controls.Add(Me._Label6_4)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(6, 108)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(431, 155)
		Me.Frame3.TabIndex = 24
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Connessione SQL Server"
		'
		'Txt_SaWorkstation
		'
		Me.Txt_SaWorkstation.AcceptsReturn = True
		Me.Txt_SaWorkstation.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_SaWorkstation.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_SaWorkstation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_SaWorkstation.Location = New System.Drawing.Point(140, 56)
		Me.Txt_SaWorkstation.MaxLength = 0
		Me.Txt_SaWorkstation.Name = "Txt_SaWorkstation"
		Me.Txt_SaWorkstation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_SaWorkstation.Size = New System.Drawing.Size(149, 22)
		Me.Txt_SaWorkstation.TabIndex = 34
		'
		'Txt_Database
		'
		Me.Txt_Database.AcceptsReturn = True
		Me.Txt_Database.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_Database.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_Database.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_Database.Location = New System.Drawing.Point(140, 32)
		Me.Txt_Database.MaxLength = 0
		Me.Txt_Database.Name = "Txt_Database"
		Me.Txt_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_Database.Size = New System.Drawing.Size(149, 22)
		Me.Txt_Database.TabIndex = 30
		'
		'Txt_SaPassword
		'
		Me.Txt_SaPassword.AcceptsReturn = True
		Me.Txt_SaPassword.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_SaPassword.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_SaPassword.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_SaPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.Txt_SaPassword.Location = New System.Drawing.Point(140, 104)
		Me.Txt_SaPassword.MaxLength = 0
		Me.Txt_SaPassword.Name = "Txt_SaPassword"
		Me.Txt_SaPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.Txt_SaPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_SaPassword.Size = New System.Drawing.Size(149, 22)
		Me.Txt_SaPassword.TabIndex = 36
		'
		'Txt_SaLogin
		'
		Me.Txt_SaLogin.AcceptsReturn = True
		Me.Txt_SaLogin.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_SaLogin.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_SaLogin.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_SaLogin.Location = New System.Drawing.Point(140, 80)
		Me.Txt_SaLogin.MaxLength = 0
		Me.Txt_SaLogin.Name = "Txt_SaLogin"
		Me.Txt_SaLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_SaLogin.Size = New System.Drawing.Size(149, 22)
		Me.Txt_SaLogin.TabIndex = 35
		'
		'_Label6_5
		'
		Me._Label6_5.BackColor = System.Drawing.Color.Transparent
		Me._Label6_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label6_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label6_5.Location = New System.Drawing.Point(80, 58)
		Me._Label6_5.Name = "_Label6_5"
		Me._Label6_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label6_5.Size = New System.Drawing.Size(55, 21)
		Me._Label6_5.TabIndex = 35
		Me._Label6_5.Text = "Server di rete"
		'
		'Lbl_Database
		'
		Me.Lbl_Database.BackColor = System.Drawing.Color.Transparent
		Me.Lbl_Database.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Database.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_Database.Location = New System.Drawing.Point(77, 34)
		Me.Lbl_Database.Name = "Lbl_Database"
		Me.Lbl_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Database.Size = New System.Drawing.Size(55, 21)
		Me.Lbl_Database.TabIndex = 31
		Me.Lbl_Database.Text = "Database"
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.Color.Transparent
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(8, 136)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(275, 13)
		Me.Label15.TabIndex = 29
		Me.Label15.Text = "Connettersi con l'utente amministratore (sa)"
		'
		'_Label6_3
		'
		Me._Label6_3.BackColor = System.Drawing.Color.Transparent
		Me._Label6_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label6_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label6_3.Location = New System.Drawing.Point(74, 108)
		Me._Label6_3.Name = "_Label6_3"
		Me._Label6_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label6_3.Size = New System.Drawing.Size(57, 21)
		Me._Label6_3.TabIndex = 28
		Me._Label6_3.Text = "Password"
		'
		'_Label6_4
		'
		Me._Label6_4.BackColor = System.Drawing.Color.Transparent
		Me._Label6_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label6_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label6_4.Location = New System.Drawing.Point(73, 82)
		Me._Label6_4.Name = "_Label6_4"
		Me._Label6_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label6_4.Size = New System.Drawing.Size(59, 21)
		Me._Label6_4.TabIndex = 27
		Me._Label6_4.Text = "Username"
		'
		'_Fme_1
		'
		Me._Fme_1.BackColor = System.Drawing.Color.Transparent
		Me._Fme_1.Controls.Add(Me.Fme_DirLocale)
		Me._Fme_1.Controls.Add(Me.Lbl_SpazioRichiestoW)
		Me._Fme_1.Controls.Add(Me.Lbl_SpazioDisponibileW)
		Me._Fme_1.Controls.Add(Me.Lbl_SpazioRichiesto)
		Me._Fme_1.Controls.Add(Me.Lbl_SpazioDisponibile)
		Me._Fme_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Fme_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Fme_1.Location = New System.Drawing.Point(0, 98)
		Me._Fme_1.Name = "_Fme_1"
		Me._Fme_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Fme_1.Size = New System.Drawing.Size(443, 270)
		Me._Fme_1.TabIndex = 3
		'
		'Fme_DirLocale
		'
		Me.Fme_DirLocale.BackColor = System.Drawing.Color.Transparent
		Me.Fme_DirLocale.Controls.Add(Me.Txt_DirLocale)
		Me.Fme_DirLocale.Controls.Add(Me.Cmd_SfogliaClient)
		Me.Fme_DirLocale.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Fme_DirLocale.Location = New System.Drawing.Point(8, 196)
		Me.Fme_DirLocale.Name = "Fme_DirLocale"
		Me.Fme_DirLocale.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Fme_DirLocale.Size = New System.Drawing.Size(427, 63)
		Me.Fme_DirLocale.TabIndex = 6
		Me.Fme_DirLocale.TabStop = False
		Me.Fme_DirLocale.Text = "Directory locale"
		'
		'Txt_DirLocale
		'
		Me.Txt_DirLocale.AcceptsReturn = True
		Me.Txt_DirLocale.BackColor = System.Drawing.SystemColors.Window
		Me.Txt_DirLocale.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Txt_DirLocale.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Txt_DirLocale.Location = New System.Drawing.Point(12, 30)
		Me.Txt_DirLocale.MaxLength = 0
		Me.Txt_DirLocale.Name = "Txt_DirLocale"
		Me.Txt_DirLocale.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Txt_DirLocale.Size = New System.Drawing.Size(307, 22)
		Me.Txt_DirLocale.TabIndex = 8
		'
		'Cmd_SfogliaClient
		'
		Me.Cmd_SfogliaClient.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_SfogliaClient.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_SfogliaClient.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_SfogliaClient.Location = New System.Drawing.Point(334, 28)
		Me.Cmd_SfogliaClient.Name = "Cmd_SfogliaClient"
		Me.Cmd_SfogliaClient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_SfogliaClient.Size = New System.Drawing.Size(80, 24)
		Me.Cmd_SfogliaClient.TabIndex = 7
		Me.Cmd_SfogliaClient.Text = "Sfoglia..."
		Me.Cmd_SfogliaClient.UseVisualStyleBackColor = False
		'
		'Lbl_SpazioRichiestoW
		'
		Me.Lbl_SpazioRichiestoW.BackColor = System.Drawing.Color.Transparent
		Me.Lbl_SpazioRichiestoW.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_SpazioRichiestoW.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_SpazioRichiestoW.Location = New System.Drawing.Point(16, 154)
		Me.Lbl_SpazioRichiestoW.Name = "Lbl_SpazioRichiestoW"
		Me.Lbl_SpazioRichiestoW.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_SpazioRichiestoW.Size = New System.Drawing.Size(133, 17)
		Me.Lbl_SpazioRichiestoW.TabIndex = 18
		Me.Lbl_SpazioRichiestoW.Text = "Spazio richiesto:"
		'
		'Lbl_SpazioDisponibileW
		'
		Me.Lbl_SpazioDisponibileW.BackColor = System.Drawing.Color.Transparent
		Me.Lbl_SpazioDisponibileW.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_SpazioDisponibileW.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_SpazioDisponibileW.Location = New System.Drawing.Point(16, 172)
		Me.Lbl_SpazioDisponibileW.Name = "Lbl_SpazioDisponibileW"
		Me.Lbl_SpazioDisponibileW.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_SpazioDisponibileW.Size = New System.Drawing.Size(133, 17)
		Me.Lbl_SpazioDisponibileW.TabIndex = 17
		Me.Lbl_SpazioDisponibileW.Text = "Spazio disponibile:"
		'
		'Lbl_SpazioRichiesto
		'
		Me.Lbl_SpazioRichiesto.BackColor = System.Drawing.Color.Transparent
		Me.Lbl_SpazioRichiesto.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_SpazioRichiesto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_SpazioRichiesto.Location = New System.Drawing.Point(136, 154)
		Me.Lbl_SpazioRichiesto.Name = "Lbl_SpazioRichiesto"
		Me.Lbl_SpazioRichiesto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_SpazioRichiesto.Size = New System.Drawing.Size(101, 17)
		Me.Lbl_SpazioRichiesto.TabIndex = 16
		Me.Lbl_SpazioRichiesto.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Lbl_SpazioDisponibile
		'
		Me.Lbl_SpazioDisponibile.BackColor = System.Drawing.Color.Transparent
		Me.Lbl_SpazioDisponibile.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_SpazioDisponibile.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Lbl_SpazioDisponibile.Location = New System.Drawing.Point(136, 172)
		Me.Lbl_SpazioDisponibile.Name = "Lbl_SpazioDisponibile"
		Me.Lbl_SpazioDisponibile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_SpazioDisponibile.Size = New System.Drawing.Size(101, 17)
		Me.Lbl_SpazioDisponibile.TabIndex = 15
		Me.Lbl_SpazioDisponibile.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Fme_8
		'
		Me._Fme_8.BackColor = System.Drawing.Color.Transparent
		Me._Fme_8.Controls.Add(Me.List5Sistema)
		Me._Fme_8.Controls.Add(Me.List2)
		Me._Fme_8.Controls.Add(Me.picListSistema)
		Me._Fme_8.Controls.Add(Me.picListUser)
		Me._Fme_8.Controls.Add(Me.picUser)
		Me._Fme_8.Controls.Add(Me.picList)
		Me._Fme_8.Controls.Add(Me.picLstComp)
		Me._Fme_8.Controls.Add(Me.picListPath)
		Me._Fme_8.Controls.Add(Me.picComp)
		Me._Fme_8.Controls.Add(Me.picMinReq)
		Me._Fme_8.Controls.Add(Me.picProc)
		Me._Fme_8.Controls.Add(Me._Lbl_Install_10)
		Me._Fme_8.Controls.Add(Me._Lbl_Install_4)
		Me._Fme_8.Controls.Add(Me.List3)
		Me._Fme_8.Controls.Add(Me.List4)
		Me._Fme_8.Controls.Add(Me.List1)
		Me._Fme_8.Controls.Add(Me._Lbl_Install_11)
		Me._Fme_8.Controls.Add(Me._Lbl_Install_9)
		Me._Fme_8.Controls.Add(Me._Lbl_Install_6)
		Me._Fme_8.Controls.Add(Me._Lbl_Install_7)
		Me._Fme_8.Controls.Add(Me._Lbl_install_Sistema)
		Me._Fme_8.Controls.Add(Me.picSistema)
		Me._Fme_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Fme_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Fme_8.Location = New System.Drawing.Point(0, 98)
		Me._Fme_8.Name = "_Fme_8"
		Me._Fme_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Fme_8.Size = New System.Drawing.Size(443, 314)
		Me._Fme_8.TabIndex = 57
		'
		'List5Sistema
		'
		Me.List5Sistema.BackColor = System.Drawing.SystemColors.Window
		Me.List5Sistema.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.List5Sistema.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
		Me.List5Sistema.Font = New System.Drawing.Font("Tahoma", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List5Sistema.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List5Sistema.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		Me.List5Sistema.LabelEdit = True
		Me.List5Sistema.Location = New System.Drawing.Point(38, 186)
		Me.List5Sistema.Name = "List5Sistema"
		Me.List5Sistema.Size = New System.Drawing.Size(403, 82)
		Me.List5Sistema.TabIndex = 156
		Me.List5Sistema.UseCompatibleStateImageBehavior = False
		Me.List5Sistema.View = System.Windows.Forms.View.Details
		Me.List5Sistema.Visible = False
		'
		'ColumnHeader1
		'
		Me.ColumnHeader1.Text = "nome"
		Me.ColumnHeader1.Width = 641
		'
		'List2
		'
		Me.List2.Alignment = System.Windows.Forms.ListViewAlignment.Left
		Me.List2.BackColor = System.Drawing.SystemColors.Window
		Me.List2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.List2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._List2_ColumnHeader_1})
		Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List2.FullRowSelect = True
		Me.List2.Location = New System.Drawing.Point(38, 156)
		Me.List2.Name = "List2"
		Me.List2.ShowGroups = False
		Me.List2.Size = New System.Drawing.Size(366, 111)
		Me.List2.TabIndex = 67
		Me.List2.UseCompatibleStateImageBehavior = False
		Me.List2.View = System.Windows.Forms.View.List
		Me.List2.Visible = False
		'
		'_List2_ColumnHeader_1
		'
		Me._List2_ColumnHeader_1.Text = "Nome"
		Me._List2_ColumnHeader_1.Width = 646
		'
		'picListSistema
		'
		Me.picListSistema.BackColor = System.Drawing.Color.Transparent
		Me.picListSistema.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picListSistema.Cursor = System.Windows.Forms.Cursors.Hand
		Me.picListSistema.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picListSistema.Location = New System.Drawing.Point(11, 185)
		Me.picListSistema.Name = "picListSistema"
		Me.picListSistema.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picListSistema.Size = New System.Drawing.Size(14, 14)
		Me.picListSistema.TabIndex = 155
		Me.picListSistema.TabStop = False
		Me.picListSistema.Visible = False
		'
		'picListUser
		'
		Me.picListUser.BackColor = System.Drawing.Color.Transparent
		Me.picListUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picListUser.Cursor = System.Windows.Forms.Cursors.Default
		Me.picListUser.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picListUser.Location = New System.Drawing.Point(11, 64)
		Me.picListUser.Name = "picListUser"
		Me.picListUser.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picListUser.Size = New System.Drawing.Size(14, 14)
		Me.picListUser.TabIndex = 74
		Me.picListUser.TabStop = False
		'
		'picUser
		'
		Me.picUser.BackColor = System.Drawing.Color.Transparent
		Me.picUser.Cursor = System.Windows.Forms.Cursors.Default
		Me.picUser.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picUser.Location = New System.Drawing.Point(412, 67)
		Me.picUser.Name = "picUser"
		Me.picUser.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picUser.Size = New System.Drawing.Size(23, 19)
		Me.picUser.TabIndex = 73
		Me.picUser.TabStop = False
		'
		'picList
		'
		Me.picList.BackColor = System.Drawing.Color.Transparent
		Me.picList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picList.Cursor = System.Windows.Forms.Cursors.Default
		Me.picList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picList.Location = New System.Drawing.Point(11, 125)
		Me.picList.Name = "picList"
		Me.picList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picList.Size = New System.Drawing.Size(14, 14)
		Me.picList.TabIndex = 70
		Me.picList.TabStop = False
		'
		'picLstComp
		'
		Me.picLstComp.BackColor = System.Drawing.Color.Transparent
		Me.picLstComp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picLstComp.Cursor = System.Windows.Forms.Cursors.Default
		Me.picLstComp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picLstComp.Location = New System.Drawing.Point(11, 154)
		Me.picLstComp.Name = "picLstComp"
		Me.picLstComp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picLstComp.Size = New System.Drawing.Size(14, 14)
		Me.picLstComp.TabIndex = 69
		Me.picLstComp.TabStop = False
		'
		'picListPath
		'
		Me.picListPath.BackColor = System.Drawing.Color.Transparent
		Me.picListPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.picListPath.Cursor = System.Windows.Forms.Cursors.Default
		Me.picListPath.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picListPath.Location = New System.Drawing.Point(11, 94)
		Me.picListPath.Name = "picListPath"
		Me.picListPath.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picListPath.Size = New System.Drawing.Size(14, 14)
		Me.picListPath.TabIndex = 68
		Me.picListPath.TabStop = False
		'
		'picComp
		'
		Me.picComp.BackColor = System.Drawing.Color.Transparent
		Me.picComp.Cursor = System.Windows.Forms.Cursors.Default
		Me.picComp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picComp.Location = New System.Drawing.Point(412, 158)
		Me.picComp.Name = "picComp"
		Me.picComp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picComp.Size = New System.Drawing.Size(23, 21)
		Me.picComp.TabIndex = 60
		Me.picComp.TabStop = False
		'
		'picMinReq
		'
		Me.picMinReq.BackColor = System.Drawing.Color.Transparent
		Me.picMinReq.Cursor = System.Windows.Forms.Cursors.Default
		Me.picMinReq.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picMinReq.Location = New System.Drawing.Point(412, 96)
		Me.picMinReq.Name = "picMinReq"
		Me.picMinReq.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picMinReq.Size = New System.Drawing.Size(23, 21)
		Me.picMinReq.TabIndex = 59
		Me.picMinReq.TabStop = False
		'
		'picProc
		'
		Me.picProc.BackColor = System.Drawing.Color.Transparent
		Me.picProc.Cursor = System.Windows.Forms.Cursors.Default
		Me.picProc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picProc.Location = New System.Drawing.Point(412, 127)
		Me.picProc.Name = "picProc"
		Me.picProc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picProc.Size = New System.Drawing.Size(23, 21)
		Me.picProc.TabIndex = 58
		Me.picProc.TabStop = False
		'
		'_Lbl_Install_10
		'
		Me._Lbl_Install_10.BackColor = System.Drawing.Color.Transparent
		Me._Lbl_Install_10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Lbl_Install_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_Install_10.Location = New System.Drawing.Point(8, 26)
		Me._Lbl_Install_10.Name = "_Lbl_Install_10"
		Me._Lbl_Install_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_Install_10.Size = New System.Drawing.Size(431, 33)
		Me._Lbl_Install_10.TabIndex = 65
		Me._Lbl_Install_10.Text = "Verifica requisiti minimi d'installazione"
		Me._Lbl_Install_10.Visible = False
		'
		'_Lbl_Install_4
		'
		Me._Lbl_Install_4.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_Install_4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Lbl_Install_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_Install_4.Location = New System.Drawing.Point(8, -18)
		Me._Lbl_Install_4.Name = "_Lbl_Install_4"
		Me._Lbl_Install_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_Install_4.Size = New System.Drawing.Size(309, 17)
		Me._Lbl_Install_4.TabIndex = 61
		Me._Lbl_Install_4.Text = "Verifica requisiti minimi d'installazione"
		'
		'List3
		'
		Me.List3.Alignment = System.Windows.Forms.ListViewAlignment.Left
		Me.List3.BackColor = System.Drawing.SystemColors.Window
		Me.List3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.List3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._List3_ColumnHeader_1})
		Me.List3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List3.FullRowSelect = True
		Me.List3.LabelEdit = True
		Me.List3.Location = New System.Drawing.Point(38, 67)
		Me.List3.Name = "List3"
		Me.List3.ShowGroups = False
		Me.List3.Size = New System.Drawing.Size(366, 64)
		Me.List3.TabIndex = 66
		Me.List3.UseCompatibleStateImageBehavior = False
		Me.List3.View = System.Windows.Forms.View.List
		Me.List3.Visible = False
		'
		'_List3_ColumnHeader_1
		'
		Me._List3_ColumnHeader_1.Text = "Nome"
		Me._List3_ColumnHeader_1.Width = 646
		'
		'List4
		'
		Me.List4.BackColor = System.Drawing.SystemColors.Window
		Me.List4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.List4.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._List4_ColumnHeader_1})
		Me.List4.Font = New System.Drawing.Font("Tahoma", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.List4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List4.FullRowSelect = True
		Me.List4.Location = New System.Drawing.Point(38, 95)
		Me.List4.Name = "List4"
		Me.List4.ShowGroups = False
		Me.List4.Size = New System.Drawing.Size(366, 64)
		Me.List4.TabIndex = 76
		Me.List4.UseCompatibleStateImageBehavior = False
		Me.List4.View = System.Windows.Forms.View.List
		Me.List4.Visible = False
		'
		'_List4_ColumnHeader_1
		'
		Me._List4_ColumnHeader_1.Text = "Nome"
		Me._List4_ColumnHeader_1.Width = 646
		'
		'List1
		'
		Me.List1.BackColor = System.Drawing.SystemColors.Window
		Me.List1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.List1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._List1_ColumnHeader_1})
		Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List1.LabelEdit = True
		Me.List1.Location = New System.Drawing.Point(38, 125)
		Me.List1.Name = "List1"
		Me.List1.ShowGroups = False
		Me.List1.Size = New System.Drawing.Size(366, 65)
		Me.List1.TabIndex = 71
		Me.List1.UseCompatibleStateImageBehavior = False
		Me.List1.View = System.Windows.Forms.View.List
		Me.List1.Visible = False
		'
		'_List1_ColumnHeader_1
		'
		Me._List1_ColumnHeader_1.Text = "nome"
		Me._List1_ColumnHeader_1.Width = 641
		'
		'_Lbl_Install_11
		'
		Me._Lbl_Install_11.BackColor = System.Drawing.Color.Transparent
		Me._Lbl_Install_11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Lbl_Install_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_Install_11.Location = New System.Drawing.Point(35, 61)
		Me._Lbl_Install_11.Name = "_Lbl_Install_11"
		Me._Lbl_Install_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_Install_11.Size = New System.Drawing.Size(337, 20)
		Me._Lbl_Install_11.TabIndex = 75
		Me._Lbl_Install_11.Text = "Verifica permessi utente"
		'
		'_Lbl_Install_9
		'
		Me._Lbl_Install_9.BackColor = System.Drawing.Color.Transparent
		Me._Lbl_Install_9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Lbl_Install_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_Install_9.Location = New System.Drawing.Point(36, 91)
		Me._Lbl_Install_9.Name = "_Lbl_Install_9"
		Me._Lbl_Install_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_Install_9.Size = New System.Drawing.Size(343, 20)
		Me._Lbl_Install_9.TabIndex = 64
		Me._Lbl_Install_9.Text = "Verifica congruenza prodotto"
		'
		'_Lbl_Install_6
		'
		Me._Lbl_Install_6.BackColor = System.Drawing.Color.Transparent
		Me._Lbl_Install_6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Lbl_Install_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_Install_6.Location = New System.Drawing.Point(35, 121)
		Me._Lbl_Install_6.Name = "_Lbl_Install_6"
		Me._Lbl_Install_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_Install_6.Size = New System.Drawing.Size(343, 29)
		Me._Lbl_Install_6.TabIndex = 62
		Me._Lbl_Install_6.Text = "Verifica processi solradex attivi"
		'
		'_Lbl_Install_7
		'
		Me._Lbl_Install_7.BackColor = System.Drawing.Color.Transparent
		Me._Lbl_Install_7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Lbl_Install_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_Install_7.Location = New System.Drawing.Point(36, 151)
		Me._Lbl_Install_7.Name = "_Lbl_Install_7"
		Me._Lbl_Install_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_Install_7.Size = New System.Drawing.Size(343, 29)
		Me._Lbl_Install_7.TabIndex = 63
		Me._Lbl_Install_7.Text = "Verifica compatibilità versione"
		'
		'_Lbl_install_Sistema
		'
		Me._Lbl_install_Sistema.BackColor = System.Drawing.Color.Transparent
		Me._Lbl_install_Sistema.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Lbl_install_Sistema.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_install_Sistema.Location = New System.Drawing.Point(36, 185)
		Me._Lbl_install_Sistema.Name = "_Lbl_install_Sistema"
		Me._Lbl_install_Sistema.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_install_Sistema.Size = New System.Drawing.Size(337, 24)
		Me._Lbl_install_Sistema.TabIndex = 157
		Me._Lbl_install_Sistema.Text = "Verifica sistema"
		'
		'picSistema
		'
		Me.picSistema.BackColor = System.Drawing.Color.Transparent
		Me.picSistema.Cursor = System.Windows.Forms.Cursors.Default
		Me.picSistema.ForeColor = System.Drawing.SystemColors.WindowText
		Me.picSistema.Location = New System.Drawing.Point(412, 186)
		Me.picSistema.Name = "picSistema"
		Me.picSistema.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.picSistema.Size = New System.Drawing.Size(23, 21)
		Me.picSistema.TabIndex = 158
		Me.picSistema.TabStop = False
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.ImageList1.Images.SetKeyName(0, "setup.ico")
		Me.ImageList1.Images.SetKeyName(1, "")
		Me.ImageList1.Images.SetKeyName(2, "")
		Me.ImageList1.Images.SetKeyName(3, "")
		Me.ImageList1.Images.SetKeyName(4, "")
		'
		'Banner
		'
		Me.Banner.BackColor = System.Drawing.Color.Transparent
		Me.Banner.BackgroundImage = My.Resources.Resources.bannerge1
		Me.Banner.Location = New System.Drawing.Point(0, 0)
		Me.Banner.Name = "Banner"
		Me.Banner.Size = New System.Drawing.Size(443, 88)
		Me.Banner.TabIndex = 130
		Me.Banner.TabStop = False
		Me.Banner.Controls.Add(Me.Lbl_Commento)
		'
		'Lbl_Commento
		'
		Me.Lbl_Commento.BackColor = System.Drawing.Color.Transparent
		Me.Lbl_Commento.Location = New System.Drawing.Point(12, 52)
		Me.Lbl_Commento.Name = "Lbl_Commento"
		Me.Lbl_Commento.Size = New System.Drawing.Size(420, 34)
		'
		'FRM_SETUP
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.BackgroundImage = My.Resources.Resources.background_gradient
		Me.ClientSize = New System.Drawing.Size(443, 411)
		Me.ControlBox = False
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Banner)
		Me.Controls.Add(Me.Fme_Pulsantiera)
		Me.Controls.Add(Me._Fme_2)
		Me.Controls.Add(Me._Fme_7)
		Me.Controls.Add(Me._Fme_6)
		Me.Controls.Add(Me._Fme_3)
		Me.Controls.Add(Me._Fme_8)
		Me.Controls.Add(Me._Fme_4)
		Me.Controls.Add(Me._Fme_1)
		Me.Controls.Add(Me._Fme_0)
		Me.Controls.Add(Me._Fme_5)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FRM_SETUP"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Gamma Enterprise Sel Upgrade"
		Me._Fme_5.ResumeLayout(False)
		Me.Fme_Pulsantiera.ResumeLayout(False)
		Me._Fme_2.ResumeLayout(False)
		Me.Fme_DirScript.ResumeLayout(False)
		Me.Fme_DirScript.PerformLayout()
		Me._Fme_4.ResumeLayout(False)
		Me._Fme_4.PerformLayout()
		Me._Fme_0.ResumeLayout(False)
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me._Fme_7.ResumeLayout(False)
		Me._Fme_6.ResumeLayout(False)
		Me._Fme_6.PerformLayout()
		Me._Fme_3.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me._Fme_1.ResumeLayout(False)
		Me.Fme_DirLocale.ResumeLayout(False)
		Me.Fme_DirLocale.PerformLayout()
		Me._Fme_8.ResumeLayout(False)
		CType(Me.picListSistema, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picListUser, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picUser, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picList, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picLstComp, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picListPath, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picComp, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picMinReq, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picProc, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picSistema, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Banner, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
