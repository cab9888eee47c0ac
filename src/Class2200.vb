''' <summary>
''' Parses source-listing lines for several task types (PLS, UPLS, ELT, COBOL, MASM, SKEL) to pull
''' out procedure, label, jump, export and import names. It also converts between octal character
''' codes, octal dates and times, and host and PC file or element names. TASK_TYPE is set by
''' TASK_TYPE_set and picks the start column that the PLS, ELT and MASM parsers use, either through
''' GET_Start_Column or through the *_SKIP_POS fields. Adjust_POS shifts every CBL_ column check.
''' Name tables are filled by a first pass with fnc = "make" and read later by
''' get_sub_procedure_name, SKEL_get_call_DEFINE_name, MSM_phase_label, MSM_label_jump_reset and
''' MSM_import_SRCH, so the make pass must run first. Class_Initialize runs from New and builds the
''' code tables and DF_ constants that the other methods compare against.
''' </summary>
<System.Runtime.InteropServices.ProgId("Class2200_NET.Class2200")> Public Class Class2200
    ''' <summary>
    ''' Created in Class_Initialize and released in Class_Terminate. The Field_get, Text_find,
    ''' Text_pick, B_Instr and Char_chg calls in this class go through it. Because it is declared As
    ''' Object, these calls are late-bound.
    ''' </summary>
    Public th As Object
    '-- initialize to module5.root_procedure
    '   PLUS procedure name 退避表
    Private root_PLUS_procedure(1000) As String
    ''' <summary>
    ''' Count of names stored in root_PLUS_procedure. Entries sit at indices 0 to cnt-1;
    ''' get_procedure_Name appends them in make mode and get_sub_procedure_name scans them.
    ''' </summary>
    Public root_PLUS_procedure_cnt As Integer
    Private root_SKEL_procedure(1000) As String
    ''' <summary>
    ''' Count for root_SKEL_procedure. SKEL_get_DEFINE_name appends to it in make mode, and
    ''' SKEL_get_call_DEFINE_name matches against it.
    ''' </summary>
    Public root_SKEL_procedure_cnt As Integer

    '   MASM procedure name 退避表
    Private root_MASM_procedure(5000) As String
    ''' <summary>
    ''' Count for root_MASM_procedure. MSM_phase_label appends labels in make mode.
    ''' MSM_label_jump_reset later blanks unreferenced entries but leaves this count as it is.
    ''' </summary>
    Public root_MASM_procedure_cnt As Integer
    '   MASM jump name 退避表
    Private root_MASM_jump(5000) As String
    ''' <summary>
    ''' Count of distinct jump targets that MSM_phase_instruction collects in make mode. A target
    ''' already in the table is not added again.
    ''' </summary>
    Public root_MASM_jump_cnt As Integer
    '   MASM *PIKA procedure name 退避表
    Private root_MASM_PIKA_procedure(1000) As String
    ''' <summary>
    ''' Count of labels that were written with a star. MSM_label_jump_reset keeps these labels even
    ''' when no jump refers to them.
    ''' </summary>
    Public root_MASM_PIKA_procedure_cnt As Integer

    '  MASM $IMPORT 
    Private root_MASM_import_name(100) As String
    ''' <summary>
    ''' Parallel to root_MASM_import_name: the label and the name taken from its $IMPORT OM$CODE_REF
    ''' line share one index, and MSM_import_SRCH looks them up together.
    ''' </summary>
    Private root_MASM_import_name_EXT(100) As String
    Public root_MASM_import_name_cnt As Integer
    ''' <summary>
    ''' Set to 1 by MSM_phase_instruction when it meets END or $END. Nothing in this class sets it
    ''' back to 0.
    ''' </summary>
    Public MASM_CODE_END As Short
    '
    Public TASK_TYPE As String
    '
    Public ELT_SKIP_POS As Short
    ''' <summary>
    ''' Number of leading columns to skip for each task type. GET_Start_Column and the MSM_ routines
    ''' start reading at the matching value plus 1, chosen by comparing TASK_TYPE with the DF_Task_
    ''' strings.
    ''' </summary>
    Public PLS_SKIP_POS As Short
    Public UPLS_SKIP_POS As Short
    Public UCOB_SKIP_POS As Short
    Public MASM_SKIP_POS As Short
    Public PRTS_SKIP_POS As Short
    '
    Public Printer_Line_CNT_Per_Page As Integer

    ' get_CBL_elt 用作業変数
    Public Adjust_POS As Short
    Public Filenum_log As Short

    ' CBL用カウンター
    Public CBL_PERFORM_cnt As Integer
    Public CBL_CALL_cnt As Integer

    ' "}" "~" "|" "`" "{"
    Private fd_code(200) As String
    Private asc_code(200) As String
    Private FD_NG_CHR As String
    ''' <summary>
    ''' Fallback codes that the converters emit when no table entry matches the input group.
    ''' </summary>
    Private FD_NG_CODE As String
    Private ASCII_NG_CODE As String
    Private fd_code_cnt As Integer
    ''' <summary>
    ''' Quote characters set in Class_Initialize. The comment and CALL checks compare against these
    ''' fields, not against literals.
    ''' </summary>
    Private df_double_quotation As String
    Private df_single_quotation As String
    ' the definition of    (no plus lang) element type
    Public DF_ELT_SYM As String
    Public DF_ELT_ABS As String
    Public DF_ELT_REL As String
    Public DF_ELT_OMN As String
    '
    Public DF_Task_PLS As String
    Public DF_Task_UPLS As String
    Public DF_Task_ELT As String
    Public DF_Task_UCOB As String
    Public DF_Task_MASM As String
    Public DF_Task_LINK As String
    Public DF_Task_MAP As String

    ''' <summary>
    ''' Language tags compared by koumoku_find to decide whether "_" counts as part of a name.
    ''' </summary>
    Public DF_LANG_PLS As String
    Public DF_LANG_COB As String
    Public DF_LANG_VB As String
    Public DF_LANG_MASM As String
    Public DF_LANG_SKEL As String

    '2200側FDコードをASCIIコードに変換
    Public Function FD_TO_ASC(ByRef in_str As String, ByRef in_chr_cnt As Short) As String
        ' Reads in_chr_cnt two-character groups from in_str. Each group is looked up in fd_code,
        ' and the character whose octal code sits at the same index of asc_code is appended to the
        ' output.
        Dim out_str As String
        Dim str_b As String
        Dim i, j As Integer
        Dim inp_pos As Short
        out_str = ""
        inp_pos = 1
        For i = 1 To in_chr_cnt
            ' Each output character consumes two input characters, so in_str needs at least 2 *
            ' in_chr_cnt characters. A short read gives a group that matches no entry.
            str_b = Mid(in_str, inp_pos, 2)
            For j = 1 To fd_code_cnt
                If fd_code(j) = str_b Then
                    ' Chr receives the three-digit octal string with an "&O" prefix. For the first
                    ' table entry, fd "06", it receives "&O101".
                    out_str = out_str & Chr("&O" & asc_code(j))
                    GoTo FD_TO_ASC_NEXT
                End If
            Next
            ' An unmatched group produces Chr of octal 000. The output length therefore always
            ' equals in_chr_cnt.
            out_str = out_str & Chr("&O" & ASCII_NG_CODE)
FD_TO_ASC_NEXT:
            inp_pos = inp_pos + 2
        Next
        FD_TO_ASC = out_str
    End Function
    '2200側ASCIIコードをFDコードに変換
    Public Function ASC_TO_FDcode(ByRef in_str As String, ByRef in_chr_cnt As Short) As String
        ' Reverse of FD_TO_ASC. It reads three-digit octal groups and emits two-character fd
        ' codes, so ("101999", 2) gives "06" for the first group and "00" (FD_NG_CODE) for the
        ' unmatched second group, making "0600".
        Dim str_b As String
        Dim out_str As String
        Dim i, j As Integer
        Dim inp_pos As Short
        out_str = ""
        inp_pos = 1
        For i = 1 To in_chr_cnt
            str_b = Mid(in_str, inp_pos, 3)
            For j = 1 To fd_code_cnt
                If asc_code(j) = str_b Then
                    out_str = out_str & fd_code(j)
                    GoTo ASC_TO_FD_NEXT
                End If
            Next
            out_str = out_str & FD_NG_CODE
ASC_TO_FD_NEXT:
            inp_pos = inp_pos + 3
        Next
        ASC_TO_FDcode = out_str
    End Function
    'ELT or SKL中に書かれているタスクタイプを調べる
    Public Function Elt_PLUS_chk(ByRef in_type As String) As Short
        ' Returns 1 only for an exact, case-sensitive match with one of the listed spellings, and
        ' 0 otherwise. The other Elt_*_chk functions follow the same pattern.
        Dim res As Short
        res = 0
        If in_type = "PLS" Or in_type = "EMPLS" Or in_type = "UPLS" Or in_type = "PLUS" Then res = 1
        Elt_PLUS_chk = res
    End Function
    'ELT中に書かれているタスクタイプを調べる
    Public Function Elt_COB_chk(ByRef in_type As String) As Short
        Dim res As Short
        res = 0
        If in_type = "COB" Or in_type = "UCOB" Or in_type = "COBOL" Or in_type = "ACOB" Then res = 1
        Elt_COB_chk = res
    End Function
    'MASM中に書かれているタスクタイプを調べる
    Public Function Elt_MASM_chk(ByRef in_type As String) As Short
        Dim res As Short
        res = 0
        If in_type = "MSM" Or in_type = "MASM" Then res = 1
        Elt_MASM_chk = res
    End Function
    'SKEL中に書かれているタスクタイプを調べる
    Public Function Elt_SKEL_chk(ByRef in_type As String) As Short
        Dim res As Short
        res = 0
        If in_type = "SKEL" Or in_type = "SKL" Then res = 1
        Elt_SKEL_chk = res
    End Function
    Public Function GET_LEVEL_and_GENLINE(ByRef str_b As String, ByRef out_level As Integer, ByRef out_genline As Integer) As Short
        ' Always returns 0; the results come back through out_level and out_genline, which stay 0
        ' unless the line layout for the current TASK_TYPE yields numbers. Task types other than
        ' PLS, UPLS and ELT leave both at 0.
        Dim w_ch As String
        Dim res As Short
        Dim pos As Short
        Dim pos_s As Short
        pos = 1
        res = 0
        out_level = 0

        out_genline = 0
        If TASK_TYPE = DF_Task_PLS Then
            w_ch = th.Field_get(str_b, pos)
            ' The first field only gates the PLS branch: a non-numeric first field means this is
            ' not a numbered line.
            If IsNumeric(w_ch) Then  '"0"が返る場合があるので追記
                ' Reuses the same pos, so the second field is skipped and the third field is taken
                ' as the level.
                w_ch = th.Field_get(str_b, pos)
                w_ch = th.Field_get(str_b, pos)
                If IsNumeric(w_ch) Then
                    out_level = CInt(w_ch)
                End If
                w_ch = th.Field_get(str_b, pos)
                If IsNumeric(w_ch) Then
                    out_genline = CInt(w_ch)
                End If
            End If
        ElseIf TASK_TYPE = DF_Task_UPLS Then
            ' UPLS lines use fixed columns: columns 1-6 hold the generated line number and columns
            ' 19-20 hold the level.
            w_ch = Trim(Mid(str_b, 1, 6))
            If IsNumeric(w_ch) Then
                out_genline = CInt(w_ch)
                w_ch = Trim(Mid(str_b, 19, 2))
                If IsNumeric(w_ch) Then
                    out_level = CInt(w_ch)
                End If
            End If
        ElseIf TASK_TYPE = DF_Task_ELT Then
            ' The dot in the first field is blanked before the numeric test, so a first field of
            ' "123." gives out_genline 123. A field with no dot leaves out_genline at 0.
            w_ch = th.Field_get(str_b, pos)
            pos_s = InStr(w_ch, ".")
            If pos_s <> 0 Then
                Mid(w_ch, pos_s, 1) = " "
                w_ch = Trim(w_ch)
                If IsNumeric(w_ch) Then
                    out_genline = CInt(w_ch)
                End If
            End If
        End If
        GET_LEVEL_and_GENLINE = res
    End Function

    Public Function get_procedure_type(ByRef first_str As String, ByRef export_import_name As String, ByRef repeat_flg As Short) As String
        ' Classifies a procedure declaration line as "EXPORTED", "IMPORTED" or "INTERNAL". A line
        ' that is none of these and has no ";" returns "" with repeat_flg = 1, meaning the
        ' declaration continues on the next line.
        Dim ImportEtcName, ExportEtcName, ret_str As String
        Dim in_str As String
        Dim name_sts As Short
        Dim pos As Short
        Dim pos_r As Short
        repeat_flg = 0
        in_str = first_str
        ImportEtcName = ""
        ExportEtcName = ""
        get_procedure_type = ""
        pos = 1
        ' EXPORTED is tested first, so a line that contains both keywords is reported as EXPORTED.
        ' The leading space in the search text keeps a keyword that is glued to a longer word from
        ' matching.
        If th.Text_find(in_str, " EXPORTED", pos) <> 0 Then
            get_procedure_type = "EXPORTED"
            ExportEtcName = get_export_name(in_str, name_sts)
            ' export_import_name is written only when a quoted name was found (status 2);
            ' otherwise the caller's value is left untouched.
            If name_sts = 2 Then
                export_import_name = ExportEtcName
            ElseIf name_sts = 1 Then
            End If
        Else  ' not export
            pos = 1
            If th.Text_find(in_str, " IMPORTED", pos) <> 0 Then
                get_procedure_type = "IMPORTED"
                ImportEtcName = get_import_name(in_str, name_sts)
                If name_sts = 2 Then
                    export_import_name = ImportEtcName
                ElseIf name_sts = 1 Then
                End If
            Else  'internal processa
                ' Reached only when neither keyword is present; a ";" marks the declaration as
                ' complete on this line.
                pos_r = InStr(in_str, ";")
                If pos_r <> 0 Then
                    get_procedure_type = "INTERNAL"
                Else
                    ' 次行続行
                    repeat_flg = 1
                End If
            End If
        End If
    End Function
    '******  コメント区分の文字列を消去する
    Public Function comment_cut(ByRef in_line As String) As String
        ' Blanks the opening double-quote-plus-star pair of a comment. It also blanks the star
        ' that closes the comment, provided nothing follows that star.
        Dim res_str As String
        Dim pos, in_start_pos As Short
        Dim in_str As String
        Dim w_ch As String
        res_str = ""
        in_str = in_line
        pos = InStr(in_str, Chr(34) + "*")
        If pos = 0 Then
            '  カッコ前空白の可変長コメント
        Else
            ' Blanking the pair rather than deleting it keeps every later column position
            ' unchanged.
            Mid(in_str, pos, 2) = "  "
            ' After the opening pair is blanked, this finds the first star left in the line.
            pos = InStr(in_str, "*")
            If pos = 0 Then GoTo comment_cut_NEXT
            in_start_pos = pos

            pos = pos + 1
            w_ch = th.Field_get(in_str, pos)
            w_ch = Trim(w_ch)
            ' The star is blanked only when the field after it is empty. For example, the comment
            ' text TITLE followed by a trailing star becomes TITLE padded with spaces, while a
            ' star in the middle of text is kept.
            If w_ch = "" Then
                Mid(in_str, in_start_pos, 1) = " "
            End If
        End If
comment_cut_NEXT:
        res_str = in_str
        comment_cut = res_str
    End Function
    '*****  コメントチェック（ダイヤ枠の開始をみる）
    Public Function comment_chk(ByRef in_line As String, ByRef pos As Short) As Short
        Dim res As Short
        ' Returns the column of the first double quote at or after pos, or 0 when there is none.
        ' InStr requires pos to be at least 1.
        res = InStr(pos, in_line, df_double_quotation)
        comment_chk = res
    End Function
    Public Function TOP_img_comment_chk(ByRef in_line As String, ByRef pos As Short) As Short
        Dim res As Short
        Dim w_ch As String
        Dim w_pos As Short
        ' Works on a copy so that the caller's pos is not advanced by the field read.
        w_pos = pos
        w_ch = th.Field_get(in_line, w_pos)
        If Mid(w_ch, 1, 1) = df_double_quotation Then
            res = 1
        Else
            res = 0
        End If
        TOP_img_comment_chk = res
    End Function
    Public Function CBL_comment_chk(ByRef in_line As String) As Short
        ' Checks the COBOL indicator column, 7 + Adjust_POS. With Adjust_POS = 0 this is column 7.
        ' CBL_get_PROGRAMID_name can move the column by changing Adjust_POS.
        Dim res As Short
        Dim w_ch As String
        res = 0
        w_ch = Mid(in_line, Adjust_POS + 7, 1)
        If w_ch = "*" Then
            res = 1
        End If
        CBL_comment_chk = res
    End Function
    Public Function get_procedure_Name(ByRef fnc As String, ByRef in_str As String) As String
        ' Returns the name after the PROCEDURE keyword, or "" when the line has no such
        ' declaration. In make mode it also appends the name to root_PLUS_procedure, which
        ' get_sub_procedure_name later searches.
        Dim res_str As String
        Dim w_str As String
        Dim pos, in_LEN, tmp_pos As Short
        Dim pos_ret_chr As Short
        ' in_str is ByRef, so the caller's line is upper-cased too.
        in_str = UCase(in_str)
        in_LEN = Len(in_str)
        res_str = ""
        pos = GET_Start_Column()
        pos_ret_chr = th.Text_find(in_str, "PROCEDURE", pos)
        If pos_ret_chr = 0 Then
            GoTo get_procedure_Name_EXIT
        End If
        tmp_pos = comment_chk(in_str, 1)
        ' A double quote before the point reached by the keyword search means PROCEDURE lies
        ' inside a comment, so the line is ignored.
        If tmp_pos <> 0 And pos > tmp_pos Then
            GoTo get_procedure_Name_EXIT
        End If
        w_str = th.Field_get(in_str, pos)
        If w_str = "" Then GoTo get_procedure_Name_EXIT
        ' The name ends at "(" or ";", so a field of CALC(A); gives CALC. A parenthesised IMPORTED
        ' marker is not a name.
        pos = InStr(w_str, "(")
        If pos <> 0 Then
            res_str = Mid(w_str, 1, pos - 1)
            If Trim(res_str) = "IMPORTED" Then
                res_str = ""
                GoTo get_procedure_Name_EXIT
            End If
        Else
            pos = InStr(w_str, ";")
            If pos <> 0 Then
                res_str = Mid(w_str, 1, pos - 1)
            Else
                res_str = w_str
            End If
        End If
        ' Only the make pass records names; other fnc values just return the parsed name.
        If fnc = "make" Then
            root_PLUS_procedure(root_PLUS_procedure_cnt) = res_str
            root_PLUS_procedure_cnt = root_PLUS_procedure_cnt + 1
        End If
get_procedure_Name_EXIT:
        get_procedure_Name = res_str
    End Function
    '  処理名を取得
    Public Function SKEL_get_DEFINE_name(ByRef fnc As String, ByRef in_str As String) As String
        ' Same scheme as get_procedure_Name, but for the *DEFINE keyword. The field after *DEFINE
        ' is taken whole, and in make mode it is appended to root_SKEL_procedure.
        Dim res_str As String
        Dim w_str As String
        Dim pos, in_LEN As Short
        Dim pos_ret_chr As Short
        in_str = UCase(in_str)
        in_LEN = Len(in_str)
        res_str = ""
        pos = GET_Start_Column()
        pos_ret_chr = th.Text_find(in_str, "*DEFINE", pos)
        If pos_ret_chr = 0 Then
            GoTo SKEL_get_DEFINE_name_EXIT
        End If
        w_str = th.Field_get(in_str, pos)
        If w_str = "" Then GoTo SKEL_get_DEFINE_name_EXIT
        res_str = w_str
        If fnc = "make" Then
            root_SKEL_procedure(root_SKEL_procedure_cnt) = res_str
            root_SKEL_procedure_cnt = root_SKEL_procedure_cnt + 1
        End If
SKEL_get_DEFINE_name_EXIT:
        SKEL_get_DEFINE_name = res_str
    End Function
    '  処理名を取得
    Public Function SKEL_get_call_DEFINE_name(ByRef i_line As String, ByRef out_pos As Short) As String
        ' Returns a stored SKEL procedure name when the field after "*PROCESS " equals one of
        ' them, and "" otherwise. Case matters, so the make pass must have stored names in the
        ' same case as this line.
        Dim res_str As String
        Dim w_str As String
        Dim pos_ret_chr As Object
        Dim i As Integer
        Dim tmp_pos As Short
        res_str = ""

        pos_ret_chr = InStr(i_line, "*PROCESS ")
        If pos_ret_chr = 0 Then
            GoTo SKEL_get_call_DEFINE_name_EXIT
        End If
        For i = 0 To root_SKEL_procedure_cnt - 1
            ' The start is reset on every pass because the field read moves tmp_pos; without the
            ' reset, later names would be compared against later fields.
            tmp_pos = pos_ret_chr + 8
            w_str = th.Field_get(i_line, tmp_pos)
            If w_str = root_SKEL_procedure(i) Then
                ' out_pos is written only on a match. Otherwise it keeps whatever the caller
                ' passed in.
                out_pos = 1
                res_str = w_str
                GoTo SKEL_get_call_DEFINE_name_EXIT
            End If
        Next
SKEL_get_call_DEFINE_name_EXIT:
        SKEL_get_call_DEFINE_name = res_str
    End Function
    '   2200側CBLプロシジャーコール名チェック
    Public Function CBL_get_PERFORM_name(ByRef fnc As String, ByRef in_str As String) As String
        ' Returns the paragraph name after PERFORM, with a trailing period removed, so "PERFORM
        ' P100-INIT." gives P100-INIT. Comment lines, and lines without PERFORM from column 8 +
        ' Adjust_POS onward, give "".
        Dim res_str As String
        Dim w_str As String
        Dim pos As Short
        Dim in_LEN As Short
        Dim pos_ret_chr As Short
        Dim ret As Short
        in_str = UCase(in_str)
        in_LEN = Len(in_str)
        res_str = ""
        ' Column 8 + Adjust_POS is where COBOL area A starts. Everything before it is sequence or
        ' indicator area.
        pos = 8 + Adjust_POS
        pos_ret_chr = th.Text_find(in_str, "PERFORM", pos)
        If pos_ret_chr = 0 Then
            GoTo CBL_get_PERFORM_name_exit
        End If
        ret = CBL_comment_chk(in_str)
        If ret Then
            GoTo CBL_get_PERFORM_name_exit
        End If
        w_str = th.Field_get(in_str, pos)
        If w_str = "" Then
            GoTo CBL_get_PERFORM_name_exit
        End If
        pos = InStr(w_str, ".")
        If pos <> 0 Then
            res_str = Trim(Mid(w_str, 1, pos - 1))
        Else
            res_str = Trim(w_str)
        End If
        If fnc = "make" Then
        End If
CBL_get_PERFORM_name_exit:
        CBL_get_PERFORM_name = res_str
    End Function
    '   2200側CBLプロシジャーコール名チェック
    Public Function CBL_get_CALL_name(ByRef fnc As String, ByRef in_str As String) As String
        ' Returns the program name after CALL without its quotes or trailing period. Comment
        ' lines, and lines where a quote appears before CALL, give "" so that a CALL inside a
        ' literal is not counted.
        Dim res_str As String
        Dim w_str As String
        Dim pos As Short
        Dim pos_w As Short
        Dim in_LEN As Short
        Dim pos_ret_chr As Short
        Dim ret As Short
        in_str = UCase(in_str)
        in_LEN = Len(in_str)
        res_str = ""
        pos = 8 + Adjust_POS
        pos_ret_chr = th.Text_find(in_str, "CALL", pos)
        If pos_ret_chr = 0 Then
            GoTo CBL_get_CALL_name_exit
        End If
        ret = CBL_comment_chk(in_str)
        If ret Then
            GoTo CBL_get_CALL_name_exit
        End If
        pos_w = InStr(in_str, df_double_quotation)
        If pos_w <> 0 Then
            If pos_w < pos_ret_chr Then
                GoTo CBL_get_CALL_name_exit
            End If
        End If
        pos_w = InStr(in_str, df_single_quotation)
        If pos_w <> 0 Then
            If pos_w < pos_ret_chr Then
                GoTo CBL_get_CALL_name_exit
            End If
        End If
        w_str = th.Field_get(in_str, pos)
        w_str = Trim(w_str)
        ' Trace for "CALL "SUBPG".": the field is the quoted name plus a period, so the last two
        ' characters and then the opening quote are blanked, giving SUBPG. An unquoted SUBPG.
        ' loses only its last character. An unquoted field without a period is left as it is.
        pos_w = InStr(1, w_str, ".")
        If pos_w = 0 Then
            If Mid(w_str, 1, 1) = df_double_quotation Or Mid(w_str, 1, 1) = df_single_quotation Then
                Mid(w_str, Len(w_str), 1) = " "
            End If
        Else
            If Mid(w_str, 1, 1) = df_double_quotation Or Mid(w_str, 1, 1) = df_single_quotation Then
                Mid(w_str, Len(w_str) - 1, 2) = "  "
            Else
                Mid(w_str, Len(w_str), 1) = " "
            End If
        End If
        If Mid(w_str, 1, 1) = df_double_quotation Or Mid(w_str, 1, 1) = df_single_quotation Then
            Mid(w_str, 1, 1) = " "
        End If
        w_str = Trim(w_str)
        If w_str = "" Then GoTo CBL_get_CALL_name_exit
        res_str = Trim(w_str)
        If fnc = "make" Then
        End If
CBL_get_CALL_name_exit:
        CBL_get_CALL_name = res_str
    End Function
    Public Function CBL_get_PROGRAMID_name(ByRef fnc As String, ByRef in_str As String) As String
        ' Returns the PROGRAM-ID name up to the next period. Before doing so it re-derives
        ' Adjust_POS from where the keyword sits, and every CBL_ routine reads that shared offset.
        Dim res_str As String
        Dim w_str As String
        Dim pos As Short
        Dim in_LEN As Short
        Dim pos_ret_chr As Short
        Dim adjust_pos2 As Short
        Dim ret As Short
        in_str = UCase(in_str)
        in_LEN = Len(in_str)
        res_str = ""
        pos = 8 + Adjust_POS
        pos_ret_chr = th.Text_find(in_str, "PROGRAM-ID.", pos)
        If pos_ret_chr = 0 Then
            GoTo CBL_get_ProgramID_name_exit
        End If
        ' 11 is the length of "PROGRAM-ID.", so pos - 11 is taken as the keyword column. With pos
        ' = 25 the column is 14, and Adjust_POS becomes 6, which moves the indicator check to
        ' column 13 and area A to column 14.
        adjust_pos2 = (pos - 11)
        If adjust_pos2 <> 8 Then
            Adjust_POS = adjust_pos2 - 8
        End If
        ' The comment check runs after the offset update, so it already uses the new indicator
        ' column.
        ret = CBL_comment_chk(in_str)
        If ret Then
            GoTo CBL_get_ProgramID_name_exit
        End If
        w_str = th.Text_pick(in_str, ".", pos)
        If w_str = "" Then
            GoTo CBL_get_ProgramID_name_exit
        End If
        res_str = Trim(w_str)
CBL_get_ProgramID_name_exit:
        CBL_get_PROGRAMID_name = res_str
    End Function
    '   2200側PRORCEDURE内容の開始を見る
    Public Function CBL_get_PERFORM_body(ByRef input_str As String, ByRef SECTION_FLG As Short) As String
        ' Detects a paragraph or section header: a line whose area A column is not blank. It
        ' returns the first field without its trailing period, so "MAIN-PROC SECTION." gives
        ' MAIN-PROC with SECTION_FLG = 1, and "P100." gives P100 with SECTION_FLG = 0.
        Dim res_str As String
        Dim in_str As String
        Dim in_LEN As Short
        Dim pos As Short
        Dim pos_ret As Short
        Dim w_str As String
        Dim w_str2 As String
        ' Works on a copy, so unlike the other CBL_ routines it does not upper-case the caller's
        ' line.
        in_str = input_str
        SECTION_FLG = 0
        in_str = UCase(in_str)
        in_LEN = Len(in_str)
        res_str = ""
        pos = 8 + Adjust_POS
        If pos > in_LEN Or Mid(in_str, pos, 1) = " " Then
            GoTo CBL_get_PERFORM_body_exit
        End If
        w_str = th.Field_get(in_str, pos)
        If w_str = "" Then GoTo CBL_get_PERFORM_body_exit
        w_str2 = th.Field_get(in_str, pos)
        pos_ret = InStr(w_str2, "SECTION")
        If pos_ret <> 0 Then
            SECTION_FLG = 1
        End If
        pos = InStr(w_str, ".")
        If pos <> 0 Then
            res_str = Trim(Mid(w_str, 1, pos - 1))
        Else
            res_str = Trim(w_str)
        End If
CBL_get_PERFORM_body_exit:
        CBL_get_PERFORM_body = res_str
    End Function
    '   2200側CBLプロシジャー内容の開始を見る（DIVISIONを見る）
    Public Function CBL_get_prog_start(ByRef in_str As String) As Short
        ' Returns 1 when PROCEDURE is followed by a DIVISION field, with or without a period,
        ' which marks the start of procedure code; otherwise it returns 0.
        Dim res As Short
        Dim in_LEN As Short
        Dim pos As Short
        Dim pos_ret As Short
        Dim w_str As String
        in_str = UCase(in_str)
        in_LEN = Len(in_str)
        res = 0
        pos = 8 + Adjust_POS
        pos_ret = th.Text_find(in_str, "PROCEDURE", pos)
        If pos_ret = 0 Then
            GoTo CBL_get_prog_start_exit
        End If
        w_str = th.Field_get(in_str, pos)
        w_str = Trim(w_str)
        If w_str = "DIVISION." Or w_str = "DIVISION" Then
            res = 1
        End If
CBL_get_prog_start_exit:
        CBL_get_prog_start = res
    End Function
    '  EXTERNAL PROCEDUREのIMPORT名を取得する
    Public Function get_import_name(ByRef in_str As String, ByRef out_sts As Short) As String
        ' out_sts reports the outcome. 0 means IMPORTED is absent or lies inside a double-quote
        ' comment; 1 means no single-quoted name follows; 2 means the name between the quotes is
        ' returned.
        Dim res_str As String
        Dim w_str As String
        Dim pos As Short
        Dim pos_r As Short
        in_str = UCase(in_str)
        res_str = ""
        pos = 1
        out_sts = 0
        If th.Text_find(in_str, "IMPORTED", pos) = 0 Then GoTo get_import_name_EXIT
        pos_r = comment_chk(in_str, 1)
        ' The keyword must come before the first double quote; otherwise it lies in a comment.
        If pos_r <> 0 And pos > pos_r Then GoTo get_import_name_EXIT
        If th.Text_find(in_str, "'", pos) = 0 Then
            out_sts = 1
            GoTo get_import_name_EXIT
        End If
        w_str = th.Text_pick(in_str, "'", pos)
        If w_str = "" Then
            out_sts = 1
            GoTo get_import_name_EXIT
        End If
        out_sts = 2
        res_str = Trim(w_str)
get_import_name_EXIT:
        get_import_name = res_str
    End Function
    '  EXTERNAL PROCEDUREのexport名を取得する
    Public Function get_export_name(ByRef in_str As String, ByRef out_sts As Short) As String
        ' Same status scheme as get_import_name, except that the return value for statuses 0 and 1
        ' is a single space instead of "".
        Dim res_str As String
        Dim w_str As String
        Dim pos As Short
        Dim pos_r As Short
        in_str = UCase(in_str)
        out_sts = 0
        res_str = " "
        pos = 1
        If th.Text_find(in_str, "EXPORTED", pos) = 0 Then GoTo get_export_name_EXIT
        pos_r = comment_chk(in_str, 1)
        If pos_r <> 0 And pos > pos_r Then GoTo get_export_name_EXIT
        If th.Text_find(in_str, "'", pos) = 0 Then
            out_sts = 1
            GoTo get_export_name_EXIT
        End If
        w_str = th.Text_pick(in_str, "'", pos)
        If w_str = "" Then
            out_sts = 1
            GoTo get_export_name_EXIT
        End If
        out_sts = 2
        res_str = Trim(w_str)
get_export_name_EXIT:
        get_export_name = res_str
    End Function


    'phase labelを見る
    Public Sub MSM_phase_label(ByRef fnc As String, ByRef in_str As String, ByRef label_end_pos As Short, ByRef label_typ As String)
        ' Finds the label in the first source column after the skip columns, strips a star marker
        ' and a period from it, and sets label_end_pos to its last column. In make mode it records
        ' the label; in any other mode it reports only labels that were already recorded.
        Dim res As Short
        Dim pos, pos_begin As Short
        Dim w_str, w_str2 As String
        Dim i As Integer
        res = 0
        label_end_pos = 0

        label_typ = ""
        If TASK_TYPE = DF_Task_ELT Then
            pos_begin = ELT_SKIP_POS + 1
        ElseIf TASK_TYPE = DF_Task_MASM Then
            pos_begin = MASM_SKIP_POS + 1
        Else
            pos_begin = 1
        End If
        pos = pos_begin
        ' pika / dollar一応パスにする
        If Mid(in_str, pos_begin, 1) = " " Or Mid(in_str, pos_begin, 1) = "$" Then
            GoTo MSM_phase_label_EXIT
        End If
        w_str = th.Field_get(in_str, pos)
        If w_str = "" Then GoTo MSM_phase_label_EXIT
        If Mid(w_str, 1, 1) = "." Or Mid(w_str, 1, 1) = "/" Then
            GoTo MSM_phase_label_EXIT
        End If
        ' pikaのチェック
        res = InStr(w_str, "*")
        If res <> 0 Then
            Mid(w_str, res, 1) = " "
            label_typ = "*"
        End If
        res = InStr(w_str, ".")
        If res <> 0 Then
            Mid(w_str, res, 1) = " "
        End If
        w_str = Trim(w_str)
        w_str2 = th.Field_get(in_str, pos)
        If w_str2 = "" Then
        ElseIf w_str2 = "$EQU" Or w_str2 = "EQU" Or w_str2 = "$NAME" Or w_str2 = "NAME" Or w_str2 = "RES" Or Mid(w_str2, 1, 1) = "+" Then
            GoTo MSM_phase_label_EXIT
        End If
        If w_str2 = "$IMPORT" Then
            w_str2 = th.Field_get(in_str, pos)
            ' For a $IMPORT OM$CODE_REF line, the third field loses its first and last characters,
            ' which strips its delimiters, and is stored with the label so that MSM_import_SRCH
            ' can return it.
            If w_str2 = "OM$CODE_REF" Then
                w_str2 = th.Field_get(in_str, pos)
                Mid(w_str2, Len(w_str2), 1) = " "
                Mid(w_str2, 1, 1) = " "
                w_str2 = Trim(w_str2)
                label_typ = "$IMPORT"
                If fnc = "make" Then
                    root_MASM_import_name(root_MASM_import_name_cnt) = w_str
                    root_MASM_import_name_EXT(root_MASM_import_name_cnt) = w_str2
                    root_MASM_import_name_cnt = root_MASM_import_name_cnt + 1
                End If
            End If
        End If
        ' The make pass stores every accepted label, including $IMPORT ones, and also stores star
        ' labels in the star table.
        If fnc = "make" Then
            root_MASM_procedure(root_MASM_procedure_cnt) = w_str
            root_MASM_procedure_cnt = root_MASM_procedure_cnt + 1
            If label_typ = "*" Then
                root_MASM_PIKA_procedure(root_MASM_PIKA_procedure_cnt) = w_str
                root_MASM_PIKA_procedure_cnt = root_MASM_PIKA_procedure_cnt + 1
            End If
        Else
            ' In lookup mode, a label that was not recorded in the make pass, or that
            ' MSM_label_jump_reset blanked, leaves label_end_pos at 0.
            For i = 0 To root_MASM_procedure_cnt
                If root_MASM_procedure(i) = w_str Then
                    GoTo find_label
                End If
            Next i
            GoTo MSM_phase_label_EXIT
find_label:
        End If
        ' Example: in a MASM task pos_begin is 53, and a label written LOOP1 with a trailing star
        ' trims to LOOP1, so label_end_pos = 53 + 5 - 1 = 57.
        label_end_pos = pos_begin + Len(w_str) - 1
MSM_phase_label_EXIT:
    End Sub
    'phase の命令を見る
    Public Sub MSM_phase_instruction(ByRef fnc As String, ByRef in_str As String, ByRef jump_st_pos As Short, ByRef jump_end_pos As Short, ByRef jump_typ As String)
        ' Finds the jump target of a MASM instruction and returns its columns in jump_st_pos and
        ' jump_end_pos. It leaves both at 0 when there is no usable target, and in make mode it
        ' adds each new target to root_MASM_jump.
        Dim res As Short
        Dim pos, pos_begin, pos_bgn As Short
        Dim w_str, w_str2 As String
        Dim i As Integer
        Dim D_chk As Short
        Dim inst_bgn_pos As Short
        res = 0
        jump_st_pos = 0
        jump_end_pos = 0
        jump_typ = ""

        If TASK_TYPE = DF_Task_ELT Then
            pos_begin = ELT_SKIP_POS + 1
        ElseIf TASK_TYPE = DF_Task_MASM Then
            pos_begin = MASM_SKIP_POS + 1
        Else
            pos_begin = 1
        End If
        pos = pos_begin
        '  コメントやプロシジャー中の位置指定（dotやslash等）を除く
        If Mid(in_str, pos_begin, 1) = "." Or Mid(in_str, pos_begin, 1) = "/" Then
            GoTo MSM_phase_instruction_EXIT
        End If
        '  phase名または、命令を無視
        pos = pos_begin + 1
        w_str = th.Field_get(in_str, pos)
        If w_str = "" Then GoTo MSM_phase_instruction_EXIT
        If Mid(w_str, 1, 1) = "." Then GoTo MSM_phase_instruction_EXIT
        If w_str = "END" Or w_str = "$END" Then
            MASM_CODE_END = 1
        End If
        ' LMJ, LIJ, LBJ and OM$CALL are flagged as possibly leaving this element. The flag is set
        ' even when the operand is rejected below.
        If w_str = "LMJ" Or w_str = "LIJ" Or w_str = "LBJ" Or w_str = "OM$CALL" Then
            jump_typ = "MAYOUTSIDE"
        End If
        inst_bgn_pos = pos

        '  2200JUMP命令かを判断する
        If w_str = "J" Or w_str = "SLJ" Or w_str = "OM$CALL" Or w_str = "LOCL" Then
            jump_st_pos = pos
            w_str = th.Field_get(in_str, pos)
            res = InStr(w_str, ",")
            If res <> 0 Then GoTo MSM_phase_instruction_EXIT
            If Mid(w_str, 1, 1) = "*" Then GoTo MSM_phase_instruction_EXIT
            D_chk = 1
        ElseIf w_str = "JZ" Or w_str = "JNZ" Or w_str = "JP" Or w_str = "JN" Or w_str = "LMJ" Or w_str = "LBJ" Or w_str = "LIJ" Or w_str = "JGD" Then
            w_str = th.Field_get(in_str, pos)
            res = InStr(w_str, ",")
            If res <> 0 Then
                res = InStr(res + 1, w_str, ",")
                If res <> 0 Then GoTo MSM_phase_instruction_EXIT
            End If
            res = InStr(w_str, ",")
            ' The appended space gives the pick a terminator when the target runs to the end of
            ' the field.
            w_str = w_str & " "
            w_str = th.Text_pick(w_str, " ", res + 1)
            jump_st_pos = inst_bgn_pos + res
            If w_str <> "" Then D_chk = 1
        End If
        w_str = Trim(w_str)

        jump_end_pos = jump_st_pos + Len(w_str) - 1

        ' The duplicate check keeps root_MASM_jump unique, so MSM_label_jump_reset compares
        ' against each target only once.
        If fnc = "make" And D_chk = 1 Then
            For i = 0 To root_MASM_jump_cnt
                If root_MASM_jump(i) = w_str Then GoTo MSM_phase_instruction_EXIT
            Next i
            root_MASM_jump(root_MASM_jump_cnt) = w_str
            root_MASM_jump_cnt = root_MASM_jump_cnt + 1
        End If
MSM_phase_instruction_EXIT:
        ' Clears the columns on every exit path without a target, so callers see either a full
        ' span or 0 and 0.
        If D_chk = 0 Or jump_end_pos = 0 Then
            jump_st_pos = 0
            jump_end_pos = 0
        End If
    End Sub
    '  jump_labelのcheck２次
    Public Sub MSM_label_jump_reset()
        ' Second MASM pass. Any recorded label that is neither a jump target nor a star label is
        ' blanked in place. The count is not reduced, so later lookups in MSM_phase_label no
        ' longer match those labels. It must run after both make passes.
        Dim i, j, k As Integer
        Dim fnd_sts As Short
        For i = 0 To root_MASM_procedure_cnt
            fnd_sts = 0
            For j = 0 To root_MASM_jump_cnt
                If root_MASM_procedure(i) = root_MASM_jump(j) Then
                    fnd_sts = 1
                    GoTo again_exit_1
                End If
            Next j

            For k = 0 To root_MASM_PIKA_procedure_cnt
                If root_MASM_procedure(i) = root_MASM_PIKA_procedure(k) Then
                    fnd_sts = 1
                    GoTo again_exit_1
                End If
            Next k
again_exit_1:
            If fnd_sts = 0 Then
                root_MASM_procedure(i) = ""
            End If
        Next i

    End Sub
    Public Function MSM_import_SRCH(ByRef jumper_str As String) As String
        ' Returns the name stored from the label's $IMPORT line, or "" when the label has none.
        Dim i As Integer
        For i = 0 To root_MASM_import_name_cnt
            If root_MASM_import_name(i) = jumper_str Then
                MSM_import_SRCH = root_MASM_import_name_EXT(i)
                GoTo MSM_import_SRCH_exit
            End If
        Next i
        MSM_import_SRCH = ""
MSM_import_SRCH_exit:
    End Function
    '  $EXPORTを取得する
    Public Function MSM_get_DOLLexport_name(ByRef in_str As String) As String
        ' Returns the quoted name from a $EXPORT line, but only when the line also contains
        ' OM$ENTRY. A line with OM$DATA or neither returns "". A period found before the $EXPORT
        ' position rejects the line.
        Dim res_str As String
        Dim w_str As String
        Dim pos_s, pos_save, pos_phase As Short
        in_str = UCase(in_str)
        res_str = ""
        ' 位置指定（dot, slash等）を無視
        If TASK_TYPE = DF_Task_ELT Then
            pos_phase = ELT_SKIP_POS + 1
        ElseIf TASK_TYPE = DF_Task_MASM Then
            pos_phase = MASM_SKIP_POS + 1
        Else
            pos_phase = 1
        End If
        pos_s = pos_phase

        ' $EXPORT
        If th.Text_find(in_str, "$EXPORT", pos_s) = 0 Then GoTo MSM_get_DOLLexport_name_exit
        pos_save = pos_s
        If th.Text_find(in_str, "'", pos_s) = 0 Then GoTo MSM_get_DOLLexport_name_exit
        ' コメントは対処しない
        w_str = th.Text_pick(in_str, "'", pos_s)
        If w_str = "" Then GoTo MSM_get_DOLLexport_name_exit
        'ただしく該当のProcedureか確かめる
        pos_s = pos_phase
        ' AndAlso keeps the position test from running when no period is found.
        If th.Text_find(in_str, ".", pos_s) <> 0 AndAlso pos_s - 1 < pos_save Then GoTo MSM_get_DOLLexport_name_exit
        pos_s = pos_phase
        If th.Text_find(in_str, "OM$ENTRY", pos_s) = 0 Then
            pos_s = pos_phase
            If th.Text_find(in_str, "OM$DATA", pos_s) = 0 Then GoTo MSM_get_DOLLexport_name_exit
        Else
            res_str = w_str
        End If
MSM_get_DOLLexport_name_exit:
        MSM_get_DOLLexport_name = res_str
    End Function
    '  $EXPORT の解析（次行とのつなぎ込み）
    Public Function MSM_get_export_LABEL(ByRef inp_str As String) As String
        ' Recognises a label written with a trailing star that starts at the first source column
        ' and returns the text before the star. The space appended to the line gives the searches
        ' a terminator at the end.
        Dim res_str As String
        Dim in_str As String
        Dim w_str, w_str2 As String
        Dim w_ch As String
        Dim pos_s, pos_e, pos_r, pos_w, pos_phase As Short
        in_str = UCase(inp_str) & " "
        res_str = ""
        If TASK_TYPE = DF_Task_ELT Then
            pos_phase = ELT_SKIP_POS + 1
        ElseIf TASK_TYPE = DF_Task_MASM Then
            pos_phase = MASM_SKIP_POS + 1
        Else
            pos_phase = 1
        End If

        pos_r = pos_phase
        If th.Text_find(in_str, "*", pos_r) = 0 Then GoTo MSM_get_export_LABEL_exit
        pos_s = pos_r
        ' The character two columns before pos_r must be a label character; a blank, period or
        ' quote there means this is not a label followed by a star.
        If pos_r > 2 Then
            w_ch = Mid(in_str, pos_r - 2, 1)
            w_ch = Trim(w_ch)
            If w_ch = "" Or w_ch = "." Or w_ch = "'" Then GoTo MSM_get_export_LABEL_exit
        End If
        w_ch = Mid(in_str, pos_s, 1)
        If w_ch = " " Or w_ch = "." Then
        Else
            GoTo MSM_get_export_LABEL_exit
        End If
        pos_r = pos_phase
        ' A period before the star position marks a comment or a directive, so the line is
        ' rejected.
        If th.Text_find(in_str, ".", pos_r) <> 0 AndAlso pos_r - 1 < pos_s Then GoTo MSM_get_export_LABEL_exit
        pos_r = pos_phase
        w_str = th.Text_pick(in_str, "*", pos_r)
        ' '*'は除く
        pos_e = InStr(w_str, " ")
        ' A space inside the picked text means the star does not end the first token.
        If pos_e <> 0 Then GoTo MSM_get_export_LABEL_exit
        If Mid(in_str, pos_r, 1) = "*" Then
            pos_r = pos_r + 1
        End If
        w_str2 = th.Field_get(in_str, pos_r)
        w_str2 = Trim(w_str2)
        ' A star label followed by $FUNC, $EQU, $NAME or $PROC (with or without "$") is a
        ' definition, not an exportable entry.
        If w_str2 = "$FUNC" Or w_str2 = "FUNC" Then
            GoTo MSM_get_export_LABEL_exit
        End If
        If w_str2 = "$EQU" Or w_str2 = "EQU" Then
            GoTo MSM_get_export_LABEL_exit
        End If
        If w_str2 = "$NAME" Or w_str2 = "NAME" Then
            GoTo MSM_get_export_LABEL_exit
        End If
        If w_str2 = "$PROC" Or w_str2 = "PROC" Then
            GoTo MSM_get_export_LABEL_exit
        End If
        pos_w = InStr(1, w_str, "'")
        If pos_w <> 0 Then
            GoTo MSM_get_export_LABEL_exit
        End If
        res_str = w_str
MSM_get_export_LABEL_exit:
        MSM_get_export_LABEL = res_str
    End Function
    '  $EXTEND の解析
    Public Function MSM_get_DOLL_EXTEND(ByRef in_str As String) As Short
        ' Returns 1 when $EXTEND occurs on the line and no period is found before it; otherwise it
        ' returns 0.
        Dim res As Short
        Dim pos_s, pos_r, pos_phase As Short
        in_str = UCase(in_str)
        res = 0
        ' 位置指定（dot, slash等）を無視
        If TASK_TYPE = DF_Task_ELT Then
            pos_phase = ELT_SKIP_POS + 1
        ElseIf TASK_TYPE = DF_Task_MASM Then
            pos_phase = MASM_SKIP_POS + 1
        Else
            pos_phase = 1
        End If
        pos_s = pos_phase
        ' $EXTEND
        If th.Text_find(in_str, "$EXTEND", pos_s) = 0 Then GoTo MSM_get_DOLL_EXTEND_exit
        pos_r = pos_s
        pos_s = pos_phase
        If th.Text_find(in_str, ".", pos_s) <> 0 AndAlso pos_s - 1 < pos_r Then GoTo MSM_get_DOLL_EXTEND_exit
        res = 1
MSM_get_DOLL_EXTEND_exit:
        MSM_get_DOLL_EXTEND = res
    End Function

    Public Function get_element_name(ByRef in_str As String, ByRef e_type As String) As String
        ' Parses a line containing "ED,R". The element name is the text after the following period
        ' up to a space, with its first "/" turned into "_". e_type is the field after the next
        ' period, normalised to PLS or MASM when recognised. When nothing is found the function
        ' returns " " and e_type stays UNDEF.
        Dim res_str As String
        Dim pos, pos_r, pos_w As Short
        res_str = " "
        e_type = "UNDEF"
        in_str = UCase(in_str)
        in_str = in_str & " "
        pos = 1
        pos_r = th.Text_find(in_str, "ED,R", pos)
        If pos_r = 0 Then GoTo get_element_name_EXIT
        If th.Text_find(in_str, ".", pos) = 0 Then GoTo get_element_name_EXIT
        res_str = Trim(th.Text_pick(in_str, " ", pos))
        pos_w = InStr(res_str, "/")
        If pos_w <> 0 Then
            Mid(res_str, pos_w, 1) = "_"
        End If

        If th.Text_find(in_str, ".", pos) = 0 Then GoTo get_element_name_EXIT
        e_type = th.Field_get(in_str, pos)
        If Elt_PLUS_chk(e_type) = 1 Then
            e_type = "PLS"
        ElseIf Elt_MASM_chk(e_type) = 1 Then
            e_type = "MASM"
        ElseIf Len(e_type) < 1 Then
            ' Types not matched above are returned exactly as read. UNDEF is used only when the
            ' field is empty.
            e_type = "UNDEF"
        End If
get_element_name_EXIT:
        get_element_name = res_str
    End Function

    Public Function get_sub_procedure_name(ByRef i_line As String, ByRef out_pos As Short) As String
        ' Searches the line for any procedure name recorded by get_procedure_Name and returns the
        ' first whole-word match, with its column in out_pos. Each stored name gets up to three
        ' attempts (j = 0 to 2), each continuing from where the last one stopped.
        Dim res_str As String
        Dim w_str As String
        Dim i, j As Integer
        Dim pos As Short
        Dim tmp_len As Short
        Dim tmp_chr As String
        res_str = ""
        For i = 0 To root_PLUS_procedure_cnt - 1
            pos = GET_Start_Column()
            j = 0
again_SRCH:
            w_str = get_sub_procedure_name_SUB(i_line, pos, i, j, tmp_chr)

            ' FOUND ends the whole search and EOL moves on to the next stored name. REPEAT retries
            ' the same name from the pos that the helper advanced.
            If tmp_chr = "FOUND" Then
                out_pos = pos
                res_str = w_str
                GoTo get_sub_procedure_name_EXIT
            ElseIf tmp_chr = "EOL" Then
                GoTo again_NEXT
            Else
            End If
            j = j + 1
            If j > 2 Then GoTo again_NEXT
            GoTo again_SRCH
again_NEXT:
        Next i
get_sub_procedure_name_EXIT:
        get_sub_procedure_name = res_str
    End Function
    Public Function get_sub_procedure_name_SUB(ByRef i_line As String, ByRef pos As Short, ByRef i As Integer, ByRef j As Integer, ByRef sts As String) As String
        ' One search step for stored name i, starting at pos. sts returns FOUND, EOL or REPEAT.
        ' pos moves past a rejected hit, or to the match column when the name is found.
        Dim res_str As String
        Dim w_str As String
        Dim w_pos As Object
        Dim w_chr As String
        Dim tmp_len As Short
        Dim tmp_chr As String
        Dim tmp_pos As Short

        res_str = ""
        tmp_len = Len(root_PLUS_procedure(i))
        tmp_pos = InStr(pos, i_line, root_PLUS_procedure(i))
        ' PROCEDURE NAMEをＴＨのライン中で サーチする
        If tmp_pos <> 0 Then
            'コメントの開始を見る
            If j = 0 Then
                ' On the first attempt, a line containing "PROCEDURE " is a declaration, so calls
                ' are not looked for on it.
                w_pos = InStr(i_line, "PROCEDURE ")
                If w_pos <> 0 Then
                    sts = "EOL"
                    GoTo get_sub_procedure_name_SUB_NEXT
                End If


                ' A match after the first double quote lies in a comment.
                w_pos = comment_chk(i_line, 1)
                If w_pos <> 0 And tmp_pos > w_pos Then
                    sts = "EOL"
                    GoTo get_sub_procedure_name_SUB_NEXT
                End If
            End If
            pos = tmp_pos + 1

            ' procedure namePの二文字目の判別
            If tmp_pos > 1 Then
                tmp_chr = Mid(i_line, tmp_pos - 1, 1)
                If tmp_chr <> " " Then
                    GoTo get_sub_procedure_name_ECHO_BACK
                End If
            End If
            '  procedure namePの後の文字の判別
            tmp_chr = Mid(i_line, tmp_pos + tmp_len, 1)
            ' The character after the name must be a space, "(" or ";". The Mid call takes exactly
            ' tmp_len characters from tmp_pos.
            If tmp_chr = " " Or tmp_chr = "(" Or tmp_chr = ";" Then
                w_chr = Mid(i_line, tmp_pos, tmp_pos + tmp_len - tmp_pos)
                res_str = w_chr
                sts = "FOUND"
                pos = tmp_pos
                GoTo get_sub_procedure_name_SUB_NEXT
            End If
        Else
            sts = "EOL"
            GoTo get_sub_procedure_name_SUB_NEXT
        End If
get_sub_procedure_name_ECHO_BACK:
        ' REPEAT is returned only while the line still has room for another full-length hit after
        ' pos; otherwise the name is finished with EOL.
        If Len(i_line) < tmp_len Then
            sts = "EOL"
        ElseIf Len(i_line) - tmp_len < pos Then
            sts = "EOL"
        Else
            sts = "REPEAT"
        End If
get_sub_procedure_name_SUB_NEXT:
        get_sub_procedure_name_SUB = res_str
    End Function
    'コメントのみを保持する
    Public Function keep_comment(ByRef in_line As String, ByRef out_str As String, ByRef out_kinou As String, ByRef in_skip_pos As Short) As Short
        ' Returns 1 when a double quote occurs at or after in_skip_pos, and 0 otherwise. For
        ' comment lines it appends the cleaned comment text to out_str and copies it to out_kinou
        ' when it contains either of the two marker words.
        Dim ret, ret2 As Short
        Dim pos As Short
        Dim w_str As String
        keep_comment = 0
        pos = in_skip_pos
        ret = comment_chk(in_line, pos)
        If ret = 0 Then Exit Function
        keep_comment = 1
        ' Star banner lines count as comments (the return value stays 1) but add no text.
        pos = InStr(in_line, "**********")
        If pos <> 0 Then GoTo keep_comment_EXIT
        ' Takes Len - in_skip_pos characters from in_skip_pos, so the line's last character is
        ' left out.
        w_str = Mid(in_line, in_skip_pos, Len(in_line) - in_skip_pos)
        w_str = comment_cut(w_str)
        w_str = Trim(w_str)
        If w_str = "" Then GoTo keep_comment_EXIT
        pos = InStr(w_str, "ｷﾉｳ")
        If pos = 0 Then pos = InStr(w_str, "機能")
        If pos <> 0 Then
            out_kinou = w_str
        End If
        out_str = out_str & w_str
keep_comment_EXIT:
    End Function

    '  タスクタイプの決定をする
    Public Function TASK_TYPE_set(ByRef str_a As String, ByRef OUT_NOW_FOUND As Short, ByRef old_line_img As String) As String
        ' Sets TASK_TYPE from a header line, but only when the previous line image starts with
        ' "@". OUT_NOW_FOUND is 1 only when a known prefix matched. The return value is TASK_TYPE,
        ' which is left unchanged when nothing matched.
        Dim w_str As String
        If Mid(old_line_img, 1, 1) <> "@" Then
            OUT_NOW_FOUND = 0
            GoTo TASK_TYPE_set_EXIT
        End If
        OUT_NOW_FOUND = 1
        w_str = UCase(str_a)
        ' Prefixes are compared after UCase. LINK and MAP need no trailing space, while PLS, ELT
        ' and MASM do.
        If Mid(w_str, 1, 4) = "PLS " Then
            TASK_TYPE = DF_Task_PLS
        ElseIf Mid(w_str, 1, 6) = "UPLS- " Then
            TASK_TYPE = DF_Task_UPLS
        ElseIf Mid(w_str, 1, 4) = "ELT " Then
            TASK_TYPE = DF_Task_ELT
        ElseIf Mid(w_str, 1, 6) = "UCOB- " Then
            TASK_TYPE = DF_Task_UCOB
        ElseIf Mid(w_str, 1, 5) = "MASM " Then
            TASK_TYPE = DF_Task_MASM
        ElseIf Mid(w_str, 1, 4) = "LINK" Then
            TASK_TYPE = DF_Task_LINK
        ElseIf Mid(w_str, 1, 3) = "MAP" Then
            TASK_TYPE = DF_Task_MAP
        Else
            OUT_NOW_FOUND = 0
        End If
TASK_TYPE_set_EXIT:
        TASK_TYPE_set = TASK_TYPE
    End Function
    Public Function tdate_edit(ByRef oct_str As String, ByRef yyyy As Integer, ByRef mon As Short, ByRef dd As Short, ByRef hh As Short, ByRef mm As Short, ByRef ss As Short) As String
        ' Splits a twelve-digit octal stamp into a date and a time. It returns an error message on
        ' bad input and "" on success, and the results come back through the ByRef parts.
        Dim a As Short
        Dim w_str, dec_str As String
        Dim w_date, w_time As Double
        Dim out_str As String
        out_str = ""
        If Not IsNumeric(oct_str) Then
            out_str = "数値ではありません"
            GoTo TDATE_EDIT_RET
        End If
        If Len(oct_str) <> 12 Then
            out_str = "12桁で入力してください"
            GoTo TDATE_EDIT_RET
        End If
        For a = 1 To 12
            w_str = Mid(oct_str, a, 1)
            If w_str > "7" Then
                out_str = "８進ではありません"
                GoTo TDATE_EDIT_RET
            End If
        Next
        '  日付変換
        Dim tmp1, tmp2, tmp3 As Short
        tmp1 = CShort("&O" & Mid(oct_str, 1, 2))
        tmp2 = CShort("&O" & Mid(oct_str, 3, 2))
        tmp3 = CInt("&O" & Mid(oct_str, 5, 2))
        ' If the first two digits form a month (1-12), the order is month, day, year; otherwise it
        ' is year, month, day. Example: 011705010000 gives month 1, day 15 (octal 17) and year
        ' offset 5.
        If tmp1 > 0 And tmp1 < 13 Then
            If tmp2 > 31 Then
                out_str = "正しいtdate$の時間ではありません（日）"
                GoTo TDATE_EDIT_RET
            End If
            mon = tmp1
            dd = tmp2
            yyyy = tmp3
        Else
            If tmp2 > 12 Then
                out_str = "正しいtdate$の時間ではありません（月）"
                GoTo TDATE_EDIT_RET
            End If
            If tmp3 > 31 Then
                out_str = "正しいtdate$の時間ではありません（日）"
                GoTo TDATE_EDIT_RET
            End If
            mon = tmp2
            dd = tmp3
            yyyy = tmp1
        End If
        '  時間変換
        Dim tmp_sec As Double

        ' The last six digits are seconds. In the example, octal 010000 is 4096 seconds, which
        ' gives 1 h 8 min 16 s, and the year becomes 5 + 1964 = 1969.
        tmp_sec = CInt("&O" & Mid(oct_str, 7, 6))

        yyyy = yyyy + 1964
        hh = tmp_sec \ 3600
        tmp_sec = tmp_sec - (hh * 3600)
        mm = tmp_sec \ 60
        ss = tmp_sec - (mm * 60)
TDATE_EDIT_RET:
        tdate_edit = out_str
    End Function
    Public Function time_edit(ByRef oct_str As String, ByRef hh As Short, ByRef mm As Short, ByRef ss As Short, ByRef msec As Short) As String
        ' Reads twelve octal digits as a millisecond count and splits it into hours, minutes,
        ' seconds and milliseconds. It returns an error message or "".
        Dim a As Short
        Dim w_str As String

        Dim w_time As Double
        Dim out_str As String
        out_str = ""
        If Not IsNumeric(oct_str) Then
            out_str = "数値ではありません"
            GoTo TIME_EDIT_RET
        End If
        If Len(oct_str) <> 12 Then
            out_str = "12桁で入力してください"
            GoTo TIME_EDIT_RET
        End If
        For a = 1 To 12
            w_str = Mid(oct_str, a, 1)
            If w_str > "7" Then
                out_str = "８進ではありません"
                GoTo TIME_EDIT_RET
            End If
        Next
        ' Because both strings are twelve octal digits long, the string comparison orders them
        ' like the numbers.
        If oct_str > "000511455777" Then
            out_str = "大きすぎる数値が指定されています"
            GoTo TIME_EDIT_RET
        End If
        '  時間変換
        Dim tmp_msec, tmp_sec As Double
        ' Example: 000000007640 is 4000 ms, so tmp_sec = 4 and msec = 0. Values above 86400
        ' seconds are rejected just below.
        tmp_msec = CDbl("&o" + oct_str)
        tmp_sec = tmp_msec \ 1000
        If tmp_sec > 86400 Then
            out_str = "入力誤り、２４時をオーバーしています"
            GoTo TIME_EDIT_RET
        End If
        msec = CShort(tmp_msec - (tmp_sec * 1000))
        hh = tmp_sec \ 3600
        tmp_sec = tmp_sec Mod 3600
        mm = CShort(tmp_sec \ 60)
        ss = tmp_sec Mod 60
TIME_EDIT_RET:
        time_edit = out_str
    End Function
    Public Function month_string_edit(ByRef inpstr As String) As String
        ' Maps a three-letter month abbreviation in any case to "01" to "12", and anything else to
        ' "00".
        Dim out_str As String
        Dim wk_str As String
        Dim mon As Short
        Dim outstr As String
        wk_str = UCase(inpstr)
        out_str = "00"
        For mon = 1 To 12
            Select Case wk_str
                Case "JAN"
                    out_str = "01"
                Case "FEB"
                    out_str = "02"
                Case "MAR"
                    out_str = "03"
                Case "APR"
                    out_str = "04"
                Case "MAY"
                    out_str = "05"
                Case "JUN"
                    out_str = "06"
                Case "JUL"
                    out_str = "07"
                Case "AUG"
                    out_str = "08"
                Case "SEP"
                    out_str = "09"
                Case "OCT"
                    out_str = "10"
                Case "NOV"
                    out_str = "11"
                Case "DEC"
                    out_str = "12"
            End Select
        Next
        month_string_edit = out_str
    End Function
    '========================================================================
    '  行をつなげる
    Public Function LINE_Renketu(ByRef in_line1 As String, ByRef in_line2 As String, ByRef gyoukan_trim As Short, ByRef field_trim As Short) As String
        ' Joins two lines. With field_trim = 0 the trimmed lines are joined with one space between
        ' them (gyoukan_trim = 1) or with none (gyoukan_trim = 0), and the result keeps a trailing
        ' space: "ABC " and " DEF" with gyoukan_trim 1 give "ABC DEF ".
        Dim res_line As String
        Dim pos, i As Integer
        Dim w_str1, w_str2, wk_str1, wk_str2, w_ch As String
        Dim pos_tmp1, pos_tmp2 As Short
        res_line = ""
        wk_str1 = Trim(in_line1)
        wk_str2 = Trim(in_line2)
        wk_str1 = wk_str1 & " "
        wk_str2 = wk_str2 & " "
        If field_trim = 0 Then
            If gyoukan_trim = 1 Then
                res_line = Trim(wk_str1) & " " & wk_str2
            ElseIf gyoukan_trim = 0 Then
                ' A gyoukan_trim value other than 0 or 1 falls through with res_line still "".
                res_line = Trim(wk_str1) & wk_str2
            End If
            GoTo LINE_Renketu_EXIT
        End If
        pos_tmp1 = 1
        w_str2 = ""
        ' With field_trim set, each line is rebuilt from at most 30 fields joined by single
        ' spaces, so the result starts with a space.
        For i = 1 To 30
            w_ch = th.Field_get(wk_str1, pos_tmp1)
            If w_ch = "" Then Exit For
            w_str2 = w_str2 & " " & w_ch
        Next
        w_str1 = ""
        pos_tmp2 = 1
        For i = 1 To 30
            w_ch = th.Field_get(wk_str2, pos_tmp2)
            If w_ch = "" Then Exit For
            w_str1 = w_str1 & " " & w_ch
        Next
        res_line = w_str2 & " " & w_str1
LINE_Renketu_EXIT:
        LINE_Renketu = res_line
    End Function
    '========================================================================
    ' "=" 判定、つなぎ込み行あり判定付き
    Public Sub DEFINE_GET(ByRef str_b As String, ByRef DEFINE_found As Short, ByRef DEFINE_pending As Short, ByRef define_name As String, ByRef define_val As String)
        ' Parses a "DEFINE name = value" line. DEFINE_pending is both input and output: when it is
        ' 1, the first field of this line is taken as the next name of a list continued by commas.
        Dim res As String
        Dim w_str As String
        Dim pos, pos_s, continue_sw As Short
        Dim pos_LE As Short
        Dim save_pos As Short
        DEFINE_found = 0
        continue_sw = 0
        pos = GET_Start_Column()
        w_str = th.Field_get(str_b, pos)
        If w_str = "" Then GoTo DEFINE_GET_N_Search
        ' When nothing is pending, only a line whose first field is DEFINE starts a definition.
        If DEFINE_pending = 0 Then
            If w_str <> "DEFINE" Then
                GoTo DEFINE_GET_N_Search
            End If
            define_name = th.Field_get(str_b, pos)
        Else
            define_name = w_str
        End If
        define_name = Trim(define_name)
        ' Handles a name written directly against "=", such as MAXV=.
        If Mid(define_name, Len(define_name), 1) = "=" Then
            Mid(define_name, Len(define_name), 1) = " "
            define_name = Trim(define_name)
        End If
        If define_name = "" Then
            GoTo DEFINE_GET_N_Search
        End If
        ' The value is the field after the first "=" on the line, so a line without "=" yields no
        ' definition.
        pos = InStr(str_b, "=")
        If pos > 0 Then
            pos = pos + 1
        Else
            GoTo DEFINE_GET_N_Search
        End If
        define_val = th.Field_get(str_b, pos)
        If define_val = "" Then GoTo DEFINE_GET_N_Search


        ' A trailing ";" ends the list, and a trailing "," signals that more names follow.
        ' Example: "DEFINE MAXV = 10," gives MAXV, value 10 and DEFINE_pending 1.
        If Mid(define_val, Len(define_val), 1) = ";" Then
            Mid(define_val, Len(define_val), 1) = " "
        ElseIf Mid(define_val, Len(define_val), 1) = "," Then
            continue_sw = 1
            Mid(define_val, Len(define_val), 1) = " "
        End If
        define_val = Trim(define_val)

        DEFINE_found = 1

        ' 後にカンマが続くかを察知する
        pos_LE = InStr(pos, str_b, ",")
        If pos_LE > 0 Or continue_sw = 1 Then
            DEFINE_pending = 1
        Else
            DEFINE_pending = 0
        End If
DEFINE_GET_N_Search:

    End Sub


    'ＤＥＣからＯＣＴ
    Public Function DEC_TO_OCT(ByRef in_DEC As String, ByRef out_OCT As String) As String
        ' Converts a decimal string of up to six digits to octal in out_OCT, returning an error
        ' message or "". Example: 100 gives digit 4, then 12 gives digit 4, then the quotient 1 is
        ' prefixed, making "144"; with the leading "0" added, out_OCT is "0144".
        Dim wk_str, res_str As String
        Dim ret, wk_tmp, number, tmp1 As Integer
        Dim i As Integer
        res_str = ""
        wk_str = Trim(in_DEC)
        If wk_str = "" Then
            res_str = "値が指定されていません"
            GoTo DEC_TO_OCT_EXIT
        End If
        If Not IsNumeric(wk_str) Then
            res_str = "数値ではありません"
            GoTo DEC_TO_OCT_EXIT
        End If
        If Len(wk_str) > 6 Then
            res_str = "７桁以上は変換しません"
            GoTo DEC_TO_OCT_EXIT
        End If
        number = CInt(wk_str)
        Dim x, y As Integer
        Dim str As String
        Dim a As String
        str = ""
        For i = 1 To 20
            x = number \ 8
            y = number Mod 8
            a = CStr(y)
            str = a & str
            number = x
            ' The loop stops once the quotient drops below 8 and prefixes it, so 5 becomes "05"
            ' and then "005".
            If x < 8 Then
                str = CStr(x) & str
                Exit For
            End If
        Next i
        out_OCT = "0" & str
DEC_TO_OCT_EXIT:
        DEC_TO_OCT = res_str
    End Function
    'ＯＣＴチェック
    Public Function OCT_chk(ByRef in_oct As String) As Short
        ' Returns 0 when every character is a digit 0-7, and -1 otherwise; an empty string is not
        ' numeric and returns -1.
        Dim res As Short
        Dim i, pos As Integer

        res = -1
        If Not IsNumeric(in_oct) Then
            GoTo OCT_chk_EXIT
        End If
        For i = 1 To Len(in_oct)
            If CDbl(Mid(in_oct, i, 1)) > 7 Then
                GoTo OCT_chk_EXIT
            End If
        Next
        res = 0
OCT_chk_EXIT:
        OCT_chk = res
    End Function
    'OCT-->DEC(５桁入力用）
    Public Function OCT_TO_DEC(ByRef in_oct As String, ByRef out_DEC As String) As String
        ' Converts an octal string to decimal, so "17" gives 15. out_DEC is a String, so the
        ' Integer result is stored as text.
        Dim wk_str, res_str As String
        Dim ret, number As Integer
        Dim i As Integer
        res_str = ""
        wk_str = Trim(in_oct)
        If wk_str = "" Then
            res_str = "値が指定されていません"
            GoTo OCT_TO_DECT_EXIT
        End If
        If Not IsNumeric(wk_str) Then
            res_str = "数値ではありません"
            GoTo OCT_TO_DECT_EXIT
        End If
        For i = 1 To Len(wk_str)
            If Mid(wk_str, i, 1) > "7" Then
                res_str = "入力はオクタル数値ではありません"
                GoTo OCT_TO_DECT_EXIT
            End If
        Next
        number = CInt("&O" & wk_str)
        out_DEC = number
OCT_TO_DECT_EXIT:
        OCT_TO_DEC = res_str
    End Function
    '  OCT-->DBL(12桁入力用）
    Public Function OCT_TO_DBL(ByRef in_org_oct As String, ByRef out_DBL As Double) As String
        ' Converts up to twelve octal digits to a Double, three digits (nine bits) at a time. An
        ' "&O" prefix is accepted and removed, and a thirteen-digit value with a leading 0 drops
        ' that 0.
        Dim wk_str As String, res_str As String
        Dim i As Integer
        Dim wk_oct As String
        Dim number, w_bit_val As Double
        Dim w_pos As Short
        wk_str = in_org_oct
        res_str = ""
        If (Mid(wk_str, 1, 2) = "&o") Or (Mid(wk_str, 1, 2) = "&O") Then
            Mid(wk_str, 1, 2) = "  "
            wk_str = Trim(wk_str)
        End If
        If Not IsNumeric(wk_str) Then
            res_str = "数値ではありません"
            GoTo OCT_TO_DBL_EXIT
        End If
        If Mid(wk_str, 1, 1) = 0 And Len(wk_str) = 13 Then
            Mid(wk_str, 1, 1) = " "
            wk_str = Trim(wk_str)
        End If
        ' Left-padding to twelve digits keeps the four three-digit groups aligned to the right end
        ' of the value.
        wk_str = ADD_ZERO_to_STR(wk_str, 12)  ' for hosei
        w_pos = 1
        w_bit_val = 0
        For i = 1 To 4
            wk_oct = Mid(wk_str, w_pos, 3)
            wk_oct = "&O" & wk_oct
            number = CDbl(wk_oct)
            ' Example: "1000" pads to 000000001000, whose groups are 0, 0, 1 and 0, so the result
            ' is 1 * 512 = 512.
            w_bit_val = (w_bit_val * 512) + number
            w_pos = w_pos + 3
        Next
        out_DBL = w_bit_val
OCT_TO_DBL_EXIT:
        OCT_TO_DBL = res_str
    End Function
    '
    '------------------------------------------------------------------
    Public Function GET_Start_Column() As Short
        ' First source column for the current TASK_TYPE: for example 41 for PLS, 25 for ELT and
        ' UPLS, and 53 for MASM. UCOB and the other task types start at column 1.
        Dim ret As Short
        If TASK_TYPE = DF_Task_PLS Then
            ret = PLS_SKIP_POS + 1
        ElseIf TASK_TYPE = DF_Task_UPLS Then
            ret = UPLS_SKIP_POS + 1
        ElseIf TASK_TYPE = DF_Task_ELT Then
            ret = ELT_SKIP_POS + 1
        ElseIf TASK_TYPE = DF_Task_MASM Then
            ret = MASM_SKIP_POS + 1
        Else
            ret = 1
        End If
        GET_Start_Column = ret
    End Function
    '------------------------------------------------------------------
    '   数字の強制０埋め
    Public Function ADD_ZERO_to_STR(ByRef in_str As String, ByRef MAX_LEN As Integer) As String
        ' Left-pads with zeros to MAX_LEN, so ("17", 5) gives "00017". Longer input is returned
        ' unchanged.
        Dim ret As String
        Dim i As Integer
        ret = in_str
        If Len(in_str) < MAX_LEN Then
            For i = (Len(in_str) + 1) To MAX_LEN
                ret = "0" & ret
            Next i
        End If
        ADD_ZERO_to_STR = ret
    End Function

    Public Function U2200FileName_to_PcName(ByRef in_str As String) As String
        ' Replaces the first "*" with the full-width star so the name can be used as a PC file
        ' name. PcName_to_U2200FileName reverses this for the first full-width star.
        Dim pos As Short
        Dim out_str As String
        out_str = in_str
        pos = InStr(out_str, "*")
        If pos <> 0 Then
            Mid(out_str, pos, 1) = "＊"
        End If
        U2200FileName_to_PcName = Trim(out_str)
    End Function
    '*****  U2200エレメント名からPCファイル名への変換
    Public Function U2200ElementName_to_PcName(ByRef dsp_or_txt As String, ByRef in_str As String, ByRef out_typ As String) As String
        ' Removes a _SYM, _ABS, _REL or _OMN suffix and reports it in out_typ (SYM when there is
        ' none). It then turns the file-element separator into a PC-usable form chosen by
        ' dsp_or_txt.
        Dim wk_str, res_str As String
        Dim pos, i, j As Short
        wk_str = in_str + " "
        out_typ = DF_ELT_SYM
        i = 1
        res_str = th.Text_pick(wk_str, "_SYM", i)
        If res_str <> "" Then
            out_typ = DF_ELT_SYM
            GoTo U2200ElementName_to_PcName_start
        End If

        i = 1
        res_str = th.Text_pick(wk_str, "_ABS", i)
        If res_str <> "" Then
            out_typ = DF_ELT_ABS
            GoTo U2200ElementName_to_PcName_start
        End If

        i = 1
        res_str = th.Text_pick(wk_str, "_REL", i)
        If res_str <> "" Then
            out_typ = DF_ELT_REL
            GoTo U2200ElementName_to_PcName_start
        End If

        i = 1
        res_str = th.Text_pick(wk_str, "_OMN", i)
        If res_str <> "" Then
            out_typ = DF_ELT_OMN
            GoTo U2200ElementName_to_PcName_start
        End If
        res_str = in_str
U2200ElementName_to_PcName_start:
        ' A trailing period means there is no element part; it is removed, and the slash handling
        ' below then has nothing to convert.
        If Mid(res_str, Len(res_str), 1) = "." Then
            Mid(res_str, Len(res_str), 1) = " "
            res_str = Trim(res_str)
            GoTo U2200ElementName_to_PcName_end
        End If

        i = InStr(res_str, ".")
        If i <> 0 Then
            Mid(res_str, i, 1) = "/"
        Else
        End If
U2200ElementName_to_PcName_end:
        i = InStr(res_str, "/")
        ' "TXT" gives a full-width slash, "TXT." gives a period, and any other value keeps "/".
        ' For example, SRC.PROG with TXT becomes SRC, full-width slash, PROG.
        If i <> 0 And dsp_or_txt = "TXT" Then
            Mid(res_str, i, 1) = "／"
        End If
        If i <> 0 And dsp_or_txt = "TXT." Then
            Mid(res_str, i, 1) = "."
        End If
        U2200ElementName_to_PcName = Trim(res_str)
    End Function
    '*****  PCファイル名からU2200エレメント名への変換官
    Public Function PcName_to_U2200FileName(ByRef in_str As String) As String
        Dim pos As Short
        Dim out_str As String
        out_str = in_str
        pos = InStr(out_str, "＊")
        If pos <> 0 Then
            Mid(out_str, pos, 1) = "*"
        End If
        PcName_to_U2200FileName = Trim(out_str)
    End Function
    '*****  PCファイル名からU2200エレメント名への変換
    Public Function PcName_to_U2200ElementName(ByRef in_str As String) As String
        ' Upper-cases the name, blanks ".TXT", restores "/" from a full-width slash, and turns the
        ' first remaining period into "/". For example, src.prog.txt gives SRC/PROG.
        Dim out_str As String
        Dim pos As Short
        Dim i As Short
        Dim wk_str As String
        i = 1
        wk_str = UCase(in_str)
        pos = InStr(wk_str, ".TXT")
        If pos <> 0 Then
            Mid(wk_str, pos, 4) = "    "
            pos = Trim(pos)
        End If
        pos = InStr(wk_str, "／")
        If pos <> 0 Then
            Mid(wk_str, pos, 1) = "/"
        End If
        pos = InStr(wk_str, ".")
        If pos <> 0 Then
            Mid(wk_str, pos, 1) = "/"
        Else
        End If
        out_str = Trim(wk_str)
PcName_to_U2200ElementName_exit:
        PcName_to_U2200ElementName = out_str
    End Function
    Public Function PcName_to_U2200ElementName_FTP(ByRef in_str As String, ByRef IN_ELT_TYP As String) As String
        ' Builds an element name of the form file.element_TYPE from a PC name. For example, SRC
        ' followed by a full-width slash and PROG, with type SYM, gives SRC.PROG_SYM. A name
        ' without a slash has the period appended at its end.
        Dim out_str As String
        Dim pos As Short
        Dim i As Short
        Dim wk_str As String
        i = 1
        wk_str = UCase(in_str)
        pos = InStr(wk_str, ".TXT")
        If pos <> 0 Then
            Mid(wk_str, pos, 4) = "    "
            pos = Trim(pos)
        End If
        pos = InStr(wk_str, "／")
        If pos <> 0 Then
            Mid(wk_str, pos, 1) = "/"
        End If
        pos = InStr(wk_str, "/")
        If pos <> 0 Then
            Mid(wk_str, pos, 1) = "."
        Else
            wk_str = wk_str + "."
        End If
        wk_str = wk_str & "_" & IN_ELT_TYP

        out_str = Trim(wk_str)
PcName_to_U2200ElementName_FTP_exit:
        PcName_to_U2200ElementName_FTP = out_str
    End Function

    Public Function htm_path_to_2200_file_elt(ByRef inp_str As String, ByRef KUGIRI As String, ByRef file_elt_flg As Short) As String
        ' Extracts the file and element parts from a path that contains the full-width-star file
        ' marker. file_elt_flg selects the file (1), the element (2) or "file.element" (any other
        ' value). It returns "" for other path prefixes, or when any of the searches finds
        ' nothing.
        Dim out_line, out_str_f, out_str_e As String
        Dim out_sts, pos_hdot, ret_chr_F, ret_chr_E, pos_bgn_F, pos_bgn_E As Short
        out_line = ""
        If Mid(inp_str, 2, 2) = ":\" Or Mid(inp_str, 1, 8) = "file:///" Or Mid(inp_str, 1, 7) = "http://" Then
            pos_hdot = th.B_Instr(inp_str, "＊")
            If pos_hdot = 0 Then GoTo htm_path_to_2200_file_elt_exit

            pos_bgn_F = th.B_Instr_with_start_pos(pos_hdot, inp_str, KUGIRI)
            If pos_bgn_F = 0 Then GoTo htm_path_to_2200_file_elt_exit

            ret_chr_F = InStr(pos_bgn_F + 1, inp_str, KUGIRI)
            If ret_chr_F = 0 Then GoTo htm_path_to_2200_file_elt_exit
            pos_bgn_F = pos_bgn_F + 1
            out_str_f = Mid(inp_str, pos_bgn_F, ret_chr_F - pos_bgn_F)
            ' Restores the host characters: the full-width star becomes "*" in the file part, and
            ' the full-width slash becomes "/" in the element part.
            out_sts = th.Char_chg(out_str_f, 1, "＊", "*", "", "")
            pos_bgn_E = ret_chr_F + 1
            ret_chr_E = th.B_Instr(inp_str, ".")
            If ret_chr_E = 0 Then GoTo htm_path_to_2200_file_elt_exit
            out_str_e = Mid(inp_str, pos_bgn_E, ret_chr_E - pos_bgn_E)
            out_sts = th.Char_chg(out_str_e, 1, "／", "/", "", "")
            If file_elt_flg = 1 Then
                out_line = out_str_f
            ElseIf file_elt_flg = 2 Then
                out_line = out_str_e
            Else
                out_line = out_str_f & "." & out_str_e
            End If
        End If
htm_path_to_2200_file_elt_exit:
        htm_path_to_2200_file_elt = out_line
    End Function

    '  TANKA 実行形式取得
    Public Function TANKA_RUN_PHASE(ByRef in_str As String, ByRef RUNID As String, ByRef PROJ As String) As Short
        ' Skips the first field and sets RUNID to the text up to the next comma. It then skips one
        ' more comma-delimited item and sets PROJ to the text up to a space. It always returns 0.
        Dim res As Short
        Dim w_str As String
        Dim pos As Short
        res = 0
        pos = 1
        w_str = th.Field_get(in_str, pos)
        RUNID = th.Text_pick(in_str, ",", pos)
        w_str = th.Text_pick(in_str, ",", pos)
        PROJ = th.Text_pick(in_str, " ", pos)
        TANKA_RUN_PHASE = res
    End Function

    ' TANKA　QUALIFIER取得
    Public Function TANKA_QUAL_PHASE(ByRef in_str As String) As String
        ' Returns the second field of the line; the first field is read only to skip it.
        Dim pos As Short
        pos = 1
        Dim w_str As String
        w_str = th.Field_get(in_str, pos)
        Dim res As String
        res = th.Field_get(in_str, pos)
        TANKA_QUAL_PHASE = res
    End Function

    ' TANKA 使用定義情報取得
    Public Function TANKA_USE_PHASE(ByRef in_str As String, ByRef USE_LEFT As String, ByRef USE_RIGHT As String) As Short
        ' Splits the operand after the first field into a left and a right name around a comma and
        ' strips a trailing period from each. It returns 0 on success, and 1 with USE_LEFT and
        ' USE_RIGHT untouched when either side is empty.
        Dim res As Short
        res = 1
        Dim pos As Short
        pos = 1
        Dim w_str As String
        w_str = th.Field_get(in_str, pos)
        Dim USE_LEFT_WK, USE_RIGHT_WK As String
        USE_LEFT_WK = th.Text_pick(in_str, ",", pos)
        USE_RIGHT_WK = th.Field_get(in_str, pos)
        If USE_LEFT_WK = "" Or USE_RIGHT_WK = "" Then
            GoTo TANKA_USE_PHASE_NEXT
        End If

        USE_LEFT_WK = Trim(USE_LEFT_WK)
        If Mid(USE_LEFT_WK, Len(USE_LEFT_WK), 1) = "." Then
            Mid(USE_LEFT_WK, Len(USE_LEFT_WK), 1) = " "
        End If
        USE_LEFT = Trim(USE_LEFT_WK)
        USE_RIGHT_WK = Trim(USE_RIGHT_WK)
        If Mid(USE_RIGHT_WK, Len(USE_RIGHT_WK), 1) = "." Then
            Mid(USE_RIGHT_WK, Len(USE_RIGHT_WK), 1) = " "
        End If
        USE_RIGHT = Trim(USE_RIGHT_WK)

        res = 0
TANKA_USE_PHASE_NEXT:
        TANKA_USE_PHASE = res
    End Function

    ' TANKA COPY 定義情報取得
    Public Function TANKA_COPY_PHASE(ByRef in_str As String, ByRef COPY_LEFT_F As String, ByRef COPY_LEFT_E As String, ByRef COPY_RIGHT_F As String, ByRef COPY_RIGHT_E As String) As Short
        Dim res As Short
        res = 1
        COPY_RIGHT_E = ""
        Dim pos_wk As Short
        Dim pos As Short
        pos = 1

        Dim w_str As String
        w_str = th.Field_get(in_str, pos)

        Dim USE_LEFT_WK, USE_RIGHT_WK As String
        Dim rc1 As Short

        pos_wk = pos
        USE_LEFT_WK = th.Text_pick(in_str, ",", pos)

        ' When the operand has no comma part, the single field is the source, and the destination
        ' file defaults to TPF$.
        If USE_LEFT_WK = "" Then
            pos = pos_wk
            USE_LEFT_WK = th.Field_get(in_str, pos)
            rc1 = U2200_FILE_ELEMENT_PHASE(USE_LEFT_WK, COPY_LEFT_F, COPY_LEFT_E)
            COPY_RIGHT_F = "TPF$"
        Else
            rc1 = U2200_FILE_ELEMENT_PHASE(USE_LEFT_WK, COPY_LEFT_F, COPY_LEFT_E)
            USE_RIGHT_WK = th.Field_get(in_str, pos)
            If USE_RIGHT_WK = "" Then
                COPY_RIGHT_F = "TPF$"
            ElseIf Mid(USE_RIGHT_WK, Len(USE_RIGHT_WK), 1) = "." Then
                COPY_RIGHT_F = USE_RIGHT_WK
            Else
                rc1 = U2200_FILE_ELEMENT_PHASE(USE_RIGHT_WK, COPY_RIGHT_F, COPY_RIGHT_E)
            End If
        End If

        ' A missing destination element defaults to the source element. The function always
        ' returns 0.
        If COPY_RIGHT_E = "" Then
            COPY_RIGHT_E = COPY_LEFT_E
        End If

        res = 0
        TANKA_COPY_PHASE = res
    End Function

    Public Function U2200_FILE_PHASE(ByRef in_str As String, ByRef f_QUAL As String, ByRef f_PIKA As String, ByRef f_NAME As String) As Short
        ' Splits "QUAL*FILE" into qualifier, star and file name. Without a star, the whole trimmed
        ' string is the file name and the other two outputs are "".
        Dim res As Short
        f_QUAL = ""
        f_PIKA = ""
        f_NAME = ""
        res = 0
        Dim w_str As String
        w_str = in_str & " "
        Dim pos, pos_w As Short
        pos = 1
        pos_w = InStr(w_str, "*")
        If pos_w = 0 Then
            f_NAME = Trim(w_str)
            GoTo U2200_FILE_PHASE_NEXT
        End If
        f_QUAL = Mid(w_str, 1, pos_w - 1)
        f_PIKA = "*"
        f_NAME = Mid(w_str, pos_w + 1, Len(w_str) - pos_w)
        f_NAME = Trim(f_NAME)
U2200_FILE_PHASE_NEXT:
        U2200_FILE_PHASE = res
    End Function
    Public Function U2200_FILE_ELEMENT_PHASE(ByRef in_str As String, ByRef f_NAME As String, ByRef e_NAME As Object) As Short
        ' Splits "FILE.ELT" into file and element. Without a period the file defaults to TPF$ and
        ' the whole string becomes the element. It always returns 0.
        e_NAME = ""
        f_NAME = ""

        Dim res As Short
        res = 0
        Dim w_str As String
        w_str = in_str & " "
        Dim pos, pos_w As Short
        Dim rc2 As String
        pos_w = InStr(w_str, ".")
        If pos_w = 0 Then
            f_NAME = "TPF$"
            e_NAME = Trim(w_str)
            GoTo U2200_FILE_ELEMENT_PHASE_NEXT
        End If
        pos = 1
        f_NAME = th.Text_pick(in_str, ".", pos)
        e_NAME = th.Field_get(in_str, pos)
U2200_FILE_ELEMENT_PHASE_NEXT:
        U2200_FILE_ELEMENT_PHASE = res
    End Function

    '  敵追加情報取得
    Public Function TANKA_ADD_START_PHASE(ByRef str_b As String, ByRef f_QUAL As String, ByRef PIKA As String, ByRef f_NAME As String, ByRef e_NAME As String) As Short
        ' Parses the second field of the line as [QUAL]*FILE.ELT, *FILE.ELT, FILE.ELT or a bare
        ' element. A bare element goes with file TPF$ and keeps the trailing space appended at the
        ' start. res stays 1 on every path.
        Dim res As Short
        f_QUAL = ""
        PIKA = ""
        f_NAME = ""
        e_NAME = ""
        res = 1
        Dim w_line, w_str As String
        w_line = str_b & " "
        Dim pos As Short
        pos = 1
        w_str = th.Field_get(w_line, pos)
        w_str = th.Field_get(w_line, pos)
        If w_str = "" Then
            GoTo TANKA_ADD_START_PHASE_NEXT
        End If
        w_str = w_str & " "
        Dim pos_w, pos_r As Short
        pos_r = InStr(w_str, ".")
        If pos_r = 0 Then
            f_NAME = "TPF$"
            e_NAME = w_str
            GoTo TANKA_ADD_START_PHASE_NEXT
        End If
        pos = 1
        pos_w = InStr(w_str, "*")
        If pos_w = 0 Then
            f_NAME = th.Text_pick(w_str, ".", pos)
            e_NAME = th.Text_pick(w_str, " ", pos)
        Else
            PIKA = "*"
            ' In the form with a leading star there is no qualifier, and the star is blanked off
            ' the picked file name.
            If Mid(w_str, 1, 1) <> "*" Then
                f_QUAL = th.Text_pick(w_str, "*", pos)
                f_NAME = th.Text_pick(w_str, ".", pos)
                e_NAME = th.Text_pick(w_str, " ", pos)
            Else
                f_NAME = th.Text_pick(w_str, ".", pos)
                Mid(f_NAME, 1, 1) = " "
                f_NAME = Trim(f_NAME)
                e_NAME = th.Text_pick(w_str, " ", pos)
            End If

        End If
TANKA_ADD_START_PHASE_NEXT:
        TANKA_ADD_START_PHASE = res
    End Function

    Public Function koumoku_find(ByRef inp_LANG As String, ByRef wk_conv_str As String, ByRef wk_color_chg_str As String) As String
        ' Extends a search string found in wk_conv_str to the full identifier that starts with it,
        ' using the characters the language allows. It returns the search string itself when it is
        ' not found or ends the line.
        Dim out_str, w_str As String
        Dim pos1, pos2, pos3 As Short
        Dim pos4, chr_cnt As Short
        Dim i As Integer
        out_str = wk_color_chg_str
        pos3 = InStr(wk_conv_str, wk_color_chg_str)
        If pos3 < 1 Then
            GoTo koumoku_find_next
        End If
        pos1 = pos3 + Len(wk_color_chg_str)
        If pos1 > Len(wk_conv_str) Then
            GoTo koumoku_find_next
        End If
        chr_cnt = 0
        For i = pos1 To Len(wk_conv_str)
            w_str = Mid(wk_conv_str, i, 1)
            Select Case w_str

                Case " "
                    Exit For
                Case "$"
                    chr_cnt = chr_cnt + 1
                Case "_"
                    ' "_" belongs to names only for PLUS, SKEL and VB, and "-" only for COBOL.
                    ' Example: searching CUST in "MOVE CUST-NO TO X" gives CUST-NO for COB and
                    ' CUST for PLS.
                    If Elt_PLUS_chk(inp_LANG) = 1 Or inp_LANG = DF_LANG_SKEL Or inp_LANG = DF_LANG_VB Then
                        chr_cnt = chr_cnt + 1
                    Else
                        Exit For
                    End If
                Case "-"
                    If Elt_COB_chk(inp_LANG) = 1 Then
                        chr_cnt = chr_cnt + 1
                    Else
                        Exit For
                    End If
                Case "A" To "Z"
                    chr_cnt = chr_cnt + 1
                Case "a" To "z"
                    chr_cnt = chr_cnt + 1
                Case "0" To "9"
                    chr_cnt = chr_cnt + 1
                Case Else
                    Exit For
            End Select

        Next i
        ' pos1 now points one past the last accepted character, so the Mid length covers the
        ' original match plus the extension.
        pos1 = pos1 + chr_cnt
        out_str = Mid(wk_conv_str, pos3, pos1 - pos3)

koumoku_find_next:
        koumoku_find = out_str
    End Function

    '*****************************************************************************
    Public Sub Class_Initialize()
        ' Must run before any other member is used: it creates th, fills both code tables, and
        ' sets the constants and skip columns that the parsers compare against.
        th = New NorberiaTxtHdl
        'ＡＳＣＩＩ--->2200    ")"区切り
        '2200->ＡＳＩＣＩコード "&o" 区切り
        Dim fd_tmp, asc_tmp As Integer
        ' Builds the parallel code tables. Entries live at indices 1..fd_code_cnt (index 0 is
        ' unused), fd_code as two-digit octal strings and asc_code as three-digit octal strings.
        ' For fd_tmp = 1 the loop stores fd "06" with asc Oct(65) = "101".
        fd_tmp = 1
        Do While fd_tmp <= 26
            asc_tmp = fd_tmp + 5
            fd_code(fd_tmp) = Oct(asc_tmp)
            If Len(fd_code(fd_tmp)) = 1 Then
                fd_code(fd_tmp) = "0" & fd_code(fd_tmp)
            End If
            asc_tmp = asc_tmp + 59
            asc_code(fd_tmp) = Oct(asc_tmp)
            fd_tmp = fd_tmp + 1
        Loop
        fd_tmp = 0
        Do While fd_tmp <= 9
            ' For fd_tmp = 0 this stores fd "60" with asc "060", so the asc side is the fd code with a
            ' leading zero.
            fd_code(27 + fd_tmp) = Oct(48 + fd_tmp)
            asc_code(27 + fd_tmp) = "0" & fd_code(27 + fd_tmp)
            fd_tmp = fd_tmp + 1
        Loop
        ' Entries 1-26 and 27-36 come from the two loops; the explicit pairs start at 37 and end
        ' at 59.
        fd_code_cnt = 37
        fd_code(fd_code_cnt) = "05"
        asc_code(fd_code_cnt) = "040"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "00"
        asc_code(fd_code_cnt) = "100"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "01"
        asc_code(fd_code_cnt) = "133"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "02"
        asc_code(fd_code_cnt) = "135"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "03"
        asc_code(fd_code_cnt) = "043"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "40"
        asc_code(fd_code_cnt) = "051"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "41"
        asc_code(fd_code_cnt) = "055"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "42"
        asc_code(fd_code_cnt) = "053"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "43"
        asc_code(fd_code_cnt) = "074"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "44"
        asc_code(fd_code_cnt) = "075"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "45"
        asc_code(fd_code_cnt) = "076"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "46"
        asc_code(fd_code_cnt) = "046"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "47"
        asc_code(fd_code_cnt) = "044"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "50"
        asc_code(fd_code_cnt) = "052"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "51"
        asc_code(fd_code_cnt) = "050"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "52"
        asc_code(fd_code_cnt) = "042"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "53"
        asc_code(fd_code_cnt) = "072"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "54"
        asc_code(fd_code_cnt) = "077"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "55"
        asc_code(fd_code_cnt) = "041"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "56"
        asc_code(fd_code_cnt) = "054"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "73"
        asc_code(fd_code_cnt) = "073"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "74"
        asc_code(fd_code_cnt) = "057"
        fd_code_cnt = fd_code_cnt + 1
        fd_code(fd_code_cnt) = "75"
        ' fd_code_cnt is not incremented after this last pair, so it equals 59, the highest filled
        ' index, which matches the 1-to-fd_code_cnt lookup loops.
        asc_code(fd_code_cnt) = "056"


        FD_NG_CHR = " "
        FD_NG_CODE = "00"
        ASCII_NG_CODE = "000"
        root_PLUS_procedure_cnt = 0
        root_SKEL_procedure_cnt = 0
        root_PLUS_procedure_cnt = 0
        root_SKEL_procedure_cnt = 0
        df_double_quotation = Chr(34)
        df_single_quotation = "'"

        DF_ELT_SYM = "SYM"
        DF_ELT_ABS = "ABS"
        DF_ELT_REL = "REL"
        DF_ELT_OMN = "OMN"

        DF_Task_PLS = "PLS"
        DF_Task_UPLS = "UPLS"
        DF_Task_ELT = "ELT"
        DF_Task_UCOB = "UCOB"
        DF_Task_MASM = "MASM"
        DF_Task_LINK = "LINK"
        DF_Task_MAP = "Collector"
        '
        DF_LANG_PLS = "PLS"
        DF_LANG_COB = "COB"
        DF_LANG_VB = "VB"
        DF_LANG_MASM = "MASM"
        DF_LANG_SKEL = "SKEL"
        ' Skip columns read by GET_Start_Column and the MSM_ routines. The MASM value of 52 makes
        ' MASM lines start at column 53.
        ELT_SKIP_POS = 24
        PLS_SKIP_POS = 40
        UPLS_SKIP_POS = 24
        MASM_SKIP_POS = 52
        UCOB_SKIP_POS = 24
        PRTS_SKIP_POS = 12
        Printer_Line_CNT_Per_Page = 80
        '
        Adjust_POS = 0
    End Sub
    Public Sub New()
        ' Class_Initialize is called here so that a plain New or a COM activation through the
        ' ProgId gets fully built tables.
        MyBase.New()
        Class_Initialize()
    End Sub

    Private Sub Class_Terminate()
        ' Drops the reference to th.
        th = Nothing
    End Sub
End Class
