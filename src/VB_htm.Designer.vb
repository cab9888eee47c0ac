Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class VB_htm
	Inherits System.Windows.Forms.Form
	Public ToolTip1 As System.Windows.Forms.ToolTip

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

	'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
    Public WithEvents menu_in_VBhtm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_out_VBhtm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_VBhtm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_back As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents xqt_VB_htm As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(VB_htm))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.menu_VBhtm = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_in_VBhtm = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_out_VBhtm = New System.Windows.Forms.ToolStripMenuItem
        Me.menu_back = New System.Windows.Forms.ToolStripMenuItem

        Me.xqt_VB_htm = New System.Windows.Forms.Button
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "VBプログラムからＨＴＭ作成"
        Me.ClientSize = New System.Drawing.Size(276, 169)
        Me.Location = New System.Drawing.Point(204, 309)
        Me.Icon = CType(resources.GetObject("VB_htm.Icon"), System.Drawing.Icon)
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
        Me.Name = "VB_htm"
        Me.menu_VBhtm.Name = "menu_VBhtm"
        Me.menu_VBhtm.Text = "フォルダ選択"
        Me.menu_VBhtm.Checked = False
        Me.menu_VBhtm.Enabled = True
        Me.menu_VBhtm.Visible = True
        Me.menu_in_VBhtm.Name = "menu_in_VBhtm"
        Me.menu_in_VBhtm.Text = "入力フォルダ"
        Me.menu_in_VBhtm.Checked = False
        Me.menu_in_VBhtm.Enabled = True
        Me.menu_in_VBhtm.Visible = True
        Me.menu_out_VBhtm.Name = "menu_out_VBhtm"
        Me.menu_out_VBhtm.Text = "出力フォルダ"
        Me.menu_out_VBhtm.Checked = False
        Me.menu_out_VBhtm.Enabled = True
        Me.menu_out_VBhtm.Visible = True
        Me.menu_back.Name = "menu_back"
        Me.menu_back.Text = "戻る"
        Me.menu_back.Checked = False
        Me.menu_back.Enabled = True
        Me.menu_back.Visible = True

        Me.xqt_VB_htm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.xqt_VB_htm.Text = "HTM作成"
        Me.xqt_VB_htm.Size = New System.Drawing.Size(201, 57)
        Me.xqt_VB_htm.Location = New System.Drawing.Point(40, 88)
        Me.xqt_VB_htm.TabIndex = 0
        Me.xqt_VB_htm.BackColor = System.Drawing.SystemColors.Control
        Me.xqt_VB_htm.CausesValidation = True
        Me.xqt_VB_htm.Enabled = True
        Me.xqt_VB_htm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.xqt_VB_htm.Cursor = System.Windows.Forms.Cursors.Default
        Me.xqt_VB_htm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.xqt_VB_htm.TabStop = True
        Me.xqt_VB_htm.Name = "xqt_VB_htm"
        Me.Controls.Add(xqt_VB_htm)
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem(){Me.menu_VBhtm, Me.menu_back})

        Me.menu_VBhtm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem(){Me.menu_in_VBhtm, Me.menu_out_VBhtm})
        Me.Controls.Add(MainMenu1)
        Me.MainMenu1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
