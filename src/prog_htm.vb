' Converts each selected source file into an HTML page with anchors and links, or, in
' compile-result mode, into an upper-cased text listing. xqt_prog_htm_Click drives the run. For
' each input file it first reads the whole file through read_procedure, then reopens it and passes
' it to htm_1file or comp_edit_1file according to LANG_PRCS_type. Both per-file routines read line
' by line and ask cls2200.TASK_TYPE_set which section a line belongs to. They look up procedure
' definitions and calls with srch_proc_list and decorate call names. Lines without a call go
' through FOR_WHILE_MARK, BEGIN_CHK_and_MARK and END_CHK_and_MARK, which feed COMP_NEST_LINE to
' draw nesting guides. The fm_ fields and the BEGIN_LEVEL arrays are shared per-file state, and
' INIT_HTM_and_COMPEDIT_value must reset them before each file.
Option Strict Off 
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO
Friend Class prog_htm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Base name of the current output file; the .htm or .txt suffix is appended before the
	''' per-file routine runs, so the HTML title written by htm_1file includes that suffix.
	''' </summary>
	Dim File_name_out As String
	''' <summary>
	''' File number of the output opened in xqt_prog_htm_Click; every PrintLine in htm_1file and
	''' comp_edit_1file writes to it.
	''' </summary>
	Dim Filenum_out As Short
    Dim Process_element_cnt_refer_by_timer As Integer

    ''' <summary>
    ''' Generated-line number of the last BEGIN that received a nesting mark. It is bumped once for
    ''' each following top-image comment line, and END_CHK_and_MARK compares it with fm_GEN_LINE to
    ''' decide whether a PLS END lowers the level.
    ''' </summary>
    Dim fm_newest_BEGIN_LINE As Integer
    ''' <summary>
    ''' Generated-line number of the current line, reset to 0 per line and overwritten only when
    ''' GET_LEVEL_and_GENLINE reports a nonzero value.
    ''' </summary>
    Dim fm_GEN_LINE As Integer
    ''' <summary>
    ''' Current nesting level, indexing BEGIN_LEVEL_COLUMN. It is zeroed each line in a PLS section,
    ''' taken from the line when the line carries a level, and lowered by END_CHK_and_MARK.
    ''' </summary>
    Dim fm_LEVEL As Short
    Dim fm_LEVEL_STR As String
    ''' <summary>
    ''' Column where a comment starts on the current line, 0 when none; FOR/WHILE marks and nesting
    ''' guides are only placed left of it.
    ''' </summary>
    Dim fm_comment_pos As Short
    ''' <summary>
    ''' Becomes 1 when an element start switches from an ELT section to UPLS; comp_edit_1file then
    ''' searches the procedure list from proc_list_UPLS_START instead of 1, for the rest of the
    ''' file.
    ''' </summary>
    Dim fm_ELT_TO_UPLS_CHG As Short
    ''' <summary>
    ''' First column of source text for the current element, refreshed from cls2200.GET_Start_Column
    ''' on each element-start line and used as the search start for marks.
    ''' </summary>
    Dim fm_START_column As Short
    Dim fm_TASK_TYPE As String
    Dim fm_TASK_TYPE_old As String

    Dim fm_MSG1 As String
    Dim fm_MSGID As String
    Dim fm_MSG2 As String

    Dim fm_plus_start As Short
    ''' <summary>
    ''' Once set, by a PLS or UPLS reference marker, every remaining line of the file is copied out
    ''' without any analysis.
    ''' </summary>
    Dim fm_plus_code_end As Short
    Dim fm_MSG_EDIT_IDX As Integer
    ''' <summary>
    ''' Cleared for each input file; if non-empty after a file, it is shown in a message box and
    ''' copied to the error file.
    ''' </summary>
    Dim fm_MSG_EDIT_ERROR As String

    Dim fm_OUT_msg1 As String
    Dim fm_OUT_msgid As String
    Dim fm_OUT_msg2 As String

    Dim fm_DEFINE_pending As Short

    Dim fm_IN_FILE_EXCEPT_KAKU As String
    ''' <summary>
    ''' Element type used for colour-table selection and passed to the per-file routines: PLS, MASM
    ''' or SKEL from the option buttons, or the MDB description when MDB lookup is on.
    ''' </summary>
    Dim fm_elt_typ As String

    ''' <summary>
    ''' Resets the per-file state so nesting and section tracking from the previous file do not leak
    ''' into the next. All 30 guide columns (0–29) are cleared, and the level-number counters for
    ''' levels 2–20 are set to 5. With that start, the first guide line of a level draws "|" and the
    ''' second prints the level number (see COMP_NEST_LINE). BEGIN_LEVEL_MAX is not touched here;
    ''' xqt_prog_htm_Click zeroes it once per run.
    ''' </summary>
    Private Sub INIT_HTM_and_COMPEDIT_value()
        Dim i As Integer

        fm_LEVEL = 0
        fm_TASK_TYPE_old = ""
        fm_TASK_TYPE = ""
        fm_ELT_TO_UPLS_CHG = 0

        fm_START_column = 1

        fm_plus_start = 0
        fm_plus_code_end = 0

        fm_DEFINE_pending = 0
        ' -1 marks that no message-edit slot is in use yet.
        fm_MSG_EDIT_IDX = -1

        i = 0
        Do
            BEGIN_LEVEL_COLUMN(i) = 0
            i = i + 1
        Loop Until i > 29
        For i = 2 To 20
            BEGIN_LEVEL_print_cnt(i) = 5
        Next i

    End Sub

    ''' <summary>
    ''' Writes one HTML page for the already opened input Filenum onto Filenum_out. It emits a head
    ''' with a stylesheet chosen by element type, a body coloured from the tables at ELT_type_idx,
    ''' and a PRE block. Each line is then escaped, definitions get anchors, calls become links or
    ''' coloured names, and configured strings are coloured before the line is printed. No result is
    ''' assigned, so the function returns 0.
    ''' </summary>
    Private Function htm_1file(ByRef IN_FILE As String, ByRef IN_FILE_EXCEPT_KAKU As String, ByRef IN_ELT_TYP As String) As Integer

        Dim line_input As String  '入力データ行　１行
        Dim i As Integer
        Dim j As Integer

        Dim print_wk_dot_LINE As String

        Dim pos As Short
        Dim TASK_TYPE As String

        Dim start_column As Short
        Dim ELEMENT_exists As Short

        Dim LEVEL_pos As Short
        Dim d_PROC_mark As String

        Dim wk_color As String
        Dim wk_RSLT As Short
        Dim compile_list_print_line As String
        Dim LINE_INI As String

        Dim MASM_phase_wk_pos As Short

        Dim CSS_FILE_NAME As String

        Dim proc_export_import_idx As Integer
        Dim extern_proc_ABS_PATH As String
        Dim line_part1 As String
        Dim work_pos As Short
        Dim call_proc_name As String
        Dim LEVEL As Integer
        Dim GENLINE As Integer
        Dim href_link As String
        Dim href_HTM As String
        Dim href_EXT_nest As String
        Dim href_EXT_another As String

        Dim msm_jump_st_pos As Short
        Dim msm_jump_end_pos As Short
        Dim MSM_FUNC As String
        Dim line_part3 As String
        Dim call_name_pos As Short

        Dim call_pos As Short

        Dim HTTP_ABS_PATH_wk As String

        Dim ELT_type_idx As Short = df_color_PLUS_idx

        Dim comp_nest_line_code_end As Short

        Dim wk_procedure_name As String
        Dim this_line_img As String
        Dim proc_kind As String
        Dim masm_phase_label_hyouji As String
        Dim label_end_pos As Short
        Dim label_typ As String

        Dim hyouji_counter As Integer
        Dim color_check_rotate As Integer
        Dim color_check_rotate_str As String

        Dim MSM_label_pending As Short

        Dim text_color_var As String

        Dim LINE_DATA_STR_GC As String
        Dim prev_line_img As String

        ' Prefix used in anchor names and link targets while the section type is UPLS, so
        ' compile-section procedures get names distinct from the same names elsewhere; it matches
        ' the "#PROCEDURE$$STARTCP$" jump link written in the header.
        Const PREFIX_CP As String = "CP$"

        ' Picks the slot of the colour tables: PLUS, MASM or SKEL. Any other type keeps PLUS.
        If cls2200.Elt_PLUS_chk(fm_elt_typ) = 1 Then
            ELT_type_idx = df_color_PLUS_idx
        ElseIf fm_elt_typ = "MASM" Then
            ELT_type_idx = df_color_MASM_idx
        ElseIf fm_elt_typ = "SKEL" Then
            ELT_type_idx = df_color_SKEL_idx
        End If

        ' Passed to ADD_font_color_TAG for each colour match and left empty in this routine.
        Dim tag_insert_add As String = ""

        cls2200.MASM_CODE_END = 0
        fm_IN_FILE_EXCEPT_KAKU = IN_FILE_EXCEPT_KAKU

        ' With the absolute-path option, the HTTP prefix is chosen per command-line LEVEL. A
        ' negative index from get_para_each_LEVEL means no matching entry, and the program
        ' terminates with End after the message.
        If Check_ABS_path.CheckState = System.Windows.Forms.CheckState.Checked Then
            work_pos = get_para_each_LEVEL(DF_http_ABS_Path)
            If work_pos < 0 Then
                MsgBox("コマンドラインのLEVELに応じた指定がありません HTTP-ABS-PATH")
                End
            Else
                HTTP_ABS_PATH_wk = http_ABS_Path(work_pos)
            End If
        Else
            HTTP_ABS_PATH_wk = ""
        End If

        ' Only SKEL elements use the SKEL stylesheet; PLUS, MASM and any other type share the PLUS
        ' one.
        If cls2200.Elt_SKEL_chk(IN_ELT_TYP) = 1 Then
            CSS_FILE_NAME = " href='" & CSS_PATH & DF_CSS_FNAME_SKEL & "'"
        Else
            CSS_FILE_NAME = " href='" & CSS_PATH & DF_CSS_FNAME_PLUS & "'"
        End If

        LINE_INI = "<HTML><HEAD><link rel=stylesheet type='text/css' " & CSS_FILE_NAME & ">"

        work_pos = th.Char_chg(LINE_INI, 1, "'", Chr(34), "", "")
        PrintLine(Filenum_out, LINE_INI)
        PrintLine(Filenum_out, "<TITLE>" & File_name_out & "</TITLE>")
        PrintLine(Filenum_out, "<meta http-equiv='Content-Type' content='text/html' charset='Shift_JIS'></HEAD>")

        ' The PRE block opened here keeps source spacing and column alignment for the nesting
        ' marks; it is closed after the loop together with BODY and HTML.
        PrintLine(Filenum_out, "<BODY BGCOLOR=" & th.Double_quotation_add(COLOR_BGCOLOR(ELT_type_idx)) & " " & "TEXT=" & th.Double_quotation_add(COLOR_TEXT(ELT_type_idx)) & " " & "LINK=" & th.Double_quotation_add(COLOR_LINK(ELT_type_idx)) & " VLINK=" & th.Double_quotation_add(COLOR_VLINK(ELT_type_idx)) & " ALINK=" & th.Double_quotation_add(COLOR_ALINK(ELT_type_idx)) & ">" & "<PRE>")



        ' The top jump links exist only when exported procedures were found. The compile-section
        ' link is added only when proc_list_UPLS_START is nonzero. Their targets are the
        ' PROCEDURE$$START anchors written for exported PLUS procedures.
        If plus_EXPORTED_exist = 1 Then
            PrintLine(Filenum_out, "<BR><A HREF=" & Chr(34) & "#PROCEDURE$$START" & Chr(34) & ">PROCEDURE 開始</A>")
            If proc_list_UPLS_START <> 0 Then
                PrintLine(Filenum_out, "<A HREF=" & Chr(34) & "#PROCEDURE$$STARTCP$" & Chr(34) & ">コンパイルPROCEDURE 開始</A>")
            End If
        End If

        i = 0

        hyouji_counter = 0

        ' Set when a procedure heading is seen, so the next BEGIN is taken as the procedure's own
        ' and BEGIN_CHK_and_MARK consumes it instead of drawing a nesting mark.
        procedure_wait_BEGIN = 0

        INIT_HTM_and_COMPEDIT_value()

        this_line_img = ""
        TASK_TYPE = ""
        cls2200.TASK_TYPE = ""

        ' prev_line_img gets the raw line from the previous iteration (empty on the first line)
        ' before the next line is read. TASK_TYPE_set receives it as context.
        Do While Not EOF(Filenum)

            prev_line_img = this_line_img
            line_input = LineInput(Filenum)
            this_line_img = line_input

            i = i + 1
            ' Per-line flags: comp_nest_line_code_end stops the final print when the line was
            ' already written (the *ENDDEFINE case), MSM_label_pending diverts MASM lines past
            ' call linking, and masm_phase_label_hyouji holds an anchor to prefix to the printed
            ' line.
            comp_nest_line_code_end = 0
            MSM_label_pending = 0
            masm_phase_label_hyouji = ""

            ' The trailing space lets patterns that end in a space, such as "BEGIN " or " END ",
            ' match a keyword at the very end of a line; e.g. "  X END" becomes "  X END " and is
            ' found.
            line_input = line_input & " "

            ' The replacement runs only when the line has a < or >, so source brackets are not
            ' read by the browser as tags.
            pos = InStr(line_input, "<")
            If pos = 0 Then
                pos = InStr(line_input, ">")
            End If

            If pos <> 0 Then
                pos = th.Text_chg(line_input, line_input, "<", "&lt")
                pos = th.Text_chg(line_input, line_input, ">", "&gt")
            End If

            ' Upper-case copy used for every keyword and name search. Positions found in it are
            ' used to cut line_input, which keeps the original case for output, so both must stay
            ' the same length.
            LINE_DATA_STR_GC = UCase(line_input)

            ' After a reference marker, lines are printed escaped but otherwise untouched.
            If fm_plus_code_end = 1 Then
                GoTo Label_comp_edit_1file_print
            End If

            If cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1 And cls2200.MASM_CODE_END = 1 Then
            End If

            ' In a PLS section the level does not carry over from the previous line; it must come
            ' from the line itself or from END handling.
            If TASK_TYPE = "PLS" Then
                fm_LEVEL = 0
            End If

            fm_comment_pos = 0
            fm_GEN_LINE = 0

            ' TASK_TYPE only changes on element-start lines (ELEMENT_exists = 1), so it carries
            ' across the lines that follow. An element-start line skips all other processing and
            ' is printed as is.
            fm_TASK_TYPE = cls2200.TASK_TYPE_set(LINE_DATA_STR_GC, ELEMENT_exists, prev_line_img)


            If ELEMENT_exists = 1 Then
                fm_START_column = cls2200.GET_Start_Column

                TASK_TYPE = fm_TASK_TYPE

            Else
                ' Lines beginning with @ are printed without analysis.
                If Mid(LINE_DATA_STR_GC, 1, 1) = "@" Then
                    GoTo Label_comp_edit_1file_print
                End If

                '文字色のcheck
                If STRING_color_CNT(ELT_type_idx) > 0 Then
                    ' The count of configured strings found on the line; their indices are kept in
                    ' STRING_match_IDX_PER_LINE and are turned into font tags only after linking,
                    ' at Label_1file_next.
                    STRING_match_IDX_PER_LINE_cnt = srch_STRING_for_color(ELT_type_idx, line_input)

                    If STRING_match_IDX_PER_LINE_cnt > 0 Then
                        wk_RSLT = LOG_high(20, "htm 1file: STRING match_IDX_PER_LINE_cnt=", CStr(STRING_match_IDX_PER_LINE_cnt))
                    End If
                Else
                    STRING_match_IDX_PER_LINE_cnt = 0
                End If

                If TASK_TYPE = "UPLS" Then
                    d_PROC_mark = PREFIX_CP
                Else
                    d_PROC_mark = ""
                End If

                ' Comment detection applies only to PLUS elements; for MASM and SKEL,
                ' fm_comment_pos stays 0, which means no comment limit.
                start_column = fm_START_column
                If cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 1 Then
                    fm_comment_pos = cls2200.comment_chk(LINE_DATA_STR_GC, start_column)
                End If

                If cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 1 Then
                    wk_procedure_name = cls2200.get_procedure_Name("read", LINE_DATA_STR_GC)
                ElseIf cls2200.Elt_SKEL_chk(IN_ELT_TYP) = 1 Then
                    wk_procedure_name = cls2200.SKEL_get_DEFINE_name("read", LINE_DATA_STR_GC)
                ElseIf cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1 Then
                    ' The label is columns fm_START_column through label_end_pos inclusive. E.g.
                    ' start 1 and label_end_pos 8 give 8 characters.
                    cls2200.MSM_phase_label("read", line_input, label_end_pos, label_typ)
                    If label_end_pos <> 0 Then
                        wk_procedure_name = Mid(LINE_DATA_STR_GC, fm_START_column, label_end_pos - fm_START_column + 1)
                    Else
                        wk_procedure_name = ""
                    End If
                Else
                    wk_procedure_name = ""

                End If


                ' A MASM label is always treated as EXPORTED. Other names are looked up from list
                ' index 1, and the kind returned selects the anchor written.
                If wk_procedure_name <> "" Then

                    If cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1 Then
                        proc_kind = "EXPORTED"
                    Else
                        proc_kind = srch_proc_list(wk_procedure_name, extern_proc_ABS_PATH, proc_export_import_idx, 1)
                    End If

                    Select Case proc_kind

                        Case "INTERNAL"

                            If cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 1 Then
                                ' For PLUS the anchor is not printed separately; it is prefixed to
                                ' this line at the print step, and the following BEGIN is flagged
                                ' as the procedure's own.
                                masm_phase_label_hyouji = "<A NAME=" & Chr(34) & d_PROC_mark & wk_procedure_name & Chr(34) & "></A>"
                                procedure_wait_BEGIN = 1

                            ElseIf cls2200.Elt_SKEL_chk(IN_ELT_TYP) = 1 Then

                                ' Successive SKEL definitions alternate text colour: the 1st, 3rd,
                                ' 5th… get WHITE and the 2nd, 4th… lightgreen. The font opened
                                ' here is closed when the *ENDDEFINE line is printed.
                                hyouji_counter = hyouji_counter + 1
                                color_check_rotate = hyouji_counter Mod 2
                                If color_check_rotate = 1 Then
                                    color_check_rotate_str = "WHITE"
                                Else
                                    color_check_rotate_str = "lightgreen"
                                End If

                                PrintLine(Filenum_out, "<A NAME=" & Chr(34) & wk_procedure_name & Chr(34) & "></A><font color=" & color_check_rotate_str & ">")
                            End If


                        Case "EXPORTED"

                            If cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 1 Then
                                ' Each exported PLUS procedure writes the section-start anchor
                                ' (PROCEDURE$$START, or PROCEDURE$$STARTCP$ in UPLS), then an
                                ' anchor named by its export/import entry, or by its own name when
                                ' that entry is empty.
                                print_wk_dot_LINE = "<A NAME=" & Chr(34) & "PROCEDURE$$START" & d_PROC_mark & Chr(34) & "></A>"

                                PrintLine(Filenum_out, print_wk_dot_LINE)

                                If proc_export_import(proc_export_import_idx) <> "" Then
                                    print_wk_dot_LINE = "<A NAME=" & Chr(34) & d_PROC_mark & proc_export_import(proc_export_import_idx) & Chr(34) & "></A>"
                                    PrintLine(Filenum_out, print_wk_dot_LINE)
                                Else
                                    print_wk_dot_LINE = "<A NAME=" & Chr(34) & d_PROC_mark & wk_procedure_name & Chr(34) & "></A>"
                                    PrintLine(Filenum_out, print_wk_dot_LINE)
                                End If
                                procedure_wait_BEGIN = 1

                            ElseIf cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1 Then
                                ' A MASM label gets its anchor appended after the trimmed line.
                                ' MSM_label_pending then sends the line past call linking, so the
                                ' label line is not linked as a jump.
                                line_input = RTrim(line_input)
                                line_input = line_input & "  <A NAME=" & Chr(34) & wk_procedure_name & Chr(34) & "></A>"
                                MSM_label_pending = 1
                            End If    'elt_PLUS_chkのif文
                    End Select
                End If

                ' The *ENDDEFINE line is printed at once with the closing font tag. The flag
                ' prevents it from being printed a second time at the end of the loop.
                If cls2200.Elt_SKEL_chk(IN_ELT_TYP) = 1 Then
                    LEVEL_pos = InStr(LINE_DATA_STR_GC, "*ENDDEFINE")
                    If LEVEL_pos > 0 Then

                        PrintLine(Filenum_out, line_input & "</font>")
                        comp_nest_line_code_end = 1
                    End If
                End If

                ' A line starting with "-" never gets nesting marks in ELT or MASM sections or
                ' with nesting unchecked. Otherwise, when COMP_ccf_chg_LINE returns a reformatted
                ' line, that line replaces the input and call linking is skipped. An empty result
                ' lets the line go through normal handling.
                If Mid(line_input, 1, 1) = "-" Then
                    If cls2200.TASK_TYPE = "ELT" Or cls2200.TASK_TYPE = "MASM" Then
                        GoTo Label_comp_nest_skip

                    Else
                        If Check_comp_nest.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                            GoTo Label_comp_nest_skip
                        End If
                    End If

                    compile_list_print_line = COMP_ccf_chg_LINE(line_input)
                    If compile_list_print_line <> "" Then
                        line_input = compile_list_print_line
                        GoTo Label_comp_nest_skip
                    End If
                End If

                ' Only nonzero values replace the current level and generated-line number, so a
                ' line without them keeps the values set earlier.
                work_pos = cls2200.GET_LEVEL_and_GENLINE(LINE_DATA_STR_GC, LEVEL, GENLINE)
                If LEVEL <> 0 Then
                    fm_LEVEL = LEVEL
                End If
                If GENLINE <> 0 Then
                    fm_GEN_LINE = GENLINE
                End If

                If cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 1 Then
                    call_proc_name = cls2200.get_sub_procedure_name(LINE_DATA_STR_GC, call_pos)
                ElseIf cls2200.Elt_SKEL_chk(IN_ELT_TYP) = 1 Then
                    call_proc_name = cls2200.SKEL_get_call_DEFINE_name(LINE_DATA_STR_GC, call_pos)
                ElseIf cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1 Then

                    ' The MASM branch parses the instruction for a jump target and logs its span;
                    ' labelled lines leave here for Label_1file_next.
                    cls2200.MSM_phase_instruction("read", line_input, msm_jump_st_pos, msm_jump_end_pos, MSM_FUNC)
                    PrintLine(Filenum_log, "msm phase msm_jump_st_pos=" & CStr(msm_jump_st_pos) & "msm_jump_end_pos=" & CStr(msm_jump_end_pos))

                    If MSM_label_pending = 1 Then
                        GoTo Label_1file_next
                    End If

                    If msm_jump_end_pos <> 0 Then
                        ' The target is columns st through end inclusive, e.g. st 10 and end 15
                        ' give a 6-character name.
                        call_proc_name = Mid(LINE_DATA_STR_GC, msm_jump_st_pos, msm_jump_end_pos - msm_jump_st_pos + 1)
                    Else
                        call_proc_name = ""
                        GoTo Label_1file_next
                    End If
                Else
                    call_proc_name = ""
                End If

                If call_proc_name <> "" Then
                    If cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1 Then
                        PrintLine(Filenum_log, "masm jumper =" & call_proc_name)
                        ' The line is split around the target: for st 10 and end 15, line_part1 is
                        ' columns 1–9 and line_part3 starts at column 16.
                        line_part1 = Mid(line_input, 1, msm_jump_st_pos - 1)
                        line_part3 = Mid(line_input, msm_jump_end_pos + 1, Len(line_input) - msm_jump_end_pos)
                        ' Only a MAYOUTSIDE jump can be external. If MSM_import_SRCH gives a name,
                        ' its file path comes from the MDB, filtered by Choufuku_Sentaku;
                        ' otherwise the jump is linked inside the page.
                        If MSM_FUNC = "MAYOUTSIDE" Then
                            wk_procedure_name = cls2200.MSM_import_SRCH(call_proc_name)
                            If wk_procedure_name <> "" Then
                                proc_kind = "IMPORTED"
                                extern_proc_ABS_PATH = MDB_IF.SQL_sel_by_export(wk_procedure_name, Choufuku_Sentaku)
                            Else
                                proc_kind = "INTERNAL"
                            End If

                        Else
                            proc_kind = "INTERNAL"
                        End If
                    Else
                        ' When the list has no entry, proc_kind is empty, no branch below matches,
                        ' and the line is printed without a link.
                        proc_kind = srch_proc_list(call_proc_name, extern_proc_ABS_PATH, proc_export_import_idx, 1)
                        If proc_kind <> "" Then
                            ' The search starts at call_pos so an earlier occurrence of the
                            ' same name on the line is not the one replaced.
                            call_name_pos = InStr(call_pos, LINE_DATA_STR_GC, call_proc_name)
                            line_part1 = Mid(line_input, 1, call_name_pos - 1)
                            line_part3 = Mid(line_input, call_name_pos + Len(call_proc_name), Len(line_input))
                            wk_procedure_name = proc_export_import(proc_export_import_idx)
                        End If
                    End If

                    ' An import with a known file becomes a "●" link to that page and a name link
                    ' to its anchor, prefixed with the HTTP path when that option is on. E.g. path
                    ' A/B, no prefix, mark empty and name P give href "A/B.htm#P". The absolute
                    ' form opens in a new window.
                    If proc_kind = "IMPORTED" And extern_proc_ABS_PATH <> "" Then
                        If Check_ABS_path.CheckState = System.Windows.Forms.CheckState.Checked Then
                            href_link = "<A HREF=" & Chr(34) & HTTP_ABS_PATH_wk & extern_proc_ABS_PATH & ".htm#" & d_PROC_mark & wk_procedure_name & th.Double_quotation & " TARGET=" & th.Double_quotation_add("_blank") & ">" & call_proc_name & "</A>"
                            href_HTM = "<A HREF=" & Chr(34) & HTTP_ABS_PATH_wk & extern_proc_ABS_PATH & ".htm" & th.Double_quotation & " TARGET=" & th.Double_quotation_add("_blank") & ">●</A>"
                            href_HTM = href_HTM & href_link
                        Else
                            href_link = "<A HREF=" & Chr(34) & extern_proc_ABS_PATH & ".htm#" & d_PROC_mark & wk_procedure_name & Chr(34) & ">" & call_proc_name & "</A>"
                            href_HTM = "<A HREF=" & Chr(34) & extern_proc_ABS_PATH & ".htm" & Chr(34) & ">●</A>" & href_link
                        End If
                        ' The optional [nest] and [another] links point at the same file and
                        ' anchor under http_Nest_Path and http_Another_Path, appended after the
                        ' rest of the line.
                        If Check_add_ABS_path.CheckState = System.Windows.Forms.CheckState.Checked Then
                            href_EXT_nest = "<A HREF=" & Chr(34) & http_Nest_Path & extern_proc_ABS_PATH & ".htm#" & d_PROC_mark & wk_procedure_name & Chr(34) & ">" & "[nest]" & "</A>"
                            href_EXT_another = "<A HREF=" & Chr(34) & http_Another_Path & extern_proc_ABS_PATH & ".htm#" & d_PROC_mark & wk_procedure_name & Chr(34) & ">" & "[another]" & "</A>"

                            line_part3 = line_part3 & href_EXT_nest & href_EXT_another

                        End If
                        line_input = line_part1 & href_HTM & line_part3
                        MSM_label_pending = 1

                    ElseIf proc_kind = "IMPORTED" Then
                        ' An import whose file is unknown is only coloured, with no link.
                        href_HTM = "<font color=" & COLOR_EXTERNAL_UNDEF(ELT_type_idx) & ">" & call_proc_name & "</font>"
                        line_input = line_part1 & href_HTM & line_part3

                        MSM_label_pending = 1

                    ElseIf proc_kind = "INTERNAL" Then

                        ' Internal calls link to "#" plus the mark and name, the form used by the
                        ' anchors written for definitions in this page.
                        href_HTM = "<A HREF=" & Chr(34) & "#" & d_PROC_mark & call_proc_name & Chr(34) & "><font color=" & COLOR_INSIDE(ELT_type_idx) & ">" & call_proc_name & "</font></A>"

                        line_input = line_part1 & href_HTM & line_part3

                        MSM_label_pending = 1

                    End If

                Else
                    ' Lines without a call get FOR/WHILE marks and BEGIN/END nesting marks; lines
                    ' with a linked call get none.
                    MASM_phase_wk_pos = fm_START_column
                    work_pos = FOR_WHILE_MARK(MASM_phase_wk_pos, line_input)

                    start_column = fm_START_column
                    work_pos = BEGIN_CHK_and_MARK(start_column, line_input)
                    work_pos = END_CHK_and_MARK(start_column, line_input)

                End If

