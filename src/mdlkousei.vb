' Declares a Windows Forms window whose menu items, text boxes, file list box, group box, check
' box, radio button, button and ActiveX status bar are public WithEvents fields, so handlers
' elsewhere in the class can attach with Handles clauses. The shared Main method is the program
' entry point and runs the message loop on the form's default instance. The constructor builds the
' base form and then calls InitializeComponent. Dispose releases the components container before
' the base form cleans up.
Option Strict Off
Option Explicit On
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class mdlkousei
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()

		'Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームは、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Components are released only on an explicit Dispose call, not when called from the
		' finalizer.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Runs on both paths, so the base form always releases its own handle and child controls.
		MyBase.Dispose(Disposing)
	End Sub

	'Visual Basic Form デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents menu_folder_SEL As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_fille_SEL As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_end As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_file As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_mdb_init As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_mdb_make_1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_mdb_make_2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_mdb_make As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_mdb_make2_2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_mdb_make2_4 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_mdb_make2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_mdb_edit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_mdb As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_KINOU_make As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_htm_make As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_htm_end As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_htm_idx As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_htm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_color_htm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents menu_ver As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents Text_CLIP As System.Windows.Forms.TextBox
	Public WithEvents Text_MDB As System.Windows.Forms.TextBox
	Public WithEvents File1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents Label_mdb As System.Windows.Forms.Label
	Public WithEvents Frame_mdb_file As System.Windows.Forms.GroupBox
	Public WithEvents Check_make_mdb As System.Windows.Forms.CheckBox
	''' <summary>
	''' This is an ActiveX wrapper, so the form depends on the COM status bar control being
	''' available.
	''' </summary>
	Public WithEvents StatusBar1 As AxComctlLib.AxStatusBar
	Public WithEvents Cmd_extMDB_update As System.Windows.Forms.Button
	Public WithEvents Option_ext_some As System.Windows.Forms.RadioButton

	''' <summary>
	''' A single-threaded apartment is required for Windows Forms and for hosting the ActiveX status
	''' bar.
	''' </summary>
	<STAThread()> _
	Public Shared Sub Main()
		' My.Forms creates the default instance on first access, and closing that form ends
		' Application.Run.
		Application.Run(My.Forms.mdlkousei)
	End Sub
#End Region
End Class
