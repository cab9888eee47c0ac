' Builds two in-memory tables while VB source is read line by line. One holds controls found in
' form definitions (option buttons, menus and command buttons, with their captions). The other
' holds Function/Sub procedures with their file, visibility, linked control type, caption and
' comment. Find_event and Set_Caption fill the control row at index VB_event_cnt, and whichever
' call gets an update flag of 1 moves on to the next row, so a control's name line must be handled
' before its caption line. get_VBsubfunc_name in "make" mode appends procedures,
' Set_event_to_VBsubfunc links a Name_Click procedure to its control, and the search functions
' later scan both tables to find which known procedure a line calls and which caption belongs to
' an event handler.
Option Strict Off
Option Explicit On
Friend Class ClassVbRD
    ''' <summary>
    ''' Text helper that does all field extraction, searching and character replacement for the
    ''' parsers here; it is created in Class_Initialize.
    ''' </summary>
    Public th As Object
    '関数・サブROUTINEリスト
    Const DF_MAX_SUBFUNC As Short = 10000
    ''' <summary>
    ''' The six root_SubFunc arrays are parallel: one index describes one procedure, valid rows run
    ''' from 0 to root_SubFunc_cnt - 1, and rows are appended in reading order, so one file's
    ''' procedures form a contiguous run that later scans depend on.
    ''' </summary>
    Private root_SubFunc(DF_MAX_SUBFUNC) As String
    Private root_SubFunc_file(DF_MAX_SUBFUNC) As String
    Private root_SubFunc_pripub(DF_MAX_SUBFUNC) As String
    Private root_SubFunc_event_type(DF_MAX_SUBFUNC) As String
    Private root_SubFunc_event_Caption(DF_MAX_SUBFUNC) As String
    Private root_SubFunc_comment(DF_MAX_SUBFUNC) As String
    Public root_SubFunc_cnt As Integer '関数/SUB ＲＯＯＴ数
    Const DF_MAX_EVENT As Short = 6000
    ''' <summary>
    ''' The four VB_event arrays are parallel rows for controls; the row at VB_event_cnt is the one
    ''' being filled and counts only after a caller passes an update flag of 1.
    ''' </summary>
    Private VB_event(DF_MAX_EVENT) As String
    Private VB_event_type(DF_MAX_EVENT) As String
    Private VB_event_caption(DF_MAX_EVENT) As String
    Private VB_event_file(DF_MAX_EVENT) As String
    'vb_event list
    Public VB_event_cnt As Integer 'イベント数
    ''' <summary>
    ''' Returns the caption or comment of procedure row in_idx with no range check, so the index
    ''' must come from a row already added.
    ''' </summary>
    Public Function get_vb_caption(ByRef in_idx As Integer) As String
        get_vb_caption = root_SubFunc_event_Caption(in_idx)
    End Function
    Public Function get_vb_comment(ByRef in_idx As Integer) As String
        get_vb_comment = root_SubFunc_comment(in_idx)
    End Function
    ''' <summary>
    ''' Stores a comment on an existing procedure row; it is read back by get_vb_comment and written
    ''' out by DEBUG_print_list.
    ''' </summary>
    Public Sub Set_vb_comment(ByRef in_idx As Integer, ByRef in_str As String)
        root_SubFunc_comment(in_idx) = in_str
    End Sub
    ''' <summary>
    ''' Writes each control row, then each procedure row, to the log file numbered Filenum_log,
    ''' building one line per row from Print pieces closed by PrintLine.
    ''' </summary>
    Public Sub DEBUG_print_list()
        'vb
        Dim svc As Integer
        For svc = 0 To clsVbrd.VB_event_cnt - 1
            Print(Filenum_log, "VB_event_cnt LIST=" & svc & " " & VB_event(svc))
            Print(Filenum_log, " VB_event_file=" & VB_event_file(svc))
            PrintLine(Filenum_log, " type=" & VB_event_type(svc) & " caption= " & VB_event_caption(svc))

        Next svc
        'vb
        For svc = 0 To clsVbrd.root_SubFunc_cnt - 1
            Print(Filenum_log, "func/sub LIST=" & svc & " " & root_SubFunc(svc))
            Print(Filenum_log, " root_SubFunc_file=" & root_SubFunc_file(svc))
            Print(Filenum_log, " type=" & root_SubFunc_event_type(svc) & " caption= " & root_SubFunc_event_Caption(svc))
            PrintLine(Filenum_log, " comment=" & root_SubFunc_comment(svc))

        Next svc
    End Sub
    ''' <summary>
    ''' Returns the 1-based position of the first "_Click" in the name, or 0, so callers treat
    ''' nonzero as an event handler and take the text before it as the control name; the match is
    ''' case sensitive.
    ''' </summary>
    Public Function Event_chk(ByRef in_proc As String) As Short
        Event_chk = InStr(in_proc, "_Click")
    End Function
    ''' <summary>
    ''' Position of the first apostrophe at or after pos, or 0 if there is none; an apostrophe
    ''' inside a string literal is counted as well.
    ''' </summary>
    Public Function comment_chk(ByRef in_line As String, ByRef pos As Short) As Short
        comment_chk = InStr(pos, in_line, "'")
    End Function
    ''' <summary>
    ''' Recognises a form line that opens an OptionButton, Menu or CommandButton and records the
    ''' control name, type and file in the pending row; other lines return "". For example, "Begin
    ''' VB.CommandButton Command5" has the keyword at 1, so pos becomes 24, the type becomes
    ''' "Command", and the field read from 24 becomes the name.
    ''' </summary>
    Public Function Find_event(ByRef in_line As String, ByRef IN_FILE As String, ByRef out_event As String, ByRef in_update_event As Short) As String
        Dim Work_str As String
        Dim pos2 As Short
        Dim pos As Short
        Dim first_word As String
        Work_str = ""
        pos = InStr(in_line, "Begin VB.OptionButton ")
        If pos <> 0 Then
            pos = pos + Len("Begin VB.OptionButton ")
            VB_event_type(VB_event_cnt) = "Option"
        Else
            pos = InStr(in_line, "Begin VB.Menu ")
            If pos <> 0 Then
                pos = pos + Len("Begin VB.Menu ")
                VB_event_type(VB_event_cnt) = "Menu"
            Else
                pos = InStr(in_line, "Begin VB.CommandButton ")
                If pos <> 0 Then
                    pos = pos + Len("Begin VB.CommandButton ")
                    VB_event_type(VB_event_cnt) = "Command"
                Else
                    GoTo Exit_Function
                End If
            End If
        End If
        ' The keyword may appear anywhere in the line, but a name is recorded only when the line's
        ' first field is Begin; the type written above stays in the pending row either way.
        pos2 = 1
        first_word = Trim(th.Field_get(in_line, pos2))
        If first_word <> "Begin" Then
            GoTo Exit_Function
        End If

        pos2 = pos
        Work_str = Trim(th.Field_get(in_line, pos2))
        VB_event(VB_event_cnt) = Work_str
        out_event = Work_str
        VB_event_file(VB_event_cnt) = IN_FILE
        ' With a flag of 0 the row stays open, so Set_Caption can add the caption and advance the
        ' count instead.
        If in_update_event = 1 Then
            VB_event_cnt = VB_event_cnt + 1
        End If

