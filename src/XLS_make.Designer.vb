<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XLS_make
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents menu_xls_sel_folderin As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_xls_sel_folderout As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_xls_sel_folde As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_xls_end As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents Option_XLS_2200 As System.Windows.Forms.RadioButton
	Public WithEvents Option_XLS_vb As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents xls_makeDO As System.Windows.Forms.Button
	Public WithEvents Combo_other As System.Windows.Forms.ComboBox
	Public WithEvents Label_other As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(XLS_make))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.menu_xls_sel_folde = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_xls_sel_folderin = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_xls_sel_folderout = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_xls_end = New System.Windows.Forms.ToolStripMenuItem
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Option_XLS_2200 = New System.Windows.Forms.RadioButton
		Me.Option_XLS_vb = New System.Windows.Forms.RadioButton
		Me.xls_makeDO = New System.Windows.Forms.Button
		Me.Combo_other = New System.Windows.Forms.ComboBox
		Me.Label_other = New System.Windows.Forms.Label
		Me.MainMenu1.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.Active = True
		'
		'MainMenu1
		'
		'
		'menu_xls_sel_folde
		'
		Me.menu_xls_sel_folde.Name = "menu_xls_sel_folde"
		Me.menu_xls_sel_folde.Text = "フォルダ"
		Me.menu_xls_sel_folde.Checked = False
		Me.menu_xls_sel_folde.Enabled = True
		Me.menu_xls_sel_folde.Visible = True
		'
		'menu_xls_sel_folderin
		'
		Me.menu_xls_sel_folderin.Name = "menu_xls_sel_folderin"
		Me.menu_xls_sel_folderin.Text = "入力元フォルダ"
		Me.menu_xls_sel_folderin.Checked = False
		Me.menu_xls_sel_folderin.Enabled = True
		Me.menu_xls_sel_folderin.Visible = True
		'
		'menu_xls_sel_folderout
		'
		Me.menu_xls_sel_folderout.Name = "menu_xls_sel_folderout"
		Me.menu_xls_sel_folderout.Text = "出力先フォルダ"
		Me.menu_xls_sel_folderout.Checked = False
		Me.menu_xls_sel_folderout.Enabled = True
		Me.menu_xls_sel_folderout.Visible = True
		'
		'menu_xls_end
		'
		Me.menu_xls_end.Name = "menu_xls_end"
		Me.menu_xls_end.Text = "戻る"
		Me.menu_xls_end.Checked = False
		Me.menu_xls_end.Enabled = True
		Me.menu_xls_end.Visible = True
		'
		'Frame1
		'
		Me.Frame1.Text = "プログラム選択"
		Me.Frame1.Size = New System.Drawing.Size(289, 97)
		Me.Frame1.Location = New System.Drawing.Point(8, 80)
		Me.Frame1.TabIndex = 3
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Enabled = True
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Visible = True
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.Name = "Frame1"
		'
		'Option_XLS_2200
		'
		Me.Option_XLS_2200.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_XLS_2200.Text = "PLUSプログラム"
		Me.Option_XLS_2200.Size = New System.Drawing.Size(209, 25)
		Me.Option_XLS_2200.Location = New System.Drawing.Point(16, 24)
		Me.Option_XLS_2200.TabIndex = 5
		Me.Option_XLS_2200.Checked = True
		Me.Option_XLS_2200.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_XLS_2200.BackColor = System.Drawing.SystemColors.Control
		Me.Option_XLS_2200.CausesValidation = True
		Me.Option_XLS_2200.Enabled = True
		Me.Option_XLS_2200.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_XLS_2200.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_XLS_2200.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_XLS_2200.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_XLS_2200.TabStop = True
		Me.Option_XLS_2200.Visible = True
		Me.Option_XLS_2200.Name = "Option_XLS_2200"
		'
		'Option_XLS_vb
		'
		Me.Option_XLS_vb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_XLS_vb.Text = "VBプログラム"
		Me.Option_XLS_vb.Size = New System.Drawing.Size(129, 17)
		Me.Option_XLS_vb.Location = New System.Drawing.Point(16, 56)
		Me.Option_XLS_vb.TabIndex = 4
		Me.Option_XLS_vb.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_XLS_vb.BackColor = System.Drawing.SystemColors.Control
		Me.Option_XLS_vb.CausesValidation = True
		Me.Option_XLS_vb.Enabled = True
		Me.Option_XLS_vb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_XLS_vb.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_XLS_vb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_XLS_vb.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_XLS_vb.TabStop = True
		Me.Option_XLS_vb.Checked = False
		Me.Option_XLS_vb.Visible = True
		Me.Option_XLS_vb.Name = "Option_XLS_vb"
		'
		'xls_makeDO
		'
		Me.xls_makeDO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.xls_makeDO.Text = "EXCEL97作成"
		Me.xls_makeDO.Size = New System.Drawing.Size(233, 41)
		Me.xls_makeDO.Location = New System.Drawing.Point(40, 192)
		Me.xls_makeDO.TabIndex = 2
		Me.xls_makeDO.BackColor = System.Drawing.SystemColors.Control
		Me.xls_makeDO.CausesValidation = True
		Me.xls_makeDO.Enabled = True
		Me.xls_makeDO.ForeColor = System.Drawing.SystemColors.ControlText
		Me.xls_makeDO.Cursor = System.Windows.Forms.Cursors.Default
		Me.xls_makeDO.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.xls_makeDO.TabStop = True
		Me.xls_makeDO.Name = "xls_makeDO"
		'
		'Combo_other
		'
		Me.Combo_other.Size = New System.Drawing.Size(73, 20)
		Me.Combo_other.Location = New System.Drawing.Point(200, 32)
		Me.Combo_other.TabIndex = 0
		Me.Combo_other.Text = "EM"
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
		Me.Combo_other.Visible = True
		Me.Combo_other.Name = "Combo_other"
		'
		'Label_other
		'
		Me.Label_other.Text = "EXPORT重複時の選択"
		Me.Label_other.Size = New System.Drawing.Size(137, 17)
		Me.Label_other.Location = New System.Drawing.Point(40, 32)
		Me.Label_other.TabIndex = 1
		Me.Label_other.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label_other.BackColor = System.Drawing.SystemColors.Control
		Me.Label_other.Enabled = True
		Me.Label_other.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label_other.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label_other.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label_other.UseMnemonic = True
		Me.Label_other.Visible = True
		Me.Label_other.AutoSize = False
		Me.Label_other.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label_other.Name = "Label_other"
		'
		'XLS_make
		'
		'
		'Me.Format
		'
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "XLS作成"
		Me.ClientSize = New System.Drawing.Size(333, 256)
		Me.Location = New System.Drawing.Point(119, 389)
		Me.Icon = CType(resources.GetObject("XLS_make.Icon"), System.Drawing.Icon)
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
		Me.Name = "XLS_make"
		Me.Controls.Add(Frame1)
		Me.Controls.Add(xls_makeDO)
		Me.Controls.Add(Combo_other)
		Me.Controls.Add(Label_other)
		Me.Frame1.Controls.Add(Option_XLS_2200)
		Me.Frame1.Controls.Add(Option_XLS_vb)
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem(){Me.menu_xls_sel_folde, Me.menu_xls_end})
		Me.menu_xls_sel_folde.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem(){Me.menu_xls_sel_folderin, Me.menu_xls_sel_folderout})
		Me.Controls.Add(MainMenu1)
		Me.MainMenu1.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
