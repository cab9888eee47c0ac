''' <summary>
''' Turns a listing file chosen by the user into a cross-linked HTML page opened in the browser, or
''' handles two lookup commands against an mdb database. etc_TO_HTM checks the inputs for the
''' current COMMAND_FUNC, reopens the log and sends control to one of three routines: IACULL_htm,
''' IExplorer_call_by_MDL_NAME or XIS_MSGID_DISP. IACULL_BY_1FILE reads the input one line at a
''' time, walking through states kept in IACULL_ON. It fills the module arrays with element names,
''' header counts and update lines. srch_IACULL_element looks names up in the element array, and the
''' update arrays supply the list of links written at the end of the page.
''' </summary>
Module htm_etc
    Dim File_name_out As String
    Dim Filenum_out As Short
    ''' <summary>
    ''' Base name of the input file, filled by Phase_file_name in IACULL_htm; the output page is
    ''' named from it with ".htm" added.
    ''' </summary>
    Dim bs_IACULL_FILE As String

    ''' <summary>
    ''' Number of entries in bs_element. Each link field adds one entry, so an element name repeats
    ''' once for each of its fields. The reading stops at df_max_ELEMENT, so only indices 0 to 99
    ''' are ever filled.
    ''' </summary>
    Dim bs_element_cnt As Integer
    Private Const df_max_ELEMENT As Short = 100
    Dim bs_element(df_max_ELEMENT) As String
    ''' <summary>
    ''' Counts the header lines that have been given anchors. Reading stops once the count reaches
    ''' df_max_HDR.
    ''' </summary>
    Dim bs_HDR_cnt As Integer
    Private Const df_max_HDR As Short = 200
    Dim bs_HDR_LNO(df_max_HDR) As String
    Dim bs_HDR_PRG_info(df_max_HDR) As String
    ''' <summary>
    ''' The three update arrays below run in parallel, indexed by bs_update_LNO_cnt: the header line
    ''' number, the plain line text and the header element for each recorded assignment line.
    ''' </summary>
    Dim bs_update_LNO_cnt As Integer
    Private Const df_max_update As Short = 100
    Dim bs_update_LNO(df_max_update) As String
    Dim bs_update_IMG(df_max_update) As String
    Dim bs_update_Element(df_max_update) As String


    '////////////////////////////////////////////////////////////////////////////////////////////////
    Function etc_TO_HTM() As Short
        ' The working drive and folder are set to the program's folder, so relative names such as
        ' TEMP$MSG.TXT in XIS_MSGID_DISP resolve there.
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Call set_Fileio_out_path()
        If COMMAND_FUNC = DF_CMD_FUNC_IACULL Then
            If Fileio_in_path = "" Then
                MsgBox("入力ファイルを選択してください(IACULL)")
                GoTo AA_999
            ElseIf Fileio_out_path = "" Then
                MsgBox("出力フォルダを選択してください")
                GoTo AA_999
            ElseIf Fileio_in_path = Fileio_out_path Then
                MsgBox("入力と出力のフォルダを分けてください")
                GoTo AA_999
            End If
        End If
        ' The three mdb-based commands only run when the setting says the mdb is in use. MDB_NAME
        ' is then taken from the entry for the command-line LEVEL.
        If COMMAND_FUNC = DF_CMD_FUNC_JumpExport Or COMMAND_FUNC = DF_CMD_FUNC_MSGIDDEF Or COMMAND_FUNC = DF_CMD_FUNC_MSGID Then
            If para_MDB_HTM_PROG <> DF_MDB_USE Then
                MsgBox("このFUNCは、mdbが使うように設定する必要があります")
                GoTo AA_999
            End If
            MDB_HTM_USE = DF_MDB_USE
            Dim wk_mdb_name As String
            Dim mdb_lvl As String
            mdb_lvl = DF_BATCH_MDB_FILE
            Dim lvl_num As Short
            lvl_num = get_para_each_LEVEL(mdb_lvl)
            ' A negative level means no entry exists for this LEVEL; End stops the whole
            ' application instead of returning.
            If lvl_num < 0 Then
                MsgBox("コマンドラインのLEVELに応じた指定がありません BATCH-MDB-FILE")
                End
            End If
            MDB_NAME = BATCH_MDB_FILE(lvl_num)
            wk_mdb_name = Set_mdb_name()
            If wk_mdb_name = "" Then
                MsgBox("mdbがありません!!　" & MDB_NAME)
                GoTo AA_999
            End If
        End If
        ' The log is reopened only after every check has passed. The early exits to AA_999
        ' therefore skip LOG_kill_reOPEN as well.
        Call reOPEN_log()
        If COMMAND_FUNC = DF_CMD_FUNC_IACULL Then
            '   from IACULL file -> select element -> make update program
            Call IACULL_htm()
        ElseIf COMMAND_FUNC = DF_CMD_FUNC_JumpExport Then
            Call IExplorer_call_by_MDL_NAME()
        ElseIf COMMAND_FUNC = DF_CMD_FUNC_MSGIDDEF Or COMMAND_FUNC = DF_CMD_FUNC_MSGID Then
            Call XIS_MSGID_DISP()
        End If
