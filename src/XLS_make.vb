' Builds Excel listings of the procedures found in source files, driving Excel through the
' late-bound workbook object held in exo. The Make click handler checks the folders and reopens
' the log. It then runs either XLS_vb, which fills one workbook from every selected frm, bas and
' cls file, or XLS_plus_int, which fills one workbook for each listed file that passes
' Elt_PLUS_chk. Both builders first call XLS_init, write a header in row 1 and data rows from row
' 2 in alternating grey, size the columns from the longest text written, and end with XLS_term.
' XLS_term sets up the page, saves the workbook to the output folder and quits Excel. Many steps
' change the current drive and folder, so relative file names resolve against the folder set most
' recently.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class XLS_make
	Inherits System.Windows.Forms.Form
''' <summary>
''' Created by XLS_init and set to Nothing by XLS_term, so XLS_write, XLS_range_color and
''' XLS_Cell_size work only between those two calls.
''' </summary>
Public exo As Object
	''' <summary>
	''' Length of the longest description written to column 4; used to size that column.
	''' </summary>
	Public max_write_kinou_len As Integer
	''' <summary>
	''' Length of the longest procedure name written to column 2; only XLS_plus_int uses it.
	''' </summary>
	Public max_write_proc_len As Integer

	''' <summary>
	''' Passed to th.Phase_file_name in the click handler, then used by XLS_plus_int as the base
	''' name of the saved workbook.
	''' </summary>
	Public xls_File_name_out As String

	''' <summary>
	''' Scans one file and writes a row for each line that get_VBsubfunc_name returns a name for. X
	''' is ByRef, so the row counter carries over from one file to the next: if X comes in as 2 and
	''' the file has three hits, rows 2 to 4 get NO values 1 to 3 and X goes back as 5. The function
	''' always returns an empty string.
	''' </summary>
	Function XLS_vb_out(ByRef IN_FILE As String, ByRef X As Integer) As String
		Dim XLS_vb_out_r As String = ""
		Dim DAT_J As String
		Dim res As String
		Dim cnt As Integer
		Dim i_sl As Short

		Dim t_NAME As String
		Dim sl As Short
		Dim r As Integer
		Dim CHR_POS As Integer
		Dim RD_BUF, sch_name As String
		Dim ev_name As String
		Dim ev_sl As Short

		max_write_kinou_len = 0
		File_name = IN_FILE

		'open file
		Filenum = FreeFile()

		FileOpen(Filenum, File_name, OpenMode.Input)
		cnt = 0
		i_sl = 1
		clsVbrd.root_SubFunc_cnt = 0
		Do While EOF(Filenum) = False
			DAT_J = LineInput(Filenum)
			cnt = cnt + 1
			RD_BUF = clsVbrd.get_VBsubfunc_name("make", DAT_J, IN_FILE, sch_name, sl, r)
			If Not (RD_BUF = "") Then
				res = XLS_write(X, 1, CStr(X - 1))
				res = XLS_write(X, 2, IN_FILE)
				res = XLS_write(X, 3, RD_BUF)

				' The line after a hit is read here, so it is never tested as a header itself. If
				' it contains an apostrophe, the whole line becomes the description; otherwise
				' srch_caption provides it.
				DAT_J = LineInput(Filenum)
				CHR_POS = InStr(DAT_J, "'")
				If (CHR_POS <> 0) Then
					t_NAME = DAT_J
					res = XLS_write(X, 4, t_NAME)

				Else
					'機能の書かれているファイル位置 ヒットは連番
					t_NAME = clsVbrd.srch_caption(RD_BUF, IN_FILE)
					res = XLS_write(X, 4, t_NAME)
				End If
				If max_write_kinou_len < Len(t_NAME) Then
					max_write_kinou_len = Len(t_NAME)
				End If

				' i_sl alternates 1 and 2 to band the rows in grey 180 and 170; it starts again at
				' 1 for each file.
				If i_sl = 1 Then
					i_sl = 2
					XLS_range_color(X, 1, X, 4, 180, 180, 180)
				Else
					i_sl = 1
					XLS_range_color(X, 1, X, 4, 170, 170, 170)
				End If

				X = X + 1
				PrintLine(Filenum_log, "XLS_vb_out: " & IN_FILE & RD_BUF & DAT_J)

			Else
				' A line that is not a procedure header is tried as an event. On a hit, the next
				' line is read and passed to Set_Caption with ev_sl = 1, and nothing is written to
				' the sheet.
				ev_sl = 0
				res = clsVbrd.Find_event(DAT_J, IN_FILE, ev_name, ev_sl)
				If Not (res = "") Then
					PrintLine(Filenum_log, "XLS_vb_out: found " & IN_FILE & RD_BUF & DAT_J)
					DAT_J = LineInput(Filenum)
					ev_sl = 1
					res = clsVbrd.Set_Caption(DAT_J, IN_FILE, ev_sl)
					If (res = "") Then
					End If
				End If

			End If

		Loop

		FileClose(Filenum)
		Return XLS_vb_out_r

		End Function
	''' <summary>
	''' Writes one workbook for all selected files, and cnt_X carries the next free row from one
	''' XLS_vb_out call to the next.
	''' </summary>
	Function XLS_vb() As String
		' #### XLS作成 ####  	[XLS_vb]
		Dim XLS_vb_r As String = ""
		Dim res As String
		Dim i, cnt_X As Integer

		XLS_init()
		res = XLS_write(1, 1, "NO")
		res = XLS_write(1, 2, "ファイル名")
		res = XLS_write(1, 3, "sub/function名")
		res = XLS_write(1, 4, "説明")
		XLS_range_color(1, 1, 1, 4, 255, 200, 10)
		cnt_X = 2

		' The names in Fileio_in_list are opened relative to this folder.
		ChDrive(Fileio_in_path)
		ChDir(Fileio_in_path)
		PrintLine(Filenum_log, "XLS_vb  " & Fileio_in_path)
		Dim prg_only, t_FILE, t_KAKU As String
        '処理選択リストにあるファイルの名称を選ぶ
        For i = 0 To Fileio_in_cnt - 1
            File_name = Fileio_in_list(i)
            res = th.Phase_file_name(File_name, t_FILE, t_KAKU)
            If t_KAKU = "vbp" Then
                ' The saved workbook takes its name from a vbp entry in the list; if there are
                ' several, the last one is used.
                prg_only = t_FILE
            End If
            ' Only these three extensions are scanned, and the match is exact and case-sensitive.
            If t_KAKU = "frm" Or