Label_comp_nest_skip:

                start_column = fm_START_column
                work_pos = cls2200.TOP_img_comment_chk(line_input, start_column)

                If work_pos <> 0 And fm_newest_BEGIN_LINE <> 0 Then
                    fm_newest_BEGIN_LINE = fm_newest_BEGIN_LINE + 1
                End If

                ' Draws "|" or level numbers in the columns of all open levels; the return value
                ' is not used.
                work_pos = COMP_NEST_LINE(line_input, "OTHER", fm_LEVEL, 0, fm_comment_pos)
                work_pos = 0

                ' The reference marker for the current section ends analysis for the rest of the
                ' file; this line itself is still printed normally.
                If TASK_TYPE = "PLS" Then
                    work_pos = InStr(LINE_DATA_STR_GC, DF_PLS_REFER)
                ElseIf TASK_TYPE = "UPLS" Then
                    work_pos = InStr(LINE_DATA_STR_GC, DF_UPLS_REFER)
                End If
                If work_pos <> 0 Then
                    fm_plus_code_end = 1
                End If

Label_1file_next:

                ' SKEL text is already coloured per definition, so string colouring is applied
                ' only to other types.
                If cls2200.Elt_SKEL_chk(IN_ELT_TYP) = 1 Then

                Else
                    If STRING_match_IDX_PER_LINE_cnt <> 0 Then

                        For j = 0 To STRING_match_IDX_PER_LINE_cnt - 1
                            wk_color = COLOR_STRING(ELT_type_idx, STRING_match_IDX_PER_LINE(j))    '文字色情報を格納
                            text_color_var = COLOR_STRING_VAR(ELT_type_idx, STRING_match_IDX_PER_LINE(j))

                            line_input = ADD_font_color_TAG(IN_ELT_TYP, line_input, text_color_var, tag_insert_add, wk_color)

                        Next

                        wk_RSLT = 1

                        ' The check walks the line for "<font" tags; when one is not found, the
                        ' line and match count are written to the error file.
                        For j = 0 To STRING_match_IDX_PER_LINE_cnt - 1

                            wk_RSLT = InStr(wk_RSLT, line_input, "<font")
                            If wk_RSLT < 1 Then
                                PrintLine(Filenum_err, "STRING ERROR " & line_input & "WK_RSLT=" & CStr(wk_RSLT) & "STRING match_IDX_PER_LINE_cnt=" & CStr(STRING_match_IDX_PER_LINE_cnt))
                                Exit For

                            End If
                        Next

                    End If

                End If

            End If

