<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fileio_f
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
    Public WithEvents Check_File As System.Windows.Forms.CheckBox
    Public WithEvents SORTListfile As System.Windows.Forms.ListBox
    Public WithEvents driveselect As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Public WithEvents Fileselect As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents Dirselect As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Public WithEvents commandok As System.Windows.Forms.Button
    Public WithEvents commandcancel As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fileio_f))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Check_File = New System.Windows.Forms.CheckBox()
        Me.SORTListfile = New System.Windows.Forms.ListBox()
        Me.driveselect = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox()
        Me.Fileselect = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox()
        Me.Dirselect = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox()
        Me.commandok = New System.Windows.Forms.Button()
        Me.commandcancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "フォルダ選択"
        Me.ClientSize = New System.Drawing.Size(620, 321)
        Me.Location = New System.Drawing.Point(204, 290)
        Me.Icon = CType(resources.GetObject("fileio_f.Icon"), System.Drawing.Icon)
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
        Me.Name = "fileio_f"
        Me.Check_File.Text = "ファイル個別選択"
        Me.Check_File.Size = New System.Drawing.Size(129, 17)
        Me.Check_File.Location = New System.Drawing.Point(200, 32)
        Me.Check_File.TabIndex = 6
        Me.Check_File.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Check_File.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Check_File.BackColor = System.Drawing.SystemColors.Control
        Me.Check_File.CausesValidation = True
        Me.Check_File.Enabled = True
        Me.Check_File.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check_File.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check_File.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check_File.Appearance = System.Windows.Forms.Appearance.Normal
        Me.Check_File.TabStop = True
        Me.Check_File.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.Check_File.Visible = True
        Me.Check_File.Name = "Check_File"
        Me.SORTListfile.Enabled = False
        Me.SORTListfile.Size = New System.Drawing.Size(153, 31)
        Me.SORTListfile.Location = New System.Drawing.Point(376, 24)
        Me.SORTListfile.Sorted = True
        Me.SORTListfile.TabIndex = 5
        Me.SORTListfile.Visible = False
        Me.SORTListfile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SORTListfile.BackColor = System.Drawing.SystemColors.Window
        Me.SORTListfile.CausesValidation = True
        Me.SORTListfile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SORTListfile.IntegralHeight = True
        Me.SORTListfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.SORTListfile.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.SORTListfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SORTListfile.TabStop = True
        Me.SORTListfile.MultiColumn = False
        Me.SORTListfile.Name = "SORTListfile"
        Me.driveselect.Size = New System.Drawing.Size(153, 20)
        Me.driveselect.Location = New System.Drawing.Point(16, 24)
        Me.driveselect.TabIndex = 4
        Me.driveselect.BackColor = System.Drawing.SystemColors.Window
        Me.driveselect.CausesValidation = True
        Me.driveselect.Enabled = True
        Me.driveselect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.driveselect.Cursor = System.Windows.Forms.Cursors.Default
        Me.driveselect.TabStop = True
        Me.driveselect.Visible = True
        Me.driveselect.Name = "driveselect"
        Me.Fileselect.BackColor = System.Drawing.Color.White
        Me.Fileselect.Size = New System.Drawing.Size(377, 222)
        Me.Fileselect.Location = New System.Drawing.Point(216, 72)
        Me.Fileselect.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.Fileselect.TabIndex = 0
        Me.Fileselect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Fileselect.Archive = True
        Me.Fileselect.CausesValidation = True
        Me.Fileselect.Enabled = True
        Me.Fileselect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Fileselect.Hidden = False
        Me.Fileselect.Cursor = System.Windows.Forms.Cursors.Default
        Me.Fileselect.Normal = True
        Me.Fileselect.Pattern = "*.*"
        Me.Fileselect.ReadOnly = True
        Me.Fileselect.System = False
        Me.Fileselect.TabStop = True
        Me.Fileselect.TopIndex = 0
        Me.Fileselect.Visible = True
        Me.Fileselect.Name = "Fileselect"
        Me.Dirselect.Size = New System.Drawing.Size(153, 100)
        Me.Dirselect.Location = New System.Drawing.Point(16, 64)
        Me.Dirselect.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Dirselect.TabIndex = 3
        Me.Dirselect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Dirselect.BackColor = System.Drawing.SystemColors.Window
        Me.Dirselect.CausesValidation = True
        Me.Dirselect.Enabled = True
        Me.Dirselect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dirselect.TabStop = True
        Me.Dirselect.Visible = True
        Me.Dirselect.Name = "Dirselect"
        Me.commandok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.commandok.Text = "了解"
        Me.AcceptButton = Me.commandok
        Me.commandok.Size = New System.Drawing.Size(177, 65)
        Me.commandok.Location = New System.Drawing.Point(16, 184)
        Me.commandok.TabIndex = 2
        Me.commandok.BackColor = System.Drawing.SystemColors.Control
        Me.commandok.CausesValidation = True
        Me.commandok.Enabled = True
        Me.commandok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.commandok.Cursor = System.Windows.Forms.Cursors.Default
        Me.commandok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.commandok.TabStop = True
        Me.commandok.Name = "commandok"
        Me.commandcancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.commandcancel.Text = "取り消し"
        Me.commandcancel.Size = New System.Drawing.Size(129, 25)
        Me.commandcancel.Location = New System.Drawing.Point(32, 272)
        Me.commandcancel.TabIndex = 1
        Me.commandcancel.BackColor = System.Drawing.SystemColors.Control
        Me.commandcancel.CausesValidation = True
        Me.commandcancel.Enabled = True
        Me.commandcancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.commandcancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.commandcancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.commandcancel.TabStop = True
        Me.commandcancel.Name = "commandcancel"
        Me.Controls.Add(Check_File)
        Me.Controls.Add(SORTListfile)
        Me.Controls.Add(driveselect)
        Me.Controls.Add(Fileselect)
        Me.Controls.Add(Dirselect)
        Me.Controls.Add(commandok)
        Me.Controls.Add(commandcancel)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