Exit_Function:
        Find_event = Work_str
    End Function
    ''' <summary>
    ''' Reads the caption from a line containing Caption, replaces double quotes with spaces, trims
    ''' the result and stores it in the pending control row.
    ''' </summary>
    Public Function Set_Caption(ByRef in_line As String, ByRef IN_FILE As String, ByRef in_update_event As Short) As String
        '#####################
        Dim Setcap As String
        Dim Work_str As String
        Dim pos As Short
        Dim chg_rtn As Short
        Work_str = ""
        'Caption
        pos = InStr(in_line, "Caption")
        If pos = 0 Then
            GoTo Exit_Function
        End If
        pos = pos + Len("Caption")
        ' Two reads start from the same pos; the first result, kept in Setcap, is not used, and
        ' the second is the one stored as the caption.
        Setcap = th.Field_get(in_line, pos)

        Work_str = th.Field_get(in_line, pos)

        ' Asks the helper to replace each Chr(34) in Work_str with a space; its return code is not
        ' checked.
        chg_rtn = th.Char_chg(Work_str, 1, Chr(34), " ", "", "")

        Work_str = Trim(Work_str)
        VB_event_caption(VB_event_cnt) = Work_str
Exit_Function:
        ' The count advances on flag 1 even when no Caption was found, which closes the row
        ' without setting a caption.
        If in_update_event = 1 Then
            VB_event_cnt = VB_event_cnt + 1
        End If
        Set_Caption = Work_str
    End Function
    ''' <summary>
    ''' Links procedure row IN_IDX_FUNCSUB to the first control whose name plus "_Click" equals the
    ''' procedure name, ignoring case (for example "COMMAND5_click" matches control "Command5"). It
    ''' copies that control's type and caption and returns 1; otherwise it returns 0 and leaves the
    ''' row unchanged.
    ''' </summary>
    Public Function Set_event_to_VBsubfunc(ByRef in_funcsub As String, ByRef IN_IDX_FUNCSUB As Integer) As Short
        '
        Dim rtn As Short
        Dim i As Integer
        Dim IN_WK As String
        Dim in_aite As String
        rtn = 0
        For i = 0 To VB_event_cnt - 1
            IN_WK = UCase(in_funcsub)
            in_aite = UCase(VB_event(i))
            If IN_WK = in_aite & UCase("_Click") Then
                rtn = 1
                root_SubFunc_event_type(IN_IDX_FUNCSUB) = VB_event_type(i)
                root_SubFunc_event_Caption(IN_IDX_FUNCSUB) = VB_event_caption(i)
                GoTo Exit_Function
            End If
        Next i