' Every line reaches this point, including element-start lines, @ lines and lines after the
' reference marker.
Label_comp_edit_1file_print:

            If comp_nest_line_code_end = 0 Then

                If masm_phase_label_hyouji <> "" Then
                    PrintLine(Filenum_out, masm_phase_label_hyouji & line_input)
                Else
                    PrintLine(Filenum_out, line_input)
                End If
            End If

            If cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1 Then

            End If

        Loop

        PrintLine(Filenum_out, "</PRE></BODY></HTML>")

        ' The message is reported once per file, after the closing tags are written.
        If fm_MSG_EDIT_ERROR <> "" Then

            MsgBox(fm_MSG_EDIT_ERROR)
            PrintLine(Filenum_err, fm_MSG_EDIT_ERROR)

        End If


    End Function

    ''' <summary>
    ''' Writes a text listing of the open input for PLUS elements only; other types produce an empty
    ''' output file. The upper-case copy of each line is what gets printed. Calls are prefixed with
    ''' "◆" and followed by their file, or by their defining line and page. Nesting marks are drawn,
    ''' and optionally a page number is placed at column 124. No result is assigned, so the function
    ''' returns 0.
    ''' </summary>
    Private Function comp_edit_1file(ByRef IN_FILE As String, ByRef IN_FILE_EXCEPT_KAKU As String, ByRef IN_ELT_TYP As String) As Integer
        Dim line_input As String  '入力データ行　１行

        Dim ELEMENT_EXISTS As Short
        Dim start_column As Short

        Dim proc_export_import_idx As Integer
        Dim extern_proc_ABS_PATH As String
        Dim call_proc_name As String
        Dim work_pos As Short
        Dim semicolon_pos As Short
        Dim LEVEL As Integer
        Dim GENLINE As Integer

        Dim line_part1 As String
        Dim call_pos As Short
        Dim line_part2 As String
        Dim line_part3 As String

        Dim call_name_pos As Short

        Dim proc_kind As String
        Dim this_line_img As String
        Dim comp_ccf_chg_outline As String

        Dim LINE_DATA_STR_GC As String
        Dim prev_line_img As String

        fm_IN_FILE_EXCEPT_KAKU = IN_FILE_EXCEPT_KAKU


        INIT_HTM_and_COMPEDIT_value()

        Dim wk_procedure_name As String = ""       'PROCEDURE NAME

        If cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 0 Then
            GoTo Label_comp_edit_1file_end
        End If

        ' A page holds cls2200.Printer_Line_CNT_Per_Page lines. With 60, the 61st counted line
        ' sets the counter back to 1 and the page to 2. Lines after the reference marker are not
        ' counted.
        CUR_Printer_Line_CNT_Per_Page = 0
        CUR_PAGE_CNT = 1
        cls2200.TASK_TYPE = ""
        procedure_wait_BEGIN = 0

        this_line_img = ""

        Do While Not EOF(Filenum)

            prev_line_img = this_line_img
            line_input = LineInput(Filenum)
            this_line_img = line_input

            line_input = line_input & " "

            LINE_DATA_STR_GC = UCase(line_input)

            If fm_plus_code_end = 1 Then

                GoTo Label_comp_edit_1file_next
            End If

            If fm_TASK_TYPE = "PLS" Then
                fm_LEVEL = 0
            End If

            fm_comment_pos = 0
            fm_GEN_LINE = 0

            CUR_Printer_Line_CNT_Per_Page = CUR_Printer_Line_CNT_Per_Page + 1
            If CUR_Printer_Line_CNT_Per_Page > cls2200.Printer_Line_CNT_Per_Page Then
                CUR_Printer_Line_CNT_Per_Page = 1
                CUR_PAGE_CNT = CUR_PAGE_CNT + 1
            End If

            ' Unlike htm_1file, element-start lines also continue through the rest of the
            ' analysis.
            fm_TASK_TYPE = cls2200.TASK_TYPE_set(LINE_DATA_STR_GC, ELEMENT_EXISTS, prev_line_img)
            'New line input
            If ELEMENT_EXISTS = 1 Then

                fm_START_column = cls2200.GET_Start_Column

                If fm_TASK_TYPE = "PLS" Or fm_TASK_TYPE = "UPLS" Then
                    fm_plus_start = 1
                End If

                ' The switch is detected only when the line before the UPLS element start had type
                ' ELT, because fm_TASK_TYPE_old is updated on every line.
                If fm_TASK_TYPE_old = "ELT" And fm_TASK_TYPE = "UPLS" Then
                    fm_ELT_TO_UPLS_CHG = 1
                End If

            End If

            fm_TASK_TYPE_old = fm_TASK_TYPE

            If Mid(LINE_DATA_STR_GC, 1, 1) = "@" Then
                GoTo Label_comp_edit_1file_next
            End If


            'プロシージャーのチェック

            start_column = fm_START_column
            fm_comment_pos = cls2200.comment_chk(LINE_DATA_STR_GC, start_column)

            ' Both internal and exported headings flag the next BEGIN as the procedure's own; no
            ' anchors are needed in a text listing.
            wk_procedure_name = cls2200.get_procedure_Name("read", LINE_DATA_STR_GC)


            If wk_procedure_name <> "" Then
                If fm_ELT_TO_UPLS_CHG = 0 Then
                    proc_kind = srch_proc_list(wk_procedure_name, extern_proc_ABS_PATH, proc_export_import_idx, 1)
                Else
                    proc_kind = srch_proc_list(wk_procedure_name, extern_proc_ABS_PATH, proc_export_import_idx, proc_list_UPLS_START)
                End If

                Select Case proc_kind

                    Case "INTERNAL"


                        procedure_wait_BEGIN = 1

                    Case "EXPORTED"
                        procedure_wait_BEGIN = 1

                End Select


            End If

            'END OF PROCEDURE NAME CHECK

            If Mid(LINE_DATA_STR_GC, 1, 1) = "-" Then
                If cls2200.TASK_TYPE = "ELT" Then
                    GoTo Label_comp_nest_skip
                End If
                comp_ccf_chg_outline = COMP_ccf_chg_LINE(LINE_DATA_STR_GC)
                If comp_ccf_chg_outline <> "" Then
                    LINE_DATA_STR_GC = comp_ccf_chg_outline
                    GoTo Label_comp_nest_skip
                End If

            End If

            work_pos = cls2200.GET_LEVEL_and_GENLINE(LINE_DATA_STR_GC, LEVEL, GENLINE)
            If LEVEL <> 0 Then
                fm_LEVEL = LEVEL
            End If
            If GENLINE <> 0 Then
                fm_GEN_LINE = GENLINE
            End If

            ' The parts are cleared each line; the output line is rebuilt only when the call is
            ' found in the procedure list.
            line_part1 = ""
            line_part2 = ""
            line_part3 = ""
            If cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 1 Then
                call_proc_name = cls2200.get_sub_procedure_name(LINE_DATA_STR_GC, call_pos)
            Else
                call_proc_name = ""

            End If

            If call_proc_name <> "" Then

                ' Semicolons become spaces so trimming can tidy the tail, and semicolon_pos
                ' records whether one was present so " ;" is added back after the call.
                semicolon_pos = th.Char_chg(line_input, 1, ";", " ", " ", " ")
                line_input = RTrim(line_input)

                If fm_ELT_TO_UPLS_CHG = 0 Then
                    proc_kind = srch_proc_list(call_proc_name, extern_proc_ABS_PATH, proc_export_import_idx, 1)
                Else
                    proc_kind = srch_proc_list(call_proc_name, extern_proc_ABS_PATH, proc_export_import_idx, proc_list_UPLS_START)
                End If

                If proc_kind <> "" Then
                    call_name_pos = InStr(call_pos, LINE_DATA_STR_GC, call_proc_name)
                    line_part1 = Mid(line_input, 1, call_name_pos - 1)

                    line_part2 = call_proc_name
                    line_part3 = Mid(line_input, call_name_pos + Len(call_proc_name), Len(line_input))
                    If semicolon_pos <> 0 Then
                        line_part3 = Trim(line_part3) & " ;"
                    Else
                        line_part3 = Trim(line_part3)
                    End If

                End If

                '外部プロシージャーの場合
                If proc_kind = "IMPORTED" And extern_proc_ABS_PATH <> "" Then

                    If Mid(proc_export_import(proc_export_import_idx), 1, 1) = "U" Then
                        line_part2 = "◆" & line_part2
                    Else
                        line_part2 = "◆" & line_part2
                    End If

                    line_part3 = line_part3 & "   [ " & extern_proc_ABS_PATH & " ]"

                    LINE_DATA_STR_GC = line_part1 & line_part2 & line_part3

                ElseIf proc_kind = "IMPORTED" Then
                    If line_part2 <> "IMPORTED" Then
                        line_part2 = "◆" & line_part2

                    End If

                    LINE_DATA_STR_GC = line_part1 & line_part2 & line_part3

                ElseIf proc_kind = "INTERNAL" Then

                    ' Internal calls show the listing line of the definition and, with page output
                    ' on, also its page, e.g. "[ 120/ #3 ]".
                    line_part2 = "◆" & line_part2

                    If Check_comp_page.CheckState = System.Windows.Forms.CheckState.Checked Then

                        line_part3 = line_part3 & "   [ " & proc_Line(proc_export_import_idx) & "/ #" & proc_Page(proc_export_import_idx) & " ]"

                    Else

                        line_part3 = line_part3 & "   [ " & proc_Line(proc_export_import_idx) & " ]"

                    End If

                    LINE_DATA_STR_GC = line_part1 & line_part2 & line_part3

                End If

            Else

                start_column = fm_START_column
                work_pos = FOR_WHILE_MARK(start_column, LINE_DATA_STR_GC)

                start_column = fm_START_column
                work_pos = BEGIN_CHK_and_MARK(start_column, LINE_DATA_STR_GC)
                work_pos = END_CHK_and_MARK(start_column, LINE_DATA_STR_GC)

            End If

Label_comp_nest_skip:

            ' On the first line of a page, the line is padded to 128 columns, and if columns
            ' 124–128 are blank, "#" and the page number are written there, e.g. page 3 gives "#3"
            ' in columns 124–125.
            If Check_comp_page.CheckState = System.Windows.Forms.CheckState.Checked Then
                If CUR_Printer_Line_CNT_Per_Page = 1 Then
                    LINE_DATA_STR_GC = th.ADD_SPACE_to_STR(LINE_DATA_STR_GC, 128, "AFT")
                    If Mid(LINE_DATA_STR_GC, 124, 5) = "     " Then
                        Mid(LINE_DATA_STR_GC, 124, 1) = "#"
                        Mid(LINE_DATA_STR_GC, 125, 4) = CStr(CUR_PAGE_CNT)

                    End If

                End If


            End If

            start_column = fm_START_column

            'PLUS_imgを含めた空白のカウント
            work_pos = cls2200.TOP_img_comment_chk(LINE_DATA_STR_GC, start_column)

            If work_pos <> 0 And fm_newest_BEGIN_LINE <> 0 Then
                fm_newest_BEGIN_LINE = fm_newest_BEGIN_LINE + 1
            End If

            ' Guides are drawn into the upper-case copy, since that is what is written out.
            work_pos = COMP_NEST_LINE(LINE_DATA_STR_GC, "OTHER", fm_LEVEL, 0, fm_comment_pos)
            work_pos = 0

            If fm_TASK_TYPE = "PLS" Then
                work_pos = InStr(LINE_DATA_STR_GC, DF_PLS_REFER)

            ElseIf fm_TASK_TYPE = "UPLS" Then
                work_pos = InStr(LINE_DATA_STR_GC, DF_UPLS_REFER)

            End If

            If work_pos <> 0 Then
                fm_plus_code_end = 1
            End If

Label_comp_edit_1file_next:

            ' Every line is written here, including @ lines and lines after the reference marker.
            PrintLine(Filenum_out, LINE_DATA_STR_GC)

        Loop

Label_comp_edit_1file_end:

        If fm_MSG_EDIT_ERROR <> "" Then

            MsgBox(fm_MSG_EDIT_ERROR)
            PrintLine(Filenum_err, fm_MSG_EDIT_ERROR)

        End If

    End Function

    ''' <summary>
    ''' Edits inp_str in place to draw nesting guides, and only in PLS/UPLS sections with nesting
    ''' turned on. "BEGIN" records the column for cur_LEVEL and puts "+" there if blank. "OTHER"
    ''' draws in the recorded columns of every open level from 2 to BEGIN_LEVEL_MAX. "END" puts "+"
    ''' at set_pos and closes the level. No result is assigned, so it returns 0.
    ''' </summary>
    Private Function COMP_NEST_LINE(ByRef inp_str As String, ByRef FUNC As String, ByRef cur_LEVEL As Short, ByRef set_pos As Short, ByRef comment_pos As Short) As Short
        Dim LEVEL As Integer
        Dim start_column As Short

        If cls2200.TASK_TYPE <> "PLS" And cls2200.TASK_TYPE <> "UPLS" Then
            Exit Function
        End If

        If Check_comp_nest.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            GoTo Label_COMP_NEST_LINE_exit
        End If

        ' Guides go only left of the comment column; without a comment the limit is column 128.
        start_column = comment_pos
        If start_column = 0 Then
            start_column = 128
        End If

        If FUNC = "OTHER" Then
            ' Level 1 never gets a guide because the loop starts at 2, and a guide is drawn only
            ' where the line has a blank.
            For LEVEL = 2 To BEGIN_LEVEL_MAX
                If BEGIN_LEVEL_COLUMN(LEVEL) <> 0 Then
                    If Mid(inp_str, BEGIN_LEVEL_COLUMN(LEVEL), 1) = " " And BEGIN_LEVEL_COLUMN(LEVEL) < start_column Then


                        ' With level numbers on, each guide line increments the counter, and at 7
                        ' the level number is drawn instead of "|" and the counter resets.
                        ' Starting from 5, the 2nd guide line shows the number, then every 7th
                        ' after it.
                        If Check_comp_nest_lvl.CheckState = System.Windows.Forms.CheckState.Checked Then
                            BEGIN_LEVEL_print_cnt(LEVEL) = BEGIN_LEVEL_print_cnt(LEVEL) + 1

                            If BEGIN_LEVEL_print_cnt(LEVEL) >= 7 Then


                                ' Two-digit levels need two blank columns, e.g. level 12 writes
                                ' "12". If the second column is not blank nothing is drawn, but
                                ' the counter is still reset.
                                If LEVEL > 9 Then
                                    If Mid(inp_str, BEGIN_LEVEL_COLUMN(LEVEL), 2) = "  " Then

                                        Mid(inp_str, BEGIN_LEVEL_COLUMN(LEVEL), 2) = CStr(LEVEL)
                                    End If

                                Else
                                    Mid(inp_str, BEGIN_LEVEL_COLUMN(LEVEL), 1) = CStr(LEVEL)

                                End If
                                BEGIN_LEVEL_print_cnt(LEVEL) = 0
                            Else
                                Mid(inp_str, BEGIN_LEVEL_COLUMN(LEVEL), 1) = "|"


                            End If
                        Else
                            Mid(inp_str, BEGIN_LEVEL_COLUMN(LEVEL), 1) = "|"

                        End If

                    End If
                End If
            Next LEVEL
        ElseIf FUNC = "BEGIN" Then
            PrintLine(Filenum_log, "COMP_NEST_LINE set_pos=" & CStr(set_pos))
            If Mid(inp_str, set_pos, 1) = " " Then
                Mid(inp_str, set_pos, 1) = "+"

            End If
            BEGIN_LEVEL_COLUMN(cur_LEVEL) = set_pos

            If BEGIN_LEVEL_MAX < cur_LEVEL Then
                BEGIN_LEVEL_MAX = cur_LEVEL

            End If

        ElseIf FUNC = "END" Then

            ' An END for a level with no recorded column changes nothing. Otherwise the column is
            ' cleared and the counter returns to 5; the maximum drops only when the top level
            ' closes, so lower closed levels are skipped by their zero column.
            If BEGIN_LEVEL_COLUMN(cur_LEVEL) <> 0 Then
                If Mid(inp_str, set_pos, 1) = " " Then
                    Mid(inp_str, set_pos, 1) = "+"

                End If
                BEGIN_LEVEL_COLUMN(cur_LEVEL) = 0
                BEGIN_LEVEL_print_cnt(cur_LEVEL) = 5

                If BEGIN_LEVEL_MAX = cur_LEVEL Then
                    BEGIN_LEVEL_MAX = cur_LEVEL - 1
                End If

            End If
        End If
Label_COMP_NEST_LINE_exit:

    End Function

    ''' <summary>
    ''' Returns a reformatted copy of a "-" line padded to 120 columns, or an empty string, which
    ''' tells callers to keep the line. When th.Text_pick (searching for ".") and then th.Field_get
    ''' both yield text, 20 columns are blanked starting one before the position Text_pick left in
    ''' wk_pos. A "." is then placed at column 23 and the second piece at columns 25–36.
    ''' </summary>
    Private Function COMP_ccf_chg_LINE(ByRef inp_str As String) As String

        Dim wk_ccf_line As String
        Dim wk_VERSION_str As String
        Dim wk_pos As Short
        Dim CCF_line_pos As Short

        COMP_ccf_chg_LINE = ""

        wk_ccf_line = th.ADD_SPACE_to_STR(inp_str, 120, "AFT")
        wk_pos = 1
        wk_VERSION_str = th.Text_pick(wk_ccf_line, ".", wk_pos)
        CCF_line_pos = wk_pos

        If wk_VERSION_str <> "" Then

            wk_VERSION_str = th.Field_get(wk_ccf_line, wk_pos)      'エレメントのデフォルトタイプを取得
            If wk_VERSION_str <> "" Then

                PrintLine(Filenum_log, "COMP_ccf_chg_LINE  wk_ver_str=" & wk_VERSION_str)

                Mid(wk_ccf_line, CCF_line_pos - 1, 20) = "                      "
                Mid(wk_ccf_line, 23, 1) = "."
                Mid(wk_ccf_line, 25, 12) = wk_VERSION_str

            End If

        End If
        If wk_VERSION_str <> "" Then COMP_ccf_chg_LINE = wk_ccf_line

    End Function

    ''' <summary>
    ''' Sets up the form for the current mode. The page option appears only for compile-result
    ''' editing. The absolute-path option appears only when HTTP paths exist, and the nest/another
    ''' option only when a nest path is set. It is forced unchecked otherwise, so htm_1file adds no
    ''' extra links. Each extra option row adds 1500 twips of height.
    ''' </summary>
    Private Sub prog_htm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Combo_other.Items.Add("EM")
        Combo_other.Items.Add("BM")

        Me.Height = VB6.TwipsToPixelsY(3000)

        ' Without a command-line function, the folders start empty and must be chosen through the
        ' IN and OUT menus before running.
        If COMMAND_FUNC = "" Then
            Fileio_in_path = ""
            Fileio_out_path = ""
        End If


        Check_comp_nest_lvl.CheckState = initial_Check_comp_nest_lvl_val

        If para_MDB_HTM_PROG = DF_MDB_USE Then
            MDB_HTM_USE = DF_MDB_USE
        Else
            MDB_HTM_USE = DF_MDB_NOTUSE
        End If

        If LANG_PRCS_type = "plus_comp" Then
            Me.Text = "コンパイル結果編集"
            xqt_prog_htm.Text = "コンパイル結果編集実行"
            Check_comp_page.Visible = True
        Else
            Me.Text = "プログラムからＨＴＭ作成"
            xqt_prog_htm.Text = "HTM作成実行"
            Check_comp_page.Visible = False
        End If

        '画面ｻｲｽﾞの再設定
        If PARA_PRODUCT = "XIS" Then
            Me.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) + 1500)
        End If


        'EXTERN-ABS-PATHに値がない場合は、HTT-ABS-PATHチェックを表示しない。
        If http_ABS_Path_cnt = 0 Then
            Check_ABS_path.Visible = False
        Else
            Check_ABS_path.Visible = True
            Check_ABS_path.CheckState = initial_Check_ABS_path_val
        End If

        If http_Nest_Path = "" Then
            Check_add_ABS_path.Visible = False
            Check_add_ABS_path.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            Check_add_ABS_path.Visible = True
            Me.Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) + 1500)
        End If


        ' The element-type option frame is hidden when the type comes from the MDB or in
        ' compile-result mode.
        If MDB_HTM_USE = DF_MDB_USE Or LANG_PRCS_type = "plus_comp" Then
            Frame_prg.Visible = False
        Else
            Frame_prg.Visible = True
        End If

    End Sub


    Public Sub menu_back_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_back.Click
        Me.Close()

    End Sub
    Public Sub menu_in_prghtm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_in_prghtm.Click
        ' The same fileio_f dialog serves both input and output selection; Fileio_which tells it
        ' which one to fill.
        Fileio_which = "IN"
        fileio_f.ShowDialog()
    End Sub

    Public Sub menu_out_prghtm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_out_prghtm.Click
        Fileio_which = "OUT"
        fileio_f.ShowDialog()
    End Sub


    Private Sub Timer_htm_Timer()

    End Sub


	''' <summary>
	''' Runs the whole conversion for every selected input file, then reports the count and time.
	''' With a single file, it opens the result in TEXT_EDITOR or BRAUZA. Logs reopened by
	''' reOPEN_log at the start are closed at the end, and the normal log is deleted when
	''' Normal_Log_DEL is 1.
	''' </summary>
	Public Sub xqt_prog_htm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xqt_prog_htm.Click
        Dim return_code As Integer
        Dim i As Integer

        Dim junk As String
        Dim dot_part As String
        Dim WK_File_UPPER As String
        Dim element_name As String
        Dim elt_ok As Short

        Dim elt_typ As String
        Dim start_pos As Short
        Dim end_pos As Short

        ' The application folder becomes the current directory, so relative paths used later
        ' resolve against it.
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)

        Call Reload_Color_ini_para()

        Call reOPEN_log()

        'CALLコマンドで取得したプログラム数
        cls2200.root_PLUS_procedure_cnt = 0
        cls2200.root_SKEL_procedure_cnt = 0
        cls2200.root_MASM_procedure_cnt = 0
        cls2200.root_MASM_PIKA_procedure_cnt = 0
        ' Cleared once per run, because INIT_HTM_and_COMPEDIT_value does not reset the highest
        ' open level.
        BEGIN_LEVEL_MAX = 0

        Call set_Fileio_out_path()

        If Fileio_in_path = "" Or Fileio_in_cnt = 0 Then
            MsgBox("入力ファイルを選択してください")
            Exit Sub
        End If
        If Fileio_out_path = "" Then
            MsgBox("出力フォルダを選択してください")
            Exit Sub
        End If
        ' Input and output folders must differ before anything is processed.
        If Fileio_in_path = Fileio_out_path Then
            MsgBox("入力と出力のフォルダを分けてください")
            Exit Sub

        End If

        Dim start_time As Object
        start_time = TimeOfDay

        If MDB_HTM_USE = DF_MDB_USE Then
            File_name_mdb = MDB_NAME
            MDB_IF.Open_file_mdb("")
        End If
        progressval = 0
        Progress_file_cnt = 0
        For i = 0 To Fileio_in_cnt - 1
            fm_MSG_EDIT_ERROR = ""
            File_name = Fileio_in_list(i)

            ' WK_File_UPPER is taken before the bracket part is cut, so it keeps it. Only
            ' File_name_out is shortened, e.g. "PROG[2]" becomes "PROG" when both brackets are
            ' present.
            junk = th.Phase_file_name(File_name, File_name_out, dot_part)

            WK_File_UPPER = UCase(File_name_out)
            dot_part = UCase(dot_part)
            start_pos = InStr(File_name_out, "[")
            If start_pos <> 0 Then
                end_pos = InStr(File_name_out, "]")
                If end_pos <> 0 Then
                    File_name_out = VB.Left(File_name_out, start_pos - 1)
                End If
            End If

            If COMMAND_ELEMENT <> "" Then
                File_name_out = COMMAND_ELEMENT
            End If
            ' element_name is File_name_out with "." replaced by "/", e.g. LIB.ELT becomes
            ' LIB/ELT, and is the key for the MDB lookup.
            start_pos = th.Text_chg(File_name_out, element_name, ".", "/")

            If MDB_HTM_USE = DF_MDB_USE Then
                elt_typ = MDB_IF.SQL_sel_by_element(element_name, "other", elt_ok)
                ' In plus_ext mode an unregistered element ends the run: a command-line run jumps
                ' to Normal_end, skipping later files and the closing steps, and an interactive
                ' run terminates with End.
                If LANG_PRCS_type = "plus_ext" And elt_ok = 0 Then
                    'エレメントがMDBに登録されていない場合
                    MsgBox("*warning ELEMENTがMDBに登録されていません  ELEMENT=" & element_name)
                    If COMMAND_FUNC <> "" Then
                        GoTo normal_end
                    End If
                    End
                End If
                fm_elt_typ = Select_setumei
                ' Choufuku_Sentaku comes from the element type when it is BM or EM, otherwise from
                ' the combo; it filters the export lookup done for MASM jumps.
                If elt_typ = "BM" Or elt_typ = "EM" Then
                    Choufuku_Sentaku = elt_typ

                Else
                    Choufuku_Sentaku = Combo_other.Text
                End If
            Else
                ' Without MDB, a command-line function selects the option button, and the checked
                ' button decides the type.
                If COMMAND_FUNC = "PLUS" Then
                    Option_plus.Checked = True
                ElseIf COMMAND_FUNC = "MASM" Then
                    Option_masm.Checked = True
                ElseIf COMMAND_FUNC = "SKEL" Then
                    Option_skel.Checked = True
                End If
                If Option_plus.Checked = True Then
                    fm_elt_typ = "PLS"
                ElseIf Option_masm.Checked = True Then
                    fm_elt_typ = "MASM"
                ElseIf Option_skel.Checked = True Then
                    fm_elt_typ = "SKEL"
                End If
                Choufuku_Sentaku = "EM"
            End If

            PrintLine(Filenum_log, "xqt_prog_htm_Click  処理開始　ELEMENT= " & element_name)

            ' First pass: read_procedure reads the whole file. The file is then closed and
            ' reopened so the second pass starts again from the first line.
            Filenum = FreeFile()
            FileOpen(Filenum, Fileio_in_path & "\" & File_name, OpenMode.Input)
            return_code = read_procedure(File_name, fm_elt_typ)

            FileClose(Filenum)

            File_name = Fileio_in_list(i)

            Filenum = FreeFile()
            FileOpen(Filenum, Fileio_in_path & "\" & File_name, OpenMode.Input)

            If LANG_PRCS_type = "plus_comp" Then
                File_name_out = UCase(File_name_out) & ".txt"
            Else
                File_name_out = UCase(File_name_out) & ".htm"
            End If

            Filenum_out = FreeFile()
            FileOpen(Filenum_out, Fileio_out_path & "\" & File_name_out, OpenMode.Output)
            If LANG_PRCS_type = "plus_comp" Then
                return_code = comp_edit_1file(File_name, WK_File_UPPER, fm_elt_typ)
            Else
                return_code = htm_1file(File_name, WK_File_UPPER, fm_elt_typ)
            End If
            FileClose(Filenum)
            FileClose(Filenum_out)

            ' Messages are pumped only every 10 files; the bar shows whole percent, e.g. 3 of 7
            ' files gives 100 * 3 \ 7 = 42.
            Progress_file_cnt = Progress_file_cnt + 1

            Progress_doevent = Progress_file_cnt Mod 10

            If Progress_doevent = 0 Then
                System.Windows.Forms.Application.DoEvents()
            End If

            Me.Label_sts.Text = "処理済ファイル数=" & CStr(Progress_file_cnt) & " of " & CStr(Fileio_in_cnt)

            progressval = 100 * Progress_file_cnt \ Fileio_in_cnt

            If progressval > 100 Then
                progressval = 100
            End If

            Me.ProgressBar1.Value = progressval

        Next


        If MDB_HTM_USE = DF_MDB_USE Then
            dbDatabase.Close()

        End If

        Dim wk_分 As Object
        Dim wk_秒 As Object
        Dim wk_delta_分 As Object
        Dim wk_delta_秒 As Object
        Dim time_period_str As String


        ' Elapsed time uses only the minute and second fields of the start and end times; when the
        ' end minute is below the start minute, the time text is left blank.
        wk_分 = VB6.Format(start_time, "mm")
        wk_秒 = VB6.Format(start_time, "ss")

        wk_delta_分 = VB6.Format(TimeOfDay, "mm")
        wk_delta_秒 = VB6.Format(TimeOfDay, "ss")

        Dim processing_time_min, processing_time_sec As Object

        processing_time_min = wk_delta_分 - wk_分
        processing_time_sec = wk_delta_秒 - wk_秒
        time_period_str = " 処理時間=" & processing_time_min & "分" & processing_time_sec & "秒"

        If wk_分 > wk_delta_分 Then
            time_period_str = " "
        End If

        PrintLine(Filenum_log, "処理エレメント数＝" & CStr(Fileio_in_cnt) & time_period_str)

        ' The summary box appears only for several files; a single file instead opens its output.
        If Fileio_in_cnt <> 1 Then
            MsgBox("作成終了しました処理エレメント数＝" & CStr(Fileio_in_cnt) & time_period_str)
        End If

        FileClose(Filenum_log)
        FileClose(Filenum_err)

        If Normal_Log_DEL = 1 Then
            Kill(File_name_log)
        End If


        If Fileio_in_cnt = 1 Then

            If LANG_PRCS_type = "plus_comp" Then
                return_code = Shell(TEXT_EDITOR & "  " & Chr(34) & Fileio_out_path & "\" & File_name_out & Chr(34), AppWinStyle.NormalFocus)
            Else
                return_code = Shell(BRAUZA & "  " & Chr(34) & Fileio_out_path & "\" & File_name_out & Chr(34), AppWinStyle.NormalFocus)

            End If
        End If

Normal_end:

	End Sub


    ''' <summary>
    ''' Marks the first FOR and the first WHILE that follow two spaces, searching from CHK_pos, left
    ''' of any comment. The first space and the keyword are overwritten with "▼" plus the keyword
    ''' and a space, so the keyword moves one column left and the line length does not change. E.g.
    ''' "  FOR I" at column 3 becomes "▼FOR  I". Returns 0.
    ''' </summary>
    Private Function FOR_WHILE_MARK(ByRef CHK_pos As Short, ByRef str_in As String) As Short
        Dim edit_pos As Short


        FOR_WHILE_MARK = 0

        edit_pos = InStr(CHK_pos, str_in, "  FOR ")
        If edit_pos <> 0 And (edit_pos < fm_comment_pos Or fm_comment_pos = 0) Then
            Mid(str_in, edit_pos, 5) = "▼FOR "
        End If

        edit_pos = InStr(CHK_pos, str_in, "  WHILE ")
        If edit_pos <> 0 And (edit_pos < fm_comment_pos Or fm_comment_pos = 0) Then
            Mid(str_in, edit_pos, 7) = "▼WHILE "
        End If

    End Function
    ''' <summary>
    ''' Handles the first "BEGIN " from pos on a PLS/UPLS line with nesting on, ignoring top-image
    ''' comment lines. A pending procedure heading consumes the BEGIN without a mark, and a BEGIN at
    ''' the start column gets none either. Otherwise the column before BEGIN is recorded for
    ''' fm_LEVEL, e.g. BEGIN at column 12 puts "+" at column 11, and the line's generated number is
    ''' saved.
    ''' </summary>
    Private Function BEGIN_CHK_and_MARK(ByRef pos As Short, ByRef inp_str As String) As Short
        Dim OUR_COMMENT_img_pos As Short

        Dim edit_pos As Short
        Dim comp_nest_line_rsp As Short

        If cls2200.TASK_TYPE <> "PLS" And cls2200.TASK_TYPE <> "UPLS" Then
            Exit Function
        End If

        If Check_comp_nest.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            GoTo Label_BEGIN_CHK_and_MARK_exit
        End If


        If cls2200.TASK_TYPE = "PLS" Or cls2200.TASK_TYPE = "UPLS" Then

            OUR_COMMENT_img_pos = cls2200.TOP_img_comment_chk(inp_str, pos)

            If OUR_COMMENT_img_pos <> 0 Then    'ＯＵＲコメントの処理
                GoTo Label_BEGIN_CHK_and_MARK_exit
            End If

            edit_pos = InStr(pos, inp_str, "BEGIN ")
            If edit_pos <> 0 Then
                If procedure_wait_BEGIN = 1 Then
                    procedure_wait_BEGIN = 0
                Else

                    If edit_pos = fm_START_column Then
                        GoTo Label_BEGIN_CHK_and_MARK_exit
                    End If


                    edit_pos = edit_pos - 1
                    fm_newest_BEGIN_LINE = fm_GEN_LINE
                    PrintLine(Filenum_log, "begin1 " & CStr(edit_pos))
                    comp_nest_line_rsp = COMP_NEST_LINE(inp_str, "BEGIN", fm_LEVEL, edit_pos, fm_comment_pos)
                End If
            End If
        End If


