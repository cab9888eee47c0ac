' Registers message IDs or message texts into an mdb database from the input files chosen on this
' form. xqt_MSGREG_Click opens each listed file on Filenum, opens the database once for the run,
' checks the file against the parameter tables and hands it to MSGID_by_1file or MSG_by_1file.
' Those routines read the file line by line, keep the task type and start column current through
' cls2200, and pass each line to a parser for the chosen format. The parsers keep their state in
' the fm_ fields from one line to the next and write rows through MSGID_insert or MSG_insert, so
' lines must arrive in file order. The per-file routines reset the fields they use before reading.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Friend Class MSGREG
	Inherits System.Windows.Forms.Form
	Dim File_name_out As String
	Dim Filenum_out As Short
	
	''' <summary>
	''' Set to "$\%" by both per-file routines. MSG_XIS_COMUPRT appends it to every line and passes
	''' it to th.Text_pick as the search text, so that call always has a match at the end of the
	''' line.
	''' </summary>
	Dim fm_end_mark As String ''''''''$\%
    Dim fm_rd_line As Integer
	Dim fm_JPN As String
    Dim fm_MSGID As String
	Dim fm_cur_MSGID As String
	Dim fm_ENG As String
    Dim fm_error_cnt As Integer
    ''' <summary>
    ''' Indices into the MSGID_PARA_* tables for the current element, filled by MSGID_PARA_CHK.
    ''' fm_MSGID_para_idx_CNT says how many are valid, and MSGID_PARA_CHK stops at five.
    ''' </summary>
    Dim fm_MSGID_para_idx(5) As Integer
	Dim fm_MSGID_para_idx_CNT As Integer
	''' <summary>
	''' Index into the MSG_PARA_* tables, set by MSG_PARA_CHK. MSG_other uses it to find its
	''' search-start and key strings.
	''' </summary>
	Dim fm_MSG_para_idx As Integer
    ''' <summary>
    ''' Message text collected across lines and not yet inserted. An empty string means nothing is
    ''' pending.
    ''' </summary>
    Dim fm_RENKETU_STR As String
    ''' <summary>
    ''' Stays 0 until MSG_other finds the search-start string, then stays 1 for the rest of the
    ''' file.
    ''' </summary>
    Dim fm_KENSAKU_ST_FLG As Short
    ''' <summary>
    ''' Set to 1 while a message ID is current and its text may be collected.
    ''' </summary>
    Dim fm_MSGID_FOUND_FLG As Short
    Dim fm_START_column As Short
    ''' <summary>
    ''' Finished message lines for the current ID in MSG_XIS_OPRMSG, counted by fm_MSG_cnt.
    ''' </summary>
    Dim fm_MSG(100) As String
    Dim fm_MSG_cnt As Integer
    ''' <summary>
    ''' Length of the first ID MSG_other accepts in a file. Later IDs of any other length are
    ''' ignored.
    ''' </summary>
    Dim fm_1st_MSGID_LEN As Short
    ''' <summary>
    ''' Counts literals taken by MSG_CCTUMG. Its parity decides whether the next literal is an ID or
    ''' a text.
    ''' </summary>
    Dim fm_CCTUMG_LITERAL_FOUND_CNT As Integer
    Dim fm_TASK_TYPE As String
    ''' <summary>
    ''' Passed by reference to cls2200.DEFINE_GET so a definition can carry over from one line to
    ''' the next. It is reset to 0 at the start of each file.
    ''' </summary>
    Dim fm_DEFINE_pending As Short
    ''' <summary>
    ''' MDB_Internal and MDB_tbl_NAME are set before Set_mdb_name runs, and its return value is not
    ''' used. Create_MSG_mdb then builds the msg layout in the chosen database.
    ''' </summary>
    Private Sub Command_cre_msg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command_cre_msg.Click
        Dim ret As String
        MDB_Internal = False
        MDB_tbl_NAME = df_MSG
        ret = Set_mdb_name()
        Call Create_MSG_mdb()
        MsgBox("mdb内にmsgのレイアウトを作りました。")
    End Sub
    ''' <summary>
    ''' Same steps as Command_cre_msg_Click, but with the msgid table and layout.
    ''' </summary>
    Private Sub Command_cre_msgid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command_cre_msgid.Click
        Dim ret As String
        MDB_Internal = False
        MDB_tbl_NAME = df_MSGID
        ret = Set_mdb_name()
        Call Create_MSGID_mdb()
        MsgBox("mdb内にmsgidのレイアウトを作りました。")
    End Sub
    ''' <summary>
    ''' Clearing Fileio_in_path makes xqt_MSGREG_Click refuse to run until a folder is chosen.
    ''' </summary>
    Private Sub MSGREG_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        fm_error_cnt = 0
        Fileio_in_path = ""
        Fileio_out_path = ""
        Frame_detail.Visible = False
    End Sub

    Public Sub menu_back_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_back.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fileio_which is set before the dialog opens. xqt_MSGREG_Click later reads Fileio_in_path,
    ''' Fileio_in_cnt and Fileio_in_list.
    ''' </summary>
    Public Sub menu_in_CBLhtm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_in_CBLhtm.Click
        Fileio_which = "IN"
        fileio_f.ShowDialog()
    End Sub
    Private Sub Option_MSG_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_MSG.CheckedChanged
        Dim is_checked As Boolean = eventSender.Checked
        If is_checked Then
            Frame_detail.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Frame_detail is shown only while the MSGID option is selected. Option_MSG hides it again.
    ''' </summary>
    Private Sub Option_MSGID_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_MSGID.CheckedChanged
        Dim is_checked As Boolean = eventSender.Checked
        If is_checked Then
            Frame_detail.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Runs a full registration. The log is reopened and its file number is handed to th, and
    ''' TASK_TYPE is set to ELT before any file is read.
    ''' </summary>
    Private Sub xqt_MSGREG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xqt_MSGREG.Click
        Dim rc As Short
        Dim i As Integer
        Dim junk As String
        Dim PGM_NAME As String
        Dim file_TYPE As String
        Call reOPEN_log()
        th.txthdllog_fno = Filenum_log
        sql_insert_cnt = 0
        cls2200.TASK_TYPE = DF_Task_ELT
        fm_MSGID_para_idx_CNT = 0
        ' Without a folder the run stops here, before any file or database is opened.
        If Fileio_in_path = "" Then
            MsgBox("フォルダを選択してください")
            Exit Sub
        End If
        ' Makes relative paths resolve from the application folder.
        Call ChDrive(My.Application.Info.DirectoryPath)
        Call ChDir(My.Application.Info.DirectoryPath)

        ' mdb_first makes the database open only for the first file, in either mode. A failed open
        ' ends the run at once.
        Dim mdb_first As Short
        mdb_first = 0
        For i = 0 To Fileio_in_cnt - 1
            File_name = Fileio_in_list(i)
            PrintLine(Filenum_log, "input file start ############ " & File_name)
            ' Phase_file_name fills PGM_NAME and file_TYPE by reference. Both are upper-cased, so
            ' the comparisons with the parameter tables and format constants ignore case.
            junk = th.Phase_file_name(File_name, PGM_NAME, file_TYPE)
            PGM_NAME = UCase(PGM_NAME)
            file_TYPE = UCase(file_TYPE)
            Filenum = FreeFile
            FileOpen(Filenum, Fileio_in_path & "\" & File_name, OpenMode.Input)
            If Option_MSGID.Checked = True Then '' MSGID 登録
                If mdb_first = 0 Then
                    File_name_mdb = MDB_NAME
                    rc = MSG_Open_file_mdb("MSGID")
                    If rc <> 0 Then Exit Sub
                End If
                mdb_first = 1
                ' With the MASM option a file is read only if MSGID_PARA_CHK finds its name in the
                ' MSGID parameter table. Otherwise rc is 0 and every file is read.
                If Option_MASM.Checked = True Then
                    rc = MSGID_PARA_CHK(PGM_NAME)
                Else
                    rc = 0
                End If
                If rc = 0 Then rc = MSGID_by_1file(File_name, PGM_NAME)

            ElseIf Option_MSG.Checked = True Then ' MSG 登録
                If mdb_first = 0 Then
                    File_name_mdb = MDB_NAME
                    rc = MSG_Open_file_mdb("MSG")
                    If rc <> 0 Then Exit Sub
                End If
                mdb_first = 1
                ' The program name picks the MSG format. Only Df_MSG_OTHER needs MSG_PARA_CHK,
                ' which sets fm_MSG_para_idx for MSG_other.
                If PGM_NAME = Df_MSG_XIS_COMUPRT Then
                    MSGREG_FORMAT = Df_MSG_XIS_COMUPRT
                ElseIf PGM_NAME = Df_MSG_XIS_OPRMSG Then
                    MSGREG_FORMAT = Df_MSG_XIS_OPRMSG
                ElseIf PGM_NAME = Df_MSG_CCTUMG Then
                    MSGREG_FORMAT = Df_MSG_CCTUMG
                Else
                    MSGREG_FORMAT = Df_MSG_OTHER
                End If
                If MSGREG_FORMAT = Df_MSG_OTHER Then
                    rc = MSG_PARA_CHK(PGM_NAME, fm_MSG_para_idx)
                Else
                    rc = 0
                End If
                If rc = 0 Then rc = MSG_by_1file(File_name, PGM_NAME)

            End If
            FileClose(Filenum)
        Next
        'MDBClose
        dbDatabase.Close()
        ' fm_error_cnt only counts parameter-table misses. Duplicate-insert errors are reported
        ' per file through mdb_err_cnt instead.
        PrintLine(Filenum_log, "処理ファイル数＝" & Fileio_in_cnt)
        If fm_error_cnt > 0 Then
            MsgBox("エラーが発生しました。エラーLOGを参照ください。")
        Else
            MsgBox("作成を終了しました MDBレコード新規作成数＝" & sql_insert_cnt)
        End If

        th.txthdllog_fno = 0 'close

    End Sub

    ''' <summary>
    ''' Reads the open file on Filenum until EOF, or until a line holding PROCEDURE is accepted by
    ''' cls2200.TOP_img_comment_chk. Each upper-cased line goes to MSGID. The function's result is
    ''' never assigned, so it returns 0.
    ''' </summary>
    Private Function MSGID_by_1file(ByRef IN_FILE As String, ByRef in_file_OMIT_KAKU As String) As Integer
        ' CALL BY　main  void関数 
        ' PARAMETER  (入力)
        ' ファイルを読んでくるところは 一番最初に組み込む
        ' define変換するサブルーチン。一般的に使えるようにしておく

        Dim b As String
        Dim line_img As String

        Dim fm_start_col As Short
        Dim rc2 As Short
        Dim chk_flg As Short
        Dim chk_flg_out As Short
        Dim previous_line_img As String

        fm_end_mark = "$\%"
        fm_rd_line = 0
        fm_DEFINE_pending = 0
        chk_flg = 1
        previous_line_img = ""

        While Not EOF(Filenum)
            ' line_img holds the previous raw line, before upper-casing, so TASK_TYPE_set sees
            ' both the current and the prior line. For the first line it is "".
            line_img = previous_line_img
            b = LineInput(Filenum)
            previous_line_img = b
            ' The trailing space is added after upper-casing. Parsers that scan for a terminator
            ' can then still find one at the line's end.
            b = UCase(b) & " "
            fm_rd_line = fm_rd_line + 1
            Dim task_wk As String
            task_wk = cls2200.TASK_TYPE_set(b, chk_flg_out, line_img) 'set comumn mode @task set 
            ' The task type and start column change only when TASK_TYPE_set reports a task line
            ' through chk_flg_out.
            If chk_flg_out = 1 Then
                fm_TASK_TYPE = task_wk
                fm_START_column = cls2200.GET_Start_Column
            End If

            Dim rc1 As Short
            ' A nonzero result from TOP_img_comment_chk stops reading, so nothing after that line
            ' is registered. chk_flg is passed by reference and keeps its state between calls.
            rc1 = InStr(b, "PROCEDURE") 'this is a DIVISION
            If rc1 <> 0 Then
                rc2 = cls2200.TOP_img_comment_chk(b, chk_flg)
                If rc2 <> 0 Then
                    Exit While
                End If
            End If
            ' Every line that did not stop the loop is checked for a definition, including a
            ' PROCEDURE line that was not accepted.
            rc1 = MSGID(b, in_file_OMIT_KAKU)

        End While
        If mdb_err_cnt > 0 Then
            MsgBox("重複等のエラーが発生しましたエラーログを参照ください。" & in_file_OMIT_KAKU)
        End If
    End Function

    ''' <summary>
    ''' Handles one line. DEFINE_GET reports a definition name and value through rc, define_wk and
    ''' val_wk, and rc = 0 means the line gives nothing to register.
    ''' </summary>
    Private Function MSGID(ByRef str_b As String, ByRef in_file_OMIT_KAKU As String) As Integer
        Dim rc, rcs, wk_pos As Short
        Dim i As Integer
        Dim define_wk As String
        Dim val_wk As String
        Dim new_val_wk As String
        Dim new_val_wk_LEN As Short
        Dim MSGID_wk As String
        Dim para_idx As Short

        '' check @DEFINE 
        cls2200.DEFINE_GET(str_b, rc, fm_DEFINE_pending, define_wk, val_wk)
        If rc = 0 Then Exit Function
        PrintLine(Filenum_log, "DEFINE=" & define_wk & " val=" & val_wk)

        ' In XIS mode the value is checked by DEFINE_VAL_COMUPRT_MSGID_CHK, and a non-empty result
        ' is inserted with the "YES" flag.
        If Option_XIS_comu_OPR.Checked = True Then
            ' MSGID check
            fm_MSGID = DEFINE_VAL_COMUPRT_MSGID_CHK(val_wk)
            If fm_MSGID <> "" Then
                rcs = MSGID_insert(fm_MSGID, define_wk, in_file_OMIT_KAKU, "YES")
                If rcs = df_mdb_conflict Then
                End If
            End If

        ElseIf Option_MASM.Checked = True Then

            ' In MASM mode each parameter entry matched to this element is tried in turn. The
            ' definition name must contain that entry's MSGID_PARA_DEFINE text, or the entry is
            ' skipped.
            For i = 0 To fm_MSGID_para_idx_CNT - 1
                rcs = InStr(define_wk, MSGID_PARA_DEFINE(fm_MSGID_para_idx(i)))
                If rcs < 1 Then
                    PrintLine(Filenum_log, "define= " & MSGID_PARA_DEFINE(fm_MSGID_para_idx(i)))
                    PrintLine(Filenum_log, "define not match " & define_wk)
                    GoTo define_not_match
                End If

                ' A quoted value is re-read as a literal from the line, starting at the start
                ' column. A value ending in ";" has it blanked and is trimmed, so "123;" becomes
                ' "123". val_wk is changed in place, so a later matching entry sees the cleaned
                ' value.
                If Mid(val_wk, 1, 1) = "'" Then
                    wk_pos = cls2200.GET_Start_Column
                    val_wk = th.Literal_get(str_b, wk_pos)
                ElseIf Mid(val_wk, Len(val_wk), 1) = ";" Then
                    Mid(val_wk, Len(val_wk), 1) = " "
                    val_wk = Trim(val_wk)
                End If

                ' Values of exactly eight characters are not registered.
                If Len(val_wk) = 8 Then
                    GoTo define_not_match
                End If
                ' With EDIT "JUST" the ID is the entry's key followed by the value unchanged.
                ' Otherwise EDIT goes through CShort, so it must be numeric, and it is passed with
                ' the value to ADD_ZERO_to_STR. The key is placed before that result.
                If MSGID_PARA_EDIT(fm_MSGID_para_idx(i)) = "JUST" Then
                    fm_MSGID = MSGID_PARA_KEY(fm_MSGID_para_idx(i)) & val_wk
                Else
                    fm_MSGID = cls2200.ADD_ZERO_to_STR(val_wk, CShort(MSGID_PARA_EDIT(fm_MSGID_para_idx(i))))
                    fm_MSGID = MSGID_PARA_KEY(fm_MSGID_para_idx(i)) & fm_MSGID
                End If
                rcs = MSGID_insert(fm_MSGID, define_wk, in_file_OMIT_KAKU, "NO")
define_not_match:
            Next
        End If
    End Function
    ''' <summary>
    ''' Resets all the parsing state and reads the whole file on Filenum. Each line goes to the
    ''' parser picked by MSGREG_FORMAT. fm_START_column stays 1 until a task line sets it.
    ''' </summary>
    Private Function MSG_by_1file(ByRef IN_FILE As String, ByRef in_file_OMIT_KAKU As String) As Integer
        Dim b, b2 As String
        Dim line_img As String
        Dim rc3 As Short
        Dim fm_start_col As Short
        Dim rc2 As Short
        Dim chk_flg As Short
        Dim chk_flg_out As Short
        Dim previous_line_img As String
        fm_end_mark = "$\%"
        fm_rd_line = 0
        fm_RENKETU_STR = ""
        fm_MSGID_FOUND_FLG = 0
        fm_KENSAKU_ST_FLG = 0
        fm_MSG_cnt = 0
        fm_START_column = 1
        fm_1st_MSGID_LEN = 0
        fm_CCTUMG_LITERAL_FOUND_CNT = 0

        chk_flg = 1
        previous_line_img = ""

        While Not EOF(Filenum)
            line_img = previous_line_img
            b = LineInput(Filenum)
            ' Lines longer than 132 characters are cut to their first 132 before they are logged
            ' and parsed. A 140-character line loses its last 8.
            If Len(b) > 132 Then
                b2 = Mid(b, 1, 132)
                b = b2
            End If
            previous_line_img = b

            PrintLine(Filenum_log, "MSG_by_1file:ファイル行IMG=" & b)
            fm_rd_line = fm_rd_line + 1
            Dim task_wk As String
            task_wk = cls2200.TASK_TYPE_set(b, chk_flg_out, line_img) 'set comumn mode @task set 
            If chk_flg_out = 1 Then
                fm_TASK_TYPE = task_wk
                fm_START_column = cls2200.GET_Start_Column
                ' A task line whose type is not ELT shows a message and then ends the whole
                ' application with End.
                If fm_TASK_TYPE <> DF_Task_ELT Then 'I MAKE IT ELT
                    MsgBox("入力ファイルは@ELT結果でなければなりません")
                    End
                End If
            End If

            '' each check  start 
            If MSGREG_FORMAT = Df_MSG_XIS_COMUPRT Then
                rc3 = MSG_XIS_COMUPRT(b, in_file_OMIT_KAKU)
            ElseIf MSGREG_FORMAT = Df_MSG_OTHER Then
                rc3 = MSG_other(b, in_file_OMIT_KAKU)
            ElseIf MSGREG_FORMAT = Df_MSG_XIS_OPRMSG Then
                rc3 = MSG_XIS_OPRMSG(b, in_file_OMIT_KAKU)
            ElseIf MSGREG_FORMAT = Df_MSG_CCTUMG Then
                rc3 = MSG_CCTUMG(b, in_file_OMIT_KAKU)
            End If
        End While
        If mdb_err_cnt > 0 Then
            MsgBox("重複等のエラーが発生しましたエラーログを参照ください。" & in_file_OMIT_KAKU)
        End If
    End Function
    ''' <summary>
    ''' Works through the lines as a small state machine. A MSGID= line inserts any pending text as
    ''' ENG under the previous ID and then takes the new ID. JPN= starts a text, and ENG= inserts
    ''' that text as JPN and starts the ENG text. A line starting with a space adds to the pending
    ''' text, and END ELT inserts it as ENG. For example, MSGID=ABC, JPN=x, ENG=y, END ELT inserts
    ''' (ABC, JPN, x) and then (ABC, ENG, y).
    ''' </summary>
    Private Function MSG_XIS_COMUPRT(ByRef str_b As String, ByRef in_file_OMIT_KAKU As String) As Integer
        Dim pos_wk As Short
        Dim pos_work As String
        Dim set_wk As String
        Dim eltword As String
        Dim i As Short
        Dim wk_pos As Integer
        Dim rc As Short


        ' str_b is ByRef, so the caller's line is changed too. Lines starting with "-" are
        ' skipped.
        str_b = UCase(str_b) & fm_end_mark
        If Mid(str_b, 1, 1) = "-" Then Exit Function  ' 行またがり場合はスキップ
        pos_wk = 1
        set_wk = th.Text_pick(str_b, "MSGID=", pos_wk)
        If set_wk <> "" Then
            If fm_RENKETU_STR <> "" Then 'SQL_XQT MSG INSERT 
                rc = MSG_insert(fm_MSGID, "ENG", fm_RENKETU_STR, in_file_OMIT_KAKU)
                If rc = df_mdb_conflict Then
                End If
            End If

            ' The ID is picked starting from pos_wk as the MSGID= search left it, up to the end
            ' mark.
            fm_MSGID = th.Text_pick(str_b, fm_end_mark, pos_wk)
            PrintLine(Filenum_log, "fm_MSGID=" & fm_MSGID)

        Else
            ' Each key search restarts at column 1.
            pos_wk = 1
            set_wk = th.Text_pick(str_b, "JPN=", pos_wk)
            If set_wk <> "" Then 'MSG HENKO
                fm_RENKETU_STR = th.Text_pick(str_b, fm_end_mark, pos_wk)
            Else
                pos_wk = 1
                set_wk = th.Text_pick(str_b, "ENG=", pos_wk)
                If set_wk <> "" Then 'MSGID save SQL_XQT
                    rc = MSG_insert(fm_MSGID, "JPN", fm_RENKETU_STR, in_file_OMIT_KAKU)
                    If rc = df_mdb_conflict Then
                    End If
                    fm_RENKETU_STR = th.Text_pick(str_b, fm_end_mark, pos_wk)
                ElseIf Mid(str_b, 1, 1) = " " And fm_RENKETU_STR <> "" Then  ' 行またがり場合の処理
                    pos_wk = 1
                    fm_RENKETU_STR = fm_RENKETU_STR & Trim(th.Text_pick(str_b, fm_end_mark, pos_wk))
                    PrintLine(Filenum_log, "行またがりFOUND  " & fm_RENKETU_STR)
                ElseIf Mid(str_b, 1, 7) = "END ELT" And fm_RENKETU_STR <> "" Then 'SQL_XQT MSG INSERT 
                    rc = MSG_insert(fm_MSGID, "ENG", fm_RENKETU_STR, in_file_OMIT_KAKU)
                    If rc = df_mdb_conflict Then
                    End If
                    fm_RENKETU_STR = ""
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' A line with "XID" at the start column begins a new ID. Up to ten spaces after "=" are
    ''' skipped, and the next word becomes fm_cur_MSGID. The lines collected so far are then
    ''' inserted under fm_MSGID. fm_MSGID still holds the previous ID because it only takes
    ''' fm_cur_MSGID on non-XID lines.
    ''' </summary>
    Private Function MSG_XIS_OPRMSG(ByRef str_b As String, ByRef in_file_OMIT_KAKU As String) As Integer
        Dim set_wk As String
        Dim i As Short
        Dim wk_pos As Short
        Dim rc3 As Short
        Dim rc As Short
        Dim pos_wk2 As Short
        Dim pos_work2 As String
        Dim wk_end As Integer
        Dim set_wk2 As String

        str_b = UCase(str_b) & " "
        wk_pos = fm_START_column
        If Mid(str_b, wk_pos, 3) = "XID" Then
            fm_MSGID_FOUND_FLG = 1
            set_wk = th.Text_pick(str_b, "=", wk_pos)
            For i = 1 To 10
                If Mid(str_b, wk_pos, 1) = " " Then
                    wk_pos = wk_pos + 1
                Else
                    Exit For
                End If
            Next
            fm_cur_MSGID = Trim(th.Text_pick(str_b, " ", wk_pos))
            PrintLine(Filenum_log, "fm_cur_MSGID " & fm_cur_MSGID)

            ''MSG
            If fm_MSG_cnt > 0 Then
                ' Each line is cut to 132 characters. A line equal to the next one is skipped, so
                ' only the last of a run of repeats is kept. Sub-keys are position_count: lines A,
                ' A, B insert "2_3"=A and "3_3"=B.
                For i = 0 To fm_MSG_cnt - 1
                    If Len(fm_MSG(i)) > 132 Then
                        set_wk = Mid(fm_MSG(i), 1, 132)
                        fm_MSG(i) = set_wk
                    End If
                    wk_end = 0
                    If i + 1 < fm_MSG_cnt Then
                        If fm_MSG(i) = fm_MSG(i + 1) Then wk_end = 1
                    End If
                    If wk_end = 0 Then
                        rc = MSG_insert(fm_MSGID, i + 1 & "_" & fm_MSG_cnt, fm_MSG(i), in_file_OMIT_KAKU)
                    End If
                Next
                fm_MSG_cnt = 0
                fm_RENKETU_STR = ""
            Else
                PrintLine(Filenum_log, "fm_MSG_cnt=0 " & str_b)
            End If
        Else
            fm_MSGID = fm_cur_MSGID
        End If

        ' Lines before the first XID line are ignored.
        If fm_MSGID_FOUND_FLG = 0 Then Exit Function

        wk_pos = fm_START_column
        ' Finds quoted text from the start column, including on the XID line itself. If an "&"
        ' follows it, the text is held in fm_RENKETU_STR to join the next piece. Otherwise the
        ' joined text becomes one entry of fm_MSG. For example, "AB" & on one line and "CD" on the
        ' next give the entry ABCD.
        pos_wk2 = InStr(wk_pos, str_b, """")
        If pos_wk2 <> 0 Then
            PrintLine(Filenum_log, "GOT MSG０ wk_pos " & wk_pos)
            set_wk2 = th.Double_quotation_get(str_b, wk_pos)
            If set_wk2 <> "" Then
                PrintLine(Filenum_log, "GOT MSG１  " & set_wk2)
                pos_wk2 = InStr(wk_pos, str_b, "&")
                If pos_wk2 <> 0 Then 'ANDcondition 
                    fm_RENKETU_STR = fm_RENKETU_STR & set_wk2
                Else
                    PrintLine(Filenum_log, "GOT MSG２  " & set_wk2)
                    fm_MSG(fm_MSG_cnt) = fm_RENKETU_STR & set_wk2
                    fm_MSG_cnt = fm_MSG_cnt + 1
                    fm_RENKETU_STR = ""
                End If
            End If
        End If

        '''EXIT 
        If Mid(str_b, 1, 7) = "END ELT" And fm_MSG_cnt > 0 Then
            For i = 0 To fm_MSG_cnt - 1
                If Len(fm_MSG(i)) > 132 Then
                    set_wk = Mid(fm_MSG(i), 1, 132)
                    fm_MSG(i) = set_wk
                End If
                wk_end = 0
                If i + 1 < fm_MSG_cnt Then
                    If fm_MSG(i) = fm_MSG(i + 1) Then wk_end = 1
                End If
                If wk_end = 0 Then
                    rc = MSG_insert(fm_MSGID, i + 1 & "_" & fm_MSG_cnt, fm_MSG(i), in_file_OMIT_KAKU)
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Takes only the first quoted literal at or after the start column on each line, and ignores
    ''' empty ones. Literals alternate by count: the 0th, 2nd and so on become the ID, and the odd
    ''' ones are trimmed and inserted as text. The element name is used as the sub-key. For example,
    ''' 'E001' then 'Text' inserts (E001, element, "Text").
    ''' </summary>
    Private Function MSG_CCTUMG(ByRef str_b As String, ByRef in_file_OMIT_KAKU As String) As Integer
        Dim set_wk As String
        Dim el_pos As Short
        Dim wk_post As Short 'start pos
        Dim pos_work As String
        Dim wk_pos As Integer
        Dim rc3 As Short
        str_b = UCase(str_b) & " "
        wk_post = fm_START_column
        el_pos = InStr(wk_post, str_b, "'") 'start 'string
        If el_pos <= 0 Then
            Exit Function
        Else
            wk_post = el_pos
            set_wk = th.Literal_get(str_b, wk_post)
            If set_wk = "" Then
                Exit Function
            End If

            rc3 = fm_CCTUMG_LITERAL_FOUND_CNT Mod 2
            If rc3 = 0 Then
                fm_MSGID = set_wk
            Else
                'insert
                set_wk = Trim(set_wk)
                el_pos = MSG_insert(fm_MSGID, in_file_OMIT_KAKU, set_wk, in_file_OMIT_KAKU)
                If el_pos = df_mdb_conflict Then
                End If
            End If
            fm_CCTUMG_LITERAL_FOUND_CNT = fm_CCTUMG_LITERAL_FOUND_CNT + 1
        End If

    End Function
    ''' <summary>
    ''' Works in three phases per file. First it waits for MSG_PARA_SRCH_START, then it looks for
    ''' MSG_PARA_MSGID_KEY exactly at the start column, and then it joins quoted literals. A line
    ''' with a letter at the start column ends the message. TASK_TYPE is forced to ELT on every call
    ''' before the start column is read.
    ''' </summary>
    Private Function MSG_other(ByRef str_b As String, ByRef in_file_OMIT_KAKU As String) As Integer
        Dim set_wk As String

        Dim wk_pos As Short 'start pos
        Dim wk_post As Short 'end pos

        Dim rc As Short
        Dim fm_start_col As Short

        cls2200.TASK_TYPE = DF_Task_ELT
        fm_start_col = cls2200.GET_Start_Column

        PrintLine(Filenum_log, "MSG_other: INPUT ")
        PrintLine(Filenum_log, str_b)

        str_b = UCase(str_b) & " "
        wk_pos = fm_start_col

        ' Lines starting with "-" are skipped in every phase.
        If Mid(str_b, 1, 1) = "-" Then ' 行またがり場合はスキップ
            Exit Function
        ElseIf fm_KENSAKU_ST_FLG = 0 Then
            '' MSGID KEY SEARCH START 
            wk_post = InStr(wk_pos, str_b, MSG_PARA_SRCH_START(fm_MSG_para_idx))
            If wk_post <= 0 Then
                Exit Function
            Else
                fm_KENSAKU_ST_FLG = 1

                PrintLine(Filenum_log, "MSG_other: 検索開始")
            End If
            ' The line holding the search-start string is not checked for a key.
            Exit Function
        End If

        'MSGID _KEY store
        If fm_MSGID_FOUND_FLG = 0 Then
            If Mid(str_b, wk_pos, Len(MSG_PARA_MSGID_KEY(fm_MSG_para_idx))) = MSG_PARA_MSGID_KEY(fm_MSG_para_idx) Then


                'FOUND MSGID 
                PrintLine(Filenum_log, "KEY FOUND ")
                ' The ID is taken from the start column. It is passed to th.Char_chg with "." and
                ' "*" each paired with a space, and then trimmed.
                fm_MSGID = th.Field_get(str_b, wk_pos) 'MSGID picup
                rc = th.Char_chg(fm_MSGID, 2, ".", " ", "*", " ")
                fm_MSGID = Trim(fm_MSGID)
                ' The first accepted ID fixes the length. If the first is "AB001" (5 characters),
                ' a later "AB01" leaves the found flag at 0 and is skipped.
                If fm_1st_MSGID_LEN = 0 Then
                    fm_1st_MSGID_LEN = Len(fm_MSGID)
                End If
                If fm_1st_MSGID_LEN <> Len(fm_MSGID) Then
                    Exit Function
                End If
                fm_MSGID_FOUND_FLG = 1
                PrintLine(Filenum_log, "MSG_other: MSGID FOUND " & fm_MSGID)
                fm_RENKETU_STR = ""
            End If
        End If
        wk_pos = fm_start_col
        If fm_MSGID_FOUND_FLG = 1 Then '''''文字列を連結して格納
            ''''''' MSG GET
            PrintLine(Filenum_log, "fm_RENKETU_STR=" & fm_RENKETU_STR)
            ''''''''''''''' EXIT MSGID IN 
            If Mid(str_b, wk_pos, 1) >= "A" And Mid(str_b, fm_start_col, 1) <= "Z" And fm_RENKETU_STR <> "" Then
                fm_MSGID_FOUND_FLG = 0 '次のMSGID
                'MSGID SAVE
                rc = MSG_insert(fm_MSGID, in_file_OMIT_KAKU, fm_RENKETU_STR, in_file_OMIT_KAKU)
                If rc = df_mdb_conflict Then
                End If
                PrintLine(Filenum_log, "MSG_other: SQL XQT " & fm_RENKETU_STR)
                ' The line that ended the message may hold the next ID.
                MSG_other(str_b, in_file_OMIT_KAKU)
            Else
                ' The first quote at or after the start column begins the literal added to the
                ' pending text. Only one literal per line is taken.
                wk_post = InStr(wk_pos, str_b, "'")
                If wk_post > 0 Then
                    wk_pos = wk_post
                    fm_RENKETU_STR = fm_RENKETU_STR & th.Literal_get(str_b, wk_pos)
                    PrintLine(Filenum_log, "MSG_other: MSG GET " & fm_RENKETU_STR)
                    PrintLine(Filenum_log, "MSG_other: MSG GET " & wk_pos)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Collects the indices of every MSGID parameter entry whose element equals the file's name. It
    ''' returns 0 if any entry matches. With no match it returns 1, logs to the error file and
    ''' counts an error. On a sixth match it warns and returns 0, keeping the first five.
    ''' </summary>
    Private Function MSGID_PARA_CHK(ByRef in_file_OMIT_KAKU As String) As Integer
        Dim k, rc As Integer
        Dim wk_startpos As Integer
        MSGID_PARA_CHK = 1
        fm_MSGID_para_idx_CNT = 0
        For k = 0 To MSGID_PARA_CNT - 1
            If MSGID_PARA_ELT(k) = in_file_OMIT_KAKU Then
                ' fm_MSGID_para_idx_CNT is set to 0 for each element above.
                If fm_MSGID_para_idx_CNT >= 5 Then
                    MsgBox("MSGIDパラに6つ以上、同じDEFエレメントが定義されています。6つ目以降は無視します")
                    Exit Function
                End If
                fm_MSGID_para_idx(fm_MSGID_para_idx_CNT) = k
                fm_MSGID_para_idx_CNT = fm_MSGID_para_idx_CNT + 1
                MSGID_PARA_CHK = 0
            End If
        Next
        If MSGID_PARA_CHK <> 0 Then
            PrintLine(Filenum_err, "ELEMENT  NOT FOUND  AT MSGID PARA:  ELEMENT=" & in_file_OMIT_KAKU)
            fm_error_cnt = fm_error_cnt + 1
        End If
    End Function

    ''' <summary>
    ''' Returns 0 and sets out_idx to the first entry whose element equals the name. With no match
    ''' it returns 1, leaves out_idx unchanged, logs to the error file and counts an error.
    ''' </summary>
    Private Function MSG_PARA_CHK(ByRef in_file_OMIT_KAKU As String, ByRef out_idx As Integer) As Integer
        Dim k, rc As Integer
        Dim wk_startpos As Integer
        MSG_PARA_CHK = 1
        For k = 0 To MSG_PARA_CNT - 1
            If MSG_PARA_ELT(k) = in_file_OMIT_KAKU Then
                out_idx = k
                MSG_PARA_CHK = 0
                GoTo exit_lbl
            End If
        Next
        PrintLine(Filenum_err, "ELEMENT  NOT FOUND  AT MSG PARA:  ELEMENT=" & in_file_OMIT_KAKU)
        fm_error_cnt = fm_error_cnt + 1
exit_lbl:
    End Function
End Class