Exit_Function:
        Set_event_to_VBsubfunc = rtn

    End Function
    ''' <summary>
    ''' Returns 1 when the first occurrence of srch_proc is a whole call: followed by a space or
    ''' "(", preceded by the line start, a space or ".", and not after an apostrophe. For example,
    ''' "x = obj.Calc(1)" with "Calc" gives pos 9, "(" at 13 and "." at 8, so the result is 1.
    ''' </summary>
    Public Function Chk_subfunc_caller(ByRef in_str As String, ByRef srch_proc As String) As Short
        Dim rtn As Short
        Dim pos As Short
        Dim pos2 As Short
        Dim pos3 As Short
        Dim WK_str As String
        rtn = 0
        pos = InStr(in_str, srch_proc)
        If pos = 0 Then
            GoTo Exit_Function
        End If
        '文字列後の確認
        pos2 = pos + Len(srch_proc)

        ' At the end of the line Mid returns "", so a name that ends the line without parentheses
        ' is rejected. Only the first occurrence is tested, so "Calcs Calc" with "Calc" returns 0.
        WK_str = Mid(in_str, pos2, 1)
        If WK_str <> " " And WK_str <> "(" Then
            GoTo Exit_Function
        End If
        '文字列前の確認
        If pos > 1 Then
            pos2 = pos - 1
            WK_str = Mid(in_str, pos2, 1)
            If WK_str <> "." And WK_str <> " " Then
                GoTo Exit_Function
            End If
        End If
        pos3 = comment_chk(in_str, 1)
        If pos3 <> 0 And pos3 < pos Then
            GoTo Exit_Function
        End If
        rtn = 1
Exit_Function:
        Chk_subfunc_caller = rtn
    End Function
    ''' <summary>
    ''' For ".Show" lines, returns the line's first field. Otherwise it tries each procedure row in
    ''' table order and returns the first name that stands as a whole word before any apostrophe, or
    ''' "" when nothing matches.
    ''' </summary>
    Public Function get_VBleaf_subfunc_name(ByRef i_line As String, ByRef IN_FILE As String) As String
        'VB != COBOL の際のサブProGRAM-NAME獲得
        'leaf,trunk,rootの種類の内,leafを獲得
        '戻り値 Trim済サブPROGRAM-NAME
        Dim Work_str As String
        Dim WK_str1 As String
        Dim WK_Rtn As String
        Dim pos As Short
        Dim pos_CHK As Short
        Dim st_pos As Short
        Dim cut_size As Short
        Dim loopvar As Integer
        Work_str = ""
        pos = InStr(i_line, ".Show")
        'ユーザー関数である可能性高
        If pos <> 0 Then
            'GOTOのSECTION-NAMEを獲得
            st_pos = 1
            Work_str = Trim(th.Field_get(i_line, st_pos))
            GoTo Exit_Function
        End If
        '関数・サブ・ROUTINE?自ROUTINE?
        pos = 0
        For loopvar = 0 To root_SubFunc_cnt - 1
            'SUB §口?与エラ?対策
            pos = srch_function_sub(i_line, WK_Rtn, WK_str1)
            If pos <> 0 Then
                GoTo Con_Function
            End If
            pos = InStr(i_line, root_SubFunc(loopvar))
            If pos <> 0 Then
                'コメントチェック
                pos_CHK = comment_chk(i_line, 1)
                If pos_CHK <> 0 And pos_CHK < pos Then
                    GoTo Con_Function
                End If

                cut_size = Len(root_SubFunc(loopvar))
                ' A space is appended so a name that ends the line passes the following-character
                ' test. For example, "Call Foo" with row Foo gives pos 6, a space at 9 of "Call
                ' Foo " and a space at 5, so "Foo" is returned.
                WK_Rtn = i_line & " "
                WK_str1 = Mid(WK_Rtn, pos + cut_size, 1)
                ' OrElse short-circuits, so when pos = 1 the Mid call at position 0, which would
                ' throw, is never made.
                If (WK_str1 = " " Or WK_str1 = "(") And (pos = 1 OrElse Mid(i_line, pos - 1, 1) = " " OrElse Mid(i_line, pos - 1, 1) = ".") Then
                    WK_str1 = Mid(WK_Rtn, pos, pos + cut_size - pos)
                    Work_str = Trim(WK_str1)
                    GoTo Exit_Function
                End If
            End If
