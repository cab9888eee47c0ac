Option Strict Off
Option Explicit On
Partial Class mdlkousei
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(mdlkousei))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.menu_file = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_folder_SEL = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_fille_SEL = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_end = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_mdb = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_mdb_init = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_mdb_make = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_mdb_make_1 = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_mdb_make_2 = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_mdb_make2 = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_mdb_make2_2 = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_mdb_make2_4 = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_mdb_edit = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_htm = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_KINOU_make = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_htm_make = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_htm_end = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_htm_idx = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_color_htm = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_ver = New System.Windows.Forms.ToolStripMenuItem
		Me.Text_CLIP = New System.Windows.Forms.TextBox
		Me.Frame_mdb_file = New System.Windows.Forms.GroupBox
		Me.Text_MDB = New System.Windows.Forms.TextBox
		Me.File1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
		Me.Label_mdb = New System.Windows.Forms.Label
		Me.Check_make_mdb = New System.Windows.Forms.CheckBox
		Me.StatusBar1 = New AxComctlLib.AxStatusBar
		Me.SSTab_main = New System.Windows.Forms.TabControl
		Me._SSTab_main_TabPage0 = New System.Windows.Forms.TabPage
		Me.Frame_mdb_ext = New System.Windows.Forms.GroupBox
		Me.Cmd_extMDB_update = New System.Windows.Forms.Button
		Me.Frame_ext = New System.Windows.Forms.GroupBox
		Me.Option_ext_some = New System.Windows.Forms.RadioButton
		Me.Option_ext_all = New System.Windows.Forms.RadioButton
		Me.Text_ext_st = New System.Windows.Forms.TextBox
		Me.Option_ext_st = New System.Windows.Forms.RadioButton
		Me.Cmd_extMDB_insert = New System.Windows.Forms.Button
		Me.Cmd_extMDB_sel = New System.Windows.Forms.Button
		Me.Cmd_extMDB_cre = New System.Windows.Forms.Button
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Cmd_extMDB_sel2 = New System.Windows.Forms.Button
		Me._SSTab_main_TabPage1 = New System.Windows.Forms.TabPage
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me._Cmd_intMDB_cre_0 = New System.Windows.Forms.Button
		Me._Cmd_intMDB_insert_0 = New System.Windows.Forms.Button
		Me._Cmd_SEL_FILE_0 = New System.Windows.Forms.Button
		Me._SSTab_main_TabPage2 = New System.Windows.Forms.TabPage
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me._Cmd_intMDB_cre_1 = New System.Windows.Forms.Button
		Me._Cmd_intMDB_insert_1 = New System.Windows.Forms.Button
		Me._Cmd_SEL_FILE_1 = New System.Windows.Forms.Button
		Me._SSTab_main_TabPage3 = New System.Windows.Forms.TabPage
		Me.Frame_vb = New System.Windows.Forms.GroupBox
		Me._Cmd_intMDB_insert_2 = New System.Windows.Forms.Button
		Me._Cmd_intMDB_cre_2 = New System.Windows.Forms.Button
		Me.Cmd_sel_vb = New System.Windows.Forms.Button
		Me._SSTab_main_TabPage4 = New System.Windows.Forms.TabPage
		Me._SSTab_main_TabPage5 = New System.Windows.Forms.TabPage
		Me.Frame_reverse = New System.Windows.Forms.GroupBox
		Me.Cmd_upd_tbl_rvs = New System.Windows.Forms.Button
		Me.Cmd_ins_tbl_rvs = New System.Windows.Forms.Button
		Me.Cmd_cre_tbl_rvs = New System.Windows.Forms.Button
		Me.Text_rvs_st = New System.Windows.Forms.TextBox
		Me.Label_rvs = New System.Windows.Forms.Label
		Me.Command_MSGREG = New System.Windows.Forms.Button
		Me.prog_to_xls = New System.Windows.Forms.Button
		Me.prog_to_htm = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Option_JCL_rslt = New System.Windows.Forms.RadioButton
		Me.Option_JCL = New System.Windows.Forms.RadioButton
		Me.Option_plus_COMP = New System.Windows.Forms.RadioButton
		Me.Option_cobol = New System.Windows.Forms.RadioButton
		Me.Option_vb = New System.Windows.Forms.RadioButton
		Me.Option_plus_int = New System.Windows.Forms.RadioButton
		Me.Option_plus_ext = New System.Windows.Forms.RadioButton
		Me.List_import = New System.Windows.Forms.ListBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Cmd_SEL_FILE = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.Cmd_intMDB_cre = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.Cmd_intMDB_insert = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.MainMenu1.SuspendLayout()
		Me.Frame_mdb_file.SuspendLayout()
		Me.SSTab_main.SuspendLayout()
		Me._SSTab_main_TabPage0.SuspendLayout()
		Me.Frame_mdb_ext.SuspendLayout()
		Me.Frame_ext.SuspendLayout()
		Me._SSTab_main_TabPage1.SuspendLayout()
		Me._SSTab_main_TabPage2.SuspendLayout()
		Me._SSTab_main_TabPage3.SuspendLayout()
		Me.Frame_vb.SuspendLayout()
		Me._SSTab_main_TabPage5.SuspendLayout()
		Me.Frame_reverse.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.Active = True
		CType(Me.StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Cmd_SEL_FILE, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Cmd_intMDB_cre, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Cmd_intMDB_insert, System.ComponentModel.ISupportInitialize).BeginInit()
		'
		'mdlkousei
		'
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.Text = "COBplusEDIT"
		Me.ClientSize = New System.Drawing.Size(436, 568)
		Me.Location = New System.Drawing.Point(204, 175)
		Me.Icon = CType(resources.GetObject("mdlkousei.Icon"), System.Drawing.Icon)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.MaximizeBox = True
		Me.MinimizeBox = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "mdlkousei"
		'
		'MainMenu1
		'
		'
		'menu_file
		'
		Me.menu_file.Name = "menu_file"
		Me.menu_file.Text = "ファイル"
		Me.menu_file.Checked = False
		Me.menu_file.Enabled = True
		Me.menu_file.Visible = True
		'
		'menu_folder_SEL
		'
		Me.menu_folder_SEL.Name = "menu_folder_SEL"
		Me.menu_folder_SEL.Text = "フォルダ指定"
		Me.menu_folder_SEL.Checked = False
		Me.menu_folder_SEL.Enabled = True
		Me.menu_folder_SEL.Visible = True
		'
		'menu_fille_SEL
		'
		Me.menu_fille_SEL.Name = "menu_fille_SEL"
		Me.menu_fille_SEL.Text = "ファイル指定"
		Me.menu_fille_SEL.Checked = False
		Me.menu_fille_SEL.Enabled = True
		Me.menu_fille_SEL.Visible = True
		'
		'menu_end
		'
		Me.menu_end.Name = "menu_end"
		Me.menu_end.Text = "終了"
		Me.menu_end.Checked = False
		Me.menu_end.Enabled = True
		Me.menu_end.Visible = True
		'
		'menu_mdb
		'
		Me.menu_mdb.Name = "menu_mdb"
		Me.menu_mdb.Text = "MDB"
		Me.menu_mdb.Checked = False
		Me.menu_mdb.Enabled = True
		Me.menu_mdb.Visible = True
		'
		'menu_mdb_init
		'
		Me.menu_mdb_init.Name = "menu_mdb_init"
		Me.menu_mdb_init.Text = "MDB初期設定 (create mdb)"
		Me.menu_mdb_init.Checked = False
		Me.menu_mdb_init.Enabled = True
		Me.menu_mdb_init.Visible = True
		'
		'menu_mdb_make
		'
		Me.menu_mdb_make.Name = "menu_mdb_make"
		Me.menu_mdb_make.Text = "MDBテーブル設定（従来） "
		Me.menu_mdb_make.Checked = False
		Me.menu_mdb_make.Enabled = True
		Me.menu_mdb_make.Visible = True
		'
		'menu_mdb_make_1
		'
		Me.menu_mdb_make_1.Name = "menu_mdb_make_1"
		Me.menu_mdb_make_1.Text = "1.エレメント＆タイプ＆import/export情報ファイル指定"
		Me.menu_mdb_make_1.Checked = False
		Me.menu_mdb_make_1.Enabled = True
		Me.menu_mdb_make_1.Visible = True
		'
		'menu_mdb_make_2
		'
		Me.menu_mdb_make_2.Name = "menu_mdb_make_2"
		Me.menu_mdb_make_2.Text = "2.テーブル設定実行"
		Me.menu_mdb_make_2.Checked = False
		Me.menu_mdb_make_2.Enabled = True
		Me.menu_mdb_make_2.Visible = True
		'
		'menu_mdb_make2
		'
		Me.menu_mdb_make2.Name = "menu_mdb_make2"
		Me.menu_mdb_make2.Text = "MDBテーブル設定（新） "
		Me.menu_mdb_make2.Checked = False
		Me.menu_mdb_make2.Enabled = True
		Me.menu_mdb_make2.Visible = True
		'
		'menu_mdb_make2_2
		'
		Me.menu_mdb_make2_2.Name = "menu_mdb_make2_2"
		Me.menu_mdb_make2_2.Text = "1.テーブル設定実行１(insert mdb)"
		Me.menu_mdb_make2_2.Checked = False
		Me.menu_mdb_make2_2.Enabled = True
		Me.menu_mdb_make2_2.Visible = True
		'
		'menu_mdb_make2_4
		'
		Me.menu_mdb_make2_4.Name = "menu_mdb_make2_4"
		Me.menu_mdb_make2_4.Text = "2..テーブル設定実行２(update mdb)"
		Me.menu_mdb_make2_4.Checked = False
		Me.menu_mdb_make2_4.Enabled = True
		Me.menu_mdb_make2_4.Visible = True
		'
		'menu_mdb_edit
		'
		Me.menu_mdb_edit.Name = "menu_mdb_edit"
		Me.menu_mdb_edit.Text = "MDB-export重複調査"
		Me.menu_mdb_edit.Visible = False
		Me.menu_mdb_edit.Checked = False
		Me.menu_mdb_edit.Enabled = True
		'
		'menu_htm
		'
		Me.menu_htm.Name = "menu_htm"
		Me.menu_htm.Text = "機能概要HTM"
		Me.menu_htm.Checked = False
		Me.menu_htm.Enabled = True
		Me.menu_htm.Visible = True
		'
		'menu_KINOU_make
		'
		Me.menu_KINOU_make.Name = "menu_KINOU_make"
		Me.menu_KINOU_make.Text = "@ED機能切り出しイメージ作成（ホストで作成代替可能）"
		Me.menu_KINOU_make.Checked = False
		Me.menu_KINOU_make.Enabled = True
		Me.menu_KINOU_make.Visible = True
		'
		'menu_htm_make
		'
		Me.menu_htm_make.Name = "menu_htm_make"
		Me.menu_htm_make.Text = "HTM作成開始"
		Me.menu_htm_make.Checked = False
		Me.menu_htm_make.Enabled = True
		Me.menu_htm_make.Visible = True
		'
		'menu_htm_end
		'
		Me.menu_htm_end.Name = "menu_htm_end"
		Me.menu_htm_end.Text = "HTM作成終了"
		Me.menu_htm_end.Checked = False
		Me.menu_htm_end.Enabled = True
		Me.menu_htm_end.Visible = True
		'
		'menu_htm_idx
		'
		Me.menu_htm_idx.Name = "menu_htm_idx"
		Me.menu_htm_idx.Text = "インデックスHTM作成"
		Me.menu_htm_idx.Checked = False
		Me.menu_htm_idx.Enabled = True
		Me.menu_htm_idx.Visible = True
		'
		'menu_color_htm
		'
		Me.menu_color_htm.Name = "menu_color_htm"
		Me.menu_color_htm.Text = "htmcolor"
		Me.menu_color_htm.Checked = False
		Me.menu_color_htm.Enabled = True
		Me.menu_color_htm.Visible = True
		'
		'menu_ver
		'
		Me.menu_ver.Name = "menu_ver"
		Me.menu_ver.Text = "バージョン"
		Me.menu_ver.Checked = False
		Me.menu_ver.Enabled = True
		Me.menu_ver.Visible = True
		'
		'Text_CLIP
		'
		Me.Text_CLIP.AutoSize = False
		Me.Text_CLIP.Size = New System.Drawing.Size(89, 18)
		Me.Text_CLIP.Location = New System.Drawing.Point(304, 32)
		Me.Text_CLIP.TabIndex = 55
		Me.Text_CLIP.Visible = False
		Me.Text_CLIP.AcceptsReturn = True
		Me.Text_CLIP.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.Text_CLIP.BackColor = System.Drawing.SystemColors.Window
		Me.Text_CLIP.CausesValidation = True
		Me.Text_CLIP.Enabled = True
		Me.Text_CLIP.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_CLIP.HideSelection = True
		Me.Text_CLIP.ReadOnly = False
		Me.Text_CLIP.MaxLength = 0
		Me.Text_CLIP.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_CLIP.MultiLine = False
		Me.Text_CLIP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_CLIP.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.Text_CLIP.TabStop = True
		Me.Text_CLIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Text_CLIP.Name = "Text_CLIP"
		'
		'Frame_mdb_file
		'
		Me.Frame_mdb_file.Size = New System.Drawing.Size(177, 169)
		Me.Frame_mdb_file.Location = New System.Drawing.Point(240, 88)
		Me.Frame_mdb_file.TabIndex = 49
		Me.Frame_mdb_file.BackColor = System.Drawing.SystemColors.Control
		Me.Frame_mdb_file.Enabled = True
		Me.Frame_mdb_file.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame_mdb_file.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame_mdb_file.Visible = True
		Me.Frame_mdb_file.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame_mdb_file.Name = "Frame_mdb_file"
		'
		'Text_MDB
		'
		Me.Text_MDB.AutoSize = False
		Me.Text_MDB.Size = New System.Drawing.Size(153, 25)
		Me.Text_MDB.Location = New System.Drawing.Point(8, 48)
		Me.Text_MDB.TabIndex = 52
		Me.Text_MDB.Text = "*.mdb"
		Me.Text_MDB.AcceptsReturn = True
		Me.Text_MDB.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.Text_MDB.BackColor = System.Drawing.SystemColors.Window
		Me.Text_MDB.CausesValidation = True
		Me.Text_MDB.Enabled = True
		Me.Text_MDB.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_MDB.HideSelection = True
		Me.Text_MDB.ReadOnly = False
		Me.Text_MDB.MaxLength = 0
		Me.Text_MDB.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_MDB.MultiLine = False
		Me.Text_MDB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_MDB.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.Text_MDB.TabStop = True
		Me.Text_MDB.Visible = True
		Me.Text_MDB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Text_MDB.Name = "Text_MDB"
		'
		'File1
		'
		Me.File1.Size = New System.Drawing.Size(161, 66)
		Me.File1.Location = New System.Drawing.Point(8, 88)
		Me.File1.Pattern = "*.mdb"
		Me.File1.TabIndex = 50
		Me.File1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.File1.Archive = True
		Me.File1.BackColor = System.Drawing.SystemColors.Window
		Me.File1.CausesValidation = True
		Me.File1.Enabled = True
		Me.File1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.File1.Hidden = False
		Me.File1.Cursor = System.Windows.Forms.Cursors.Default
		Me.File1.SelectionMode = System.Windows.Forms.SelectionMode.One
		Me.File1.Normal = True
		Me.File1.ReadOnly = True
		Me.File1.System = False
		Me.File1.TabStop = True
		Me.File1.TopIndex = 0
		Me.File1.Visible = True
		Me.File1.Name = "File1"
		'
		'Label_mdb
		'
		Me.Label_mdb.Text = "MDBファイル名"
		Me.Label_mdb.Size = New System.Drawing.Size(113, 17)
		Me.Label_mdb.Location = New System.Drawing.Point(16, 24)
		Me.Label_mdb.TabIndex = 51
		Me.Label_mdb.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label_mdb.BackColor = System.Drawing.SystemColors.Control
		Me.Label_mdb.Enabled = True
		Me.Label_mdb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label_mdb.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label_mdb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label_mdb.UseMnemonic = True
		Me.Label_mdb.Visible = True
		Me.Label_mdb.AutoSize = False
		Me.Label_mdb.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label_mdb.Name = "Label_mdb"
		'
		'Check_make_mdb
		'
		Me.Check_make_mdb.Text = "mdb作成"
		Me.Check_make_mdb.Size = New System.Drawing.Size(153, 17)
		Me.Check_make_mdb.Location = New System.Drawing.Point(248, 64)
		Me.Check_make_mdb.TabIndex = 48
		Me.Check_make_mdb.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Check_make_mdb.FlatStyle = System.Windows.Forms.FlatStyle.Standard
		Me.Check_make_mdb.BackColor = System.Drawing.SystemColors.Control
		Me.Check_make_mdb.CausesValidation = True
		Me.Check_make_mdb.Enabled = True
		Me.Check_make_mdb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_make_mdb.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_make_mdb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_make_mdb.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Check_make_mdb.TabStop = True
		Me.Check_make_mdb.CheckState = System.Windows.Forms.CheckState.Unchecked
		Me.Check_make_mdb.Visible = True
		Me.Check_make_mdb.Name = "Check_make_mdb"
		'
		'StatusBar1
		'
		Me.StatusBar1.OcxState = CType(resources.GetObject("StatusBar1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.StatusBar1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.StatusBar1.Size = New System.Drawing.Size(436, 25)
		Me.StatusBar1.Location = New System.Drawing.Point(0, 543)
		Me.StatusBar1.TabIndex = 39
		Me.StatusBar1.Name = "StatusBar1"
		'
		'SSTab_main
		'
		Me.SSTab_main.Size = New System.Drawing.Size(401, 209)
		Me.SSTab_main.Location = New System.Drawing.Point(8, 264)
		Me.SSTab_main.TabIndex = 13
		Me.SSTab_main.SelectedIndex = 1
		Me.SSTab_main.ItemSize = New System.Drawing.Size(42, 18)
		Me.SSTab_main.Name = "SSTab_main"
		'
		'_SSTab_main_TabPage0
		'
		Me._SSTab_main_TabPage0.Text = "外部mdb"
		'
		'Frame_mdb_ext
		'
		Me.Frame_mdb_ext.Size = New System.Drawing.Size(361, 145)
		Me.Frame_mdb_ext.Location = New System.Drawing.Point(16, 48)
		Me.Frame_mdb_ext.TabIndex = 24
		Me.Frame_mdb_ext.BackColor = System.Drawing.SystemColors.Control
		Me.Frame_mdb_ext.Enabled = True
		Me.Frame_mdb_ext.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame_mdb_ext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame_mdb_ext.Visible = True
		Me.Frame_mdb_ext.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame_mdb_ext.Name = "Frame_mdb_ext"
		'
		'Cmd_extMDB_update
		'
		Me.Cmd_extMDB_update.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Cmd_extMDB_update.Text = "update tbl"
		Me.Cmd_extMDB_update.Size = New System.Drawing.Size(97, 25)
		Me.Cmd_extMDB_update.Location = New System.Drawing.Point(248, 104)
		Me.Cmd_extMDB_update.TabIndex = 47
		Me.Cmd_extMDB_update.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_extMDB_update.CausesValidation = True
		Me.Cmd_extMDB_update.Enabled = True
		Me.Cmd_extMDB_update.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_extMDB_update.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_extMDB_update.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_extMDB_update.TabStop = True
		Me.Cmd_extMDB_update.Name = "Cmd_extMDB_update"
		'
		'Frame_ext
		'
		Me.Frame_ext.Size = New System.Drawing.Size(177, 97)
		Me.Frame_ext.Location = New System.Drawing.Point(8, 40)
		Me.Frame_ext.TabIndex = 41
		Me.Frame_ext.BackColor = System.Drawing.SystemColors.Control
		Me.Frame_ext.Enabled = True
		Me.Frame_ext.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame_ext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame_ext.Visible = True
		Me.Frame_ext.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame_ext.Name = "Frame_ext"
		'
		'Option_ext_some
		'
		Me.Option_ext_some.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_ext_some.Text = "update tbl some"
		Me.Option_ext_some.Size = New System.Drawing.Size(121, 17)
		Me.Option_ext_some.Location = New System.Drawing.Point(8, 72)
		Me.Option_ext_some.TabIndex = 45
		Me.Option_ext_some.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_ext_some.BackColor = System.Drawing.SystemColors.Control
		Me.Option_ext_some.CausesValidation = True
		Me.Option_ext_some.Enabled = True
		Me.Option_ext_some.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_ext_some.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_ext_some.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_ext_some.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_ext_some.TabStop = True
		Me.Option_ext_some.Checked = False
		Me.Option_ext_some.Visible = True
		Me.Option_ext_some.Name = "Option_ext_some"
		'
		'Option_ext_all
		'
		Me.Option_ext_all.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_ext_all.Text = "update tbl all"
		Me.Option_ext_all.Size = New System.Drawing.Size(113, 17)
		Me.Option_ext_all.Location = New System.Drawing.Point(8, 16)
		Me.Option_ext_all.TabIndex = 44
		Me.Option_ext_all.Checked = True
		Me.Option_ext_all.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_ext_all.BackColor = System.Drawing.SystemColors.Control
		Me.Option_ext_all.CausesValidation = True
		Me.Option_ext_all.Enabled = True
		Me.Option_ext_all.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_ext_all.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_ext_all.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_ext_all.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_ext_all.TabStop = True
		Me.Option_ext_all.Visible = True
		Me.Option_ext_all.Name = "Option_ext_all"
		'
		'Text_ext_st
		'
		Me.Text_ext_st.AutoSize = False
		Me.Text_ext_st.Size = New System.Drawing.Size(121, 18)
		Me.Text_ext_st.Location = New System.Drawing.Point(40, 48)
		Me.Text_ext_st.TabIndex = 43
		Me.Text_ext_st.AcceptsReturn = True
		Me.Text_ext_st.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.Text_ext_st.BackColor = System.Drawing.SystemColors.Window
		Me.Text_ext_st.CausesValidation = True
		Me.Text_ext_st.Enabled = True
		Me.Text_ext_st.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_ext_st.HideSelection = True
		Me.Text_ext_st.ReadOnly = False
		Me.Text_ext_st.MaxLength = 0
		Me.Text_ext_st.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_ext_st.MultiLine = False
		Me.Text_ext_st.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_ext_st.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.Text_ext_st.TabStop = True
		Me.Text_ext_st.Visible = True
		Me.Text_ext_st.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Text_ext_st.Name = "Text_ext_st"
		'
		'Option_ext_st
		'
		Me.Option_ext_st.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_ext_st.Text = "update tbl再開始エレメント"
		Me.Option_ext_st.Size = New System.Drawing.Size(161, 17)
		Me.Option_ext_st.Location = New System.Drawing.Point(8, 32)
		Me.Option_ext_st.TabIndex = 42
		Me.ToolTip1.SetToolTip(Me.Option_ext_st, "ソースプログラムの名前で昇順")
		Me.Option_ext_st.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_ext_st.BackColor = System.Drawing.SystemColors.Control
		Me.Option_ext_st.CausesValidation = True
		Me.Option_ext_st.Enabled = True
		Me.Option_ext_st.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_ext_st.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_ext_st.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_ext_st.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_ext_st.TabStop = True
		Me.Option_ext_st.Checked = False
		Me.Option_ext_st.Visible = True
		Me.Option_ext_st.Name = "Option_ext_st"
		'
		'Cmd_extMDB_insert
		'
		Me.Cmd_extMDB_insert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Cmd_extMDB_insert.Text = "insert tbl"
		Me.Cmd_extMDB_insert.Size = New System.Drawing.Size(65, 25)
		Me.Cmd_extMDB_insert.Location = New System.Drawing.Point(272, 16)
		Me.Cmd_extMDB_insert.TabIndex = 27
		Me.Cmd_extMDB_insert.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_extMDB_insert.CausesValidation = True
		Me.Cmd_extMDB_insert.Enabled = True
		Me.Cmd_extMDB_insert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_extMDB_insert.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_extMDB_insert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_extMDB_insert.TabStop = True
		Me.Cmd_extMDB_insert.Name = "Cmd_extMDB_insert"
		'
		'Cmd_extMDB_sel
		'
		Me.Cmd_extMDB_sel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Cmd_extMDB_sel.Text = "エレメント情報選択"
		Me.Cmd_extMDB_sel.Size = New System.Drawing.Size(121, 25)
		Me.Cmd_extMDB_sel.Location = New System.Drawing.Point(112, 16)
		Me.Cmd_extMDB_sel.TabIndex = 26
		Me.Cmd_extMDB_sel.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_extMDB_sel.CausesValidation = True
		Me.Cmd_extMDB_sel.Enabled = True
		Me.Cmd_extMDB_sel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_extMDB_sel.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_extMDB_sel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_extMDB_sel.TabStop = True
		Me.Cmd_extMDB_sel.Name = "Cmd_extMDB_sel"
		'
		'Cmd_extMDB_cre
		'
		Me.Cmd_extMDB_cre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Cmd_extMDB_cre.Text = "create tbl"
		Me.Cmd_extMDB_cre.Size = New System.Drawing.Size(65, 25)
		Me.Cmd_extMDB_cre.Location = New System.Drawing.Point(8, 16)
		Me.Cmd_extMDB_cre.TabIndex = 25
		Me.Cmd_extMDB_cre.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_extMDB_cre.CausesValidation = True
		Me.Cmd_extMDB_cre.Enabled = True
		Me.Cmd_extMDB_cre.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_extMDB_cre.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_extMDB_cre.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_extMDB_cre.TabStop = True
		Me.Cmd_extMDB_cre.Name = "Cmd_extMDB_cre"
		'
		'Label9
		'
		Me.Label9.Text = "→"
		Me.Label9.Size = New System.Drawing.Size(25, 17)
		Me.Label9.Location = New System.Drawing.Point(208, 112)
		Me.Label9.TabIndex = 54
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Enabled = True
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.UseMnemonic = True
		Me.Label9.Visible = True
		Me.Label9.AutoSize = False
		Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label9.Name = "Label9"
		'
		'Label8
		'
		Me.Label8.Text = "→"
		Me.Label8.Size = New System.Drawing.Size(25, 17)
		Me.Label8.Location = New System.Drawing.Point(192, 64)
		Me.Label8.TabIndex = 53
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Enabled = True
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.UseMnemonic = True
		Me.Label8.Visible = True
		Me.Label8.AutoSize = False
		Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label8.Name = "Label8"
		'
		'Label4
		'
		Me.Label4.Text = "→"
		Me.Label4.Size = New System.Drawing.Size(25, 17)
		Me.Label4.Location = New System.Drawing.Point(248, 24)
		Me.Label4.TabIndex = 29
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Enabled = True
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.UseMnemonic = True
		Me.Label4.Visible = True
		Me.Label4.AutoSize = False
		Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label4.Name = "Label4"
		'
		'Label3
		'
		Me.Label3.Text = "→"
		Me.Label3.Size = New System.Drawing.Size(17, 17)
		Me.Label3.Location = New System.Drawing.Point(88, 24)
		Me.Label3.TabIndex = 28
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Enabled = True
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.UseMnemonic = True
		Me.Label3.Visible = True
		Me.Label3.AutoSize = False
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label3.Name = "Label3"
		'
		'Cmd_extMDB_sel2
		'
		Me.Cmd_extMDB_sel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Cmd_extMDB_sel2.Text = "ソースプログラムのフォルダ選択"
		Me.Cmd_extMDB_sel2.Size = New System.Drawing.Size(129, 49)
		Me.Cmd_extMDB_sel2.Location = New System.Drawing.Point(232, 96)
		Me.Cmd_extMDB_sel2.TabIndex = 46
		Me.Cmd_extMDB_sel2.Visible = False
		Me.Cmd_extMDB_sel2.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_extMDB_sel2.CausesValidation = True
		Me.Cmd_extMDB_sel2.Enabled = True
		Me.Cmd_extMDB_sel2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_extMDB_sel2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_extMDB_sel2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_extMDB_sel2.TabStop = True
		Me.Cmd_extMDB_sel2.Name = "Cmd_extMDB_sel2"
		'
		'_SSTab_main_TabPage1
		'
		Me._SSTab_main_TabPage1.Text = "PLUSmdb"
		'
		'Label1
		'
		Me.Label1.Text = "→"
		Me.Label1.Size = New System.Drawing.Size(17, 25)
		Me.Label1.Location = New System.Drawing.Point(208, 80)
		Me.Label1.TabIndex = 17
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Enabled = True
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.UseMnemonic = True
		Me.Label1.Visible = True
		Me.Label1.AutoSize = False
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label1.Name = "Label1"
		'
		'Label6
		'
		Me.Label6.Text = "↓"
		Me.Label6.Size = New System.Drawing.Size(33, 17)
		Me.Label6.Location = New System.Drawing.Point(280, 96)
		Me.Label6.TabIndex = 22
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Enabled = True
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.UseMnemonic = True
		Me.Label6.Visible = True
		Me.Label6.AutoSize = False
		Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label6.Name = "Label6"
		'
		'_Cmd_intMDB_cre_0
		'
		Me._Cmd_intMDB_cre_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Cmd_intMDB_cre_0.Text = "create tbl"
		Me._Cmd_intMDB_cre_0.Size = New System.Drawing.Size(97, 25)
		Me._Cmd_intMDB_cre_0.Location = New System.Drawing.Point(240, 64)
		Me._Cmd_intMDB_cre_0.TabIndex = 14
		Me._Cmd_intMDB_cre_0.BackColor = System.Drawing.SystemColors.Control
		Me._Cmd_intMDB_cre_0.CausesValidation = True
		Me._Cmd_intMDB_cre_0.Enabled = True
		Me._Cmd_intMDB_cre_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Cmd_intMDB_cre_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cmd_intMDB_cre_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cmd_intMDB_cre_0.TabStop = True
		Me._Cmd_intMDB_cre_0.Name = "_Cmd_intMDB_cre_0"
		'
		'_Cmd_intMDB_insert_0
		'
		Me._Cmd_intMDB_insert_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Cmd_intMDB_insert_0.Text = "insert tbl"
		Me._Cmd_intMDB_insert_0.Size = New System.Drawing.Size(97, 25)
		Me._Cmd_intMDB_insert_0.Location = New System.Drawing.Point(240, 120)
		Me._Cmd_intMDB_insert_0.TabIndex = 15
		Me._Cmd_intMDB_insert_0.BackColor = System.Drawing.SystemColors.Control
		Me._Cmd_intMDB_insert_0.CausesValidation = True
		Me._Cmd_intMDB_insert_0.Enabled = True
		Me._Cmd_intMDB_insert_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Cmd_intMDB_insert_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cmd_intMDB_insert_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cmd_intMDB_insert_0.TabStop = True
		Me._Cmd_intMDB_insert_0.Name = "_Cmd_intMDB_insert_0"
		'
		'_Cmd_SEL_FILE_0
		'
		Me._Cmd_SEL_FILE_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Cmd_SEL_FILE_0.Text = "ソースプログラムの選択"
		Me._Cmd_SEL_FILE_0.Size = New System.Drawing.Size(177, 33)
		Me._Cmd_SEL_FILE_0.Location = New System.Drawing.Point(8, 64)
		Me._Cmd_SEL_FILE_0.TabIndex = 16
		Me._Cmd_SEL_FILE_0.BackColor = System.Drawing.SystemColors.Control
		Me._Cmd_SEL_FILE_0.CausesValidation = True
		Me._Cmd_SEL_FILE_0.Enabled = True
		Me._Cmd_SEL_FILE_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Cmd_SEL_FILE_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cmd_SEL_FILE_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cmd_SEL_FILE_0.TabStop = True
		Me._Cmd_SEL_FILE_0.Name = "_Cmd_SEL_FILE_0"
		'
		'_SSTab_main_TabPage2
		'
		Me._SSTab_main_TabPage2.Text = "COBOLmdb"
		'
		'Label5
		'
		Me.Label5.Text = "→"
		Me.Label5.Size = New System.Drawing.Size(17, 25)
		Me.Label5.Location = New System.Drawing.Point(208, 88)
		Me.Label5.TabIndex = 21
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Enabled = True
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.UseMnemonic = True
		Me.Label5.Visible = True
		Me.Label5.AutoSize = False
		Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label5.Name = "Label5"
		'
		'Label7
		'
		Me.Label7.Text = "↓"
		Me.Label7.Size = New System.Drawing.Size(33, 17)
		Me.Label7.Location = New System.Drawing.Point(280, 96)
		Me.Label7.TabIndex = 23
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Enabled = True
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.UseMnemonic = True
		Me.Label7.Visible = True
		Me.Label7.AutoSize = False
		Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label7.Name = "Label7"
		'
		'_Cmd_intMDB_cre_1
		'
		Me._Cmd_intMDB_cre_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Cmd_intMDB_cre_1.Text = "create tbl"
		Me._Cmd_intMDB_cre_1.Size = New System.Drawing.Size(97, 25)
		Me._Cmd_intMDB_cre_1.Location = New System.Drawing.Point(240, 64)
		Me._Cmd_intMDB_cre_1.TabIndex = 18
		Me._Cmd_intMDB_cre_1.BackColor = System.Drawing.SystemColors.Control
		Me._Cmd_intMDB_cre_1.CausesValidation = True
		Me._Cmd_intMDB_cre_1.Enabled = True
		Me._Cmd_intMDB_cre_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Cmd_intMDB_cre_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cmd_intMDB_cre_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cmd_intMDB_cre_1.TabStop = True
		Me._Cmd_intMDB_cre_1.Name = "_Cmd_intMDB_cre_1"
		'
		'_Cmd_intMDB_insert_1
		'
		Me._Cmd_intMDB_insert_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Cmd_intMDB_insert_1.Text = "insert tbl"
		Me._Cmd_intMDB_insert_1.Size = New System.Drawing.Size(97, 25)
		Me._Cmd_intMDB_insert_1.Location = New System.Drawing.Point(240, 120)
		Me._Cmd_intMDB_insert_1.TabIndex = 19
		Me._Cmd_intMDB_insert_1.BackColor = System.Drawing.SystemColors.Control
		Me._Cmd_intMDB_insert_1.CausesValidation = True
		Me._Cmd_intMDB_insert_1.Enabled = True
		Me._Cmd_intMDB_insert_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Cmd_intMDB_insert_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cmd_intMDB_insert_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cmd_intMDB_insert_1.TabStop = True
		Me._Cmd_intMDB_insert_1.Name = "_Cmd_intMDB_insert_1"
		'
		'_Cmd_SEL_FILE_1
		'
		Me._Cmd_SEL_FILE_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Cmd_SEL_FILE_1.Text = "ソースプログラムの選択"
		Me._Cmd_SEL_FILE_1.Size = New System.Drawing.Size(177, 73)
		Me._Cmd_SEL_FILE_1.Location = New System.Drawing.Point(16, 64)
		Me._Cmd_SEL_FILE_1.TabIndex = 20
		Me._Cmd_SEL_FILE_1.BackColor = System.Drawing.SystemColors.Control
		Me._Cmd_SEL_FILE_1.CausesValidation = True
		Me._Cmd_SEL_FILE_1.Enabled = True
		Me._Cmd_SEL_FILE_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Cmd_SEL_FILE_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cmd_SEL_FILE_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cmd_SEL_FILE_1.TabStop = True
		Me._Cmd_SEL_FILE_1.Name = "_Cmd_SEL_FILE_1"
		'
		'_SSTab_main_TabPage3
		'
		Me._SSTab_main_TabPage3.Text = "VBmdb"
		'
		'Frame_vb
		'
		Me.Frame_vb.Size = New System.Drawing.Size(313, 97)
		Me.Frame_vb.Location = New System.Drawing.Point(16, 64)
		Me.Frame_vb.TabIndex = 30
		Me.Frame_vb.BackColor = System.Drawing.SystemColors.Control
		Me.Frame_vb.Enabled = True
		Me.Frame_vb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame_vb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame_vb.Visible = True
		Me.Frame_vb.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame_vb.Name = "Frame_vb"
		'
		'_Cmd_intMDB_insert_2
		'
		Me._Cmd_intMDB_insert_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Cmd_intMDB_insert_2.Text = "insert tbl"
		Me._Cmd_intMDB_insert_2.Size = New System.Drawing.Size(97, 25)
		Me._Cmd_intMDB_insert_2.Location = New System.Drawing.Point(200, 48)
		Me._Cmd_intMDB_insert_2.TabIndex = 33
		Me._Cmd_intMDB_insert_2.BackColor = System.Drawing.SystemColors.Control
		Me._Cmd_intMDB_insert_2.CausesValidation = True
		Me._Cmd_intMDB_insert_2.Enabled = True
		Me._Cmd_intMDB_insert_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Cmd_intMDB_insert_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cmd_intMDB_insert_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cmd_intMDB_insert_2.TabStop = True
		Me._Cmd_intMDB_insert_2.Name = "_Cmd_intMDB_insert_2"
		'
		'_Cmd_intMDB_cre_2
		'
		Me._Cmd_intMDB_cre_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._Cmd_intMDB_cre_2.Text = "create tbl"
		Me._Cmd_intMDB_cre_2.Size = New System.Drawing.Size(97, 25)
		Me._Cmd_intMDB_cre_2.Location = New System.Drawing.Point(200, 16)
		Me._Cmd_intMDB_cre_2.TabIndex = 32
		Me._Cmd_intMDB_cre_2.BackColor = System.Drawing.SystemColors.Control
		Me._Cmd_intMDB_cre_2.CausesValidation = True
		Me._Cmd_intMDB_cre_2.Enabled = True
		Me._Cmd_intMDB_cre_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Cmd_intMDB_cre_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cmd_intMDB_cre_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cmd_intMDB_cre_2.TabStop = True
		Me._Cmd_intMDB_cre_2.Name = "_Cmd_intMDB_cre_2"
		'
		'Cmd_sel_vb
		'
		Me.Cmd_sel_vb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Cmd_sel_vb.Text = "VBフォルダ選択 "
		Me.Cmd_sel_vb.Size = New System.Drawing.Size(145, 49)
		Me.Cmd_sel_vb.Location = New System.Drawing.Point(32, 24)
		Me.Cmd_sel_vb.TabIndex = 31
		Me.Cmd_sel_vb.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_sel_vb.CausesValidation = True
		Me.Cmd_sel_vb.Enabled = True
		Me.Cmd_sel_vb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_sel_vb.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_sel_vb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_sel_vb.TabStop = True
		Me.Cmd_sel_vb.Name = "Cmd_sel_vb"
		'
		'_SSTab_main_TabPage4
		'
		Me._SSTab_main_TabPage4.Text = "Tab 4"
		'
		'_SSTab_main_TabPage5
		'
		Me._SSTab_main_TabPage5.Text = "逆ツリーmdb"
		'
		'Frame_reverse
		'
		Me.Frame_reverse.Size = New System.Drawing.Size(313, 97)
		Me.Frame_reverse.Location = New System.Drawing.Point(16, 56)
		Me.Frame_reverse.TabIndex = 34
		Me.Frame_reverse.BackColor = System.Drawing.SystemColors.Control
		Me.Frame_reverse.Enabled = True
		Me.Frame_reverse.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame_reverse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame_reverse.Visible = True
		Me.Frame_reverse.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame_reverse.Name = "Frame_reverse"
		'
		'Cmd_upd_tbl_rvs
		'
		Me.Cmd_upd_tbl_rvs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Cmd_upd_tbl_rvs.Text = "update tbl"
		Me.Cmd_upd_tbl_rvs.Size = New System.Drawing.Size(89, 25)
		Me.Cmd_upd_tbl_rvs.Location = New System.Drawing.Point(208, 56)
		Me.Cmd_upd_tbl_rvs.TabIndex = 40
		Me.Cmd_upd_tbl_rvs.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_upd_tbl_rvs.CausesValidation = True
		Me.Cmd_upd_tbl_rvs.Enabled = True
		Me.Cmd_upd_tbl_rvs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_upd_tbl_rvs.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_upd_tbl_rvs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_upd_tbl_rvs.TabStop = True
		Me.Cmd_upd_tbl_rvs.Name = "Cmd_upd_tbl_rvs"
		'
		'Cmd_ins_tbl_rvs
		'
		Me.Cmd_ins_tbl_rvs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Cmd_ins_tbl_rvs.Text = "insert tbl"
		Me.Cmd_ins_tbl_rvs.Size = New System.Drawing.Size(89, 25)
		Me.Cmd_ins_tbl_rvs.Location = New System.Drawing.Point(136, 16)
		Me.Cmd_ins_tbl_rvs.TabIndex = 38
		Me.Cmd_ins_tbl_rvs.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_ins_tbl_rvs.CausesValidation = True
		Me.Cmd_ins_tbl_rvs.Enabled = True
		Me.Cmd_ins_tbl_rvs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_ins_tbl_rvs.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_ins_tbl_rvs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_ins_tbl_rvs.TabStop = True
		Me.Cmd_ins_tbl_rvs.Name = "Cmd_ins_tbl_rvs"
		'
		'Cmd_cre_tbl_rvs
		'
		Me.Cmd_cre_tbl_rvs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Cmd_cre_tbl_rvs.Text = "create tbl"
		Me.Cmd_cre_tbl_rvs.Size = New System.Drawing.Size(89, 25)
		Me.Cmd_cre_tbl_rvs.Location = New System.Drawing.Point(8, 16)
		Me.Cmd_cre_tbl_rvs.TabIndex = 37
		Me.Cmd_cre_tbl_rvs.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_cre_tbl_rvs.CausesValidation = True
		Me.Cmd_cre_tbl_rvs.Enabled = True
		Me.Cmd_cre_tbl_rvs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_cre_tbl_rvs.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_cre_tbl_rvs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_cre_tbl_rvs.TabStop = True
		Me.Cmd_cre_tbl_rvs.Name = "Cmd_cre_tbl_rvs"
		'
		'Text_rvs_st
		'
		Me.Text_rvs_st.AutoSize = False
		Me.Text_rvs_st.Size = New System.Drawing.Size(49, 18)
		Me.Text_rvs_st.Location = New System.Drawing.Point(152, 56)
		Me.Text_rvs_st.TabIndex = 36
		Me.Text_rvs_st.Text = "1"
		Me.Text_rvs_st.AcceptsReturn = True
		Me.Text_rvs_st.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.Text_rvs_st.BackColor = System.Drawing.SystemColors.Window
		Me.Text_rvs_st.CausesValidation = True
		Me.Text_rvs_st.Enabled = True
		Me.Text_rvs_st.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text_rvs_st.HideSelection = True
		Me.Text_rvs_st.ReadOnly = False
		Me.Text_rvs_st.MaxLength = 0
		Me.Text_rvs_st.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text_rvs_st.MultiLine = False
		Me.Text_rvs_st.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text_rvs_st.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.Text_rvs_st.TabStop = True
		Me.Text_rvs_st.Visible = True
		Me.Text_rvs_st.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Text_rvs_st.Name = "Text_rvs_st"
		'
		'Label_rvs
		'
		Me.Label_rvs.Text = "update tbl再開始番号"
		Me.Label_rvs.Size = New System.Drawing.Size(129, 25)
		Me.Label_rvs.Location = New System.Drawing.Point(8, 56)
		Me.Label_rvs.TabIndex = 35
		Me.Label_rvs.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label_rvs.BackColor = System.Drawing.SystemColors.Control
		Me.Label_rvs.Enabled = True
		Me.Label_rvs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label_rvs.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label_rvs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label_rvs.UseMnemonic = True
		Me.Label_rvs.Visible = True
		Me.Label_rvs.AutoSize = False
		Me.Label_rvs.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label_rvs.Name = "Label_rvs"
		'
		'Command_MSGREG
		'
		Me.Command_MSGREG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Command_MSGREG.Text = "メッセージ登録"
		Me.Command_MSGREG.Size = New System.Drawing.Size(169, 25)
		Me.Command_MSGREG.Location = New System.Drawing.Point(200, 488)
		Me.Command_MSGREG.TabIndex = 10
		Me.Command_MSGREG.BackColor = System.Drawing.SystemColors.Control
		Me.Command_MSGREG.CausesValidation = True
		Me.Command_MSGREG.Enabled = True
		Me.Command_MSGREG.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command_MSGREG.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command_MSGREG.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command_MSGREG.TabStop = True
		Me.Command_MSGREG.Name = "Command_MSGREG"
		'
		'prog_to_xls
		'
		Me.prog_to_xls.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.prog_to_xls.Text = "PLUS/VBプログラム TO XLS"
		Me.prog_to_xls.Size = New System.Drawing.Size(169, 25)
		Me.prog_to_xls.Location = New System.Drawing.Point(8, 488)
		Me.prog_to_xls.TabIndex = 7
		Me.prog_to_xls.Visible = False
		Me.prog_to_xls.BackColor = System.Drawing.SystemColors.Control
		Me.prog_to_xls.CausesValidation = True
		Me.prog_to_xls.Enabled = True
		Me.prog_to_xls.ForeColor = System.Drawing.SystemColors.ControlText
		Me.prog_to_xls.Cursor = System.Windows.Forms.Cursors.Default
		Me.prog_to_xls.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.prog_to_xls.TabStop = True
		Me.prog_to_xls.Name = "prog_to_xls"
		'
		'prog_to_htm
		'
		Me.prog_to_htm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.prog_to_htm.Text = "PLUS/SKEL/MASMプログラム TO HTM"
		Me.prog_to_htm.Size = New System.Drawing.Size(225, 25)
		Me.prog_to_htm.Location = New System.Drawing.Point(8, 232)
		Me.prog_to_htm.TabIndex = 6
		Me.prog_to_htm.BackColor = System.Drawing.SystemColors.Control
		Me.prog_to_htm.CausesValidation = True
		Me.prog_to_htm.Enabled = True
		Me.prog_to_htm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.prog_to_htm.Cursor = System.Windows.Forms.Cursors.Default
		Me.prog_to_htm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.prog_to_htm.TabStop = True
		Me.prog_to_htm.Name = "prog_to_htm"
		'
		'Frame1
		'
		Me.Frame1.Text = "HTM変換機能選択"
		Me.Frame1.Size = New System.Drawing.Size(225, 169)
		Me.Frame1.Location = New System.Drawing.Point(8, 56)
		Me.Frame1.TabIndex = 2
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Enabled = True
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Visible = True
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.Name = "Frame1"
		'
		'Option_JCL_rslt
		'
		Me.Option_JCL_rslt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_JCL_rslt.Text = "ランストリーム(LA)結果"
		Me.Option_JCL_rslt.Size = New System.Drawing.Size(169, 17)
		Me.Option_JCL_rslt.Location = New System.Drawing.Point(16, 88)
		Me.Option_JCL_rslt.TabIndex = 12
		Me.Option_JCL_rslt.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_JCL_rslt.BackColor = System.Drawing.SystemColors.Control
		Me.Option_JCL_rslt.CausesValidation = True
		Me.Option_JCL_rslt.Enabled = True
		Me.Option_JCL_rslt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_JCL_rslt.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_JCL_rslt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_JCL_rslt.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_JCL_rslt.TabStop = True
		Me.Option_JCL_rslt.Checked = False
		Me.Option_JCL_rslt.Visible = True
		Me.Option_JCL_rslt.Name = "Option_JCL_rslt"
		'
		'Option_JCL
		'
		Me.Option_JCL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_JCL.Text = "ランストリーム"
		Me.Option_JCL.Size = New System.Drawing.Size(161, 17)
		Me.Option_JCL.Location = New System.Drawing.Point(16, 72)
		Me.Option_JCL.TabIndex = 11
		Me.Option_JCL.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_JCL.BackColor = System.Drawing.SystemColors.Control
		Me.Option_JCL.CausesValidation = True
		Me.Option_JCL.Enabled = True
		Me.Option_JCL.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_JCL.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_JCL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_JCL.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_JCL.TabStop = True
		Me.Option_JCL.Checked = False
		Me.Option_JCL.Visible = True
		Me.Option_JCL.Name = "Option_JCL"
		'
		'Option_plus_COMP
		'
		Me.Option_plus_COMP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_plus_COMP.Text = "PLUSコンパイル編集"
		Me.Option_plus_COMP.Size = New System.Drawing.Size(185, 17)
		Me.Option_plus_COMP.Location = New System.Drawing.Point(16, 56)
		Me.Option_plus_COMP.TabIndex = 9
		Me.Option_plus_COMP.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_plus_COMP.BackColor = System.Drawing.SystemColors.Control
		Me.Option_plus_COMP.CausesValidation = True
		Me.Option_plus_COMP.Enabled = True
		Me.Option_plus_COMP.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_plus_COMP.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_plus_COMP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_plus_COMP.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_plus_COMP.TabStop = True
		Me.Option_plus_COMP.Checked = False
		Me.Option_plus_COMP.Visible = True
		Me.Option_plus_COMP.Name = "Option_plus_COMP"
		'
		'Option_cobol
		'
		Me.Option_cobol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_cobol.Text = "COBOLプログラム"
		Me.Option_cobol.Size = New System.Drawing.Size(153, 17)
		Me.Option_cobol.Location = New System.Drawing.Point(16, 40)
		Me.Option_cobol.TabIndex = 8
		Me.Option_cobol.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_cobol.BackColor = System.Drawing.SystemColors.Control
		Me.Option_cobol.CausesValidation = True
		Me.Option_cobol.Enabled = True
		Me.Option_cobol.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_cobol.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_cobol.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_cobol.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_cobol.TabStop = True
		Me.Option_cobol.Checked = False
		Me.Option_cobol.Visible = True
		Me.Option_cobol.Name = "Option_cobol"
		'
		'Option_vb
		'
		Me.Option_vb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_vb.Text = "VBプログラム"
		Me.Option_vb.Size = New System.Drawing.Size(145, 17)
		Me.Option_vb.Location = New System.Drawing.Point(16, 120)
		Me.Option_vb.TabIndex = 5
		Me.Option_vb.Visible = False
		Me.Option_vb.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_vb.BackColor = System.Drawing.SystemColors.Control
		Me.Option_vb.CausesValidation = True
		Me.Option_vb.Enabled = True
		Me.Option_vb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_vb.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_vb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_vb.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_vb.TabStop = True
		Me.Option_vb.Checked = False
		Me.Option_vb.Name = "Option_vb"
		'
		'Option_plus_int
		'
		Me.Option_plus_int.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_plus_int.Text = "PLUS内部モジュール"
		Me.Option_plus_int.Size = New System.Drawing.Size(161, 25)
		Me.Option_plus_int.Location = New System.Drawing.Point(16, 136)
		Me.Option_plus_int.TabIndex = 4
		Me.Option_plus_int.Visible = False
		Me.Option_plus_int.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_plus_int.BackColor = System.Drawing.SystemColors.Control
		Me.Option_plus_int.CausesValidation = True
		Me.Option_plus_int.Enabled = True
		Me.Option_plus_int.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_plus_int.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_plus_int.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_plus_int.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_plus_int.TabStop = True
		Me.Option_plus_int.Checked = False
		Me.Option_plus_int.Name = "Option_plus_int"
		'
		'Option_plus_ext
		'
		Me.Option_plus_ext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_plus_ext.Text = "PLUS/SKEL/MASMプログラム"
		Me.Option_plus_ext.Size = New System.Drawing.Size(185, 17)
		Me.Option_plus_ext.Location = New System.Drawing.Point(16, 24)
		Me.Option_plus_ext.TabIndex = 3
		Me.Option_plus_ext.Checked = True
		Me.Option_plus_ext.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_plus_ext.BackColor = System.Drawing.SystemColors.Control
		Me.Option_plus_ext.CausesValidation = True
		Me.Option_plus_ext.Enabled = True
		Me.Option_plus_ext.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_plus_ext.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_plus_ext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_plus_ext.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_plus_ext.TabStop = True
		Me.Option_plus_ext.Visible = True
		Me.Option_plus_ext.Name = "Option_plus_ext"
		'
		'List_import
		'
		Me.List_import.Size = New System.Drawing.Size(97, 19)
		Me.List_import.Location = New System.Drawing.Point(176, 32)
		Me.List_import.Sorted = True
		Me.List_import.TabIndex = 0
		Me.List_import.Visible = False
		Me.List_import.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.List_import.BackColor = System.Drawing.SystemColors.Window
		Me.List_import.CausesValidation = True
		Me.List_import.Enabled = True
		Me.List_import.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List_import.IntegralHeight = True
		Me.List_import.Cursor = System.Windows.Forms.Cursors.Default
		Me.List_import.SelectionMode = System.Windows.Forms.SelectionMode.One
		Me.List_import.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List_import.TabStop = True
		Me.List_import.MultiColumn = False
		Me.List_import.Name = "List_import"
		'
		'Label2
		'
		Me.Label2.Text = "これはソートのため"
		Me.Label2.Size = New System.Drawing.Size(105, 17)
		Me.Label2.Location = New System.Drawing.Point(64, 32)
		Me.Label2.TabIndex = 1
		Me.Label2.Visible = False
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Enabled = True
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.UseMnemonic = True
		Me.Label2.AutoSize = False
		Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label2.Name = "Label2"
		Me.Controls.Add(Me.Text_CLIP)
		Me.Controls.Add(Me.Frame_mdb_file)
		Me.Controls.Add(Me.Check_make_mdb)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.SSTab_main)
		Me.Controls.Add(Me.Command_MSGREG)
		Me.Controls.Add(Me.prog_to_xls)
		Me.Controls.Add(Me.prog_to_htm)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.List_import)
		Me.Controls.Add(Me.Label2)
		Me.Frame_mdb_file.Controls.Add(Me.Text_MDB)
		Me.Frame_mdb_file.Controls.Add(Me.File1)
		Me.Frame_mdb_file.Controls.Add(Me.Label_mdb)
		Me.SSTab_main.Controls.Add(Me._SSTab_main_TabPage0)
		Me.SSTab_main.Controls.Add(Me._SSTab_main_TabPage1)
		Me.SSTab_main.Controls.Add(Me._SSTab_main_TabPage2)
		Me.SSTab_main.Controls.Add(Me._SSTab_main_TabPage3)
		Me.SSTab_main.Controls.Add(Me._SSTab_main_TabPage4)
		Me.SSTab_main.Controls.Add(Me._SSTab_main_TabPage5)
		Me._SSTab_main_TabPage0.Controls.Add(Me.Frame_mdb_ext)
		Me._SSTab_main_TabPage0.Controls.Add(Me.Cmd_extMDB_sel2)
		Me.Frame_mdb_ext.Controls.Add(Me.Cmd_extMDB_update)
		Me.Frame_mdb_ext.Controls.Add(Me.Frame_ext)
		Me.Frame_mdb_ext.Controls.Add(Me.Cmd_extMDB_insert)
		Me.Frame_mdb_ext.Controls.Add(Me.Cmd_extMDB_sel)
		Me.Frame_mdb_ext.Controls.Add(Me.Cmd_extMDB_cre)
		Me.Frame_mdb_ext.Controls.Add(Me.Label9)
		Me.Frame_mdb_ext.Controls.Add(Me.Label8)
		Me.Frame_mdb_ext.Controls.Add(Me.Label4)
		Me.Frame_mdb_ext.Controls.Add(Me.Label3)
		Me.Frame_ext.Controls.Add(Me.Option_ext_some)
		Me.Frame_ext.Controls.Add(Me.Option_ext_all)
		Me.Frame_ext.Controls.Add(Me.Text_ext_st)
		Me.Frame_ext.Controls.Add(Me.Option_ext_st)
		Me._SSTab_main_TabPage1.Controls.Add(Me.Label1)
		Me._SSTab_main_TabPage1.Controls.Add(Me.Label6)
		Me._SSTab_main_TabPage1.Controls.Add(Me._Cmd_intMDB_cre_0)
		Me._SSTab_main_TabPage1.Controls.Add(Me._Cmd_intMDB_insert_0)
		Me._SSTab_main_TabPage1.Controls.Add(Me._Cmd_SEL_FILE_0)
		Me._SSTab_main_TabPage2.Controls.Add(Me.Label5)
		Me._SSTab_main_TabPage2.Controls.Add(Me.Label7)
		Me._SSTab_main_TabPage2.Controls.Add(Me._Cmd_intMDB_cre_1)
		Me._SSTab_main_TabPage2.Controls.Add(Me._Cmd_intMDB_insert_1)
		Me._SSTab_main_TabPage2.Controls.Add(Me._Cmd_SEL_FILE_1)
		Me._SSTab_main_TabPage3.Controls.Add(Me.Frame_vb)
		Me.Frame_vb.Controls.Add(Me._Cmd_intMDB_insert_2)
		Me.Frame_vb.Controls.Add(Me._Cmd_intMDB_cre_2)
		Me.Frame_vb.Controls.Add(Me.Cmd_sel_vb)
		Me._SSTab_main_TabPage5.Controls.Add(Me.Frame_reverse)
		Me.Frame_reverse.Controls.Add(Me.Cmd_upd_tbl_rvs)
		Me.Frame_reverse.Controls.Add(Me.Cmd_ins_tbl_rvs)
		Me.Frame_reverse.Controls.Add(Me.Cmd_cre_tbl_rvs)
		Me.Frame_reverse.Controls.Add(Me.Text_rvs_st)
		Me.Frame_reverse.Controls.Add(Me.Label_rvs)
		Me.Frame1.Controls.Add(Me.Option_JCL_rslt)
		Me.Frame1.Controls.Add(Me.Option_JCL)
		Me.Frame1.Controls.Add(Me.Option_plus_COMP)
		Me.Frame1.Controls.Add(Me.Option_cobol)
		Me.Frame1.Controls.Add(Me.Option_vb)
		Me.Frame1.Controls.Add(Me.Option_plus_int)
		Me.Frame1.Controls.Add(Me.Option_plus_ext)
		Me.Cmd_SEL_FILE.SetIndex(_Cmd_SEL_FILE_1, CType(1, Short))
		Me.Cmd_SEL_FILE.SetIndex(_Cmd_SEL_FILE_0, CType(0, Short))
		Me.Cmd_intMDB_cre.SetIndex(_Cmd_intMDB_cre_2, CType(2, Short))
		Me.Cmd_intMDB_cre.SetIndex(_Cmd_intMDB_cre_1, CType(1, Short))
		Me.Cmd_intMDB_cre.SetIndex(_Cmd_intMDB_cre_0, CType(0, Short))
		Me.Cmd_intMDB_insert.SetIndex(_Cmd_intMDB_insert_2, CType(2, Short))
		Me.Cmd_intMDB_insert.SetIndex(_Cmd_intMDB_insert_1, CType(1, Short))
		Me.Cmd_intMDB_insert.SetIndex(_Cmd_intMDB_insert_0, CType(0, Short))
		CType(Me.Cmd_intMDB_insert, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Cmd_intMDB_cre, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Cmd_SEL_FILE, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_file, Me.menu_mdb, Me.menu_htm, Me.menu_color_htm, Me.menu_ver})
		Me.menu_file.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_folder_SEL, Me.menu_fille_SEL, Me.menu_end})
		Me.menu_mdb.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_mdb_init, Me.menu_mdb_make, Me.menu_mdb_make2, Me.menu_mdb_edit})
		Me.menu_mdb_make.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_mdb_make_1, Me.menu_mdb_make_2})
		Me.menu_mdb_make2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_mdb_make2_2, Me.menu_mdb_make2_4})
		Me.menu_htm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_KINOU_make, Me.menu_htm_make, Me.menu_htm_end, Me.menu_htm_idx})
		Me.Controls.Add(MainMenu1)
		Me.MainMenu1.ResumeLayout(False)
		Me.Frame_mdb_file.ResumeLayout(False)
		Me.SSTab_main.ResumeLayout(False)
		Me._SSTab_main_TabPage0.ResumeLayout(False)
		Me.Frame_mdb_ext.ResumeLayout(False)
		Me.Frame_ext.ResumeLayout(False)
		Me._SSTab_main_TabPage1.ResumeLayout(False)
		Me._SSTab_main_TabPage2.ResumeLayout(False)
		Me._SSTab_main_TabPage3.ResumeLayout(False)
		Me.Frame_vb.ResumeLayout(False)
		Me._SSTab_main_TabPage5.ResumeLayout(False)
		Me.Frame_reverse.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