Label_BEGIN_CHK_and_MARK_exit:
    End Function
    ''' <summary>
    ''' Handles the first " END " or " END;" from pos; the match starts at the space before END, so
    ''' the "+" lands one column left of the keyword, as for BEGIN. In PLS the level drops first,
    ''' unless the END is on the generated line right after the newest marked BEGIN. UPLS closes the
    ''' current level without lowering it.
    ''' </summary>
    Private Function END_CHK_and_MARK(ByRef pos As Short, ByRef inp_str As String) As Short
        Dim OUR_COMMENT_img_pos As Short

        Dim edit_pos As Short
        Dim comp_nest_line_rsp As Short

        If cls2200.TASK_TYPE <> "PLS" And cls2200.TASK_TYPE <> "UPLS" Then
            Exit Function
        End If

        If Check_comp_nest.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            GoTo Label_END_CHK_and_MARK_exit
        End If

        OUR_COMMENT_img_pos = cls2200.TOP_img_comment_chk(inp_str, pos)

        If OUR_COMMENT_img_pos <> 0 Then    'ＯＵＲコメントの処理
            GoTo Label_END_CHK_and_MARK_exit
        End If


        edit_pos = InStr(pos, inp_str, " END ")
        If edit_pos = 0 Then
            edit_pos = InStr(pos, inp_str, " END;")
        End If

        If edit_pos <> 0 Then
            If cls2200.TASK_TYPE = "PLS" Then
                If fm_newest_BEGIN_LINE + 1 = fm_GEN_LINE Then
                Else
                    fm_LEVEL = fm_LEVEL - 1
                End If
                comp_nest_line_rsp = COMP_NEST_LINE(inp_str, "END", fm_LEVEL, edit_pos, fm_comment_pos)

            ElseIf cls2200.TASK_TYPE = "UPLS" Then

                comp_nest_line_rsp = COMP_NEST_LINE(inp_str, "END", fm_LEVEL, edit_pos, fm_comment_pos)
            End If


        End If

Label_END_CHK_and_MARK_exit:

    End Function


End Class
