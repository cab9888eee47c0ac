' Loads the tool's startup options from the text file named by File_name_info. It fills shared
' counters, arrays and flags, and it also changes the visibility of this form's controls.
' get_option first resets every option to its default. If the file is absent, it writes a starter
' file holding skip positions, the printer page length, the viewer, the editor and the output
' folder. It then reads the file line by line and dispatches each KEY=value entry through one
' Select Case. A malformed entry sets PROG_ERR to 1 and returns, while a runtime error ends the
' whole application.
Partial Friend Class mdlkousei
	Inherits System.Windows.Forms.Form
	
	Public Sub get_option()
		Dim info_dir As String
		Dim a As String
		Dim b As String
		Dim c As String
		Dim pick_pos As Short
		Dim key_pos As Short
		
		
		' Any runtime error jumps to L1, which ends the program. Examples are a non-numeric value
		' reaching CShort/CInt, or more entries than an option array can hold.
		On Error GoTo L1
		' The counters are reset here, so repeated calls start from an empty list. Array slots
		' from an earlier call are simply overwritten from index 0.
		CSS_PATH = DF_CSS_Default_PATH
		DEL_IMPORT_MDL_cnt = 0
		DEL_KINOU_MDL_cnt = 0
		USE_PROF_MDL_cnt = 0
		OMIT_MAKE_EXPORT_cnt = 0
		http_ABS_Path_cnt = 0
		http_ABS_Path(0) = ""
		http_Nest_Path = ""
		http_Another_Path = ""
		LOG_LEVEL = 1
		Normal_Log_DEL = 1
		PARA_UNDER_LINE = "YES"
		Frame_mdb_ext.Visible = False
		Frame_reverse.Visible = False
		Frame_vb.Visible = False
		Low_Folder_out_path = ""
		BATCH_MDB_FILE_cnt = 0
		BATCH_MDB_FILE(0) = ""
		
		EXPORT_http_Path_cnt = 0
		EXPORT_http_Path_PATH(0) = ""
		TRACE_HDR_STRING_cnt = 0
		TRACE_HDR_A_NAME = ""
		Rename_ENTRY_TOP_chr_CNT = 0
		
		' Dir returns an empty string when the file does not exist, and only then is a default
		' file written. In each default line, the text after " ." is an inline note that the
		' parser drops. For "ELT-SKIP-POS=24   . @ELT..." the value read is "24".
		info_dir = Dir(File_name_info)
		If info_dir = "" Then
			Filenum_info = FreeFile
			FileOpen(Filenum_info, File_name_info, OpenMode.Output)
			PrintLine(Filenum_info, "ELT-SKIP-POS=24" & "   . @ELTから実際のコード開始位置調整")
			PrintLine(Filenum_info, "PLS-SKIP-POS=40" & "   . @PLSから実際のコード開始位置調整")
			PrintLine(Filenum_info, "UPLS-SKIP-POS=24" & "  . @UPLSから実際のコード開始位置調整")
			PrintLine(Filenum_info, "MASM-SKIP-POS=52" & "  . @MASMから実際のコード開始位置調整")
			PrintLine(Filenum_info, "UCOB-SKIP-POS=24" & "  . @UCOBから実際のコード開始位置調整")
			PrintLine(Filenum_info, "PRINTER-LINE-CNT-PER-PAGE=80" & " . ホストのプリンタ１ページあたりの行数")
			PrintLine(Filenum_info, "BRAUZA=C:\Program Files\Internet Explorer\IEXPLORE.EXE")
			PrintLine(Filenum_info, "TEXT-EDITOR=notepad.exe")
			PrintLine(Filenum_info, "OUTF-PRG=C:\temp" & "      . ショートカット時のCOB/PLUS/...の出力先")
			
			FileClose(Filenum_info)
			
		End If
		MSG_PARA_CNT = 0
		MSGID_PARA_CNT = 0
		
		menu_color_htm.Visible = False
		
		MDB_MAKE_EXTERNAL_flg = False
		
		initial_Check_ABS_path_val = 0
		initial_Check_comp_nest_lvl_val = 0
		
		' The file is reopened for input here. This covers the case where it was just created by
		' the block above.
		Filenum_info = FreeFile
		FileOpen(Filenum_info, File_name_info, OpenMode.Input)
		Dim para2 As String
		Do While Not EOF(Filenum_info)
			para2 = LineInput(Filenum_info)
			' The untrimmed raw line is kept in a, so every error message can show the offending
			' entry exactly as written.
			a = para2
			para2 = Trim(para2)
			' A line that is blank or starts with "." is treated as a comment and not dispatched.
			If Mid(para2, 1, 1) = "." Or para2 = "" Then
			Else
				' A " ." is appended, so a line without an inline note still ends in the
				' terminator. "LOG-LEVEL=HIGH" becomes "LOG-LEVEL=HIGH ." and yields key
				' "LOG-LEVEL" and value "HIGH". key_pos is shared by the two Text_pick calls that
				' follow.
				para2 = Trim(para2) & " ."
				key_pos = 1
				Dim para1 As String
				Dim para_para As String
				para1 = th.Text_pick(para2, "=", key_pos)
				para1 = Trim(para1)
				para1 = UCase(para1)
				para_para = th.Text_pick(para2, " .", key_pos)
				Dim para As String
				' para keeps the value's original case for paths and names. para_para is the
				' upper-cased copy used for keyword comparisons and for most stored codes.
				para = Trim(para_para)
				para_para = UCase(para)
				Select Case para1
				' These four list options each append one upper-cased value per line. The value
				' NONE empties the list by zeroing its count, so the entries on later lines refill
				' it from index 0.
				Case "DEL-IMPORT-MDL"
					If para_para = "NONE" Then
						DEL_IMPORT_MDL_cnt = 0
					Else
						DEL_IMPORT_MDL(DEL_IMPORT_MDL_cnt) = para_para
						DEL_IMPORT_MDL_cnt = DEL_IMPORT_MDL_cnt + 1
					End If
					
				Case "DEL-KINOU-MDL"
					If para_para = "NONE" Then
						DEL_KINOU_MDL_cnt = 0
					Else
						DEL_KINOU_MDL(DEL_KINOU_MDL_cnt) = para_para
						DEL_KINOU_MDL_cnt = DEL_KINOU_MDL_cnt + 1
					End If
				Case "USE-PROF-MDL"
					If para_para = "NONE" Then
						USE_PROF_MDL_cnt = 0
					Else
						USE_PROF_MDL(USE_PROF_MDL_cnt) = para_para
						USE_PROF_MDL_cnt = USE_PROF_MDL_cnt + 1
					End If
				Case "OMIT-MAKE-EXPORT"
					If para_para = "NONE" Then
						OMIT_MAKE_EXPORT_cnt = 0
					Else
						OMIT_MAKE_EXPORT(OMIT_MAKE_EXPORT_cnt) = para_para
						OMIT_MAKE_EXPORT_cnt = OMIT_MAKE_EXPORT_cnt + 1
					End If
				' Only HIGH gives level 3. Any other value, including a misspelling, falls back to
				' 1.
				Case "LOG-LEVEL"
					If para_para = "HIGH" Then
						LOG_LEVEL = 3
					Else
						LOG_LEVEL = 1
					End If
				Case "ELT-SKIP-POS"
					cls2200.ELT_SKIP_POS = CShort(para_para)
				Case "PLS-SKIP-POS"
					cls2200.PLS_SKIP_POS = CShort(para_para)
				Case "UPLS-SKIP-POS"
					cls2200.UPLS_SKIP_POS = CShort(para_para)
				Case "UCOB-SKIP-POS"
					cls2200.UCOB_SKIP_POS = CShort(para_para)
				Case "MASM-SKIP-POS"
					cls2200.MASM_SKIP_POS = CShort(para_para)
					
				Case "PRINTER-LINE-CNT-PER-PAGE"
					cls2200.Printer_Line_CNT_Per_Page = CInt(para_para)
					
				Case "TEXT-EDITOR"
					TEXT_EDITOR = para_para
					
				Case "BRAUZA"
					BRAUZA = para_para
				' Each line needs two comma-separated fields: a level and a path. If either field
				' is empty, loading stops with PROG_ERR = 1.
				Case DF_http_ABS_Path
					' Multi-field entries reset pick_pos to 1 and share it across the Text_pick
					' calls below. The "," appended after the last field lets that field be read
					' with the same delimiter.
					pick_pos = 1
					para = para & ","
					http_ABS_Path_lvl(http_ABS_Path_cnt) = th.Text_pick(para, ",", pick_pos)
					If http_ABS_Path_lvl(http_ABS_Path_cnt) = "" Then
						MsgBox("para error: field1; missing  " & a)
						PROG_ERR = 1
						Exit Sub
					Else
						http_ABS_Path(http_ABS_Path_cnt) = th.Text_pick(para, ",", pick_pos)
						If http_ABS_Path(http_ABS_Path_cnt) = "" Then
							MsgBox("para error: field2; missing   " & a)
							PROG_ERR = 1
							Exit Sub
						End If
					End If
					
					
					http_ABS_Path_cnt = http_ABS_Path_cnt + 1
				Case "HTTP-NEST-PATH"
					http_Nest_Path = para
				Case "HTTP-ANOTHER-PATH"
					http_Another_Path = para
					
				Case "PRODUCT"
					PARA_PRODUCT = para
				Case "MDB-HTM-COBOL"
					para_MDB_HTM_COBOL = para_para
				Case "MDB-HTM-PROG"
					para_MDB_HTM_PROG = para_para
				Case "MDB-HTM-JCL"
					para_MDB_JCL_PROG = para_para
				' Only EXTERNAL is accepted. Any other value shows a warning, but loading
				' continues and no error flag is set.
				Case "MDB-MAKE"
					If para_para = "EXTERNAL" Then
						MDB_MAKE_EXTERNAL_flg = True
						Frame_mdb_ext.Visible = True
						Cmd_extMDB_sel2.Visible = True
					Else
						MsgBox("para error:   " & a)
					End If
				' A MSGID line needs five fields. The third must be exactly BEF after
				' upper-casing. The count grows only when every field passes.
				Case "MSGID"
					pick_pos = 1
					para_para = para_para & ","
					MSGID_PARA_ELT(MSGID_PARA_CNT) = th.Text_pick(para_para, ",", pick_pos)
					If MSGID_PARA_ELT(MSGID_PARA_CNT) = "" Then
						MsgBox("para error: field1  " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					MSGID_PARA_DEFINE(MSGID_PARA_CNT) = th.Text_pick(para_para, ",", pick_pos)
					If MSGID_PARA_DEFINE(MSGID_PARA_CNT) = "" Then
						MsgBox("para error: field2 " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					b = th.Text_pick(para_para, ",", pick_pos)
					If b <> "BEF" Then
						MsgBox("para error: field3 " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					MSGID_PARA_KEY(MSGID_PARA_CNT) = th.Text_pick(para_para, ",", pick_pos)
					If MSGID_PARA_KEY(MSGID_PARA_CNT) = "" Then
						MsgBox("para error: field4 " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					MSGID_PARA_EDIT(MSGID_PARA_CNT) = th.Text_pick(para_para, ",", pick_pos)
					If MSGID_PARA_EDIT(MSGID_PARA_CNT) = "" Then
						MsgBox("para error: field5 " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					MSGID_PARA_CNT = MSGID_PARA_CNT + 1
					
				' A MSG line needs three non-empty fields: the element, the search start and the
				' message-id key.
				Case "MSG"
					pick_pos = 1
					para_para = para_para & ","
					MSG_PARA_ELT(MSG_PARA_CNT) = th.Text_pick(para_para, ",", pick_pos)
					If MSG_PARA_ELT(MSG_PARA_CNT) = "" Then
						MsgBox("para error: field1  " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					MSG_PARA_SRCH_START(MSG_PARA_CNT) = th.Text_pick(para_para, ",", pick_pos)
					If MSG_PARA_SRCH_START(MSG_PARA_CNT) = "" Then
						MsgBox("para error: field2 " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					MSG_PARA_MSGID_KEY(MSG_PARA_CNT) = th.Text_pick(para_para, ",", pick_pos)
					If MSG_PARA_MSGID_KEY(MSG_PARA_CNT) = "" Then
						MsgBox("para error: field3 " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					MSG_PARA_CNT = MSG_PARA_CNT + 1
				' MSG-EDIT-DEF ends the application immediately. MSG-EDIT, below, only flags the
				' error and returns.
				Case "MSG-EDIT-DEF"
					MsgBox("サポートされなくなったパラメタです:MSG-EDIT-DEF")
					End
				Case "MSG-EDIT"
					MsgBox("サポートされなくなったパラメタです:MSG-EDIT")
					PROG_ERR = 1
					Exit Sub
				Case "XLS-DEBUG"
					If para_para = "ON" Then
						XLS_DEBUG = 1
					Else
						XLS_DEBUG = 0
					End If
				Case "NORMAL-LOG-DEL"
					If para_para = "NO" Then
						Normal_Log_DEL = 0
					Else
						Normal_Log_DEL = 1
					End If
				' The output path is taken only while Fileio_out_path is still empty. So a value
				' set before this call, or the first plain OUTF-PRG line, wins. A leading "#"
				' stores the rest in Low_Folder_out_path instead: "#sub" gives "sub". Because
				' Fileio_out_path stays empty in that case, later OUTF-PRG lines are still
				' applied.
				Case "OUTF-PRG"
					If Fileio_out_path = "" Then
						If Mid(para, 1, 1) = "#" Then 
							Low_Folder_out_path = Microsoft.VisualBasic.Right(para, Len(para) - 1)
						Else
							Fileio_out_path = para
						End If
					End If
				Case "OUTF-RUNSTREAM"
					Fileio_out_path_runstream = para
				Case DF_BATCH_MDB_FILE
					pick_pos = 1
					para = para & ","
					BATCH_MDB_FILE_lvl(BATCH_MDB_FILE_cnt) = th.Text_pick(para, ",", pick_pos)
					If BATCH_MDB_FILE_lvl(BATCH_MDB_FILE_cnt) = "" Then
						MsgBox("para error: field1; missing  " & a)
						PROG_ERR = 1
						Exit Sub
					Else
						BATCH_MDB_FILE(BATCH_MDB_FILE_cnt) = th.Text_pick(para, ",", pick_pos)
						If BATCH_MDB_FILE(BATCH_MDB_FILE_cnt) = "" Then
							MsgBox("para error: field2; missing   " & a)
							PROG_ERR = 1
							Exit Sub
						End If
					End If
					
					BATCH_MDB_FILE_cnt = BATCH_MDB_FILE_cnt + 1
				' A value containing a backslash is rejected with a warning. CSS_PATH then keeps
				' its previous value, which the message shows as the accepted form.
				Case "CSS"
					Dim bs_pos As Short
					bs_pos = InStr(para, "\")
					If bs_pos Then
						MsgBox("CSSパラメタには\マークは使えません。正しい形式: CSS=" & CSS_PATH)
					Else
						CSS_PATH = para
					End If
				' Each field must compare between "A" and "Z" as a string. This is a string
				' comparison, not a length check, so "AB" also passes.
				Case "RENAME-ENTRY-TOP-CHR"
					pick_pos = 1
					para = para & ","
					Rename_ENTRY_TOP_chr_L(Rename_ENTRY_TOP_chr_CNT) = th.Text_pick(para, ",", pick_pos)
					If Rename_ENTRY_TOP_chr_L(Rename_ENTRY_TOP_chr_CNT) >= "A" And Rename_ENTRY_TOP_chr_L(Rename_ENTRY_TOP_chr_CNT) <= "Z" Then
					Else
						MsgBox("para error: field1; AからZを指定してください  " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					Rename_ENTRY_TOP_chr_R(Rename_ENTRY_TOP_chr_CNT) = th.Text_pick(para, ",", pick_pos)
					If Rename_ENTRY_TOP_chr_R(Rename_ENTRY_TOP_chr_CNT) >= "A" And Rename_ENTRY_TOP_chr_R(Rename_ENTRY_TOP_chr_CNT) <= "Z" Then
					Else
						MsgBox("para error: field1; AからZを指定してください  " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					Rename_ENTRY_TOP_chr_CNT = Rename_ENTRY_TOP_chr_CNT + 1
				' A line needs three fields: level, path and extension. A path beginning with HTTP
				' in any case is typed "HTTP" and gets a trailing "/". Any other path gets a
				' trailing "\". For example, "D:\exp" is stored as "D:\exp\".
				Case DF_EXPORT_http_Path
					pick_pos = 1
					para = para & ","
					EXPORT_http_Path_lvl(EXPORT_http_Path_cnt) = th.Text_pick(para, ",", pick_pos)
					If EXPORT_http_Path_lvl(EXPORT_http_Path_cnt) = "" Then
						MsgBox("para error: field1;  " & a)
						PROG_ERR = 1
						Exit Sub
					Else
						EXPORT_http_Path_PATH(EXPORT_http_Path_cnt) = th.Text_pick(para, ",", pick_pos)
						If EXPORT_http_Path_PATH(EXPORT_http_Path_cnt) = "" Then
							MsgBox("para error: field2 " & a)
							PROG_ERR = 1
							Exit Sub
						End If
						c = EXPORT_http_Path_PATH(EXPORT_http_Path_cnt)
						c = UCase(c)
						If Mid(c, 1, 4) = "HTTP" Then
							EXPORT_http_Path_TYPE(EXPORT_http_Path_cnt) = "HTTP"
							If Mid(c, Len(c), 1) <> "/" Then
								EXPORT_http_Path_PATH(EXPORT_http_Path_cnt) = EXPORT_http_Path_PATH(EXPORT_http_Path_cnt) & "/"
							End If
						Else
							EXPORT_http_Path_TYPE(EXPORT_http_Path_cnt) = ""
							If Mid(c, Len(c), 1) <> "\" Then
								EXPORT_http_Path_PATH(EXPORT_http_Path_cnt) = EXPORT_http_Path_PATH(EXPORT_http_Path_cnt) & "\"
							End If
						End If
						
						
						EXPORT_http_Path_KAKU(EXPORT_http_Path_cnt) = th.Text_pick(para, ",", pick_pos)
						If EXPORT_http_Path_KAKU(EXPORT_http_Path_cnt) = "" Then
							MsgBox("para error: field3; 拡張子が必要です htm/txt/html... " & a)
							PROG_ERR = 1
							Exit Sub
						End If
					End If
					
					EXPORT_http_Path_cnt = EXPORT_http_Path_cnt + 1
				Case "UNDER-LINE"
					PARA_UNDER_LINE = para_para
					
				' The first field names the option and the second is converted with CShort, so a
				' non-numeric value ends the program through L1. Unknown names only show a
				' warning. "****TBD**" is accepted silently.
				Case "OPTION-INITIAL"
					pick_pos = 1
					para_para = para_para & ","
					
					c = th.Text_pick(para_para, ",", pick_pos)
					
					Select Case c
						Case "CHECK_ABS_PATH"
							initial_Check_ABS_path_val = CShort(th.Text_pick(para_para, ",", pick_pos))
						Case "CHECK_COMP_NEST_LVL"
							initial_Check_comp_nest_lvl_val = CShort(th.Text_pick(para_para, ",", pick_pos))
						Case "****TBD**"
						Case Else
							MsgBox("OPTION-INITIALのパラメタが未登録です " & a)
					End Select
					
				' Only one TRACE-HDR-STRING line is allowed. Its second field may be neither empty
				' nor "0".
				Case "TRACE-HDR-STRING"
					If TRACE_HDR_STRING_cnt >= 1 Then
						MsgBox("para error: this para must be only one " & a)
						PROG_ERR = 1
						Exit Sub
					End If
					
					pick_pos = 1
					para = para & ","
					TRACE_HDR_STRING(TRACE_HDR_STRING_cnt) = th.Text_pick(para, ",", pick_pos)
					If TRACE_HDR_STRING(TRACE_HDR_STRING_cnt) = "" Then
						MsgBox("para error: field1; error  " & a)
						PROG_ERR = 1
						Exit Sub
					Else
						TRACE_HDR_STRING_pos(TRACE_HDR_STRING_cnt) = th.Text_pick(para, ",", pick_pos)
						If TRACE_HDR_STRING_pos(TRACE_HDR_STRING_cnt) = "" Or TRACE_HDR_STRING_pos(TRACE_HDR_STRING_cnt) = "0" Then
							MsgBox("para error: field2; error   " & a)
							PROG_ERR = 1
							Exit Sub
						End If
					End If
					
					TRACE_HDR_STRING_cnt = TRACE_HDR_STRING_cnt + 1
					
				Case "TRACE-HDR-A-NAME"
					TRACE_HDR_A_NAME = para
					
				' Entries can only make controls visible, never hide them. FRAME_REF_MSG sets a
				' flag instead of a control, and an unknown name is ignored without a message.
				Case "VISIBLE"
					Select Case para_para
						Case "OPTION_PLUS_EXT"
							Option_plus_ext.Visible = True
						Case "OPTION_COBOL"
							Option_cobol.Visible = True
						Case "OPTION_PLUS_INT"
							Option_plus_int.Visible = True
						Case "OPTION_VB"
							Option_vb.Visible = True
						Case "PROG_TO_XLS"
							prog_to_xls.Visible = True
						Case "MENU_FILE"
							menu_file.Visible = True
						Case "MENU_MDB"
							menu_mdb.Visible = True
						Case "MENU_HTM"
							menu_htm.Visible = True
						Case "COMMAND_MSGREG"
							Command_MSGREG.Visible = True
						Case "FRAME_REF_MSG"
							PARA_Frame_REF_MSG = True
						Case "MENU_COLOR"
							menu_color_htm.Visible = True
						Case "FRAME_VB"
							Frame_vb.Visible = True
						Case "FRAME_MDB_EXT"
							Frame_mdb_ext.Visible = True
						Case "FRAME_REVERSE"
							Frame_reverse.Visible = True
						Case Else
					End Select
					
				' An unknown key shows a warning, and reading continues with the next line.
				Case Else
					MsgBox("パラメタ未定義 " & a)
			End Select
			End If
			' A line starting with "@" ends the reading. It has already gone through the dispatch
			' above, so it is still processed as an entry first.
			If Mid(para2, 1, 1) = "@" Then
				Exit Do
			End If
			
		Loop 
		FileClose(Filenum_info)
		' This check runs after the whole file is read, so the order of the MDB-HTM lines does not
		' matter. If either equals DF_MDB_USE, the MDB checkbox is forced on and hidden, and the
		' MDB file frame is shown.
		If para_MDB_HTM_PROG = DF_MDB_USE Or para_MDB_HTM_COBOL = DF_MDB_USE Then
			Check_make_mdb.CheckState = System.Windows.Forms.CheckState.Checked
			Check_make_mdb.Visible = False
			Frame_mdb_file.Visible = True
		End If
		
		' Exit Sub keeps the normal path from falling into the error handler.
		Exit Sub
		
L1: 
		' Error 9, a subscript out of range, is reported as too many entries for that parameter.
		' Every error path here ends the application with End, after showing the raw line held in
		' a.
		If Err.Number = 9 Then
			MsgBox("次のパラメタでエラーが発生しました。指定数が多すぎます。" & "　" & a)
		Else
			MsgBox("次のパラメタでエラーが発生しました。" & "　" & a & "エラー番号 Err.Number=" & Err.Number)
		End If
		
		End
		
	End Sub
End Class