t_KAKU = "bas" Or
t_KAKU = "cls" Then
                res = XLS_vb_out(File_name, cnt_X)
            End If
        Next i
		' Column 1 is fixed at width 4, and column 4 gets the longest description plus 5.
		XLS_Cell_size(1, 1, 4)
		XLS_Cell_size(1, 4, max_write_kinou_len + 5)

		' ファイル処理
		ChDrive(My.Application.Info.DirectoryPath)
		' XLS_term changes to Fileio_out_path itself before saving.
		ChDir(My.Application.Info.DirectoryPath)

		'It Saves the spreadsheet in the sub-directory
		' XLSにファイル名は 「プログラム名.xls」であること
		XLS_term(prg_only)

		Return XLS_vb_r
	End Function

	''' <summary>
	''' In this class x is the row and y the column, matching Cells(row, column). The fill covers
	''' the rectangle between the two corners.
	''' </summary>
	Sub XLS_range_color(ByRef st_x As Integer, ByRef st_y As Integer, ByRef end_x As Integer, ByRef end_y As Integer, ByRef r_color As Integer, ByRef g_color As Integer, ByRef b_color As Integer)
		exo.Worksheets.Application.Range(exo.Worksheets.Application.Cells(st_x, st_y), exo.Worksheets.Application.Cells(end_x, end_y)).Interior.COLOR = RGB(r_color, g_color, b_color) '色を付ける
	End Sub
	Function XLS_plus_int() As String

		Dim XLS_plus_out_r As String = ""
		Dim res As String
		Dim X As Integer

		Dim DCL_type, PGM_ID, kakko_PGM_ID As String
		Dim DEF_DCL As String
		Dim KINOU As String
		Dim proc_kind As String
		Dim t_NAME As String
		Dim e_NAME As String
		Dim sl As Short
		Dim repeat_flg As Short
        Dim skip_pos As Short
        Dim ret As Short
        max_write_kinou_len = 0
        max_write_proc_len = 0

		' The EM or BM choice that is used in IMPORTED lookups.
		Choufuku_Sentaku = Trim(Combo_other.Text)

		XLS_init()
		res = XLS_write(1, 1, "NO")
		res = XLS_write(1, 2, "PROCEDURE名")
		res = XLS_write(1, 3, "タイプ（エレメント名）")
		res = XLS_write(1, 4, "説明")
		XLS_range_color(1, 1, 1, 4, 255, 200, 10)
		X = 2
		ChDrive(Fileio_in_path)
		ChDir(Fileio_in_path)
		Filenum = FreeFile()
		FileOpen(Filenum, File_name, OpenMode.Input)

		DEF_DCL = ""
		KINOU = ""
        Dim ex_word As String
        Dim cnt As Integer = 0
		sl = 1
		cls2200.root_PLUS_procedure_cnt = 0
        cls2200.TASK_TYPE = ""
        skip_pos = 1
        Do While EOF(Filenum) = False

            ex_word = LineInput(Filenum)
            ex_word = UCase(ex_word) '大文字化
            cnt = cnt + 1
            ' The test runs on upper-cased text, so "@elt" also matches.
            If Mid(ex_word, 1, 4) = "@ELT" Then
                cls2200.TASK_TYPE = DF_Task_ELT
                skip_pos = cls2200.ELT_SKIP_POS
            End If
            DCL_type = Mid(ex_word, 1, 1)
            If DCL_type = "@" Then

            Else
                ret = cls2200.keep_comment(ex_word, KINOU, DEF_DCL, skip_pos)

                PGM_ID = cls2200.get_procedure_Name("make", ex_word)
                If Not (PGM_ID = "") Then
                    Dim s_cnt As Short = 1
                    ' Reads ahead until get_procedure_type reports repeat_flg = 0, so a header split
                    ' over several lines is read whole; the 20-line cap stops a runaway read,
                    ' leaving proc_kind from the last line tried.
                    Do
                        proc_kind = cls2200.get_procedure_type(ex_word, kakko_PGM_ID, repeat_flg)
                        If repeat_flg = 0 Or EOF(Filenum) Then
                            Exit Do
                        End If
                        ex_word = LineInput(Filenum)
                        ex_word = UCase(ex_word) '大文字化
                        s_cnt = s_cnt + 1
                        If s_cnt > 20 Then
                            Exit Do
                        End If
                    Loop While True
                    ' ex_word now holds the last header line read. The lines read ahead never go
                    ' through keep_comment or get_procedure_Name.
                    res = XLS_write(X, 1, CStr(X - 1))
                    res = XLS_write(X, 2, PGM_ID)

                    '%%%%%%%%%%%

                    t_NAME = "  "
                    e_NAME = ""

                    ' EXPORTED and INTERNAL get fixed labels. IMPORTED looks up the exporting
                    ' element by kakko_PGM_ID and the EM/BM choice, and reads its description only
                    ' when one is found. INTERNAL uses DEF_DCL before KINOU. Any other kind leaves
                    ' column 3 empty.
                    Select Case proc_kind
                        Case "EXPORTED"
                            e_NAME = "親モジュール"

                        Case "IMPORTED"
                            e_NAME = SQL_sel_by_export(kakko_PGM_ID, Choufuku_Sentaku)
                            If Not (e_NAME = "") Then
                                t_NAME = XLS_read_HTM(e_NAME)
                            End If

                        Case "INTERNAL" 'IMPORTとEXPORTは無い場合
                            e_NAME = "内部モジュール"

                            If Not (DEF_DCL = "") Then
                                t_NAME = DEF_DCL
                            Else
                                If Not (KINOU = "") Then
                                    t_NAME = KINOU
                                End If
                            End If
                        Case Else
                    End Select
                    If Len(t_NAME) > 0 Then
                        t_NAME = th.To_1_space(t_NAME) '改行+スペース2個以上は１スペースへ 1スペースは1行とみなす
                    End If
                    '%%%%%%%%%%%

                    res = XLS_write(X, 3, e_NAME)
                    res = XLS_write(X, 4, t_NAME)
                    If max_write_proc_len < Len(PGM_ID) Then
                        max_write_proc_len = Len(PGM_ID)
                    End If
                    If max_write_kinou_len < Len(t_NAME) Then
                        max_write_kinou_len = Len(t_NAME)
                    End If

                    If sl = 1 Then
                        sl = 2
                        XLS_range_color(X, 1, X, 4, 180, 180, 180)
                    Else
                        sl = 1
                        XLS_range_color(X, 1, X, 4, 170, 170, 170)
                    End If

                    X = X + 1
                End If
                ' A zero from keep_comment ends the collected comment, so it does not carry over
                ' to a later procedure.
                If ret = 0 Then
                    KINOU = ""
                    DEF_DCL = ""

                End If

            End If
        Loop
        FileClose(Filenum)

        ' Column widths are 4, the longest name plus 3, 17, and the longest description plus 5.
        XLS_Cell_size(1, 1, 4)
        XLS_Cell_size(1, 2, max_write_proc_len + 3)
        XLS_Cell_size(1, 3, 17)
        XLS_Cell_size(1, 4, max_write_kinou_len + 5)

        ' ファイル処理
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)

        '- It Saves the spreadsheet in the sub-directory
        ' XLSにファイル名は 「プログラム名.xls」であること
        XLS_term(xls_File_name_out)
		Return XLS_plus_out_r
	End Function

	''' <summary>
	''' Moves to the application folder for get_kinou_from_htm and keeps calling it until DATA_END
	''' becomes non-zero, adding at most 101 pieces. I_O_mode, HED_SEL and DATA_END carry the
	''' reader's state from one call to the next. Each piece is trimmed and added after one space,
	''' so the pieces "A" and " B " give " A B". The folder saved at entry is restored afterwards.
	''' </summary>
	Private Function XLS_read_HTM(ByRef e_NAME As String) As String
		' #### HTMファイル読み込み
		Dim i As Integer
		' I_O_DAT    C - データ
		Dim I_O_DAT As String
		' I_O_mode    C - データ  I/O_ OPEN/CLOSE
		Dim I_O_mode As Short
		Dim HED_SEL As Short
		Dim DATA_END As Short
		Dim CURRENT_D As String

		CURRENT_D = CurDir()
		Dim RTN As String = ""
		I_O_mode = 0
		HED_SEL = 0
		DATA_END = 0


		ChDrive(My.Application.Info.DirectoryPath)
		ChDir(My.Application.Info.DirectoryPath)

		I_O_DAT = get_kinou_from_htm(e_NAME, I_O_mode, HED_SEL, DATA_END)
        For i = 0 To 100 'loop

            If DATA_END <> 0 Then Exit For
            I_O_DAT = cls2200.comment_cut(I_O_DAT) ' kinou先頭にある'を除去

            If Not (I_O_DAT = "") Then
                RTN = RTN & Chr(&H20) & Trim(I_O_DAT)
            End If
            I_O_DAT = get_kinou_from_htm(e_NAME, I_O_mode, HED_SEL, DATA_END)
        Next
        ChDrive(CURRENT_D)
		ChDir(CURRENT_D)
		Return RTN
	End Function
	''' <summary>
	''' st is the row and ed the column. Widths above 200 are cut to 200.
	''' </summary>
	Private Sub XLS_Cell_size(ByRef st As Integer, ByRef ed As Integer, ByRef sz As Integer)
		If (sz > 200) Then
			exo.Worksheets.Application.Cells(st, ed).ColumnWidth = 200
		Else
			exo.Worksheets.Application.Cells(st, ed).ColumnWidth = sz
		End If
	End Sub
	Public Sub XLS_init()
		' Replaces any earlier exo with a new visible workbook.
		exo = CreateObject("excel.sheet")
		exo.Application.Visible = True

	End Sub


	''' <summary>
	''' Puts in_img into row X, column Y; the function always returns an empty string.
	''' </summary>
	Function XLS_write(ByRef X As Integer, ByRef Y As Integer, ByRef in_img As String) As String

		Dim XLS_write_r As String = ""

		exo.Worksheets.Application.Cells(X, Y).Value = in_img
		XLS_write = XLS_write_r
	End Function

	Sub XLS_term(ByRef in_f As String)
		' --------------------------------------------------------------
		'書式設定

		PrintLine(Filenum_log, "XLS_term:100")
		' The trap covers everything below it, including SaveAs. On a failure the user sees a
		' message, Err.Number goes to the error log, and Excel is still shut down.
		On Error GoTo ERR_TRAP
        ' In debug mode the sub returns before saving, so Excel stays open and exo stays set.
        If XLS_DEBUG = 1 Then Exit Sub

        exo.Worksheets(1).PageSetup.PaperSize = Excel.XlPaperSize.xlPaperA4
			PrintLine(Filenum_log, "XLS_term:200")
			'-- ヘッダー /フットー
			exo.Worksheets(1).PageSetup.LeftHeader = in_f ' open file name
			' Excel header codes: &D is the date, &P the page number and &N the page count.
			exo.Worksheets(1).PageSetup.RightHeader = "&D  page: &P of &N"   '日付、pno/pages
			PrintLine(Filenum_log, "XLS_term:300")

			'-- ページ設定
			exo.Worksheets(1).PageSetup.Zoom = 80
			PrintLine(Filenum_log, "XLS_term:400")
			exo.Worksheets(1).PageSetup.Orientation = Excel.XlPageOrientation.xlLandscape '横
			PrintLine(Filenum_log, "XLS_term:500")

		'%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%%
		' ファイル処理
		ChDrive(Fileio_out_path)
		ChDir(Fileio_out_path)

		'It Saves the spreadsheet in the sub-directory
		' XLSにファイル名は 「プログラム名.xls」であること
		exo.SaveAs(Fileio_out_path & "\" & in_f & ".xls")
		exo.Application.Quit()

		exo = Nothing
		PrintLine(Filenum_log, "XLS_term:600")
TERM_EXIT:
		Exit Sub
ERR_TRAP:
		MsgBox("書き込みはされませんでした")
		PrintLine(Filenum_err, "XLS_term: Err.Number=" & Err.Number)
		exo.Application.Quit()
		exo = Nothing
		' Resume clears the error state and leaves through TERM_EXIT.
		Resume TERM_EXIT
	End Sub
	''' <summary>
	''' Fills the EM/BM choice with EM as the default and copies the database option into
	''' MDB_HTM_USE.
	''' </summary>
	Private Sub XLS_make_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Combo_other.Items.Add("EM")
		Combo_other.Items.Add("BM")

		Choufuku_Sentaku = "EM"
		If para_MDB_HTM_PROG = DF_MDB_USE Then
			MDB_HTM_USE = DF_MDB_USE
		Else
			MDB_HTM_USE = DF_MDB_NOTUSE
		End If
	End Sub
	Private Sub XLS_make_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Combo_other.Items.Clear()
		Me.Close()
	End Sub
	Public Sub menu_xls_end_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_xls_end.Click
		Me.Close()
	End Sub
	Private Sub menu_xls_sel_folder_Click()

	End Sub
	''' <summary>
	''' Both folder menus open the fileio_f dialog; only the value given to Fileio_which differs.
	''' </summary>
	Public Sub menu_xls_sel_folderin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_xls_sel_folderin.Click

		Fileio_which = "IN"
		fileio_f.ShowDialog()

	End Sub
	Public Sub menu_xls_sel_folderout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_xls_sel_folderout.Click


		Fileio_which = "OUT"
		fileio_f.ShowDialog()

	End Sub
	Private Sub xls_makeDO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xls_makeDO.Click
		Dim i As Integer
		Dim t_PATH_DMY As String
		Dim ret As Short
		Dim res As String

		' Both folders must be set and must differ. The comparison is of exact strings.
		If Fileio_in_path = "" Or Fileio_out_path = "" Then 'init
			MsgBox("フォルダを選択してください")
			Exit Sub
		End If
		' =================================================================================
		If Fileio_in_path = Fileio_out_path Then
			MsgBox("入力と出力のフォルダを分けてください")
			Exit Sub
		End If
		' =================================================================================

		' ファイル処理
		ChDrive(My.Application.Info.DirectoryPath)
		ChDir(My.Application.Info.DirectoryPath)
		' Both builders write their progress to Filenum_log.
		Call reOPEN_log()

		' Opens the database, builds a workbook for each listed file whose "setumei" value passes
		' Elt_PLUS_chk, and closes the database afterwards.
		If Option_XLS_2200.Checked = True Then
			'%%%%%%%%%%%%%%
			File_name_mdb = MDB_NAME
			Open_file_mdb("")
			'%%%%%%%%%%%%%%
			Dim t_IN As String
			Dim t_scr As String
			For i = 0 To Fileio_in_cnt - 1
				' XLS_plus_int reads File_name, so it has to be set before that call.
				File_name = Fileio_in_list(i)
                t_IN = th.Phase_file_name(File_name, xls_File_name_out, t_PATH_DMY)
                t_PATH_DMY = UCase(t_PATH_DMY)

                t_scr = SQL_sel_by_element(xls_File_name_out, "setumei", ret)
                If cls2200.Elt_PLUS_chk(t_scr) = 1 Then
                    res = XLS_plus_int()
                End If

			Next
			dbDatabase.Close()
			'%%%%%%%%%%%%%%
		Else
			' Without the option, a single workbook is built from all the selected files.
			res = XLS_vb()
		End If
		MsgBox("XLS作成終了しました")

	End Sub

End Class