AA_900:
        Call LOG_kill_reOPEN()
AA_999:
    End Function
    '///////////////////////////////////////////////////////////////////////////////////
    Public Sub IExplorer_call_by_MDL_NAME()
        ' The export name comes from the command line and may arrive wrapped in single quotes.
        If COMMAND_JumpExport = "" Then
            MsgBox("JUMPEXPORT値が指定されていません")
            GoTo IEx_999
        End If
        File_name_mdb = MDB_NAME
        Call Open_file_mdb("")
        Choufuku_Sentaku = " "
        Dim tmpmdl, Work_str, Work_str2 As String
        ' One leading and one trailing apostrophe are removed separately, so "'ABC'" becomes ABC
        ' and "'ABC" also becomes ABC.
        If Left$(COMMAND_JumpExport, 1) = "'" Then
            Work_str2 = Right$(COMMAND_JumpExport, Len(COMMAND_JumpExport) - 1)
            COMMAND_JumpExport = Work_str2
        End If
        If Right$(COMMAND_JumpExport, 1) = "'" Then
            Work_str2 = Left$(COMMAND_JumpExport, Len(COMMAND_JumpExport) - 1)
            COMMAND_JumpExport = Work_str2
        End If
        tmpmdl = SQL_sel_by_export(COMMAND_JumpExport, Choufuku_Sentaku)
        If tmpmdl = "" Then
            MsgBox("EXPORTがMDBにみつかりません EXPORT=" & COMMAND_JumpExport & "MDB=" & MDB_NAME)
            GoTo IEx_999
        End If
        Dim lvl_num As Short
        Dim mdb_lvl As String
        mdb_lvl = DF_EXPORT_http_Path
        lvl_num = get_para_each_LEVEL(mdb_lvl)
        If lvl_num < 0 Then
            MsgBox("コマンドラインのLEVELに応じた指定がありません HTTP-EXPORT-PATH")
            End
        End If
        Dim jump_path As String
        ' The URL or file path is built from the level's path prefix, the name found in the mdb
        ' and the level's extension. For example, prefix P, name M and extension htm give
        ' "PM.htm".
        jump_path = EXPORT_http_Path_PATH(lvl_num) & tmpmdl & "." & EXPORT_http_Path_KAKU(lvl_num)
        ' Only non-HTTP targets are checked with Dir; an HTTP path goes to the browser unchecked.
        If EXPORT_http_Path_TYPE(lvl_num) <> "HTTP" Then
            Work_str = Dir(jump_path)
            If Work_str = "" Then
                MsgBox("指定されたパスにELEMENTがみつかりません パス=" & jump_path)
                GoTo IEx_999
            End If
        End If
        Dim pid As Integer
        ' The path is wrapped in double quotes so that spaces survive the command line; window
        ' style 1 opens the browser normally with focus.
        pid = Shell(BRAUZA & "  " & Chr(34) & jump_path & Chr(34), 1)
