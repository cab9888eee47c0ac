' Converts Visual Basic source files (.frm, .bas, .cls) from an input folder into one HTML page
' each, with links between procedures. The work runs in two passes over the same file list. The
' first pass calls read_Function_Sub on every file to register procedures, their comments, events
' and captions in clsVbrd. The second pass calls xqt_by_1file, which writes the index tables from
' Func_Sub_LIST_AHREF and then the escaped source. Both readers use the shared Filenum opened by
' the caller, and the writers use Filenum_out, so each file must be opened before either is
' called.
Option Strict Off
Option Explicit On
Friend Class VB_htm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Overwritten by th.Phase_file_name, then set to the input name plus ".htm" before writing;
    ''' xqt_by_1file uses it as the page title.
    ''' </summary>
    Private File_name_out As String
    ''' <summary>
    ''' File number of the HTML page being written, shared by xqt_by_1file and Func_Sub_LIST_AHREF.
    ''' </summary>
    Private Filenum_out As Short

    Private proc_cnt As Integer
    Private proc_list(700) As String
    Private proc_elt(700) As String
    Private proc_type(700) As String


    '****************************************************
    '*　Ｓｕｂ名　：Form_Load                                                       
    '****************************************************
    Private Sub VB_htm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Both folders start empty, so running before choosing them stops at the check in
        ' xqt_VB_htm_Click.
        Fileio_in_path = ""
        Fileio_out_path = ""

    End Sub
    Public Sub menu_back_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_back.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the already open Filenum to its end. It records data in clsVbrd and writes nothing to
    ''' the output. The return value is always 1.
    ''' </summary>
    Private Function read_Function_Sub(ByRef IN_FILE As String) As Short
        Dim pubpri, WK_func_name, IN_func_name As String
        Dim sh_rc, kekka, loop_cnt, event_flg As Short
        Dim IN_proc_num As Integer
        Dim line, event_name As String
        sh_rc = 1
        loop_cnt = 0
        While (Not EOF(Filenum))
            line = LineInput(Filenum)
            ' A trailing space is appended here, as in xqt_by_1file, so clsVbrd receives the same
            ' line text in both passes.
            line = line & " "

            WK_func_name = clsVbrd.get_VBsubfunc_name("make", line, IN_FILE, pubpri, event_flg, IN_proc_num)
            If WK_func_name <> "" Then


                'FOLDING用
                line = LineInput(Filenum)

                kekka = InStr(line, "'")
                If kekka <> 0 Then
                    clsVbrd.Set_vb_comment(IN_proc_num, line)

                End If

                kekka = clsVbrd.Set_event_to_VBsubfunc(WK_func_name, IN_proc_num)

                ' Once the first procedure header is seen, event and caption detection below is
                ' switched off for the rest of the file.
                loop_cnt = 1


            ElseIf loop_cnt = 0 Then
                kekka = 0
                ' Event and caption lookup runs only on lines before the first procedure, i.e. the
                ' form's declaration and designer part.
                IN_func_name = clsVbrd.Find_event(line, IN_FILE, event_name, kekka)
                If IN_func_name <> "" Then
                    PrintLine(Filenum_log, "event found " & event_name & " " & IN_FILE & " " & CStr(clsVbrd.VB_event_cnt))

                    ' The line right after a found event is taken as its caption candidate and
                    ' handed to Set_Caption.
                    line = LineInput(Filenum)
                    kekka = 1
                    IN_func_name = clsVbrd.Set_Caption(line, IN_FILE, kekka)
                    If IN_func_name <> "" Then
                        PrintLine(Filenum_log, "caption set retrun " & event_name & " " & IN_FILE & " " & line & " eventcnt=" & CStr(clsVbrd.VB_event_cnt))

                    End If
                End If
            End If
        End While

        read_Function_Sub = sh_rc

    End Function

    Public Sub menu_in_VBhtm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_in_VBhtm.Click
        ' Fileio_which tells the shared file dialog which folder, input or output, it is choosing.
        Fileio_which = "IN"
        fileio_f.ShowDialog()
    End Sub

    Public Sub menu_out_VBhtm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_out_VBhtm.Click
        Fileio_which = "OUT"
        fileio_f.ShowDialog()
    End Sub


    '****************************************************
    '*　Ｓｕｂ名　：xqt_VB_htm_Click                                                    
    '****************************************************
    Private Sub xqt_VB_htm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xqt_VB_htm.Click
        Dim IN_file_cnt As Integer
        Dim time_0 As Object = TimeOfDay
        Dim kekka As Short
        Dim IN_file_name, WK_extend, junk As String

        ' A fresh list, so that a second run keeps nothing of the first.
        clsVbrd = New ClassVbRD

        ' The output path is refreshed before the checks below read it.
        set_Fileio_out_path()

        If Fileio_in_path = "" Or Fileio_out_path = "" Then
            MsgBox("フォルダを選択してください")
            GoTo RET1
        End If
        ' Input and output must differ, because each page is written as the source name plus
        ' ".htm" into the output folder.
        If Fileio_in_path = Fileio_out_path Then
            MsgBox("入力と出力のフォルダを分けてください")
            GoTo RET1
        End If


        ' Sets the current drive and folder to the application folder, so relative paths opened
        ' afterwards resolve there.
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath) 'CURRENTディレクトリセット

        Reload_Color_ini_para()
        Call reOPEN_log()
        File_name_mdb = MDB_NAME


        ' First pass: every file must be registered before any page is written, so links to
        ' procedures in later files can resolve.
        For IN_file_cnt = 0 To Fileio_in_cnt - 1 Step 1 '一旦全部見て、program_modをセット

            File_name = Fileio_in_list(IN_file_cnt)
            junk = th.Phase_file_name(File_name, File_name_out, WK_extend)
            WK_extend = LCase(WK_extend)
            ' The extension is lower-cased first, so "Main.BAS" gives "bas" and is processed,
            ' while "notes.txt" is skipped.
            Select Case WK_extend
                Case "frm", "bas", "cls"

                Case Else
                    GoTo Next_file
            End Select


            Filenum = FreeFile()
            FileOpen(Filenum, Fileio_in_path & "\" & File_name, OpenMode.Input)

            kekka = read_Function_Sub(File_name)
            FileClose(Filenum)
Next_file:
        Next
        clsVbrd.DEBUG_print_list()

        ' Second pass over the same list and filter, now writing one page per source file.
        For IN_file_cnt = 0 To Fileio_in_cnt - 1 Step 1
            File_name = Fileio_in_list(IN_file_cnt)
            junk = th.Phase_file_name(File_name, File_name_out, WK_extend)
            WK_extend = LCase(WK_extend)

            Select Case WK_extend
                Case "frm", "bas", "cls"

                Case Else
                    GoTo Next_file_1
            End Select
            Filenum = FreeFile()
            FileOpen(Filenum, Fileio_in_path & "\" & File_name, OpenMode.Input)


            ' For example, "Form1.frm" becomes "Form1.frm.htm", the same name form links
            ' ("callee.frm.htm") and file links (callee_file & ".htm#") point to.
            File_name_out = File_name & ".htm"
            Filenum_out = FreeFile()
            FileOpen(Filenum_out, Fileio_out_path & "\" & File_name_out, OpenMode.Output)

            kekka = xqt_by_1file(File_name)
            FileClose(Filenum)
            FileClose(Filenum_out)
Next_file_1:
        Next

        PrintLine(Filenum_log, "統計情報　SubFunc_cnt= " & clsVbrd.root_SubFunc_cnt & " VB_event_cnt=" & clsVbrd.VB_event_cnt)
        PrintLine(Filenum_log, "処理ファイル数＝" & Fileio_in_cnt & " 処理開始時間=" & time_0 & " 処理終了時間=" & TimeOfDay)

        MsgBox("作成終了しました")
RET1:
    End Sub

    ''' <summary>
    ''' Writes one page: header, index tables, then every source line inside PRE. A line is written
    ''' either with one link added or unchanged.
    ''' </summary>
    Private Function xqt_by_1file(ByRef IN_FILE As String) As Integer
        Dim pubpri, href_link As String
        Dim kekka, event_flg, wk_col As Short
        Dim print_flg As Short
        Dim wk_line, left_col, right_col, callee, callee_file As String
        Dim loop_cnt, IN_proc_num As Integer
        Dim wk_func_name As String
        Dim cur_func_sub As String
        PrintLine(Filenum_out, "<HTML><HEAD><link rel=stylesheet type='text/css'  href='file:///c:/temp/prgeditvb.css'>")
        PrintLine(Filenum_out, "<TITLE>" & File_name_out & "</TITLE>")
        PrintLine(Filenum_out, "<meta http-equiv='Content-Type' content='text/html' charset='Shift_JIS'></HEAD>")
        PrintLine(Filenum_out, "<BODY BGCOLOR=BLACK TEXT=WHITE LINK=red VLINK=orange ALINK=lightblue>")

        kekka = LOG_high(5, "xqt_by_1file:ファイル名=", IN_FILE)

        Func_Sub_LIST_AHREF(IN_FILE)

        PrintLine(Filenum_out, "<PRE>")
        cur_func_sub = ""
        loop_cnt = 0
        While (Not EOF(Filenum))
            wk_line = LineInput(Filenum)
            wk_line = wk_line & " "
            ' "&" is escaped before "<" and ">", so the entities inserted next are not escaped a
            ' second time.
            wk_line = Replace(wk_line, "&", "&amp;")

            '<>でクォートしてしまう為無効
            kekka = InStr(wk_line, "Print #")
            If kekka <> 0 Then
                kekka = th.Text_chg(wk_line, wk_line, "<", "&lt")
                kekka = th.Text_chg(wk_line, wk_line, ">", "&gt")
            End If
            kekka = InStr(wk_line, "<")
            If kekka <> 0 Then
                kekka = th.Text_chg(wk_line, wk_line, "<", "&lt")

            End If
            kekka = InStr(wk_line, ">")
            If kekka <> 0 Then
                kekka = th.Text_chg(wk_line, wk_line, ">", "&gt")
            End If

            ' Everything after the first apostrophe is wrapped in a colored font. For "x = 1 '
            ' note ", kekka is 7, left_col is "x = 1 '" plus the font tag, and right_col is " note
            ' ".
            kekka = InStr(wk_line, "'")
            If kekka <> 0 Then
                left_col = Mid(wk_line, 1, kekka)
                left_col = left_col & "<font color=deepskyblue>"
                If Len(wk_line) < kekka + 1 Then
                    right_col = " "
                Else
                    right_col = Mid(wk_line, kekka + 1, Len(wk_line) - kekka)
                End If
                wk_line = left_col & right_col & "</font>"
            End If

            loop_cnt = loop_cnt + 1   'COMMENT外の為、行数CNT
            print_flg = 0


            ' A procedure header gets an anchor named after the procedure, which the "#name" links
            ' in the index and in call sites target.
            wk_func_name = clsVbrd.get_VBsubfunc_name("read", wk_line, IN_FILE, pubpri, event_flg, IN_proc_num)
            If wk_func_name <> "" Then
                PrintLine(Filenum_out, "<TABLE border=3><tr><td><A NAME=""" & wk_func_name & """> <font size=4 color=lightgreen>　　　　　　　　" & wk_func_name & "　　　　　　　　　</font></A></td></tr></table>")
                ' cur_func_sub holds the procedure currently being written and is passed as the
                ' calling context.
                cur_func_sub = wk_func_name
            End If

            ' Returns the called procedure's name and the file that defines it, or "" when the
            ' line calls none known. cur_func_sub gives the caller.
            callee = clsVbrd.srch_VBsubfunc_name(wk_line, IN_FILE, cur_func_sub, callee_file)
            If callee <> "" Then 'HYPER LINK ADD
                PrintLine(Filenum_log, "xqt_by_1file CALLER=" & callee & " " & callee_file)

                ' Only the first occurrence of the callee is linked. For "  Call Foo(1) " with
                ' callee "Foo", wk_col is 8, left_col is "  Call " and right_col is "(1) ".
                wk_col = InStr(wk_line, callee)
                left_col = Mid(wk_line, 1, wk_col - 1)
                right_col = Mid(wk_line, wk_col + Len(callee), Len(wk_line))

                If IN_FILE <> callee_file Then 'HYPER LINK ADD

                    ' The "$show$" marker makes the link point to the form's own page, named
                    ' callee plus ".frm.htm".
                    If callee_file = "$show$" Then
                        href_link = "<A HREF=""" & callee & ".frm.htm"">" & callee & ".frm</A>"
                    Else
                        href_link = "<A HREF=""" & callee_file & ".htm#" & callee & """>" & callee & "</A>"
                    End If


                    PrintLine(Filenum_out, left_col & href_link & right_col)
                    print_flg = 1

                ElseIf IN_FILE = callee_file Then 'HYPER LINK ADD
                    ' A callee in the same file links to the anchor on this page and is colored
                    ' hot pink.
                    href_link = "<A HREF=""#" & callee & """><font color=hotpink>" & callee & "</font></A>"

                    PrintLine(Filenum_out, left_col & href_link & right_col)
                    print_flg = 1
                End If
            End If


            If print_flg = 0 Then

                PrintLine(Filenum_out, wk_line)
            End If
        End While
        PrintLine(Filenum_out, "</PRE></BODY></HTML>")

    End Function

    ''' <summary>
    ''' Writes four index sections for one file: Menu, Command, Option, and the remaining procedures
    ''' (empty kind). Each section walks procedure numbers from 0.
    ''' </summary>
    Public Sub Func_Sub_LIST_AHREF(ByRef IN_FILE As String)
        Dim proc_name As String
        Dim Target_proc_num, i As Integer
        Dim wk_kekka As Short
        Dim caption_col As String

        PrintLine(Filenum_out, "<H4>メニュ</H4>")
        PrintLine(Filenum_out, "<TABLE border=5>")

        Target_proc_num = 0 'それぞれ設定されているProc_numの最初の番号から
        ' The walk stops when Target_proc_num is -1 after the lookup. Otherwise it advances by
        ' one, for at most root_SubFunc_cnt steps.
        For i = 0 To clsVbrd.root_SubFunc_cnt - 1 Step 1 'FUNC一覧
            proc_name = clsVbrd.get_VBsubfunc_on_file(IN_FILE, Target_proc_num, "Menu")
            If proc_name <> "" Then
                Print(Filenum_out, "<TR><TD><A HREF=""#" & proc_name & """><font color=hotpink>" & proc_name & "</font></A></TD>")
                PrintLine(Filenum_out, "<TD>  " & clsVbrd.get_vb_comment(Target_proc_num) & "</TD></TR>")
            End If
            If Target_proc_num = -1 Then
                Exit For
            Else
                Target_proc_num = Target_proc_num + 1
            End If
        Next i
        PrintLine(Filenum_out, "</TABLE>")


        PrintLine(Filenum_out, "<H4>コマンド</H4>")
        PrintLine(Filenum_out, "<TABLE border=5>")
        Target_proc_num = 0 'それぞれ設定されているProc_numの最初の番号から
        For i = 0 To clsVbrd.root_SubFunc_cnt - 1 Step 1 'FUNC一覧
            proc_name = clsVbrd.get_VBsubfunc_on_file(IN_FILE, Target_proc_num, "Command")
            If proc_name <> "" Then
                ' Each command row is its own HTML form whose action is the procedure anchor,
                ' shown with a submit button labeled by the control caption.
                Print(Filenum_out, "<TR><TD><FORM ACTION=""#" & proc_name & """><font color=hotpink>" & proc_name & "</font></TD>")
                caption_col = clsVbrd.get_vb_caption(Target_proc_num)
                If caption_col = "" Then
                    ' An empty caption becomes four spaces, so the button is not drawn empty.
                    caption_col = "    "
                End If
                caption_col = "<INPUT TYPE='SUBMIT' VALUE='" & caption_col & "'> "
                wk_kekka = th.Char_chg(caption_col, 1, "'", """", "", "")
                Print(Filenum_out, "<TD>" & caption_col & "</TD>")
                PrintLine(Filenum_out, "<TD>  " & clsVbrd.get_vb_comment(Target_proc_num) & "</FORM></TD></TR>")
            End If
            If Target_proc_num = -1 Then
                Exit For
            Else
                Target_proc_num = Target_proc_num + 1
            End If
        Next i
        PrintLine(Filenum_out, "</TABLE>")

        ' Option entries are written as plain lines ended by "<br>", not as a table.
        PrintLine(Filenum_out, "<H4>オプション</H4>")

        Target_proc_num = 0 'それぞれ設定されているProc_numの最初の番号から
        For i = 0 To clsVbrd.root_SubFunc_cnt - 1 Step 1 'FUNC一覧
            proc_name = clsVbrd.get_VBsubfunc_on_file(IN_FILE, Target_proc_num, "Option")
            If proc_name <> "" Then
                Print(Filenum_out, "<A HREF=""#" & proc_name & """><font color=hotpink>" & proc_name & "</font></A>")
                PrintLine(Filenum_out, "  " & clsVbrd.get_vb_comment(Target_proc_num) & "<br>")
            End If
            If Target_proc_num = -1 Then
                Exit For
            Else
                Target_proc_num = Target_proc_num + 1
            End If
        Next i

        PrintLine(Filenum_out, "<H4>イベント・その他</H4>")
        PrintLine(Filenum_out, "<TABLE border=5>")
        Target_proc_num = 0 'それぞれ設定されているProc_numの最初の番号から
        For i = 0 To clsVbrd.root_SubFunc_cnt - 1 Step 1 'FUNC一覧
            proc_name = clsVbrd.get_VBsubfunc_on_file(IN_FILE, Target_proc_num, "")
            If proc_name <> "" Then
                ' Names containing "_Click" are labeled as other events. Every other name is
                ' labeled SUB/FUNCTION in gold.
                wk_kekka = InStr(proc_name, "_Click")
                If wk_kekka <> 0 Then
                    Print(Filenum_out, "<TR><TD> （ その他イベント　）　</TD>")
                Else
                    Print(Filenum_out, "<TR><TD><font color=GOLD> （ SUB/FUNCTION 　）　</font></TD>")
                End If
                Print(Filenum_out, "<TD><A HREF=""#" & proc_name & """><font color=hotpink>" & proc_name & "</font></A></TD>")
                PrintLine(Filenum_out, "<TD>  " & clsVbrd.get_vb_comment(Target_proc_num) & "</TD></TR>")
            End If


            If Target_proc_num = -1 Then
                Exit For
            Else
                Target_proc_num = Target_proc_num + 1
            End If
        Next i
        PrintLine(Filenum_out, "</TABLE>")

    End Sub


End Class
