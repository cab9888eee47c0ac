<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class JCL_htm
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナによって生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

	'フォームは MyBase.Dispose をオーバーライドして、コンポーネントの一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents menu_in_JCLhtm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_out_JCLhtm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_JCLhtm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_color As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_back As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents Dirselect As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Public WithEvents driveselect As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Public WithEvents Check_mdl_cnv As System.Windows.Forms.CheckBox
	Public WithEvents Text_QUAL As System.Windows.Forms.TextBox
	Public WithEvents Option_no_default As System.Windows.Forms.RadioButton
	Public WithEvents Option_default_qual As System.Windows.Forms.RadioButton
	Public WithEvents Option_FILE_qual As System.Windows.Forms.RadioButton
	Public WithEvents Frame_qual As System.Windows.Forms.GroupBox
	Public WithEvents Option_HTTP As System.Windows.Forms.RadioButton
	Public WithEvents List_OUT_PATH As System.Windows.Forms.ListBox
	Public WithEvents Option_clip_path As System.Windows.Forms.RadioButton
	Public WithEvents Text_http As System.Windows.Forms.TextBox
	Public WithEvents Option_out_folder As System.Windows.Forms.RadioButton
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame_JCL As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents Option_LA_and_rslt As System.Windows.Forms.RadioButton
    Public WithEvents Option_LA As System.Windows.Forms.RadioButton
    Public WithEvents Option_RSLT_only As System.Windows.Forms.RadioButton
    Public WithEvents Label_la As System.Windows.Forms.Label
    Public WithEvents Frame_RSLT As System.Windows.Forms.GroupBox
    Public WithEvents Check_LA_about_link As System.Windows.Forms.CheckBox
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents Fileselect As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents Check_u_LINE As System.Windows.Forms.CheckBox
    Public WithEvents Check_idx As System.Windows.Forms.CheckBox
    Public WithEvents xqt_JCL_htm As System.Windows.Forms.Button
    Public WithEvents ProgressBar1 As AxComctlLib.AxProgressBar
    Public WithEvents Label_sts As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(JCL_htm))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.menu_JCLhtm = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_in_JCLhtm = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_out_JCLhtm = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_color = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_back = New System.Windows.Forms.ToolStripMenuItem
        Me.Dirselect = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.driveselect = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.Check_mdl_cnv = New System.Windows.Forms.CheckBox
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.Frame_qual = New System.Windows.Forms.GroupBox
        Me.Text_QUAL = New System.Windows.Forms.TextBox
        Me.Option_no_default = New System.Windows.Forms.RadioButton
        Me.Option_default_qual = New System.Windows.Forms.RadioButton
        Me.Option_FILE_qual = New System.Windows.Forms.RadioButton
        Me.Frame_JCL = New System.Windows.Forms.GroupBox
        Me.Option_HTTP = New System.Windows.Forms.RadioButton
        Me.List_OUT_PATH = New System.Windows.Forms.ListBox
        Me.Option_clip_path = New System.Windows.Forms.RadioButton
        Me.Text_http = New System.Windows.Forms.TextBox
        Me.Option_out_folder = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.Frame_RSLT = New System.Windows.Forms.GroupBox
        Me.Option_LA_and_rslt = New System.Windows.Forms.RadioButton
        Me.Option_LA = New System.Windows.Forms.RadioButton
        Me.Option_RSLT_only = New System.Windows.Forms.RadioButton
        Me.Label_la = New System.Windows.Forms.Label
        Me.Check_LA_about_link = New System.Windows.Forms.CheckBox
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage
        Me.Fileselect = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.Check_u_LINE = New System.Windows.Forms.CheckBox
        Me.Check_idx = New System.Windows.Forms.CheckBox
        Me.xqt_JCL_htm = New System.Windows.Forms.Button
        Me.ProgressBar1 = New AxComctlLib.AxProgressBar
        Me.Label_sts = New System.Windows.Forms.Label
        Me.MainMenu1.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame_qual.SuspendLayout()
        Me.Frame_JCL.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame_RSLT.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.ProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'JCL_htm
        '
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ランストリーム・シンボリックと実行結果からＨＴＭ作成"
        Me.ClientSize = New System.Drawing.Size(637, 618)
        Me.Location = New System.Drawing.Point(204, 75)
        Me.Icon = CType(resources.GetObject("JCL_htm.Icon"), System.Drawing.Icon)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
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
        Me.Name = "JCL_htm"
        '
        'menu_JCLhtm
        '
        Me.menu_JCLhtm.Name = "menu_JCLhtm"
        Me.menu_JCLhtm.Text = "ファイル選択"
        Me.menu_JCLhtm.Checked = False
        Me.menu_JCLhtm.Enabled = True
        Me.menu_JCLhtm.Visible = True
        '
        'menu_in_JCLhtm
        '
        Me.menu_in_JCLhtm.Name = "menu_in_JCLhtm"
        Me.menu_in_JCLhtm.Text = "入力ファイル"
        Me.menu_in_JCLhtm.Checked = False
        Me.menu_in_JCLhtm.Enabled = True
        Me.menu_in_JCLhtm.Visible = True
        '
        'menu_out_JCLhtm
        '
        Me.menu_out_JCLhtm.Name = "menu_out_JCLhtm"
        Me.menu_out_JCLhtm.Text = "出力フォルダ"
        Me.menu_out_JCLhtm.Checked = False
        Me.menu_out_JCLhtm.Enabled = True
        Me.menu_out_JCLhtm.Visible = True
        '
        'menu_color
        '
        Me.menu_color.Name = "menu_color"
        Me.menu_color.Text = "カラー設定"
        Me.menu_color.Enabled = False
        Me.menu_color.Checked = False
        Me.menu_color.Visible = True
        '
        'menu_back
        '
        Me.menu_back.Name = "menu_back"
        Me.menu_back.Text = "戻る"
        Me.menu_back.Checked = False
        Me.menu_back.Enabled = True
        Me.menu_back.Visible = True
        '
        'Dirselect
        '
        Me.Dirselect.Size = New System.Drawing.Size(41, 20)
        Me.Dirselect.Location = New System.Drawing.Point(488, 128)
        Me.Dirselect.TabIndex = 27
        Me.Dirselect.Visible = False
        Me.Dirselect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Dirselect.BackColor = System.Drawing.SystemColors.Window
        Me.Dirselect.CausesValidation = True
        Me.Dirselect.Enabled = True
        Me.Dirselect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dirselect.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dirselect.TabStop = True
        Me.Dirselect.Name = "Dirselect"
        '
        'driveselect
        '
        Me.driveselect.Size = New System.Drawing.Size(49, 20)
        Me.driveselect.Location = New System.Drawing.Point(424, 128)
        Me.driveselect.TabIndex = 26
        Me.driveselect.Visible = False
        Me.driveselect.BackColor = System.Drawing.SystemColors.Window
        Me.driveselect.CausesValidation = True
        Me.driveselect.Enabled = True
        Me.driveselect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.driveselect.Cursor = System.Windows.Forms.Cursors.Default
        Me.driveselect.TabStop = True
        Me.driveselect.Name = "driveselect"
        '
        'Check_mdl_cnv
        '
        Me.Check_mdl_cnv.Text = "モジュール名変換"
        Me.Check_mdl_cnv.Size = New System.Drawing.Size(137, 17)
        Me.Check_mdl_cnv.Location = New System.Drawing.Point(360, 96)
        Me.Check_mdl_cnv.TabIndex = 25
        Me.Check_mdl_cnv.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Check_mdl_cnv.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Check_mdl_cnv.BackColor = System.Drawing.SystemColors.Control
        Me.Check_mdl_cnv.CausesValidation = True
        Me.Check_mdl_cnv.Enabled = True
        Me.Check_mdl_cnv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_mdl_cnv.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_mdl_cnv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_mdl_cnv.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Check_mdl_cnv.TabStop = True
        Me.Check_mdl_cnv.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.Check_mdl_cnv.Visible = True
        Me.Check_mdl_cnv.Name = "Check_mdl_cnv"
        '
        'SSTab1
        '
        Me.SSTab1.Size = New System.Drawing.Size(585, 425)
        Me.SSTab1.Location = New System.Drawing.Point(24, 168)
        Me.SSTab1.TabIndex = 6
        Me.SSTab1.SelectedIndex = 1
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SSTab1.Name = "SSTab1"
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Text = "ランストリーム・シンボリック"
        '
        'Frame_qual
        '
        Me.Frame_qual.Text = "@RUNがないときのファイル修飾子の扱い"
        Me.Frame_qual.Size = New System.Drawing.Size(409, 81)
        Me.Frame_qual.Location = New System.Drawing.Point(24, 40)
        Me.Frame_qual.TabIndex = 11
        Me.Frame_qual.BackColor = System.Drawing.SystemColors.Control
        Me.Frame_qual.Enabled = True
        Me.Frame_qual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_qual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame_qual.Visible = True
        Me.Frame_qual.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame_qual.Name = "Frame_qual"
        '
        'Text_QUAL
        '
        Me.Text_QUAL.AutoSize = False
        Me.Text_QUAL.Size = New System.Drawing.Size(121, 18)
        Me.Text_QUAL.Location = New System.Drawing.Point(216, 32)
        Me.Text_QUAL.TabIndex = 15
        Me.Text_QUAL.AcceptsReturn = True
        Me.Text_QUAL.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Text_QUAL.BackColor = System.Drawing.SystemColors.Window
        Me.Text_QUAL.CausesValidation = True
        Me.Text_QUAL.Enabled = True
        Me.Text_QUAL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_QUAL.HideSelection = True
        Me.Text_QUAL.ReadOnly = False
        Me.Text_QUAL.Maxlength = 0
        Me.Text_QUAL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_QUAL.MultiLine = False
        Me.Text_QUAL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_QUAL.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.Text_QUAL.TabStop = True
        Me.Text_QUAL.Visible = True
        Me.Text_QUAL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Text_QUAL.Name = "Text_QUAL"
        '
        'Option_no_default
        '
        Me.Option_no_default.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_no_default.Text = "@RUNがないときはproject-codeを限定しない"
        Me.Option_no_default.Size = New System.Drawing.Size(273, 17)
        Me.Option_no_default.Location = New System.Drawing.Point(16, 16)
        Me.Option_no_default.TabIndex = 14
        Me.Option_no_default.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_no_default.BackColor = System.Drawing.SystemColors.Control
        Me.Option_no_default.CausesValidation = True
        Me.Option_no_default.Enabled = True
        Me.Option_no_default.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_no_default.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_no_default.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_no_default.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_no_default.TabStop = True
        Me.Option_no_default.Checked = False
        Me.Option_no_default.Visible = True
        Me.Option_no_default.Name = "Option_no_default"
        '
        'Option_default_qual
        '
        Me.Option_default_qual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_default_qual.Text = "デフォルトのproject-codeを指定"
        Me.Option_default_qual.Size = New System.Drawing.Size(193, 17)
        Me.Option_default_qual.Location = New System.Drawing.Point(16, 32)
        Me.Option_default_qual.TabIndex = 13
        Me.Option_default_qual.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_default_qual.BackColor = System.Drawing.SystemColors.Control
        Me.Option_default_qual.CausesValidation = True
        Me.Option_default_qual.Enabled = True
        Me.Option_default_qual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_default_qual.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_default_qual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_default_qual.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_default_qual.TabStop = True
        Me.Option_default_qual.Checked = False
        Me.Option_default_qual.Visible = True
        Me.Option_default_qual.Name = "Option_default_qual"
        '
        'Option_FILE_qual
        '
        Me.Option_FILE_qual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_FILE_qual.Text = "該ファイルの修飾子をproject-codeとする"
        Me.Option_FILE_qual.Size = New System.Drawing.Size(289, 17)
        Me.Option_FILE_qual.Location = New System.Drawing.Point(16, 48)
        Me.Option_FILE_qual.TabIndex = 12
        Me.Option_FILE_qual.Checked = True
        Me.Option_FILE_qual.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_FILE_qual.BackColor = System.Drawing.SystemColors.Control
        Me.Option_FILE_qual.CausesValidation = True
        Me.Option_FILE_qual.Enabled = True
        Me.Option_FILE_qual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_FILE_qual.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_FILE_qual.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_FILE_qual.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_FILE_qual.TabStop = True
        Me.Option_FILE_qual.Visible = True
        Me.Option_FILE_qual.Name = "Option_FILE_qual"
        '
        'Frame_JCL
        '
        Me.Frame_JCL.Text = "htm内パス名の設定方法"
        Me.Frame_JCL.Size = New System.Drawing.Size(497, 257)
        Me.Frame_JCL.Location = New System.Drawing.Point(24, 144)
        Me.Frame_JCL.TabIndex = 16
        Me.Frame_JCL.BackColor = System.Drawing.SystemColors.Control
        Me.Frame_JCL.Enabled = True
        Me.Frame_JCL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_JCL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame_JCL.Visible = True
        Me.Frame_JCL.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame_JCL.Name = "Frame_JCL"
        '
        'Option_HTTP
        '
        Me.Option_HTTP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_HTTP.Text = "http://指定(http://192.168.1.1/  等)"
        Me.Option_HTTP.Size = New System.Drawing.Size(289, 25)
        Me.Option_HTTP.Location = New System.Drawing.Point(24, 136)
        Me.Option_HTTP.TabIndex = 21
        Me.Option_HTTP.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_HTTP.BackColor = System.Drawing.SystemColors.Control
        Me.Option_HTTP.CausesValidation = True
        Me.Option_HTTP.Enabled = True
        Me.Option_HTTP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_HTTP.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_HTTP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_HTTP.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_HTTP.TabStop = True
        Me.Option_HTTP.Checked = False
        Me.Option_HTTP.Visible = True
        Me.Option_HTTP.Name = "Option_HTTP"
        '
        'List_OUT_PATH
        '
        Me.List_OUT_PATH.Size = New System.Drawing.Size(449, 31)
        Me.List_OUT_PATH.Location = New System.Drawing.Point(32, 80)
        Me.List_OUT_PATH.TabIndex = 20
        Me.List_OUT_PATH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.List_OUT_PATH.BackColor = System.Drawing.SystemColors.Window
        Me.List_OUT_PATH.CausesValidation = True
        Me.List_OUT_PATH.Enabled = True
        Me.List_OUT_PATH.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List_OUT_PATH.IntegralHeight = True
        Me.List_OUT_PATH.Cursor = System.Windows.Forms.Cursors.Default
        Me.List_OUT_PATH.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.List_OUT_PATH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List_OUT_PATH.Sorted = False
        Me.List_OUT_PATH.TabStop = True
        Me.List_OUT_PATH.Visible = True
        Me.List_OUT_PATH.MultiColumn = False
        Me.List_OUT_PATH.Name = "List_OUT_PATH"
        Me.List_OUT_PATH.AllowDrop = True
        '
        'Option_clip_path
        '
        Me.Option_clip_path.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_clip_path.Text = "パス名指定(c:\temp　等)"
        Me.Option_clip_path.Size = New System.Drawing.Size(193, 25)
        Me.Option_clip_path.Location = New System.Drawing.Point(24, 24)
        Me.Option_clip_path.TabIndex = 19
        Me.Option_clip_path.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_clip_path.BackColor = System.Drawing.SystemColors.Control
        Me.Option_clip_path.CausesValidation = True
        Me.Option_clip_path.Enabled = True
        Me.Option_clip_path.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_clip_path.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_clip_path.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_clip_path.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_clip_path.TabStop = True
        Me.Option_clip_path.Checked = False
        Me.Option_clip_path.Visible = True
        Me.Option_clip_path.Name = "Option_clip_path"
        '
        'Text_http
        '
        Me.Text_http.AutoSize = False
        Me.Text_http.Size = New System.Drawing.Size(449, 25)
        Me.Text_http.Location = New System.Drawing.Point(24, 160)
        Me.Text_http.TabIndex = 18
        Me.Text_http.Text = "http://"
        Me.Text_http.AcceptsReturn = True
        Me.Text_http.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Text_http.BackColor = System.Drawing.SystemColors.Window
        Me.Text_http.CausesValidation = True
        Me.Text_http.Enabled = True
        Me.Text_http.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_http.HideSelection = True
        Me.Text_http.ReadOnly = False
        Me.Text_http.Maxlength = 0
        Me.Text_http.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_http.MultiLine = False
        Me.Text_http.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_http.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.Text_http.TabStop = True
        Me.Text_http.Visible = True
        Me.Text_http.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Text_http.Name = "Text_http"
        '
        'Option_out_folder
        '
        Me.Option_out_folder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_out_folder.Text = "出力フォルダのパスと同じにする(...\qual＊fileを出力フォルダに指定）"
        Me.Option_out_folder.Size = New System.Drawing.Size(417, 17)
        Me.Option_out_folder.Location = New System.Drawing.Point(24, 208)
        Me.Option_out_folder.TabIndex = 17
        Me.Option_out_folder.Checked = True
        Me.Option_out_folder.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_out_folder.BackColor = System.Drawing.SystemColors.Control
        Me.Option_out_folder.CausesValidation = True
        Me.Option_out_folder.Enabled = True
        Me.Option_out_folder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_out_folder.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_out_folder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_out_folder.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_out_folder.TabStop = True
        Me.Option_out_folder.Visible = True
        Me.Option_out_folder.Name = "Option_out_folder"
        '
        'Label1
        '
        Me.Label1.Text = "HTM内パス名（エクスプローラのドラッグ＆ドロップで設定）"
        Me.Label1.Size = New System.Drawing.Size(345, 17)
        Me.Label1.Location = New System.Drawing.Point(40, 56)
        Me.Label1.TabIndex = 22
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
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Text = "ランストリーム／LA実行結果"
        '
        'Frame_RSLT
        '
        Me.Frame_RSLT.Size = New System.Drawing.Size(521, 185)
        Me.Frame_RSLT.Location = New System.Drawing.Point(32, 40)
        Me.Frame_RSLT.TabIndex = 7
        Me.Frame_RSLT.Visible = False
        Me.Frame_RSLT.BackColor = System.Drawing.SystemColors.Control
        Me.Frame_RSLT.Enabled = True
        Me.Frame_RSLT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_RSLT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame_RSLT.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame_RSLT.Name = "Frame_RSLT"
        '
        'Option_LA_and_rslt
        '
        Me.Option_LA_and_rslt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_LA_and_rslt.Text = "LA結果とランストリーム実行結果"
        Me.Option_LA_and_rslt.Size = New System.Drawing.Size(233, 17)
        Me.Option_LA_and_rslt.Location = New System.Drawing.Point(8, 72)
        Me.Option_LA_and_rslt.TabIndex = 23
        Me.Option_LA_and_rslt.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_LA_and_rslt.BackColor = System.Drawing.SystemColors.Control
        Me.Option_LA_and_rslt.CausesValidation = True
        Me.Option_LA_and_rslt.Enabled = True
        Me.Option_LA_and_rslt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_LA_and_rslt.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_LA_and_rslt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_LA_and_rslt.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_LA_and_rslt.TabStop = True
        Me.Option_LA_and_rslt.Checked = False
        Me.Option_LA_and_rslt.Visible = True
        Me.Option_LA_and_rslt.Name = "Option_LA_and_rslt"
        '
        'Option_LA
        '
        Me.Option_LA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_LA.Text = "LA結果のみ"
        Me.Option_LA.Size = New System.Drawing.Size(153, 17)
        Me.Option_LA.Location = New System.Drawing.Point(8, 48)
        Me.Option_LA.TabIndex = 9
        Me.Option_LA.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_LA.BackColor = System.Drawing.SystemColors.Control
        Me.Option_LA.CausesValidation = True
        Me.Option_LA.Enabled = True
        Me.Option_LA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_LA.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_LA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_LA.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_LA.TabStop = True
        Me.Option_LA.Checked = False
        Me.Option_LA.Visible = True
        Me.Option_LA.Name = "Option_LA"
        '
        'Option_RSLT_only
        '
        Me.Option_RSLT_only.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_RSLT_only.Text = "ランストリーム実行結果のみ"
        Me.Option_RSLT_only.Size = New System.Drawing.Size(193, 25)
        Me.Option_RSLT_only.Location = New System.Drawing.Point(8, 16)
        Me.Option_RSLT_only.TabIndex = 8
        Me.Option_RSLT_only.Checked = True
        Me.Option_RSLT_only.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_RSLT_only.BackColor = System.Drawing.SystemColors.Control
        Me.Option_RSLT_only.CausesValidation = True
        Me.Option_RSLT_only.Enabled = True
        Me.Option_RSLT_only.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_RSLT_only.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_RSLT_only.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_RSLT_only.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_RSLT_only.TabStop = True
        Me.Option_RSLT_only.Visible = True
        Me.Option_RSLT_only.Name = "Option_RSLT_only"
        '
        'Label_la
        '
        Me.Label_la.Text = "NOTE: LA結果を選択したときは、ファイル選択でLA結果ファイルのみを選択すること"
        Me.Label_la.Size = New System.Drawing.Size(481, 33)
        Me.Label_la.Location = New System.Drawing.Point(16, 128)
        Me.Label_la.TabIndex = 10
        Me.Label_la.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label_la.BackColor = System.Drawing.SystemColors.Control
        Me.Label_la.Enabled = True
        Me.Label_la.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_la.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_la.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_la.UseMnemonic = True
        Me.Label_la.Visible = True
        Me.Label_la.AutoSize = False
        Me.Label_la.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label_la.Name = "Label_la"
        '
        'Check_LA_about_link
        '
        Me.Check_LA_about_link.Text = "フォルダ下のファイル名があいまいでもLAからリンクを作る"
        Me.Check_LA_about_link.Enabled = False
        Me.Check_LA_about_link.Size = New System.Drawing.Size(473, 17)
        Me.Check_LA_about_link.Location = New System.Drawing.Point(40, 240)
        Me.Check_LA_about_link.TabIndex = 24
        Me.Check_LA_about_link.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check_LA_about_link.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Check_LA_about_link.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Check_LA_about_link.BackColor = System.Drawing.SystemColors.Control
        Me.Check_LA_about_link.CausesValidation = True
        Me.Check_LA_about_link.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_LA_about_link.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_LA_about_link.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_LA_about_link.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Check_LA_about_link.TabStop = True
        Me.Check_LA_about_link.Visible = True
        Me.Check_LA_about_link.Name = "Check_LA_about_link"
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Text = "予備 "
        '
        'Fileselect
        '
        Me.Fileselect.Size = New System.Drawing.Size(89, 54)
        Me.Fileselect.Location = New System.Drawing.Point(536, 104)
        Me.Fileselect.TabIndex = 5
        Me.Fileselect.Visible = False
        Me.Fileselect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Fileselect.Archive = True
        Me.Fileselect.BackColor = System.Drawing.SystemColors.Window
        Me.Fileselect.CausesValidation = True
        Me.Fileselect.Enabled = True
        Me.Fileselect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Fileselect.Hidden = False
        Me.Fileselect.Cursor = System.Windows.Forms.Cursors.Default
        Me.Fileselect.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.Fileselect.Normal = True
        Me.Fileselect.Pattern = "*.*"
        Me.Fileselect.ReadOnly = True
        Me.Fileselect.System = False
        Me.Fileselect.TabStop = True
        Me.Fileselect.TopIndex = 0
        Me.Fileselect.Name = "Fileselect"
        '
        'Check_u_LINE
        '
        Me.Check_u_LINE.Text = "リンクにアンダーラインを作る"
        Me.Check_u_LINE.Size = New System.Drawing.Size(177, 25)
        Me.Check_u_LINE.Location = New System.Drawing.Point(200, 128)
        Me.Check_u_LINE.TabIndex = 2
        Me.Check_u_LINE.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Check_u_LINE.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Check_u_LINE.BackColor = System.Drawing.SystemColors.Control
        Me.Check_u_LINE.CausesValidation = True
        Me.Check_u_LINE.Enabled = True
        Me.Check_u_LINE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_u_LINE.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_u_LINE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_u_LINE.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Check_u_LINE.TabStop = True
        Me.Check_u_LINE.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.Check_u_LINE.Visible = True
        Me.Check_u_LINE.Name = "Check_u_LINE"
        '
        'Check_idx
        '
        Me.Check_idx.Text = "インデックスHTM作成"
        Me.Check_idx.Size = New System.Drawing.Size(137, 25)
        Me.Check_idx.Location = New System.Drawing.Point(200, 96)
        Me.Check_idx.TabIndex = 1
        Me.Check_idx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check_idx.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Check_idx.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Check_idx.BackColor = System.Drawing.SystemColors.Control
        Me.Check_idx.CausesValidation = True
        Me.Check_idx.Enabled = True
        Me.Check_idx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_idx.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_idx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_idx.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Check_idx.TabStop = True
        Me.Check_idx.Visible = True
        Me.Check_idx.Name = "Check_idx"
        '
        'xqt_JCL_htm
        '
        Me.xqt_JCL_htm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.xqt_JCL_htm.Text = "HTM作成"
        Me.xqt_JCL_htm.Size = New System.Drawing.Size(137, 65)
        Me.xqt_JCL_htm.Location = New System.Drawing.Point(40, 88)
        Me.xqt_JCL_htm.TabIndex = 0
        Me.xqt_JCL_htm.BackColor = System.Drawing.SystemColors.Control
        Me.xqt_JCL_htm.CausesValidation = True
        Me.xqt_JCL_htm.Enabled = True
        Me.xqt_JCL_htm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.xqt_JCL_htm.Cursor = System.Windows.Forms.Cursors.Default
        Me.xqt_JCL_htm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.xqt_JCL_htm.TabStop = True
        Me.xqt_JCL_htm.Name = "xqt_JCL_htm"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.OcxState = CType(resources.GetObject("ProgressBar1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ProgressBar1.Size = New System.Drawing.Size(313, 25)
        Me.ProgressBar1.Location = New System.Drawing.Point(288, 56)
        Me.ProgressBar1.TabIndex = 4
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'Label_sts
        '
        Me.Label_sts.Text = "処理ステータス"
        Me.Label_sts.Size = New System.Drawing.Size(201, 17)
        Me.Label_sts.Location = New System.Drawing.Point(48, 56)
        Me.Label_sts.TabIndex = 3
        Me.Label_sts.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label_sts.BackColor = System.Drawing.SystemColors.Control
        Me.Label_sts.Enabled = True
        Me.Label_sts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_sts.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_sts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_sts.UseMnemonic = True
        Me.Label_sts.Visible = True
        Me.Label_sts.AutoSize = False
        Me.Label_sts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label_sts.Name = "Label_sts"
        '
        'Controls.Add
        '
        Me.Controls.Add(Me.Dirselect)
        Me.Controls.Add(Me.driveselect)
        Me.Controls.Add(Me.Check_mdl_cnv)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.Fileselect)
        Me.Controls.Add(Me.Check_u_LINE)
        Me.Controls.Add(Me.Check_idx)
        Me.Controls.Add(Me.xqt_JCL_htm)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label_sts)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame_qual)
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame_JCL)
        Me.Frame_qual.Controls.Add(Me.Text_QUAL)
        Me.Frame_qual.Controls.Add(Me.Option_no_default)
        Me.Frame_qual.Controls.Add(Me.Option_default_qual)
        Me.Frame_qual.Controls.Add(Me.Option_FILE_qual)
        Me.Frame_JCL.Controls.Add(Me.Option_HTTP)
        Me.Frame_JCL.Controls.Add(Me.List_OUT_PATH)
        Me.Frame_JCL.Controls.Add(Me.Option_clip_path)
        Me.Frame_JCL.Controls.Add(Me.Text_http)
        Me.Frame_JCL.Controls.Add(Me.Option_out_folder)
        Me.Frame_JCL.Controls.Add(Me.Label1)
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame_RSLT)
        Me._SSTab1_TabPage1.Controls.Add(Me.Check_LA_about_link)
        Me.Frame_RSLT.Controls.Add(Me.Option_LA_and_rslt)
        Me.Frame_RSLT.Controls.Add(Me.Option_LA)
        Me.Frame_RSLT.Controls.Add(Me.Option_RSLT_only)
        Me.Frame_RSLT.Controls.Add(Me.Label_la)
        CType(Me.ProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        '
        'MainMenu1.Items
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_JCLhtm, Me.menu_color, Me.menu_back})
        '
        'menu_JCLhtm.DropDownItems
        '
        Me.menu_JCLhtm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_in_JCLhtm, Me.menu_out_JCLhtm})
        Me.Controls.Add(Me.MainMenu1)
        Me.MainMenu1.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame_qual.ResumeLayout(False)
        Me.Frame_JCL.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame_RSLT.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