IEx_999:
    End Sub

    Public Sub XIS_MSGID_DISP()
        ' Each command needs its own value. MSGIDDEF looks up a define name, and MSGID looks up a
        ' message id.
        If COMMAND_FUNC = DF_CMD_FUNC_MSGIDDEF And COMMAND_MSGID_define = "" Then
            MsgBox("MSGIDDEF値が指定されていません")
            GoTo Msgid_999
        End If
        If COMMAND_FUNC = DF_CMD_FUNC_MSGID And COMMAND_MSGID_val = "" Then
            MsgBox("MSGID値が指定されていません")
            GoTo Msgid_999
        End If
        Filenum_msg = FreeFile()
        ' The relative name resolves against the current folder, which etc_TO_HTM sets to the
        ' program folder before calling here.
        File_name_msg = "TEMP$MSG.TXT"
        Dim Work_str, define_val, msg_num_val, msg_txt_val As String
        FileOpen(Filenum_msg, File_name_msg, OpenMode.Output)

        File_name_mdb = MDB_NAME
        Dim msg_type, Work_str2, Work_str3 As String
        Dim open_rc, lvl_num, row_point As Short
        Dim ikuko As Integer
        Dim MSG_check_cnt As Integer
        msg_type = "MSGID"
        ' A nonzero return means the MSGID table could not be opened. The temp file is closed
        ' before leaving so that its file number is not left open.
        open_rc = MSG_Open_file_mdb(msg_type)
        If open_rc <> 0 Then
            MsgBox("MSGIDテーブルがありません")
            FileClose(Filenum_msg)
            GoTo Msgid_999
        End If

        '  id -> get define
        If COMMAND_FUNC = DF_CMD_FUNC_MSGID Then
            ' get define name
            Work_str = COMMAND_MSGID_val
            ' In MSGID mode Work_str keeps the given id for the MSG lookup below. When no define
            ' is found, nothing is written, but the MSG lookup still runs.
            define_val = MSGID_select("SRCH_BY_MSGID", Work_str, "")
            If define_val <> "" Then
                ' write log
                PrintLine(Filenum_msg, "DEFINE名=" & define_val & "       DEFINE場所=" & MSGID_selected_element)
            End If

        Else
            ' msgiddef put in define key
            Work_str = MSGID_select("SRCH_BY_DEFINE", COMMAND_MSGID_define, "")
            ' In MSGIDDEF mode the lookup returns the message id into Work_str, and that id drives
            ' the MSG table search below.
            If Work_str = "" Then
                MsgBox("DEFINE名がMSGIDテーブルにありません " & COMMAND_MSGID_define)
                FileClose(Filenum_msg)
                dbTable.Close()
                dbDatabase.Close()
                GoTo Msgid_999
            End If

            'write log
            PrintLine(Filenum_msg, "DEFINE名=" & COMMAND_MSGID_define & "       DEFINE場所=" & MSGID_selected_element)
        End If

        ' The MSGID table and database are closed before the MSG table is opened, because both
        ' opens use the same dbTable and dbDatabase objects.
        dbTable.Close()
        dbDatabase.Close()

        msg_type = "MSG"
        open_rc = MSG_Open_file_mdb(msg_type)
        If open_rc <> 0 Then
            MsgBox("MSGテーブルがありません")
            FileClose(Filenum_msg)
            GoTo Msgid_999
        End If


        PrintLine(Filenum_msg, " ")
        ' Work_str holds the message id in both modes at this point.
        PrintLine(Filenum_msg, "MSGID=" & Work_str)
        PrintLine(Filenum_msg, " ")

        ' get last of msg 1 name
        msg_num_val = ""
        ' row_point is 0 only for the first MSG_select call and 1 for every later call in the
        ' loop.
        row_point = 0
        MSG_check_cnt = 0
