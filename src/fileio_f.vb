' A file-picker dialog lets the user browse drives and folders, then stores the chosen files,
' their count and the current folder in shared variables for input or output, as fileio_which
' selects. Loading applies and clears the checkbox flags, then runs the drive and folder handlers
' so the lists and the process working directory match. OK publishes the results. Cancel closes
' without changing them.
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class fileio_f
	Inherits System.Windows.Forms.Form
	
	Private Sub Check_file_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check_File.CheckStateChanged
		If Check_File.CheckState = System.Windows.Forms.CheckState.Checked Then
		End If
	End Sub
	
	Private Sub Commandcancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles commandcancel.Click
		
		Me.Close()
		
	End Sub
	
	Private Sub commandok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles commandok.Click
        Dim i As Integer
		
		SORTListfile.Items.Clear()
		' The limit counts every file in the folder, even when only a few are selected.
		If Fileselect.Items.count > 9999 Then
			MsgBox("最大ファイル数は9999です")
			Exit Sub
		End If
		If fileio_which = "IN" Then
			For i = 0 To Fileselect.Items.count - 1
				' When checked, only highlighted files are copied. Otherwise the whole folder is
				' taken. For "OUT" nothing is added, so fileio_out_cnt becomes 0.
				If Check_File.CheckState = System.Windows.Forms.CheckState.Checked Then
					If Fileselect.GetSelected(i) Then
						SORTListfile.Items.Add(Fileselect.Items(i))
					End If
				Else
					SORTListfile.Items.Add(Fileselect.Items(i))
				End If
			Next i
		End If
		For i = 0 To SORTListfile.Items.count - 1
			If fileio_which = "IN" Then
                Fileio_in_list(i) = VB6.GetItemString(SORTListfile, i)
			End If
		Next i
		If fileio_which = "IN" Then
			fileio_in_cnt = SORTListfile.Items.count
			' CurDir returns the folder set by ChDir in Dirselect_Change.
			fileio_in_path = CurDir
		Else
			fileio_out_cnt = SORTListfile.Items.count
			fileio_out_path = CurDir
		End If
		
		Me.Close()
	End Sub
	
	Private Sub Dirselect_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dirselect.Change
		Fileselect.Path = Dirselect.Path
		' ChDir changes the working directory for the whole process. commandok_Click later reads
		' it back through CurDir.
		ChDir(Dirselect.Path)
	End Sub
	
	Private Sub driveselect_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles driveselect.SelectedIndexChanged
		Dirselect.Path = driveselect.Drive
		ChDrive(driveselect.Drive)
	End Sub
	
	Private Sub Fileselect_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Fileselect.SelectedIndexChanged
		
	End Sub
	
	Private Sub fileio_f_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		If fileio_f_Check_File_Value = 1 Then
			Check_File.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			Check_File.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		If fileio_f_Check_File_enabled = 1 Then
			Check_File.Enabled = False
		Else
			Check_File.Enabled = True
		End If
		' Both flags are cleared after use, so a caller must set them again before each showing.
		fileio_f_Check_File_Value = 0
		fileio_f_Check_File_enabled = 0
		If fileio_which = "OUT" Then
			Check_File.Visible = False
		Else
			Check_File.Visible = True
		End If
		driveselect_SelectedIndexChanged(driveselect, New System.EventArgs())
		Dirselect_Change(Dirselect, New System.EventArgs())
	End Sub
	
	Private Sub fileio_f_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		Dirselect.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) * 0.45)
		' On an 800-pixel form, each list is 360 pixels wide. The file list starts 360 pixels plus
		' 10 twips right of Dirselect.
		Fileselect.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Dirselect.Left) + VB6.PixelsToTwipsX(Me.Width) * 0.45 + 10)
		Fileselect.Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) * 0.45)
    End Sub
End Class
