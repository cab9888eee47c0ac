<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class prog_htm
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームは、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents menu_in_prghtm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_out_prghtm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_prghtm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_back As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents Option_skel As System.Windows.Forms.RadioButton
	Public WithEvents Option_masm As System.Windows.Forms.RadioButton
	Public WithEvents Option_plus As System.Windows.Forms.RadioButton
	Public WithEvents Frame_prg As System.Windows.Forms.GroupBox
	Public WithEvents Check_add_ABS_path As System.Windows.Forms.CheckBox
	Public WithEvents Check_ABS_path As System.Windows.Forms.CheckBox
	Public WithEvents Check_comp_page As System.Windows.Forms.CheckBox
	Public WithEvents Check_comp_nest_lvl As System.Windows.Forms.CheckBox
	Public WithEvents Check_comp_nest As System.Windows.Forms.CheckBox
	Public WithEvents xqt_prog_htm As System.Windows.Forms.Button
	Public WithEvents Combo_other As System.Windows.Forms.ComboBox
	Public WithEvents ProgressBar1 As AxComctlLib.AxProgressBar
	Public WithEvents Label_sts As System.Windows.Forms.Label
	Public WithEvents Label_other As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(prog_htm))
        Dim tempRefObject As Object
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.menu_prghtm = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_in_prghtm = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_out_prghtm = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_back = New System.Windows.Forms.ToolStripMenuItem
        Me.Frame_prg = New System.Windows.Forms.GroupBox
        Me.Option_skel = New System.Windows.Forms.RadioButton
        Me.Option_masm = New System.Windows.Forms.RadioButton
        Me.Option_plus = New System.Windows.Forms.RadioButton
        Me.Check_add_ABS_path = New System.Windows.Forms.CheckBox
        Me.Check_ABS_path = New System.Windows.Forms.CheckBox
        Me.Check_comp_page = New System.Windows.Forms.CheckBox
        Me.Check_comp_nest_lvl = New System.Windows.Forms.CheckBox
        Me.Check_comp_nest = New System.Windows.Forms.CheckBox
        Me.xqt_prog_htm = New System.Windows.Forms.Button
        Me.Combo_other = New System.Windows.Forms.ComboBox
        Me.ProgressBar1 = New AxComctlLib.AxProgressBar
        Me.Label_sts = New System.Windows.Forms.Label
        Me.Label_other = New System.Windows.Forms.Label
        Me.MainMenu1.SuspendLayout()
        Me.Frame_prg.SuspendLayout()
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        CType(Me.ProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "プログラムからＨＴＭ作成"
        Me.ClientSize = New System.Drawing.Size(515, 418)
        Me.Location = New System.Drawing.Point(204, 275)
        tempRefObject = resources.GetObject("prog_htm.Icon")
        Me.Icon = CType(tempRefObject, System.Drawing.Icon)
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
        Me.Name = "prog_htm"
        Me.menu_prghtm.Name = "menu_prghtm"
        Me.menu_prghtm.Text = "ファイル選択"
        Me.menu_prghtm.Checked = False
        Me.menu_prghtm.Enabled = True
        Me.menu_prghtm.Visible = True
        Me.menu_in_prghtm.Name = "menu_in_prghtm"
        Me.menu_in_prghtm.Text = "入力ファイル"
        Me.menu_in_prghtm.Checked = False
        Me.menu_in_prghtm.Enabled = True
        Me.menu_in_prghtm.Visible = True
        Me.menu_out_prghtm.Name = "menu_out_prghtm"
        Me.menu_out_prghtm.Text = "出力フォルダ"
        Me.menu_out_prghtm.Checked = False
        Me.menu_out_prghtm.Enabled = True
        Me.menu_out_prghtm.Visible = True
        Me.menu_back.Name = "menu_back"
        Me.menu_back.Text = "戻る"
        Me.menu_back.Checked = False
        Me.menu_back.Enabled = True
        Me.menu_back.Visible = True
        Me.Frame_prg.Text = "プログラムタイプ"
        Me.Frame_prg.Size = New System.Drawing.Size(257, 49)
        Me.Frame_prg.Location = New System.Drawing.Point(208, 80)
        Me.Frame_prg.TabIndex = 8
        Me.Frame_prg.Visible = False
        Me.Frame_prg.BackColor = System.Drawing.SystemColors.Control
        Me.Frame_prg.Enabled = True
        Me.Frame_prg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame_prg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame_prg.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame_prg.Name = "Frame_prg"
        Me.Option_skel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_skel.Text = "SKEL"
        Me.Option_skel.Size = New System.Drawing.Size(73, 17)
        Me.Option_skel.Location = New System.Drawing.Point(176, 24)
        Me.Option_skel.TabIndex = 11
        Me.Option_skel.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_skel.BackColor = System.Drawing.SystemColors.Control
        Me.Option_skel.CausesValidation = True
        Me.Option_skel.Enabled = True
        Me.Option_skel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_skel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_skel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_skel.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_skel.TabStop = True
        Me.Option_skel.Checked = False
        Me.Option_skel.Visible = True
        Me.Option_skel.Name = "Option_skel"
        Me.Option_masm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_masm.Text = "MASM"
        Me.Option_masm.Size = New System.Drawing.Size(81, 17)
        Me.Option_masm.Location = New System.Drawing.Point(88, 24)
        Me.Option_masm.TabIndex = 10
        Me.Option_masm.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_masm.BackColor = System.Drawing.SystemColors.Control
        Me.Option_masm.CausesValidation = True
        Me.Option_masm.Enabled = True
        Me.Option_masm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_masm.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_masm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_masm.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_masm.TabStop = True
        Me.Option_masm.Checked = False
        Me.Option_masm.Visible = True
        Me.Option_masm.Name = "Option_masm"
        Me.Option_plus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_plus.Text = "PLUS"
        Me.Option_plus.Size = New System.Drawing.Size(65, 20)
        Me.Option_plus.Location = New System.Drawing.Point(8, 24)
        Me.Option_plus.TabIndex = 9
        Me.Option_plus.Checked = True
        Me.Option_plus.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Option_plus.BackColor = System.Drawing.SystemColors.Control
        Me.Option_plus.CausesValidation = True
        Me.Option_plus.Enabled = True
        Me.Option_plus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option_plus.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option_plus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option_plus.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Option_plus.TabStop = True
        Me.Option_plus.Visible = True
        Me.Option_plus.Name = "Option_plus"
        Me.Check_add_ABS_path.Text = "絶対パスを追加する（パスは、HTTP-NEST-PATH,HTTP-ANOTHER-PATHパラメタ)"
        Me.Check_add_ABS_path.Size = New System.Drawing.Size(465, 25)
        Me.Check_add_ABS_path.Location = New System.Drawing.Point(24, 376)
        Me.Check_add_ABS_path.TabIndex = 7
        Me.Check_add_ABS_path.Visible = False
        Me.Check_add_ABS_path.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Check_add_ABS_path.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Check_add_ABS_path.BackColor = System.Drawing.SystemColors.Control
        Me.Check_add_ABS_path.CausesValidation = True
        Me.Check_add_ABS_path.Enabled = True
        Me.Check_add_ABS_path.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_add_ABS_path.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_add_ABS_path.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_add_ABS_path.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Check_add_ABS_path.TabStop = True
        Me.Check_add_ABS_path.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.Check_add_ABS_path.Name = "Check_add_ABS_path"
        Me.Check_ABS_path.Text = "通常の外部リンクを絶対パスに変更する（絶対パスはHTTP-ABS-PATHパラメタ）"
        Me.Check_ABS_path.Size = New System.Drawing.Size(449, 25)
        Me.Check_ABS_path.Location = New System.Drawing.Point(24, 200)
        Me.Check_ABS_path.TabIndex = 6
        Me.Check_ABS_path.Visible = False
        Me.Check_ABS_path.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Check_ABS_path.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Check_ABS_path.BackColor = System.Drawing.SystemColors.Control
        Me.Check_ABS_path.CausesValidation = True
        Me.Check_ABS_path.Enabled = True
        Me.Check_ABS_path.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_ABS_path.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_ABS_path.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_ABS_path.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Check_ABS_path.TabStop = True
        Me.Check_ABS_path.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.Check_ABS_path.Name = "Check_ABS_path"
        Me.Check_comp_page.Text = "ページ番号を付ける"
        Me.Check_comp_page.Size = New System.Drawing.Size(137, 17)
        Me.Check_comp_page.Location = New System.Drawing.Point(24, 80)
        Me.Check_comp_page.TabIndex = 5
        Me.Check_comp_page.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check_comp_page.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Check_comp_page.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Check_comp_page.BackColor = System.Drawing.SystemColors.Control
        Me.Check_comp_page.CausesValidation = True
        Me.Check_comp_page.Enabled = True
        Me.Check_comp_page.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_comp_page.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_comp_page.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_comp_page.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Check_comp_page.TabStop = True
        Me.Check_comp_page.Visible = True
        Me.Check_comp_page.Name = "Check_comp_page"
        Me.Check_comp_nest_lvl.Text = "ネストラインを７行毎にレベル番号におきかえる(PLUS)"
        Me.Check_comp_nest_lvl.Size = New System.Drawing.Size(297, 17)
        Me.Check_comp_nest_lvl.Location = New System.Drawing.Point(24, 144)
        Me.Check_comp_nest_lvl.TabIndex = 4
        Me.Check_comp_nest_lvl.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Check_comp_nest_lvl.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Check_comp_nest_lvl.BackColor = System.Drawing.SystemColors.Control
        Me.Check_comp_nest_lvl.CausesValidation = True
        Me.Check_comp_nest_lvl.Enabled = True
        Me.Check_comp_nest_lvl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_comp_nest_lvl.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_comp_nest_lvl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_comp_nest_lvl.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Check_comp_nest_lvl.TabStop = True
        Me.Check_comp_nest_lvl.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.Check_comp_nest_lvl.Visible = True
        Me.Check_comp_nest_lvl.Name = "Check_comp_nest_lvl"
        Me.Check_comp_nest.Text = "ネストラインを引く(PLUS)"
        Me.Check_comp_nest.Size = New System.Drawing.Size(145, 17)
        Me.Check_comp_nest.Location = New System.Drawing.Point(24, 104)
        Me.Check_comp_nest.TabIndex = 3
        Me.Check_comp_nest.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check_comp_nest.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Check_comp_nest.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Check_comp_nest.BackColor = System.Drawing.SystemColors.Control
        Me.Check_comp_nest.CausesValidation = True
        Me.Check_comp_nest.Enabled = True
        Me.Check_comp_nest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_comp_nest.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_comp_nest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_comp_nest.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Check_comp_nest.TabStop = True
        Me.Check_comp_nest.Visible = True
        Me.Check_comp_nest.Name = "Check_comp_nest"
        Me.xqt_prog_htm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.xqt_prog_htm.Text = "HTM作成実行"
        Me.AcceptButton = Me.xqt_prog_htm
        Me.xqt_prog_htm.Size = New System.Drawing.Size(145, 41)
        Me.xqt_prog_htm.Location = New System.Drawing.Point(328, 136)
        Me.xqt_prog_htm.TabIndex = 2
        Me.xqt_prog_htm.BackColor = System.Drawing.SystemColors.Control
        Me.xqt_prog_htm.CausesValidation = True
        Me.xqt_prog_htm.Enabled = True
        Me.xqt_prog_htm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.xqt_prog_htm.Cursor = System.Windows.Forms.Cursors.Default
        Me.xqt_prog_htm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.xqt_prog_htm.TabStop = True
        Me.xqt_prog_htm.Name = "xqt_prog_htm"
        Me.Combo_other.Size = New System.Drawing.Size(57, 20)
        Me.Combo_other.Location = New System.Drawing.Point(392, 288)
        Me.Combo_other.TabIndex = 0
        Me.Combo_other.Text = "EM"
        Me.Combo_other.Visible = False
        Me.Combo_other.BackColor = System.Drawing.SystemColors.Window
        Me.Combo_other.CausesValidation = True
        Me.Combo_other.Enabled = True
        Me.Combo_other.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo_other.IntegralHeight = True
        Me.Combo_other.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo_other.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo_other.Sorted = False
        Me.Combo_other.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.Combo_other.TabStop = True
        Me.Combo_other.Name = "Combo_other"
        ProgressBar1.OcxState = CType(resources.GetObject("ProgressBar1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ProgressBar1.Size = New System.Drawing.Size(313, 25)
        Me.ProgressBar1.Location = New System.Drawing.Point(184, 48)
        Me.ProgressBar1.TabIndex = 12
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.Label_sts.Text = "処理ステータス"
        Me.Label_sts.Size = New System.Drawing.Size(169, 17)
        Me.Label_sts.Location = New System.Drawing.Point(8, 56)
        Me.Label_sts.TabIndex = 13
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
        Me.Label_other.Text = "EXPORTED重複時の選択（デフォルト）"
        Me.Label_other.Size = New System.Drawing.Size(209, 17)
        Me.Label_other.Location = New System.Drawing.Point(376, 256)
        Me.Label_other.TabIndex = 1
        Me.Label_other.Visible = False
        Me.Label_other.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label_other.BackColor = System.Drawing.SystemColors.Control
        Me.Label_other.Enabled = True
        Me.Label_other.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_other.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_other.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_other.UseMnemonic = True
        Me.Label_other.AutoSize = False
        Me.Label_other.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label_other.Name = "Label_other"
        Me.Controls.Add(Frame_prg)
        Me.Controls.Add(Check_add_ABS_path)
        Me.Controls.Add(Check_ABS_path)
        Me.Controls.Add(Check_comp_page)
        Me.Controls.Add(Check_comp_nest_lvl)
        Me.Controls.Add(Check_comp_nest)
        Me.Controls.Add(xqt_prog_htm)
        Me.Controls.Add(Combo_other)
        Me.Controls.Add(ProgressBar1)
        Me.Controls.Add(Label_sts)
        Me.Controls.Add(Label_other)
        Me.Frame_prg.Controls.Add(Option_skel)
        Me.Frame_prg.Controls.Add(Option_masm)
        Me.Frame_prg.Controls.Add(Option_plus)
        CType(Me.ProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_prghtm, Me.menu_back})
        Me.menu_prghtm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_in_prghtm, Me.menu_out_prghtm})
        Me.Controls.Add(MainMenu1)
        Me.MainMenu1.ResumeLayout(False)
        Me.Frame_prg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
