Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class MSGREG
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'このコールは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームは、コンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents menu_CBLhtm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_back As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents Command_cre_msg As System.Windows.Forms.Button
	Public WithEvents Command_cre_msgid As System.Windows.Forms.Button
	Public WithEvents Option_MASM As System.Windows.Forms.RadioButton
	Public WithEvents Option_XIS_comu_OPR As System.Windows.Forms.RadioButton
	Public WithEvents Frame_detail As System.Windows.Forms.GroupBox
	Public WithEvents Option_MSG As System.Windows.Forms.RadioButton
	Public WithEvents Option_MSGID As System.Windows.Forms.RadioButton
	Public WithEvents Frame_func As System.Windows.Forms.GroupBox
	Public WithEvents xqt_MSGREG As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MSGREG))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.menu_CBLhtm = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_in_CBLhtm = New System.Windows.Forms.ToolStripMenuItem
		Me.menu_back = New System.Windows.Forms.ToolStripMenuItem
		Me.Command_cre_msg = New System.Windows.Forms.Button
		Me.Command_cre_msgid = New System.Windows.Forms.Button
		Me.Frame_detail = New System.Windows.Forms.GroupBox
		Me.Option_MASM = New System.Windows.Forms.RadioButton
		Me.Option_XIS_comu_OPR = New System.Windows.Forms.RadioButton
		Me.Frame_func = New System.Windows.Forms.GroupBox
		Me.Option_MSG = New System.Windows.Forms.RadioButton
		Me.Option_MSGID = New System.Windows.Forms.RadioButton
		Me.xqt_MSGREG = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.MainMenu1.SuspendLayout()
		Me.Frame_detail.SuspendLayout()
		Me.Frame_func.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "MSG登録"
		Me.ClientSize = New System.Drawing.Size(395, 433)
		Me.Location = New System.Drawing.Point(204, 242)
		Me.Icon = CType(resources.GetObject("MSGREG.Icon"), System.Drawing.Icon)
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
		Me.Name = "MSGREG"
		Me.menu_CBLhtm.Name = "menu_CBLhtm"
		Me.menu_CBLhtm.Text = "フォルダ選択"
		Me.menu_CBLhtm.Checked = False
		Me.menu_CBLhtm.Enabled = True
		Me.menu_CBLhtm.Visible = True
		Me.menu_in_CBLhtm.Name = "menu_in_CBLhtm"
		Me.menu_in_CBLhtm.Text = "入力フォルダ"
		Me.menu_in_CBLhtm.Checked = False
		Me.menu_in_CBLhtm.Enabled = True
		Me.menu_in_CBLhtm.Visible = True
		Me.menu_back.Name = "menu_back"
		Me.menu_back.Text = "戻る"
		Me.menu_back.Checked = False
		Me.menu_back.Enabled = True
		Me.menu_back.Visible = True
		Me.Command_cre_msg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Command_cre_msg.Text = "MSGテーブルCreate table"
		Me.Command_cre_msg.Size = New System.Drawing.Size(161, 25)
		Me.Command_cre_msg.Location = New System.Drawing.Point(200, 40)
		Me.Command_cre_msg.TabIndex = 8
		Me.Command_cre_msg.BackColor = System.Drawing.SystemColors.Control
		Me.Command_cre_msg.CausesValidation = True
		Me.Command_cre_msg.Enabled = True
		Me.Command_cre_msg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command_cre_msg.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command_cre_msg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command_cre_msg.TabStop = True
		Me.Command_cre_msg.Name = "Command_cre_msg"
		Me.Command_cre_msgid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Command_cre_msgid.Text = "MSGIDテーブルCreate table"
		Me.Command_cre_msgid.Size = New System.Drawing.Size(161, 25)
		Me.Command_cre_msgid.Location = New System.Drawing.Point(24, 40)
		Me.Command_cre_msgid.TabIndex = 7
		Me.Command_cre_msgid.BackColor = System.Drawing.SystemColors.Control
		Me.Command_cre_msgid.CausesValidation = True
		Me.Command_cre_msgid.Enabled = True
		Me.Command_cre_msgid.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command_cre_msgid.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command_cre_msgid.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command_cre_msgid.TabStop = True
		Me.Command_cre_msgid.Name = "Command_cre_msgid"
		Me.Frame_detail.Text = "詳細"
		Me.Frame_detail.Size = New System.Drawing.Size(321, 97)
		Me.Frame_detail.Location = New System.Drawing.Point(24, 208)
		Me.Frame_detail.TabIndex = 4
		Me.Frame_detail.BackColor = System.Drawing.SystemColors.Control
		Me.Frame_detail.Enabled = True
		Me.Frame_detail.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame_detail.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame_detail.Visible = True
		Me.Frame_detail.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame_detail.Name = "Frame_detail"
		Me.Option_MASM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_MASM.Text = "MASM形式"
		Me.Option_MASM.Size = New System.Drawing.Size(289, 17)
		Me.Option_MASM.Location = New System.Drawing.Point(16, 24)
		Me.Option_MASM.TabIndex = 6
		Me.Option_MASM.Checked = True
		Me.Option_MASM.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_MASM.BackColor = System.Drawing.SystemColors.Control
		Me.Option_MASM.CausesValidation = True
		Me.Option_MASM.Enabled = True
		Me.Option_MASM.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_MASM.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_MASM.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_MASM.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_MASM.TabStop = True
		Me.Option_MASM.Visible = True
		Me.Option_MASM.Name = "Option_MASM"
		Me.Option_XIS_comu_OPR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_XIS_comu_OPR.Text = "XIS$COMUPRT/XIS$OPRMSG 形式"
		Me.Option_XIS_comu_OPR.Size = New System.Drawing.Size(225, 17)
		Me.Option_XIS_comu_OPR.Location = New System.Drawing.Point(16, 48)
		Me.Option_XIS_comu_OPR.TabIndex = 5
		Me.Option_XIS_comu_OPR.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_XIS_comu_OPR.BackColor = System.Drawing.SystemColors.Control
		Me.Option_XIS_comu_OPR.CausesValidation = True
		Me.Option_XIS_comu_OPR.Enabled = True
		Me.Option_XIS_comu_OPR.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_XIS_comu_OPR.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_XIS_comu_OPR.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_XIS_comu_OPR.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_XIS_comu_OPR.TabStop = True
		Me.Option_XIS_comu_OPR.Checked = False
		Me.Option_XIS_comu_OPR.Visible = True
		Me.Option_XIS_comu_OPR.Name = "Option_XIS_comu_OPR"
		Me.Frame_func.Text = "MSGID/MSG選択"
		Me.Frame_func.Size = New System.Drawing.Size(329, 105)
		Me.Frame_func.Location = New System.Drawing.Point(24, 88)
		Me.Frame_func.TabIndex = 1
		Me.Frame_func.BackColor = System.Drawing.SystemColors.Control
		Me.Frame_func.Enabled = True
		Me.Frame_func.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame_func.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame_func.Visible = True
		Me.Frame_func.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame_func.Name = "Frame_func"
		Me.Option_MSG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_MSG.Text = "MSG登録"
		Me.Option_MSG.Size = New System.Drawing.Size(209, 25)
		Me.Option_MSG.Location = New System.Drawing.Point(16, 56)
		Me.Option_MSG.TabIndex = 3
		Me.Option_MSG.Checked = True
		Me.Option_MSG.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_MSG.BackColor = System.Drawing.SystemColors.Control
		Me.Option_MSG.CausesValidation = True
		Me.Option_MSG.Enabled = True
		Me.Option_MSG.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_MSG.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_MSG.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_MSG.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_MSG.TabStop = True
		Me.Option_MSG.Visible = True
		Me.Option_MSG.Name = "Option_MSG"
		Me.Option_MSGID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_MSGID.Text = "MSGID登録(DEFINE名登録）"
		Me.Option_MSGID.Size = New System.Drawing.Size(193, 25)
		Me.Option_MSGID.Location = New System.Drawing.Point(16, 24)
		Me.Option_MSGID.TabIndex = 2
		Me.Option_MSGID.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.Option_MSGID.BackColor = System.Drawing.SystemColors.Control
		Me.Option_MSGID.CausesValidation = True
		Me.Option_MSGID.Enabled = True
		Me.Option_MSGID.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Option_MSGID.Cursor = System.Windows.Forms.Cursors.Default
		Me.Option_MSGID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Option_MSGID.Appearance = System.Windows.Forms.Appearance.Normal
		Me.Option_MSGID.TabStop = True
		Me.Option_MSGID.Checked = False
		Me.Option_MSGID.Visible = True
		Me.Option_MSGID.Name = "Option_MSGID"
		Me.xqt_MSGREG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.xqt_MSGREG.Text = "MSG/MSGID登録"
		Me.AcceptButton = Me.xqt_MSGREG
		Me.xqt_MSGREG.Size = New System.Drawing.Size(313, 49)
		Me.xqt_MSGREG.Location = New System.Drawing.Point(32, 352)
		Me.xqt_MSGREG.TabIndex = 0
		Me.xqt_MSGREG.BackColor = System.Drawing.SystemColors.Control
		Me.xqt_MSGREG.CausesValidation = True
		Me.xqt_MSGREG.Enabled = True
		Me.xqt_MSGREG.ForeColor = System.Drawing.SystemColors.ControlText
		Me.xqt_MSGREG.Cursor = System.Windows.Forms.Cursors.Default
		Me.xqt_MSGREG.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.xqt_MSGREG.TabStop = True
		Me.xqt_MSGREG.Name = "xqt_MSGREG"
		Me.Label1.Text = "NOTE: 入力ファイルは@ELT入力でなければなりません"
		Me.Label1.Size = New System.Drawing.Size(329, 25)
		Me.Label1.Location = New System.Drawing.Point(32, 312)
		Me.Label1.TabIndex = 9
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
		Me.Controls.Add(Command_cre_msg)
		Me.Controls.Add(Command_cre_msgid)
		Me.Controls.Add(Frame_detail)
		Me.Controls.Add(Frame_func)
		Me.Controls.Add(xqt_MSGREG)
		Me.Controls.Add(Label1)
		Me.Frame_detail.Controls.Add(Option_MASM)
		Me.Frame_detail.Controls.Add(Option_XIS_comu_OPR)
		Me.Frame_func.Controls.Add(Option_MSG)
		Me.Frame_func.Controls.Add(Option_MSGID)
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem(){Me.menu_CBLhtm, Me.menu_back})
		Me.menu_CBLhtm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem(){Me.menu_in_CBLhtm})
		Me.Controls.Add(MainMenu1)
		Me.MainMenu1.ResumeLayout(False)
		Me.Frame_detail.ResumeLayout(False)
		Me.Frame_func.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
