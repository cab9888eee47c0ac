''' <summary>
''' Converts COBOL source files into HTML pages with links and colouring. The Load handler sets the
''' MDB and XIS options from shared parameters, and the menu items choose the input and output
''' paths. The run button checks those paths, reloads the colour INI settings, reopens the log and
''' opens the MDB when it is enabled. It then loops over Fileio_in_list and skips any file whose MDB
''' entry is missing or not accepted by Elt_COB_chk. Each remaining file is opened twice: once for
''' read_PERFORM_AND_CALL, and again while CBL_by_1file writes the page. CBL_by_1file works only
''' through the shared Filenum, Filenum_out and File_name_out, so both files must be open before it
''' is called.
''' </summary>
Friend Class CBL_htm
	Inherits System.Windows.Forms.Form
	'*------------------------------------------------------------------------*
	'* CBL_htm.frm
	'*------------------------------------------------------------------------*
	'* DESCRIPTION
	'* COBOLプログラムから ＨＴＭ作成
	'*------------------------------------------------------------------------*
	'*
	Dim File_name_out As String
	''' <summary>
	''' Handle of the current .htm output file. The run loop opens it and CBL_by_1file writes to it,
	''' since that function has no parameter for the output file.
	''' </summary>
	Dim Filenum_out As Short
	Private Sub CBL_htm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' When COMMAND_FUNC is empty, both paths are cleared, so the user must pick them again
		' through the menus. Otherwise, paths already set are kept.
		If COMMAND_FUNC = "" Then
			Fileio_in_path = ""
			Fileio_out_path = ""
		End If
		
		' Any value other than DF_MDB_USE turns MDB use off, and MDB_HTM_USE then also decides
		' whether Check_mdb can be clicked.
		If para_MDB_HTM_PROG = DF_MDB_USE Then
			MDB_HTM_USE = DF_MDB_USE
		Else
			MDB_HTM_USE = DF_MDB_NOTUSE
		End If
		
		' The XIS box is checked only for product XIS. For other products it is hidden but keeps
		' its designer state, and that state is still passed to read_PERFORM_AND_CALL.
		If PARA_PRODUCT = "XIS" Then
			Check_sp_XIS.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			Check_sp_XIS.Visible = False
		End If
		If MDB_HTM_USE = DF_MDB_USE Then
			Check_mdb.Enabled = True
		Else
			Check_mdb.Enabled = False
		End If
		
	End Sub
	
	Sub menu_back_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_back.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Both menu items show the same dialog, fileio_f. Fileio_which is set first so the value is in
	''' place when the dialog runs.
	''' </summary>
	Sub menu_in_CBLhtm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_in_CBLhtm.Click
		Fileio_which = "IN"
		fileio_f.ShowDialog()
	End Sub
	
	Sub menu_out_CBLhtm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_out_CBLhtm.Click
		Fileio_which = "OUT"
		fileio_f.ShowDialog()
	End Sub
	
	Sub xqt_CBL_htm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xqt_CBL_htm.Click
		Dim i As Integer
		Dim dt_CBL_htm As Object
		Dim result As String
		Dim RC As Short
		Dim Wstring As String
		Dim err_flag As Integer
		Dim File_sts As Short
		Dim WIMPEXP As String
		Dim File_sts_tmp As Short
		Dim File_sts_end As Short
		Dim RC_int As Integer
		
		err_flag = 0
		WIMPEXP = ""
		
		' set_Fileio_out_path runs before the checks below, so they test the path it leaves.
		Call set_Fileio_out_path
		
		If Fileio_in_path = "" Then
			MsgBox("入力ファイルを選択してください")
			Exit Sub
		End If
		If Fileio_out_path = "" Then
			MsgBox("出力フォルダを選択してください")
			Exit Sub
		End If
		' This is a plain string comparison, so two paths that differ only in case or a trailing
		' backslash are treated as different.
		If Fileio_in_path = Fileio_out_path Then
			MsgBox("入力と出力のフォルダを分けてください")
			Exit Sub
		End If
		
		'処理開始時間
		dt_CBL_htm = TimeOfDay
		
		'フォルダの移動
		ChDrive(My.Application.Info.DirectoryPath)
		' Any relative path used later, such as for the INI or the log, resolves against the
		' application folder.
		ChDir(My.Application.Info.DirectoryPath)
		
		'INI file を取得し直し
		Call Reload_Color_ini_para
		
		'LOG file open
		Call reOPEN_log
		
		' The checkbox is reset from MDB_HTM_USE on every run, overriding any click. The per-file
		' test below reads the checkbox, not the variable.
		If MDB_HTM_USE = DF_MDB_USE Then
			Check_mdb.CheckState = System.Windows.Forms.CheckState.Checked
			'エレメント名 -- オープン
			File_name_mdb = MDB_NAME 
			Call Open_file_mdb("")
		Else
			Check_mdb.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		For i = 0 To Fileio_in_cnt - 1
			' phaseした outファイル名をセット
			File_name = Fileio_in_list(i)
			
			' WIMPEXP starts empty and is carried into each later call, upper-cased.
			Wstring = th.Phase_file_name(File_name, File_name_out, WIMPEXP)
			WIMPEXP = UCase(WIMPEXP)
			
			' A bracket suffix is cut only when both "[" and "]" are present. For example,
			' "PROG1[A]" gives "PROG1", while "PROG1[A" stays unchanged.
			File_sts_tmp = InStr(File_name_out, "[")
			
			If File_sts_tmp <> 0 Then
				File_sts_end = InStr(File_name_out, "]")
				If File_sts_end <> 0 Then
					File_name_out = Strings.Left(File_name_out, File_sts_tmp - 1)
				End If
			End If
			
			Dim FILE_NAME_UPDATED As String
			
			File_sts_tmp = th.Text_chg(File_name_out, FILE_NAME_UPDATED, ".", "/")
			
			' A missing MDB entry (File_sts 0) is logged to Filenum_err and counted in err_flag.
			' An entry rejected by Elt_COB_chk is skipped without counting. Either way, no page is
			' written for that file.
			If Check_mdb.CheckState = System.Windows.Forms.CheckState.Checked Then
				' ファイル種別をもとめるためＭＤＢアクセス
				result = SQL_sel_by_element(FILE_NAME_UPDATED, "setumei", File_sts)
				If File_sts = 0 Then
					PrintLine(Filenum_err, "MDBにエレメントが登録されていません " & " " & FILE_NAME_UPDATED)
					
					err_flag = err_flag + 1
					GoTo NEXT_READ
				Else
					If cls2200.Elt_COB_chk(result) = 0 Then
						GoTo NEXT_READ
					End If
				End If
			End If
			
			'********************************
			Filenum = FreeFile
			' read_PERFORM_AND_CALL gets the first pass over the file. The file is then closed and
			' reopened so that CBL_by_1file starts again from the first line.
			FileOpen(Filenum, Fileio_in_path & "\" & File_name, OpenMode.Input)
			'対象の file open
			
			RC = read_PERFORM_AND_CALL(File_name, CShort(Check_mdb.CheckState), CShort(Check_sp_XIS.CheckState))
			
			FileClose(Filenum)
			
			File_name = Fileio_in_list(i)
			Filenum = FreeFile
			FileOpen(Filenum, Fileio_in_path & "\" & File_name, OpenMode.Input)
			
			' For example, "prog1" becomes "PROG1.htm". After the loop, this field holds the last
			' file's name, which the browser call uses.
			File_name_out = UCase(File_name_out) & ".htm"
			Filenum_out = FreeFile
			FileOpen(Filenum_out, Fileio_out_path & "\" & File_name_out, OpenMode.Output)
			
			'ＨＴＭ作成　　１ファイル単位
			RC_int = CBL_by_1file(File_name)
			
			FileClose(Filenum)
			FileClose(Filenum_out)
NEXT_READ: 
		Next 
		
		If Check_mdb.CheckState = System.Windows.Forms.CheckState.Checked Then
			' エレメントが登録されているMDBをクローズ
			dbDatabase.Close()
		End If
		
		' The count is Fileio_in_cnt, so skipped files are included.
		PrintLine(Filenum_log, "処理ファイル数＝" & Fileio_in_cnt & " 処理開始時間=" & dt_CBL_htm & " 処理終了時間=" & TimeOfDay)
		
		FileClose(Filenum_log)
		
		' The log is deleted whenever Normal_Log_DEL is 1, even if err_flag is above zero.
		If Normal_Log_DEL = 1 Then
			'LOG file 削除
			Kill(File_name_log)
		End If
		
		' Any error suppresses both the browser and the message. A single file is opened in
		' BRAUZA, with the path wrapped in Chr(34) quotes so that spaces survive.
		If err_flag = 0 Then
			If Fileio_in_cnt = 1 Then
				RC_int = Shell(BRAUZA & "  " & Chr(34) & Fileio_out_path & "\" & File_name_out & Chr(34), 1)
			Else
				MsgBox("作成終了しました")
			End If
		End If
		
	End Sub
	
	Private Function CBL_by_1file(ByRef IN_FILE As String) As Integer
		Dim i As Integer
		Dim proc_name As String
		Dim New_Elt_name As String
		Dim New_COBmodule As String
		Dim rec_IN As String
		Dim rec_OUT As String
		Dim rec_OUT_plus As String
		Dim rec_IN_cap As String
		Dim pg_start_flg As Short
		Dim syori_naiyou As Short
		Dim wk_proc_sts As String
		Dim wk_elt_name As String
		Dim COBOL_SRC_LINE_CNT As Integer
		Dim para_PERFORM_STMT As Short
		Dim wk_call_elt_name As String
		Dim COLOR_STRING_idx As Integer
		Dim call_fm_idx As Short
		Dim color_sts As Short
		Dim name_pos As Short
		Dim wk_add_font As String
		Dim wk_sub_proc_name As String
		Dim paraGRAPH_name As String
		Dim defSTYLE As String
		Dim COLOR_kind As Short
		Dim COLOR_STRING_kind As String
		Dim COLOR_VAR As String
		Dim WK_CALL_LEFT As String
		Dim WK_CALL_RIGHT As String
		
		COLOR_kind = df_color_COBOL_idx
		
		COBOL_SRC_LINE_CNT = 0
		pg_start_flg = 0
		wk_add_font = ""
		
		' The header takes its stylesheet from CSS_PATH plus DF_CSS_FNAME_COB and its body colours
		' from the COBOL set (COLOR_kind). PRE keeps the source's column layout. The top link
		' points to PROCEDURE$$START, an anchor that is written only if CBL_get_prog_start matches
		' some line.
		defSTYLE = " href='" & CSS_PATH & DF_CSS_FNAME_COB & "'"
		PrintLine(Filenum_out, "<HTML><HEAD><link rel=stylesheet type='text/css' " & defSTYLE & ">")
		PrintLine(Filenum_out, "<TITLE>" & File_name_out & "</TITLE>")
		PrintLine(Filenum_out, "<meta http-equiv='Content-Type' content='text/html' charset='Shift_JIS'></HEAD>")
		PrintLine(Filenum_out, "<BODY BGCOLOR=" & th.Double_quotation_add(COLOR_BGCOLOR(COLOR_kind)) & " TEXT=" & th.Double_quotation_add(COLOR_TEXT(COLOR_kind)) & " LINK=" & th.Double_quotation_add(COLOR_LINK(COLOR_kind)) & " VLINK=" & th.Double_quotation_add(COLOR_VLINK(COLOR_kind)) & " ALINK=" & th.Double_quotation_add(COLOR_ALINK(COLOR_kind)) & ">" & "<PRE>")
		
		PrintLine(Filenum_out, "<BR><A HREF=" & Chr(34) & "#" & "PROCEDURE" & "$" & "$" & "START" & Chr(34) & ">" & "PROCEDURE" & " " & "DIVISION" & "開始" & "</A>")
		
		color_sts = LOG_high(10, "xqt_by_1file:ファイル名=", IN_FILE)
		
		'------------------------------データ取得------------------------------------------------
		While Not EOF(Filenum)
			
			rec_IN = LineInput(Filenum)
			COBOL_SRC_LINE_CNT = COBOL_SRC_LINE_CNT + 1
			
			'タグ情報を消す
			syori_naiyou = 0
			'"<" が OK かの判定
			color_sts = InStr(rec_IN, "<")
			' The Text_chg replacements run only when the line holds "<" or ">".
			If color_sts = 0 Then
				'">" が OK かの判定	
				color_sts = InStr(rec_IN, ">")
			End If
			
			If color_sts <> 0 Then
				color_sts = th.Text_chg(rec_IN, rec_IN, "<", "&lt")
				color_sts = th.Text_chg(rec_IN, rec_IN, ">", "&gt")
			End If
			
			' Upper-casing happens after the &lt/&gt replacement, so positions found in rec_IN_cap
			' line up with rec_IN when the line is cut around the called name.
			rec_IN_cap = UCase(rec_IN)
			
			' When the count is 0, the colouring loop below is skipped by jumping to MAIN_END.
			If STRING_color_CNT(COLOR_kind) > 0 Then
				STRING_match_IDX_PER_LINE_cnt = srch_STRING_for_color(COLOR_kind, rec_IN)
			Else
				STRING_match_IDX_PER_LINE_cnt = 0
			End If
			
			' pg_start_flg makes the start anchor appear once, just before the first matching
			' line.
			If pg_start_flg = 0 Then
				color_sts = cls2200.CBL_get_prog_start(rec_IN_cap)
				If color_sts <> 0 Then
					' プログラムの開始頭出し
					PrintLine(Filenum_out, "<BR><A NAME=" & Chr(34) & "PROCEDURE$$START" & Chr(34) & "></A>")
					pg_start_flg = 1
				End If
			End If
			
			'PERFORM 主処理の場合(PERFORM paraGRAPH-NAME.)
			' 内部の PERFORM 文の場合
			paraGRAPH_name = cls2200.CBL_get_PERFORM_body(rec_IN_cap, para_PERFORM_STMT)
			' An internal paragraph line is printed here with its NAME anchor, and syori_naiyou =
			' 1 blocks a second print at MAIN_END. Changes made to rec_IN later for this line are
			' therefore not written.
			If paraGRAPH_name <> "" Then
				'すべての"PROCEDURE DIVISION"のparagraph-nameか探す
				'内部の paraGRAPH NAME と一致した場合は、ＮＡＭＥ指定
				wk_proc_sts = srch_proc_list(paraGRAPH_name, New_Elt_name, i, 1)
				If wk_proc_sts = "INTERNAL" Then
					' NAMEタグ　付与
					PrintLine(Filenum_out, "<A NAME=" & Chr(34) & paraGRAPH_name & Chr(34) & "></A>" & rec_IN)
					'通常処理が済んでいる場合は処理を飛ばす
					syori_naiyou = 1 ' 作成済み
				End If
			End If
			
			'CALL 呼出し先 If call "lib"
			wk_call_elt_name = cls2200.CBL_get_PERFORM_name("read", rec_IN_cap)
			' A PERFORM target is checked first, and CALL is tried only when no PERFORM name is
			' found.
			If wk_call_elt_name = "" Then
				' ELEMENT　ＮＡＭＥ
				' TARGET RECORD（大文字に直した文字列)を渡す
				wk_call_elt_name = cls2200.CBL_get_CALL_name("read", rec_IN_cap)
			End If
			If wk_call_elt_name <> "" Then
				' PERFORM/CALLしているエレメント名を呼び出しもとに渡す
				wk_proc_sts = srch_proc_list(wk_call_elt_name, New_Elt_name, i, 1)
				
				PrintLine(Filenum_log, "xqt_by_1file wk_proc_sts =" & wk_proc_sts)
				If wk_proc_sts <> "" Then
					PrintLine(Filenum_log, "xqt_by_1file wk_elt_name =" & New_Elt_name)
					
					' The name is searched from the " CALL " or " PERFORM " position, or from 1,
					' so the same text earlier in the line is not chosen. For example, with
					' name_pos 11 and a 4-character name, the left part is characters 1–10 and the
					' right part starts at 15.
					call_fm_idx = InStr(rec_IN_cap, " CALL ")
					If call_fm_idx = 0 Then
						call_fm_idx = InStr(rec_IN_cap, " PERFORM ")
					End If
					If call_fm_idx = 0 Then
						call_fm_idx = 1
					End If
					
					name_pos = InStr(call_fm_idx, rec_IN_cap, wk_call_elt_name)
					WK_CALL_LEFT = Mid(rec_IN, 1, name_pos - 1)
					WK_CALL_RIGHT = Mid(rec_IN, name_pos + Len(wk_call_elt_name), Len(rec_IN))
				End If
				' There are three outcomes: IMPORTED with an element name links to that .htm file,
				' IMPORTED without one gets the COLOR_EXTERNAL_UNDEF colour, and INTERNAL becomes
				' a "#" link. The inserted name comes from the upper-cased line.
				If wk_proc_sts = "IMPORTED" And New_Elt_name <> "" Then
					rec_IN = WK_CALL_LEFT & "<A HREF=" & Chr(34) & New_Elt_name & ".htm" & Chr(34) & ">" & wk_call_elt_name & "</A>" & WK_CALL_RIGHT
				ElseIf wk_proc_sts = "IMPORTED" Then
					rec_IN = WK_CALL_LEFT & "<font color=" & COLOR_EXTERNAL_UNDEF(COLOR_kind) & ">" & wk_call_elt_name & "</font>" & WK_CALL_RIGHT
				ElseIf wk_proc_sts = "INTERNAL" Then
					rec_IN = WK_CALL_LEFT & "<A HREF=" & Chr(34) & "#" & wk_call_elt_name & Chr(34) & ">" & "<font color=" & COLOR_INSIDE(COLOR_kind) & ">" & wk_call_elt_name & "</font>" & "</A>" & WK_CALL_RIGHT
				End If
			End If
			
			' 文章の色分け判定
			If STRING_match_IDX_PER_LINE_cnt = 0 Then
				GoTo MAIN_END
			End If
			
			' Each matched colour entry is applied in turn, and wk_add_font is passed on every
			' call.
			For COLOR_STRING_idx = 0 To STRING_match_IDX_PER_LINE_cnt - 1
				COLOR_STRING_kind = COLOR_STRING(COLOR_kind, STRING_match_IDX_PER_LINE(COLOR_STRING_idx))
				COLOR_VAR = COLOR_STRING_VAR(COLOR_kind, STRING_match_IDX_PER_LINE(COLOR_STRING_idx))
				
				'色付け 先頭 TAG 付与
				rec_IN = ADD_font_color_TAG("COB", rec_IN, COLOR_VAR, wk_add_font, COLOR_STRING_kind)
			Next 
			
MAIN_END: 
			'NAMEタグ　重複出力防止
			If syori_naiyou = 0 Then
				' ＨＴＭファイル　作成
				PrintLine(Filenum_out, rec_IN)
			End If
		End While 
		
		' The caller closes Filenum and Filenum_out after this returns.
		PrintLine(Filenum_out, "</PRE></BODY></HTML>")
	End Function
End Class