Con_Function:
        Next loopvar
Exit_Function:

        get_VBleaf_subfunc_name = Work_str

    End Function
    ''' <summary>
    ''' Parses a declaration line into the procedure name (the text before "(" in the field after
    ''' the keyword) and sets pubpri and event_flg; non-declaration lines return "" and leave
    ''' event_flg and SETIDX untouched. If the field read is "Command1_Click()", the name is
    ''' "Command1_Click" and event_flg is 9.
    ''' </summary>
    Public Function get_VBsubfunc_name(ByRef fnc As String, ByRef in_str As String, ByRef IN_FILE As String, ByRef pubpri As String, ByRef event_flg As Short, ByRef SETIDX As Integer) As String
        'VB != COBOL の際のサブProGRAM-NAME獲得
        '戻り値 Trim済サブPROGRAM-NAME
        Dim Work_str As String
        Dim pos As Short
        Dim String_find As String
        Work_str = ""
        pos = srch_function_sub(in_str, String_find, pubpri)
        If String_find = "" Then
            GoTo Exit_Function '#######
        End If
        'PROGRAM-NAME抜き出し
        pos = InStr(String_find, "(")
        If pos <> 0 Then
            Work_str = Trim(Mid(String_find, 1, pos - 1))
        Else
            Work_str = Trim(String_find)
        End If
        event_flg = Event_chk(Work_str)
        If fnc = "make" Then
            ' Only "make" mode appends a row, returning its index in SETIDX; rows must be added
            ' file by file to keep the contiguous runs that the per-file scans rely on.
            SETIDX = root_SubFunc_cnt
            root_SubFunc(root_SubFunc_cnt) = Work_str
            root_SubFunc_file(root_SubFunc_cnt) = IN_FILE
            root_SubFunc_pripub(root_SubFunc_cnt) = pubpri
            root_SubFunc_cnt = root_SubFunc_cnt + 1
        End If
Exit_Function:

        get_VBsubfunc_name = Work_str

    End Function
    ''' <summary>
    ''' Finds which known procedure a line calls and sets out_file to its file. Declaration,
    ''' Debug.Print and Print # lines give "". A ".Show" line gives the text before it, with
    ''' out_file "$show$". Otherwise same-file procedures are tried first, Private ones included,
    ''' and then non-Private procedures of any file, skipping cur_func_sub in both passes.
    ''' </summary>
    Public Function srch_VBsubfunc_name(ByRef in_str As String, ByRef IN_FILE As String, ByRef cur_func_sub As String, ByRef out_file As String) As String
        'VB != COBOL の際のサブPROGRAM-NAME検索
        'return:サブPROGRAM-NAME,out_file
        '戻り値?complete PROGRAM-NAME 又は blank
        '
        Dim String_find As String
        Dim str_find_PubPri As String
        Dim Work_str As String
        Dim now_file As String
        Dim start_find_idx As Integer
        Dim loopvar As Integer
        Dim pos As Short
        Dim caller_fnd As Short
        Work_str = ""
        out_file = ""
        'SUB §口?与エラ?対策
        pos = srch_function_sub(in_str, String_find, str_find_PubPri)
        If pos <> 0 Then
            'トレースデータは集約不要
            GoTo Exit_Function
        End If
        'Debug.PrintはIndicator付きのROUTINEとしないため
        pos = InStr(in_str, "Debug.Print")
        If pos <> 0 Then
            GoTo Exit_Function
        End If
        pos = InStr(in_str, "Print #")
        If pos <> 0 Then
            GoTo Exit_Function
        End If
        '.showは１種のROUTINE/EVENT CALLと看做す。
        pos = InStr(in_str, ".Show")
        If pos <> 0 Then
            caller_fnd = 1
            ' For example, "frmMain.Show vbModal" gives "frmMain".
            Work_str = Trim(Mid(in_str, 1, pos - 1))
            ' "$show$" は VB 用
            out_file = "$show$"
        Else
            '属するFILEの最初のgoto'pro''の場所
            start_find_idx = 0
            For loopvar = 0 To root_SubFunc_cnt - 1
                If IN_FILE = root_SubFunc_file(loopvar) Then
                    start_find_idx = loopvar
                    'check処理
                    Exit For
                End If
            Next loopvar

            '同FILE内参照check
            For loopvar = start_find_idx To root_SubFunc_cnt - 1
                ' Stops at the first row of another file, so only the first contiguous run of
                ' IN_FILE rows is searched.
                If IN_FILE <> root_SubFunc_file(loopvar) Then
                    Exit For
                End If

                caller_fnd = Chk_subfunc_caller(in_str, root_SubFunc(loopvar))
                If caller_fnd <> 0 And cur_func_sub <> root_SubFunc(loopvar) Then
                    out_file = root_SubFunc_file(loopvar)
                    Work_str = root_SubFunc(loopvar)
                    GoTo Exit_Function
                End If
            Next loopvar
            'Private以外の関数/sub検索
            For loopvar = 0 To root_SubFunc_cnt - 1
                caller_fnd = Chk_subfunc_caller(in_str, root_SubFunc(loopvar))
                If caller_fnd <> 0 And cur_func_sub <> root_SubFunc(loopvar) And root_SubFunc_pripub(loopvar) <> "Private" Then
                    out_file = root_SubFunc_file(loopvar)
                    Work_str = root_SubFunc(loopvar)
                    Exit For
                End If
            Next loopvar
        End If
Exit_Function:
        srch_VBsubfunc_name = Work_str

    End Function
    ''' <summary>
    ''' Walks one file's procedures by index. With in_out_idx 0 it first moves the index to the
    ''' file's first row (leaving 0 if there is none), then returns the name there only when its
    ''' event type equals IN_EVENT; a row of another file sets the index to -1. It never advances
    ''' the index itself, so the caller must. With rows 0–1 in A and 2–3 in B, a call for B with
    ''' index 0 sets it to 2.
    ''' </summary>
    Public Function get_VBsubfunc_on_file(ByRef IN_FILE As String, ByRef in_out_idx As Integer, ByRef IN_EVENT As String) As String
        'file?イベントに属するサブFUNC名を獲得file event name
        'sort管?がないためroot_array searchにより獲得する。
        Dim Work_str As String
        Dim loopvar As Integer
        Work_str = ""
        If in_out_idx = 0 Then
            For loopvar = 0 To root_SubFunc_cnt - 1
                If IN_FILE = root_SubFunc_file(loopvar) Then
                    in_out_idx = loopvar
                    'check処理
                    Exit For
                End If
            Next loopvar
        End If
        loopvar = in_out_idx
        If IN_FILE = root_SubFunc_file(loopvar) Then
            If IN_EVENT = root_SubFunc_event_type(loopvar) Then
                Work_str = root_SubFunc(loopvar)
            End If
        Else
            in_out_idx = -1
        End If
        get_VBsubfunc_on_file = Work_str
    End Function
    ''' <summary>
    ''' Maps an event handler name to its control's caption, comparing names case-sensitively within
    ''' the same file. For example, "Command5_Click" gives control "Command5". A single space is
    ''' returned when there is no "_Click" or no matching control.
    ''' </summary>
    Public Function srch_caption(ByRef proc_name As String, ByRef IN_FILE As String) As String
        Dim start_idx As Integer
        Dim pos As Short
        Dim Work_str As String
        Dim ctl_name As String
        Dim loopvar As Integer
        pos = Event_chk(proc_name)
        Work_str = " "
        If pos = 0 Then
            GoTo Exit_Function
        End If
        'command5_Click()の構成を(command5)に分解
        ctl_name = Mid(proc_name, 1, pos - 1)
        For loopvar = 0 To VB_event_cnt - 1
            If VB_event(loopvar) = ctl_name And VB_event_file(loopvar) = IN_FILE Then
                Work_str = VB_event_caption(loopvar)
                Exit For
            End If
        Next loopvar
Exit_Function:
        srch_caption = Work_str
    End Function
    ''' <summary>
    ''' Tests whether a line starts with a Function or Sub declaration keyword, counting Friend and
    ''' bare Function/Sub as "Public". On success it puts the next field in out_str and returns
    ''' start_idx; otherwise out_str is "" and the result is 0.
    ''' </summary>
    Private Function srch_function_sub(ByRef in_line As String, ByRef out_str As String, ByRef pubpri As String) As Short
        Dim start_idx As Short
        Dim pos As Short
        Dim Work_str As String
        out_str = ""
        '##########
        ' 関数/SUB文の記述位置
        start_idx = 1
        ' Prefixes are compared from column 1 only, so indented lines or lines with other
        ' modifiers first are not recognised, and any line whose first three characters are "Sub"
        ' takes the last branch.
        If Mid(in_line, 1, 15) = "Public Function" Then
            pos = th.Text_find(in_line, "Public Function", start_idx)
            pubpri = "Public"
        ElseIf Mid(in_line, 1, 16) = "Private Function" Then
            pos = th.Text_find(in_line, "Private Function", start_idx)
            pubpri = "Private"
        ElseIf Mid(in_line, 1, 15) = "Friend Function" Then
            pos = th.Text_find(in_line, "Friend Function", start_idx)
            pubpri = "Public"
        ElseIf Mid(in_line, 1, 10) = "Public Sub" Then
            pos = th.Text_find(in_line, "Public Sub", start_idx)
            pubpri = "Public"
        ElseIf Mid(in_line, 1, 11) = "Private Sub" Then
            pos = th.Text_find(in_line, "Private Sub", start_idx)
            pubpri = "Private"
        ElseIf Mid(in_line, 1, 10) = "Friend Sub" Then
            pos = th.Text_find(in_line, "Friend Sub", start_idx)
            pubpri = "Public"
        ElseIf Mid(in_line, 1, 8) = "Function" Then
            pos = th.Text_find(in_line, "Function", start_idx)
            pubpri = "Public"
        ElseIf Mid(in_line, 1, 3) = "Sub" Then
            pos = th.Text_find(in_line, "Sub", start_idx)
            pubpri = "Public"
        Else
            GoTo Exit_Function
        End If

        out_str = Trim(th.Field_get(in_line, start_idx))
        If out_str = "" Then
            GoTo Exit_Function '#######
        End If

        ' A Static modifier in the name position is passed over by reading another field from
        ' start_idx.
        If out_str = "Static" Then
            out_str = th.Field_get(in_line, start_idx)

        End If
        If out_str = "" Then
            GoTo Exit_Function
        End If
        ' start_idx serves as the success value, so callers test for nonzero; on the failure paths
        ' the result is never assigned and stays 0.
        srch_function_sub = start_idx
Exit_Function:

    End Function
    ''' <summary>
    ''' Creates the text helper and empties both tables; New runs this so that th exists before any
    ''' parsing call.
    ''' </summary>
    Private Sub Class_Initialize()
        th = New NorberiaTxtHdl
        root_SubFunc_cnt = 0
        VB_event_cnt = 0
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize()
    End Sub
    Private Sub Class_Terminate()
        th = Nothing
    End Sub
    ''' <summary>
    ''' Releases the helper reference through Class_Terminate before base finalization.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate()
        MyBase.Finalize()
    End Sub
End Class
