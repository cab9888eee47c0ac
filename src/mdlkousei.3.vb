Partial Friend Class mdlkousei
	Inherits System.Windows.Forms.Form
	
	
	Private Sub make_HTM_TRAIL(ByRef idx_flg As Short)
		Dim j As Integer
		Dim str_alfa As String
		
		
		' Covers 36 pages, a to z then 0 to 9; idx_flg 1 gives names like "index-a".
		For j = Asc("a") To Asc("z")
			str_alfa = Chr(j)
			If idx_flg = 1 Then
				write_htm_trail(idx_flg, "index-" & str_alfa)
			Else
				write_htm_trail(idx_flg, str_alfa)
			End If
		Next 
		For j = Asc("0") To Asc("9")
			str_alfa = Chr(j)
			If idx_flg = 1 Then
				write_htm_trail(idx_flg, "index-" & str_alfa)
			Else
				write_htm_trail(idx_flg, str_alfa)
			End If
		Next 
		
	End Sub
	
	Private Sub make_HTM_HDR(ByRef idx_flg As Short)
		Dim j As Integer
		Dim str_alfa As String
		
		' Same 36 names and order as make_HTM_TRAIL.
		For j = Asc("a") To Asc("z")
			str_alfa = Chr(j)
			If idx_flg = 1 Then
				write_htm_hdr(idx_flg, "index-" & str_alfa)
			Else
				write_htm_hdr(idx_flg, str_alfa)
			End If
		Next 
		For j = Asc("0") To Asc("9")
			str_alfa = Chr(j)
			If idx_flg = 1 Then
				write_htm_hdr(idx_flg, "index-" & str_alfa)
			Else
				write_htm_hdr(idx_flg, str_alfa)
			End If
		Next 
	End Sub
	Public Sub Open_file_txt()
		' Switch to the file's directory so a bare File_name opens there, then return to the
		' application folder.
		ChDrive(fileio_File_dir)
		ChDir(fileio_File_dir)
		File_name = fileio_File_name
		Filenum = FreeFile()
		' Filenum is still open for input when this sub returns.
		FileOpen(Filenum, File_name, OpenMode.Input)
		ChDrive(My.Application.Info.DirectoryPath)
		ChDir(My.Application.Info.DirectoryPath)
	End Sub
End Class
