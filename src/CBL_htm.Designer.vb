<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class CBL_htm
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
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
	Public WithEvents menu_in_CBLhtm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_out_CBLhtm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_CBLhtm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_back As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents Check_mdb As System.Windows.Forms.CheckBox
	Public WithEvents Check_sp_XIS As System.Windows.Forms.CheckBox
	Public WithEvents xqt_CBL_htm As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CBL_htm))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.menu_CBLhtm = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_in_CBLhtm = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_out_CBLhtm = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_back = New System.Windows.Forms.ToolStripMenuItem
		Me.Check_mdb = New System.Windows.Forms.CheckBox
		Me.Check_sp_XIS = New System.Windows.Forms.CheckBox
		Me.xqt_CBL_htm = New System.Windows.Forms.Button
		Me.MainMenu1.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "COBOLプログラムからＨＴＭ作成"
		Me.ClientSize = New System.Drawing.Size(395, 182)
		Me.Location = New System.Drawing.Point(204, 309)
		Me.Icon = CType(resources.GetObject("CBL_htm.Icon"), System.Drawing.Icon)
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
		Me.Name = "CBL_htm"
		Me.menu_CBLhtm.Name = "menu_CBLhtm"
		Me.menu_CBLhtm.Text = "ファイル選択"
		Me.menu_CBLhtm.Checked = False
		Me.menu_CBLhtm.Enabled = True
		Me.menu_CBLhtm.Visible = True
		Me.menu_in_CBLhtm.Name = "menu_in_CBLhtm"
		Me.menu_in_CBLhtm.Text = "入力ファイル"
		Me.menu_in_CBLhtm.Checked = False
		Me.menu_in_CBLhtm.Enabled = True
		Me.menu_in_CBLhtm.Visible = True
		Me.menu_out_CBLhtm.Name = "menu_out_CBLhtm"
		Me.menu_out_CBLhtm.Text = "出力フォルダ"
		Me.menu_out_CBLhtm.Checked = False
		Me.menu_out_CBLhtm.Enabled = True
		Me.menu_out_CBLhtm.Visible = True
		Me.menu_back.Name = "menu_back"
		Me.menu_back.Text = "戻る"
		Me.menu_back.Checked = False
		Me.menu_back.Enabled = True
		Me.menu_back.Visible = True
		Me.Check_mdb.Text = "外部エレメントへのリンクを探す(mdbを使用）"
		Me.Check_mdb.Size = New System.Drawing.Size(321, 17)
		Me.Check_mdb.Location = New System.Drawing.Point(0, 56)
		Me.Check_mdb.TabIndex = 2
		Me.Check_mdb.CheckState = System.Windows.Forms.CheckState.Checked
		Me.Check_mdb.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Check_mdb.FlatStyle = System.Windows.Forms.FlatStyle.Standard
		Me.Check_mdb.BackColor = System.Drawing.SystemColors.Control
		Me.Check_mdb.CausesValidation = True
		Me.Check_mdb.Enabled = True
		Me.Check_mdb.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_mdb.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_mdb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_mdb.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Check_mdb.TabStop = True
		Me.Check_mdb.Visible = True
		Me.Check_mdb.Name = "Check_mdb"
		Me.Check_sp_XIS.Text = "EXPORTED名の先頭文字がXのときはYに置き換えてリンク先を探す"
		Me.Check_sp_XIS.Size = New System.Drawing.Size(377, 17)
		Me.Check_sp_XIS.Location = New System.Drawing.Point(0, 80)
		Me.Check_sp_XIS.TabIndex = 1
		Me.Check_sp_XIS.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Check_sp_XIS.FlatStyle = System.Windows.Forms.FlatStyle.Standard
		Me.Check_sp_XIS.BackColor = System.Drawing.SystemColors.Control
		Me.Check_sp_XIS.CausesValidation = True
		Me.Check_sp_XIS.Enabled = True
		Me.Check_sp_XIS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check_sp_XIS.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check_sp_XIS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check_sp_XIS.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Check_sp_XIS.TabStop = True
		Me.Check_sp_XIS.CheckState = System.Windows.Forms.CheckState.Unchecked
		Me.Check_sp_XIS.Visible = True
		Me.Check_sp_XIS.Name = "Check_sp_XIS"
		Me.xqt_CBL_htm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.xqt_CBL_htm.Text = "HTM作成"
		Me.xqt_CBL_htm.Size = New System.Drawing.Size(305, 57)
		Me.xqt_CBL_htm.Location = New System.Drawing.Point(40, 112)
		Me.xqt_CBL_htm.TabIndex = 0
		Me.xqt_CBL_htm.BackColor = System.Drawing.SystemColors.Control
		Me.xqt_CBL_htm.CausesValidation = True
		Me.xqt_CBL_htm.Enabled = True
		Me.xqt_CBL_htm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.xqt_CBL_htm.Cursor = System.Windows.Forms.Cursors.Default
		Me.xqt_CBL_htm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.xqt_CBL_htm.TabStop = True
		Me.xqt_CBL_htm.Name = "xqt_CBL_htm"
		Me.Controls.Add(Check_mdb)
		Me.Controls.Add(Check_sp_XIS)
		Me.Controls.Add(xqt_CBL_htm)
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {menu_CBLhtm, menu_back})
		Me.menu_CBLhtm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {menu_in_CBLhtm, menu_out_CBLhtm})
		Me.Controls.Add(MainMenu1)
		Me.MainMenu1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
