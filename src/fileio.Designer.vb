<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fileio
#Region "Windows フォーム デザイナ生成コード "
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
	Public WithEvents driveselect As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents Fileselect As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents Dirselect As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Public WithEvents commandok As System.Windows.Forms.Button
    Public WithEvents commandcancel As System.Windows.Forms.Button
    Public WithEvents textfileio As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fileio))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.driveselect = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.Fileselect = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.Dirselect = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.commandok = New System.Windows.Forms.Button
        Me.commandcancel = New System.Windows.Forms.Button
        Me.textfileio = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'fileio
        '
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ファイル名入力"
        Me.ClientSize = New System.Drawing.Size(549, 271)
        Me.Location = New System.Drawing.Point(49, 140)
        Me.Icon = CType(resources.GetObject("fileio.Icon"), System.Drawing.Icon)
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
        Me.Name = "fileio"
        '
        'driveselect
        '
        Me.driveselect.Size = New System.Drawing.Size(153, 20)
        Me.driveselect.Location = New System.Drawing.Point(24, 104)
        Me.driveselect.TabIndex = 6
        Me.driveselect.BackColor = System.Drawing.SystemColors.Window
        Me.driveselect.CausesValidation = True
        Me.driveselect.Enabled = True
        Me.driveselect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.driveselect.Cursor = System.Windows.Forms.Cursors.Default
        Me.driveselect.TabStop = True
        Me.driveselect.Visible = True
        Me.driveselect.Name = "driveselect"
        '
        'Fileselect
        '
        Me.Fileselect.Size = New System.Drawing.Size(321, 102)
        Me.Fileselect.Location = New System.Drawing.Point(216, 120)
        Me.Fileselect.TabIndex = 5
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
        Me.Fileselect.Visible = True
        Me.Fileselect.Name = "Fileselect"
        '
        'Dirselect
        '
        Me.Dirselect.Size = New System.Drawing.Size(153, 100)
        Me.Dirselect.Location = New System.Drawing.Point(24, 160)
        Me.Dirselect.TabIndex = 3
        Me.Dirselect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Dirselect.BackColor = System.Drawing.SystemColors.Window
        Me.Dirselect.CausesValidation = True
        Me.Dirselect.Enabled = True
        Me.Dirselect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dirselect.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dirselect.TabStop = True
        Me.Dirselect.Visible = True
        Me.Dirselect.Name = "Dirselect"
        '
        'commandok
        '
        Me.commandok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.commandok.Text = "了解"
        Me.commandok.Size = New System.Drawing.Size(217, 41)
        Me.commandok.Location = New System.Drawing.Point(296, 16)
        Me.commandok.TabIndex = 2
        Me.commandok.BackColor = System.Drawing.SystemColors.Control
        Me.commandok.CausesValidation = True
        Me.commandok.Enabled = True
        Me.commandok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.commandok.Cursor = System.Windows.Forms.Cursors.Default
        Me.commandok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.commandok.TabStop = True
        Me.commandok.Name = "commandok"
        '
        'commandcancel
        '
        Me.commandcancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.commandcancel.Text = "取り消し"
        Me.commandcancel.Size = New System.Drawing.Size(145, 33)
        Me.commandcancel.Location = New System.Drawing.Point(368, 72)
        Me.commandcancel.TabIndex = 1
        Me.commandcancel.BackColor = System.Drawing.SystemColors.Control
        Me.commandcancel.CausesValidation = True
        Me.commandcancel.Enabled = True
        Me.commandcancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.commandcancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.commandcancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.commandcancel.TabStop = True
        Me.commandcancel.Name = "commandcancel"
        '
        'textfileio
        '
        Me.textfileio.AutoSize = False
        Me.textfileio.Size = New System.Drawing.Size(145, 33)
        Me.textfileio.Location = New System.Drawing.Point(24, 32)
        Me.textfileio.TabIndex = 0
        Me.textfileio.Text = "*.*"
        Me.textfileio.AcceptsReturn = True
        Me.textfileio.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.textfileio.BackColor = System.Drawing.SystemColors.Window
        Me.textfileio.CausesValidation = True
        Me.textfileio.Enabled = True
        Me.textfileio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.textfileio.HideSelection = True
        Me.textfileio.ReadOnly = False
        Me.textfileio.MaxLength = 0
        Me.textfileio.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textfileio.MultiLine = False
        Me.textfileio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.textfileio.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.textfileio.TabStop = True
        Me.textfileio.Visible = True
        Me.textfileio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.textfileio.Name = "textfileio"
        '
        'Label1
        '
        Me.Label1.Text = "ファイル名"
        Me.Label1.Size = New System.Drawing.Size(177, 17)
        Me.Label1.Location = New System.Drawing.Point(24, 8)
        Me.Label1.TabIndex = 4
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
        'fileio
        '
        Me.Controls.Add(driveselect)
        Me.Controls.Add(Fileselect)
        Me.Controls.Add(Dirselect)
        Me.Controls.Add(commandok)
        Me.Controls.Add(commandcancel)
        Me.Controls.Add(textfileio)
        Me.Controls.Add(Label1)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