M_rar_200:
        ' An empty text ends the listing. Each exit from this loop reaches A_100, which closes the
        ' table, database and file.
        msg_txt_val = MSG_select(Work_str, msg_num_val, "", row_point)
        If msg_txt_val = "" Then
            GoTo A_100
        End If
        row_point = 1
        ' write log
        PrintLine(Filenum_msg, msg_txt_val)
        Print(Filenum_msg, "～  メッセージ定義場所=" & MSGID_selected_element)
        PrintLine(Filenum_msg, "    Other-info=" & msg_num_val)
        ' When the other-info starts with a digit, the text before "_" is printed as the line
        ' number and the first space-delimited part as the total. The appended space gives that
        ' last part a delimiter.
        If IsNumeric(Mid(msg_num_val, 1, 1)) = True Then
            msg_num_val = msg_num_val & " "
            lvl_num = 1
            Work_str3 = th.Text_pick(msg_num_val, "_", lvl_num)
            Work_str2 = th.Text_pick(msg_num_val, " ", lvl_num)
            Print(Filenum_msg, "～  全" & Work_str2 & "行のうち" & Work_str3 & "行目です")
            PrintLine(Filenum_msg, "（同じイメージが続くときは、行を飛ばします）")

        End If
        PrintLine(Filenum_msg, " ")
        MSG_check_cnt = MSG_check_cnt + 1
B_200:
        ' The count rises after each message written, so at most 21 messages are listed: the loop
        ' stops once the count reaches 21.
        If MSG_check_cnt <= 20 Then
            GoTo M_rar_200
        End If
A_100:
        dbTable.Close()
        dbDatabase.Close()

        FileClose(Filenum_msg)
        ' The temp file is closed first so the editor sees all of its lines.
        ikuko = Shell(TEXT_EDITOR & "  " & File_name_msg, 1)

Msgid_999:
    End Sub

    Sub IACULL_htm()
        Dim file_name As String
        ' Only the first selected input file is processed.
        file_name = Fileio_in_list(0)
        Dim Work_str, Work_str2 As String
        ' get Pure file name
        Work_str2 = th.Phase_file_name(file_name, bs_IACULL_FILE, Work_str)
        Work_str = UCase(Work_str)
        ' An HTM or HTML input is rejected, because the output is itself an .htm page built from
        ' the input's base name.
        If Work_str = "HTM" Or Work_str = "HTML" Then
            MsgBox("HTMファイルを入力として選択できません ")
            GoTo IACULL_999
        End If

        Call IACULL_1ST_READ()
        Call IACULL_BY_1FILE()
IACULL_999:
    End Sub
    '///////////////////////////////////////////////////////////////////////////////////
    Sub IACULL_1ST_READ()
    End Sub
    '////////////////////////////////////////////////////////////////////////////////////
    Sub IACULL_BY_1FILE()
        Dim hdr_lno, hdr_element, etc_str, text_color_msg As String
        Dim Work_str4, MODEL_val, cur_element As String
        Dim y As Integer
        ' The page is named from the input's base name and written into the output folder checked
        ' in etc_TO_HTM.
        File_name_out = bs_IACULL_FILE & ".htm"
        ' Open file
        Filenum_out = FreeFile()
        FileOpen(Filenum_out, Fileio_out_path & "\" & File_name_out, OpenMode.Output)
        PrintLine(Filenum_out, "<HTML><HEAD><link rel=stylesheet type='text/css'  href='file:///c:/temp/prgeditvb.css'>")
        PrintLine(Filenum_out, "<TITLE>" & File_name_out & "</TITLE>")
        PrintLine(Filenum_out, "<meta http-equiv='Content-Type' content='text/html' charset='Shift_JIS'></HEAD>")

        PrintLine(Filenum_out, "<BODY BGCOLOR=BLACK TEXT=WHITE LINK=red VLINK=orange ALINK=lightblue>")

        PrintLine(Filenum_out, "<PRE>")
        Dim ans1_str As String
        Dim Work_str, Work_str2, Work_str3 As String
        Dim i, model_pos As Integer
        Dim IACULL_ON, fld_pos, conti_flug As Short
        Dim chg As Integer
        Dim assign_pos As Integer
        ' This top link jumps to the LAST$$ anchor written after the loop, where the update list
        ' is.
        ans1_str = "<A HREF=" & Chr(34) & "#LAST$$" & Chr(34) & ">PLUS更新リンク</A> "
        PrintLine(Filenum_out, ans1_str)

        Work_str = ""

        i = 0
        bs_element_cnt = 0
        bs_HDR_cnt = 0
        bs_update_LNO_cnt = 0

        ' The input file uses its own FreeFile number, taken after the output file is opened, so
        ' the two numbers differ.
        Filenum = FreeFile()
        FileOpen(Filenum, Fileio_in_path & "\" & Fileio_in_list(0), OpenMode.Input)

        IACULL_ON = 0
        Do Until EOF(Filenum)
            Work_str = LineInput(Filenum)
            i = i + 1
            PrintLine(Filenum_log, "入力STR=" & Work_str)
            conti_flug = 0
            ' A trailing space is appended to every line, so its last field ends with a delimiter
            ' for Field_get.
            Work_str = Work_str & " "

            ' Angle brackets are replaced before any link or colour tag is added, so the listing's
            ' own text cannot be read as tags inside PRE.
            chg = InStr(Work_str, "<")
            If chg <> 0 Then
                chg = th.Text_chg(Work_str, Work_str, "<", "&lt")
            End If

            chg = InStr(Work_str, ">")
            If chg <> 0 Then
                chg = th.Text_chg(Work_str, Work_str, ">", "&gt")
            End If

            ' States of IACULL_ON: 0 is outside a block, 1 follows a line starting with IACULL, 2
            ' follows the CULL model line, and 3 follows a matching header. Lines outside a block
            ' are copied unchanged.
            If Mid$(Work_str, 1, 6) = "IACULL" Then
                IACULL_ON = 1
            End If
            ' 1. IACULL
            ' 2. CULL-MODEL-name   (prog)
            ' 3. defw <LINE_NO3> <elemnt> <MODEL name>:= （PLUS変更行）
            ' 3.5. <HDR... -<element> *-----CULL PROG--- <name>
            '   start_CULL_check
            If IACULL_ON > 0 Then
                ' An "@" in column 1 ends the block and clears the element list, so lookups in a
                ' later block see only that block's elements.
                If Mid$(Work_str, 1, 1) = "@" Then
                    IACULL_ON = 0
                    bs_element_cnt = 0

                    MODEL_val = ""
                    GoTo last_lnk_plus1
                End If
            Else
                GoTo last_lnk_plus1
            End If

            '   CULL-MODEL_name
            fld_pos = 1
            ' In state 1, a line whose first field is CULL supplies the model name from the next
            ' field, and the reader moves to state 2.
            Work_str2 = th.Field_get(Work_str, fld_pos)
            If IACULL_ON = 1 And Work_str2 = "CULL" Then
                MODEL_val = th.Field_get(Work_str, fld_pos)
                If MODEL_val <> "" Then
                    IACULL_ON = 2
                    GoTo last_lnk_plus1
                End If
            End If
            '   <HDR... -<element> *-----CULL PROG--- <name>
            If IACULL_ON = 2 Then
                ' In state 2, a header line has a numeric first field, a known element and then
                ' the model name. Such a line switches to state 3, and the state-3 branch below
                ' then handles that same line.
                fld_pos = 1
                Work_str2 = th.Field_get(Work_str, fld_pos)
                If Work_str2 = "" Then
                    GoTo iacullfin_00
                End If
                If IsNumeric(Work_str2) = False Then
                    GoTo iacullfin_00
                End If
                ' The same fld_pos is passed again, so this call and the next read the fields
                ' after the line number.
                Work_str2 = th.Field_get(Work_str, fld_pos)
                ' srch element in IACULLfile
                chg = srch_IACULL_element(Work_str2)
                If chg <> 0 Then
                    GoTo iacullfin_00
                End If
                Work_str2 = th.Field_get(Work_str, fld_pos)
                If Work_str2 = "" Then
                    GoTo iacullfin_00
                End If
                If Work_str2 <> MODEL_val Then
                    GoTo iacullfin_00
                End If
                ' model name in PROG-HEADER
                IACULL_ON = 3
            End If
iacullfin_00:
            '   1-2. iacull on, get element check
            If IACULL_ON = 2 Then
                fld_pos = 1
                Work_str2 = th.Field_get(Work_str, fld_pos)
                ' A line starting with a space continues the previous element and keeps
                ' cur_element. Any other line prints its first field as a new element name.
                If Mid(Work_str, 1, 1) = " " Then
                    fld_pos = 1
                Else
                    PrintLine(Filenum_out, Work_str2)
                    cur_element = Work_str2
                End If
                conti_flug = 1

                ' Each remaining field becomes a link to "#<field> <element>", which matches the
                ' header anchors made in state 3. conti_flug stops the raw line from also being
                ' printed.
                For y = 0 To Len(Work_str)
                    Work_str4 = th.Field_get(Work_str, fld_pos)
                    If Work_str4 = "" Then
                        Exit For
                    End If
                    ' A trailing V is kept in the link text but dropped from the target. For
                    ' example, field 120V under element ABC gives the text 120V and the target
                    ' "#120 ABC".
                    If Mid(Work_str4, Len(Work_str4), 1) = "V" Then

                        Mid(Work_str4, Len(Work_str4), 1) = " "
                        Work_str4 = Trim(Work_str4)
                        Work_str3 = Work_str4 & " " & cur_element
                        Work_str4 = Work_str4 & "V"
                    Else
                        Work_str3 = Work_str4 & " " & cur_element
                    End If
                    ans1_str = "<A HREF=" & Chr(34) & "#" & Work_str3 & Chr(34) & ">" & Work_str4 & "</A> "
                    Print(Filenum_out, ans1_str & "  ")

                    ' Registering the element here lets srch_IACULL_element accept it later, when
                    ' headers are checked.
                    bs_element(bs_element_cnt) = cur_element
                    bs_element_cnt = bs_element_cnt + 1
                    ' Reaching a cap ends the reading; the closing list is written and the
                    ' browser opened as at the end of the file.
                    If bs_element_cnt >= df_max_ELEMENT Then
                        MsgBox("too many IACULL ENTRY (ELEMENT CNT) ")
                        Exit Do
                    End If
                Next

                PrintLine(Filenum_out, " ")
                '   <HDR... -<element> *-----CULL PROG--- <name>
            ElseIf IACULL_ON = 3 Then
                '   recovery element_revice name
                fld_pos = 1
                ' A header line in state 3 has a numeric first field, a known element read
                ' starting at fld_pos 8, and then the model name. Other lines go to the assignment
                ' check.
                Work_str2 = th.Field_get(Work_str, fld_pos)
                If Work_str2 = "" Then
                    GoTo last_lnk_plus2
                End If
                If IsNumeric(Work_str2) = False Then
                    GoTo last_lnk_plus2
                End If
                Work_str4 = Work_str2
                ' The element is read starting at fld_pos 8 here, while the state-2 check reads it
                ' right after the line number.
                fld_pos = 8
                Work_str2 = th.Field_get(Work_str, fld_pos)
                chg = srch_IACULL_element(Work_str2)
                If chg <> 0 Then
                    GoTo last_lnk_plus2
                End If
                cur_element = Work_str2
                Work_str2 = th.Field_get(Work_str, fld_pos)
                If Work_str2 = "" Then
                    GoTo last_lnk_plus2
                End If
                If Work_str2 <> MODEL_val Then
                    GoTo last_lnk_plus2
                End If

                ' These values stay set until the next header, so each later assignment line is
                ' credited to the closest header above it.
                hdr_lno = Work_str4
                hdr_element = cur_element
                Work_str3 = Work_str4 & " " & cur_element
                etc_str = "<A NAME=" & Chr(34) & Work_str3 & Chr(34) & "></A>"
                ' The anchor name is "<line number> <element>". For example, a header 120 with
                ' element ABC gets NAME="120 ABC", which is the target of the list link 120V.
                Work_str = etc_str & th.HTM_Tag_font_color_add(Work_str, "YELLOW")
                bs_HDR_cnt = bs_HDR_cnt + 1
                If bs_HDR_cnt >= df_max_HDR Then
                    MsgBox("too many IACULL ENTRY (HDR) ")
                    Exit Do
                End If
                GoTo last_lnk_plus1
                '   1-3 unit_guaranty
last_lnk_plus2:
                ' Any line containing the model name is coloured red. It is recorded as an update
                ' only if ":=" also appears and the model name does not start after it. For
                ' example, "MODEL := 1" is recorded, but "X := MODEL" is not.
                model_pos = InStr(Work_str, MODEL_val)
                If model_pos = 0 Then
                    GoTo last_lnk_plus1
                End If
                text_color_msg = Work_str
                Work_str = th.HTM_Tag_font_color_add(Work_str, "RED")
                assign_pos = InStr(text_color_msg, ":=")
                If assign_pos = 0 Then
                    GoTo last_lnk_plus1
                End If
                If model_pos > assign_pos Then
                    GoTo last_lnk_plus1
                End If
                ' The uncoloured copy is stored so the closing list shows the plain line, and hdr_lno
                ' and hdr_element come from the latest matched header.
                bs_update_IMG(bs_update_LNO_cnt) = text_color_msg
                bs_update_LNO(bs_update_LNO_cnt) = hdr_lno
                bs_update_Element(bs_update_LNO_cnt) = hdr_element
                bs_update_LNO_cnt = bs_update_LNO_cnt + 1
                If bs_update_LNO_cnt >= df_max_update Then
                    MsgBox("too many IACULL ENTRY (UPDATE CNT) ")
                    Exit Do
                End If
            End If
last_lnk_plus1:
            ' Lines already written as links in state 2 are skipped; every other line, coloured or
            ' not, is copied.
            If conti_flug = 0 Then
                PrintLine(Filenum_out, Work_str)
            End If
        Loop
        ' This closing anchor is the target of the top link. It is written even when the reading
        ' stopped early at a cap.
        MODEL_val = "<A NAME=" & Chr(34) & "LAST$$" & Chr(34) & ">更新</A>"
        PrintLine(Filenum_out, MODEL_val)
        ' Each update links back to its header anchor "<line number> <element>" and is followed by
        ' the uncoloured line.
        For y = 0 To bs_update_LNO_cnt - 1
            Work_str3 = bs_update_LNO(y) & " " & bs_update_Element(y)
            ans1_str = "<A HREF=" & Chr(34) & "#" & Work_str3 & Chr(34) & ">" & Work_str3 & "</A> " & bs_update_IMG(y)
            PrintLine(Filenum_out, ans1_str)
        Next
        PrintLine(Filenum_out, "</PRE></BODY></HTML>")
        FileClose(Filenum_out)
        FileClose(Filenum)
        ' The page is opened in the browser only after both files are closed, so the browser reads
        ' the finished output.
        chg = Shell(BRAUZA & "  " & Chr(34) & Fileio_out_path & "\" & File_name_out & Chr(34), 1)
IACULL_250:
    End Sub

    Private Function srch_IACULL_element(ByRef inp_str As String) As Short
        Dim i As Integer
        ' Returns 0 when the name is found and 1 when it is missing or empty. An empty name is
        ' never matched.
        srch_IACULL_element = 1
        If inp_str = "" Then
            GoTo FAM_101
        End If
        ' This is a linear search of the names gathered so far in the current block. Repeated
        ' names are harmless, because the first match ends the search.
        For i = 0 To bs_element_cnt - 1
            If inp_str = bs_element(i) Then
                srch_IACULL_element = 0
                Exit For
            End If
        Next
FAM_101:
    End Function
End Module
