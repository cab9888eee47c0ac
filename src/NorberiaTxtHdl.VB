Option Strict Off
Option Explicit On 

Imports Microsoft.VisualBasic
Imports System
<System.Runtime.InteropServices.ProgId("NorberiaTxtHdl_NET.NorberiaTxtHdl")> Public Class NorberiaTxtHdl
    '2009/05/23 テキスト演算ハンドル
    '----------------- public変数 -------------------

    Public Adjust_POS As Short
    Public txthdllog_fno As Short

    Public DF_LANG_SKEL As String        '2013.08.02
    Public DF_LANG_VB As String          '2013.08.02
    '-----------プライべート処理----------------
    Private Sub log_rtn(ByRef log_str As String)
        If txthdllog_fno <> 0 Then
            PrintLine(txthdllog_fno, log_str)
        End If
    End Sub

    Private Sub Class_Initialize()
        Adjust_POS = 24
        txthdllog_fno = 0 '非０をセットするとログファイルに出力

        DF_LANG_SKEL = "SKEL"  '2013.08.02
        DF_LANG_VB = "VB"      '2013.08.02
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize()
    End Sub


    Function To_1_space(ByRef in_str As String) As String
        '***************************************
        '*COMPAの関数で項目がコーテイションで囲まれている場合
        '*コーテイションをとり１スペースに変換
        '*ex.200 'TENH085 'EQUA OK 'OKMY70' ->200 TENH085 EQUA OK OKMY70
        '*
        '***************************************
        Dim rtn_str As String
        Dim pos As Short
        Dim rc_str As String
        Dim lp_cnt As Integer
        rtn_str = ""

        pos = 1
        lp_cnt = 1
        Do
            rc_str = Field_get(in_str, pos)
            If rc_str = "" Then Exit Do
            rtn_str = rtn_str & " " & rc_str

            lp_cnt = lp_cnt + 1
            If lp_cnt > 500 Then Exit Do

        Loop

        To_1_space = rtn_str
    End Function

    Function Phase_file_name(ByRef inp_file As String, ByRef out_file As String, ByRef out_kaku As String)
        Dim rtn As String
        Dim pos As Short
        Dim txt_size As Short
        rtn = ""

        Dim wrk_file As String
        Dim rtn_file As String
        rtn_file = ""
        Dim rtn_kaku As String
        rtn_kaku = ""

        wrk_file = Trim(inp_file)
        pos = B_Instr(wrk_file, ".")
        If pos = 0 Then
            rtn_kaku = ""
            rtn_file = wrk_file
        Else
            txt_size = Len(wrk_file)
            rtn_kaku = Mid(wrk_file, pos + 1, txt_size - pos)
            rtn_file = Mid(wrk_file, 1, pos - 1)
        End If
        out_file = rtn_file
        out_kaku = rtn_kaku

        Phase_file_name = rtn

    End Function
    Sub Phase_PATH(ByRef inp_path_file As String, ByRef out_path As String, ByRef out_file As String)
        Dim lp_cnt As Integer
        Dim kaku_flg As Short

        kaku_flg = 0
        For lp_cnt = Len(inp_path_file) To 1 Step -1
            If Mid(inp_path_file, lp_cnt, 1) = "." Then kaku_flg = 1      '2009/06/23
            If Mid(inp_path_file, lp_cnt, 1) = "\" Then
                out_file = Mid(inp_path_file, lp_cnt + 1, Len(inp_path_file) - lp_cnt)
                '************* 2009/06/23
                out_file = Trim(out_file)
                '*************
                out_path = Mid(inp_path_file, 1, lp_cnt - 1)
                '*************  2009/06/15
                If Mid(inp_path_file, Len(inp_path_file), 1) <> "]" And kaku_flg = 0 Then
                    out_path = inp_path_file
                    out_file = ""
                End If
                '************
                Exit Sub
            End If
        Next lp_cnt
    End Sub
    Function Text_pick(ByRef in_str As String, ByRef skey As String, ByRef pos As Short) As String
        ' *********************************************************************************
        ' 運用上の注意
        ' pick後は指定したスペースの次の位置がセットされる
        ' あらかじめ先頭をスペースにセットしておけばスペースは挿入されるが
        ' 先頭にスペースがあると１次元テーブルで先頭がスペースとして
        ' 挿入されるので良いテーブル線図は取れないので注意
        '  in_str = " A(1+2) "    NG
        '  in_str = "A(1+2) "     OK
        ' *********************************************************************************
        Dim Skey_Posi As Short ' ■　現在位置からSまでにあるSkey位置　■
        Dim slen As Short       ' ■　Skeyの長さ　■
        Dim rtn_str As String       ' ■◇　戻り項目値　◇■

        rtn_str = ""
        slen = Len(Trim(skey)) '2005.04.09
        If slen = 0 Then slen = 1 : skey = " " '2005.04.09

        Skey_Posi = InStr(pos, in_str, skey)
        If Skey_Posi <= 0 Then
            Text_pick = rtn_str
            Exit Function
        End If
        rtn_str = Mid(in_str, pos, Skey_Posi - pos)
        '位置を１キー長分アジャスト。元は入れないとエンドレス。
        pos = Skey_Posi + slen
        Text_pick = rtn_str

    End Function

    Function Text_Pick_With_Stopper(ByRef in_str As String, ByRef skey As String, ByRef pos As Short, ByRef in_stopper As String) As String
        ' 2005/04/10
        ' TEXT PICKの追加ストッパーを入力パラメータとして渡し他はTEXT_PICK関数と同じ
        ' *********************************************************************************

        Dim Skey_Posi As Short ' ■　現在位置からSまでにあるSkey位置　■
        Dim chk_pos As Integer
        Dim slen As Short       ' ■　Skeyの長さ　■
        Dim rtn_str As String       ' ■◇　戻り項目値　◇■

        rtn_str = ""
        slen = Len(Trim(skey)) '2005.04.09
        If slen = 0 Then slen = 1 : skey = " " '2005.04.09

        '04/12 始まりの空白を飛ばす 
        For chk_pos = pos To 200
            If Mid(in_str, chk_pos, 1) = " " Then
                pos = pos + 1
            Else
                Exit For
            End If
        Next

        Skey_Posi = InStr(pos, in_str, skey)
        If Skey_Posi < 1 Then
            Skey_Posi = InStr(pos, in_str, in_stopper)
        End If

        If Skey_Posi < 1 Then
            Text_Pick_With_Stopper = rtn_str
            Exit Function
        End If
        rtn_str = Mid(in_str, pos, Skey_Posi - pos)

        '04/12
        rtn_str = Trim(rtn_str)

        '位置を１キー長分アジャスト。元は入れないとエンドレス。
        pos = Skey_Posi + slen
        Text_Pick_With_Stopper = rtn_str

    End Function


    Function PC_file_Char_chg(ByRef in_str As String) As String
        '2005/04/12 パソコンファイルで使えない文字を全角に変換
        Dim la_cnt As Integer
        Dim lb_cnt As Integer
        Dim wrk1 As String
        Dim wrk2 As String
        Dim wrktxt As String
        Dim wrktxt2 As String
        Dim rtn_str As String
        wrktxt = ""
        rtn_str = ""

        la_cnt = Len(in_str)
        For lb_cnt = 1 To la_cnt
            wrktxt2 = ""
            wrk1 = Mid(in_str, lb_cnt, 1)
            Select Case wrk1
                Case "\"
                    wrktxt2 = "￥"
                Case "/"
                    wrktxt2 = "／"
                Case ":"
                    wrktxt2 = "："
                Case ","
                    wrktxt2 = "，"
                Case ";"
                    wrktxt2 = "；"
                Case "*"
                    wrktxt2 = "＊"
                Case "?"
                    wrktxt2 = "？"
                Case "<"
                    wrktxt2 = "＜"
                Case ">"
                    wrktxt2 = "＞"
                Case "|"
                    wrktxt2 = "｜"
                Case Else
                    wrktxt2 = wrk1
            End Select
            wrktxt = wrktxt & wrktxt2
        Next

        rtn_str = wrktxt
        PC_file_Char_chg = rtn_str

    End Function

    Function Char_chg(ByRef in_str As String, ByRef keycnt As Short, ByRef bef_key1 As String, ByRef aft_key1 As String, ByRef bef_key2 As String, ByRef aft_key2 As String) As Short
        '2004/08/31
        '引き数の変換前を変換後の文字と置き換える文字列中に何か所あるかを返す
        ' 上記理由によりアジャスト位置をセットしておけば他のテキストの空白を設定するこのメソッドは使用できない。
        '　（先頭・終端のbyte数が取り残されたり文字列が詰まってしまう為　例　　空白"＊＊＊"に置き換えたいとする　空白は１ｂｙｔｅでないので）
        ' ***************************************************

        Dim la_cnt As Integer
        Dim lb_cnt As Integer
        Dim rc As Short
        Dim wrk1 As String

        rc = 0
        la_cnt = Len(in_str)
        For lb_cnt = 1 To la_cnt
            wrk1 = Mid(in_str, lb_cnt, 1)
            If bef_key1 = wrk1 Then
                Mid$(in_str, lb_cnt, 1) = aft_key1
                rc = rc + 1
            ElseIf keycnt = 2 And bef_key2 = wrk1 Then
                Mid$(in_str, lb_cnt, 1) = aft_key2
                rc = rc + 1
            End If
        Next

        Char_chg = rc

    End Function
    Function Text_chg(ByRef in_str As String, ByRef out_str As String, ByRef bef_key As String, ByRef aft_key As String) As Short
        '2003/01/26
        '引き数の変換前を変換後の文字と置き換える文字列中に何か所あるかを返す
        ' 
        ' *************************************************** 
        Dim insrc As String
        Dim Posi As Short
        Dim rc As Short
        Dim io_len As Integer
        Dim bef_len As Integer
        Dim aft_len As Integer
        Dim wrk1 As String
        Dim wrk2 As String
        Dim lp_cnt As Integer
        Dim in_size As Integer


        insrc = in_str
        rc = 0
        in_size = Len(in_str)
        io_len = Len(in_str)
        bef_len = Len(bef_key)
        aft_len = Len(aft_key)
        out_str = in_str

        ' Format_change makerとはここで違う　ターゲット｛<｝置換えキー｛＜％ａBEF_KEY PICT X
        ' AFT_KEY＝PIC 999 ＞a＞｝とするとターゲットと置き換えキーの項目長は異なる
        For lp_cnt = 1 To in_size
            Posi = InStr(out_str, bef_key)  'VB6で旧32位以降Format_changeをごまかす
            If Posi <> 0 Then
                If Posi > 1 Then
                    wrk1 = Mid(out_str, 1, Posi - 1)
                Else
                    wrk1 = ""
                End If
                If Posi + bef_len > io_len Then
                    wrk2 = ""
                Else
                    wrk2 = Mid(out_str, Posi + bef_len, io_len - (Posi + bef_len) + 1)
                End If
                out_str = wrk1 & aft_key & wrk2
                io_len = Len(out_str)
                rc = rc + 1
            Else
                Exit For
            End If

        Next
        Text_chg = rc

    End Function
    '*****************************************************
    '* アジャストを使わない
    '*****************************************************
    Function Text_chg_1cnt(ByRef in_str As String, ByRef out_str As String, ByRef bef_key As String, ByRef aft_key As String) As Short
        '2003/01/26
        '引き数の変換前を変換後の文字と置き換える文字列中に何か所あるかを返す
        ' 
        ' *************************************************** 
        Dim insrc As String
        Dim Posi As Short
        Dim rc As Short
        Dim io_len As Integer
        Dim bef_len As Integer
        Dim aft_len As Integer
        Dim wrk1 As String
        Dim wrk2 As String
        Dim lp_cnt As Integer
        Dim in_size As Integer


        insrc = in_str
        rc = 0
        in_size = Len(in_str)
        io_len = Len(in_str)
        bef_len = Len(bef_key)
        aft_len = Len(aft_key)
        out_str = in_str

        Posi = InStr(out_str, bef_key)  'VB6で旧32位以降Format_changeをごまかす
        If Posi <> 0 Then
            If Posi > 1 Then
                wrk1 = Mid(out_str, 1, Posi - 1)
            Else
                wrk1 = ""
            End If
            If Posi + bef_len > io_len Then
                wrk2 = ""
            Else
                wrk2 = Mid(out_str, Posi + bef_len, io_len - (Posi + bef_len) + 1)
            End If
            out_str = wrk1 & aft_key & wrk2
            io_len = Len(out_str)
            rc = rc + 1
        End If
        Text_chg_1cnt = rc

    End Function
    Function Text_find(ByRef in_str As String, ByRef skey As String, ByRef pos As Short) As Short
        ' *********************************************************************************
        ' Text_findは文字位置を返す 
        ' *********************************************************************************
        Dim wskey As String
        Dim mojilen As Short
        Dim tmpmojiG As String
        Dim i As Short
        Dim fpos As Short
        Dim Skey_Posi As Short
        Dim rc As Short
        rc = 0

        wskey = skey & "%"
        mojilen = Len(wskey)
        For i = 1 To mojilen
            tmpmojiG = Mid(wskey, i, 1)
            If tmpmojiG = "%" Then
                Exit For
            End If
        Next
        fpos = i - 1
        Skey_Posi = InStr(pos, in_str, skey)
        If Skey_Posi > 0 Then
            rc = Skey_Posi
            pos = Skey_Posi + fpos
        Else
            ' not eq
        End If

        Text_find = rc

    End Function
    '
    Public Function Label_get(ByRef in_str As String) As String
        Dim pos As Short
        Dim rtn As String
        Dim first_char As String

        first_char = Mid(in_str, 1 + Adjust_POS, 1)
        first_char = Trim(first_char)
        If first_char = "" Then
            rtn = ""
        Else
            rtn = Trim(InStr(Adjust_POS + 1, in_str, " "))
        End If

        Label_get = rtn
    End Function

    Function Field_get(ByRef in_str As String, ByRef pos As Short) As String
        Dim rtn As String
        Dim onec As String

        Dim lp_cnt1 As Short
        Dim lp_cnt2 As Short
        Dim wrks As String
        Dim wrke As Short


        wrks = ""
        rtn = ""


        For lp_cnt1 = pos To Len(in_str)
            wrks = Mid(in_str, pos, 1)
            If wrks <> " " Then
                Exit For
            End If
            pos = pos + 1
        Next

        If lp_cnt1 > Len(in_str) Then
            Field_get = ""
            Exit Function
        End If

        wrks = in_str & " "
        wrke = InStr(pos, wrks, " ")
        rtn = Mid(in_str, pos, wrke - pos)
        rtn = Trim(rtn)

        wrke = wrke + 1
        For lp_cnt2 = 1 To 100
            onec = Mid(in_str, wrke, 1)
            If onec <> " " Then
                pos = wrke
                Exit For
            End If
            wrke = wrke + 1
        Next


        Field_get = rtn

    End Function
    Public Function Field_KUGIRI_get(ByRef inp_str As String, ByRef pos As Short, ByRef KUGIRI As String, ByRef rslt_sts As Short) As String
        ' ***********************************************
        ' ＊　セミコロンや＃のような区切り文字で項目を分割して返す 区切り文字が入力パラメータ
        ' ***********************************************
        Dim wrk_chr As String
        Dim lp_cnt As Short

        Field_KUGIRI_get = ""
        rslt_sts = 0
        If Len(KUGIRI) <> 1 Then
            '区切り文字が１バイトでない
            rslt_sts = 1
        ElseIf Len(inp_str) < pos Then
            '異常終了(開始位置が文字数より多い)
            rslt_sts = -1
        Else
            Dim lb_cnt As Short

            Dim wrkp As Short
            Dim wrk_str2 As String

            wrkp = pos
            wrk_str2 = ""
            For lb_cnt = pos To Len(inp_str)
                wrk_chr = Mid(inp_str, wrkp, 1)
                If wrk_chr = KUGIRI Then
                    Field_KUGIRI_get = Trim(wrk_str2)
                    pos = wrkp + 1
                    Exit Function
                Else
                    If lb_cnt = Len(inp_str) Then
                        wrk_str2 = wrk_str2 & wrk_chr
                        Field_KUGIRI_get = Trim(wrk_str2)
                    End If
                    wrkp = wrkp + 1
                    wrk_str2 = wrk_str2 & wrk_chr
                End If
            Next
            '--- 終端まで区切り文字なし
            '--- とりあえず終端を区切り文字とみなし
            rslt_sts = -1
            pos = Len(inp_str) + 1
        End If
    End Function
    Function Literal_add(ByRef in_str As String) As String
        Dim rtn As String
        '2006/05/15
        rtn = "'" & in_str & "'"
        Literal_add = rtn

    End Function
    Function Double_quotation_add(ByRef in_str As String) As String    '*** 2008/05/08　HTMLの文字列の置換に使用
        Dim rtn As String
        rtn = Chr(34) & in_str & Chr(34)
        Double_quotation_add = rtn

    End Function

    Function Double_quotation() As String
        Dim rtn As String

        rtn = Chr(34)
        Double_quotation = rtn

    End Function


    Function Literal_get(ByRef in_str As String, ByRef pos As Object) As String
        Dim rtn As String
        Dim wrk As String
        Dim spos As Short
        Dim epos As Short
        Dim rc As Short
        Dim str_len As Short
        Dim i As Integer
        rtn = ""
        spos = CShort(pos)           '2006/05/15
        str_len = Len(in_str)

        '2006/05/15
        epos = InStr(spos, in_str, "'")
        If epos < 1 Then
            Literal_get = rtn
            Exit Function
        End If

        wrk = in_str
        Mid$(wrk, epos, 1) = " "

        wrk = Mid(wrk, epos, Len(wrk) - epos + 1)
        wrk = Trim(wrk)

        For i = Len(wrk) To 3 Step -1
            If Mid(wrk, i, 1) = "'" Then        '2006/05/15
                If i <> epos Then
                    rtn = Mid(wrk, 1, i - 1)
                    rtn = Trim(rtn)
                End If
                Exit For
            End If
        Next
        Literal_get = rtn

    End Function

    Function Double_quotation_get(ByRef in_str As String, ByRef pos As Object) As String
        Dim rtn As String
        Dim wrk As String
        Dim spos As Short
        Dim epos As Short
        Dim rc As Short
        Dim str_len As Short
        Dim i As Integer
        rtn = ""
        spos = CShort(pos)           '2006/05/15
        str_len = Len(in_str)

        '2006/05/15
        epos = InStr(spos, in_str, Chr(34))      'DOUBLE QUOTATION
        If epos < 1 Then
            Double_quotation_get = rtn
            Exit Function
        End If

        wrk = in_str
        Mid$(wrk, epos, 1) = " "

        wrk = Mid(wrk, epos, Len(wrk) - epos + 1)
        wrk = Trim(wrk)

        For i = Len(wrk) To 3 Step -1
            If Mid(wrk, i, 1) = Chr(34) Then        '2006/05/15
                If i > 1 Then
                    Call log_rtn("txtdl:  " & wrk & "i=" & i)     '2008/08/01
                    rtn = Mid(wrk, 1, i - 1)
                    rtn = Trim(rtn)
                End If
                Exit For
            End If
        Next
        Double_quotation_get = rtn


    End Function

    Function ADD_SPACE_to_STR(ByRef in_str As String, ByRef MAX_LEN As Integer, ByRef BEF_OR_AFT As String) As String

        '2006/05/19
        Dim rtn As String
        '  MAX_LEN = MAXLEN    &
        '  BEF_OR_AFT = BEFORE OR AFTER &
        '  IF BEFORE, 入力文字の前にスペースを入れて返す &
        '  IF AFTER , 入力文字の後にスペースを入れて返す '

        Dim LBcnt As Integer
        Dim Lccnt As Integer
        Dim inp_len As Integer


        rtn = in_str

        For LBcnt = (Len(in_str) + 1) To MAX_LEN Step 1
            If UCase(BEF_OR_AFT) = "BEF" Or UCase(BEF_OR_AFT) = "BEFORE" Then
                rtn = " " & rtn
            Else
                rtn = rtn & " "
            End If
        Next LBcnt

        ADD_SPACE_to_STR = rtn

    End Function
    Function ADD_SPACE_to_STR_byte(ByRef in_str As String, ByRef MAX_LEN As Integer, ByRef BEF_OR_AFT As String) As String

        '2006/05/19
        Dim rtn As String
        '  MAX_LEN = MAXLEN    &
        '  BEF_OR_AFT = BEFORE OR AFTER &
        '  IF BEFORE, 入力文字の前にスペースを入れて返す &
        '  IF AFTER , 入力文字の後にスペースを入れて返す '

        Dim LBcnt As Integer
        Dim Lccnt As Integer
        Dim inp_len As Integer


        rtn = in_str

        For LBcnt = (Len(in_str) + 1) To MAX_LEN Step 1
            If UCase(BEF_OR_AFT) = "BEF" Or UCase(BEF_OR_AFT) = "BEFORE" Then
                rtn = " " & rtn
            Else
                rtn = rtn & " "
            End If
        Next LBcnt

        ADD_SPACE_to_STR_byte = rtn

    End Function

    Function ADD_SPACE_to_STR_zen(ByRef in_str As String, ByRef MAX_LEN As Integer, ByRef BEF_OR_AFT As String) As String

        '2006/05/19
        Dim rtn As String
        '  MAX_LEN = MAXLEN    &
        '  BEF_OR_AFT = BEFORE OR AFTER &
        '  IF BEFORE, 入力文字の前にスペースを入れて返す &
        '  IF AFTER , 入力文字の後にスペースを入れて返す '

        Dim LBcnt As Integer
        Dim Lccnt As Integer
        Dim inp_len As Integer


        rtn = in_str

        For LBcnt = (Len(in_str) + 1) To MAX_LEN Step 1
            If BEF_OR_AFT = "BEF" Or BEF_OR_AFT = "BEFORE" Then
                rtn = "　" & rtn
            Else
                rtn = rtn & "　"
            End If
        Next LBcnt

        ADD_SPACE_to_STR_zen = rtn

    End Function
    Function ADD_SPACE_to_STR_zen2(ByRef in_str As String, ByRef MAX_LEN As Integer, ByRef BEF_OR_AFT As String) As String

        '2006/05/19
        Dim rtn As String
        Dim wrk As String
        Dim LBcnt As Integer
        Dim Lccnt As Integer
        Dim inp_len As Integer


        wrk = in_str

        For LBcnt = (Len(in_str) + 1) To MAX_LEN Step 1
            If BEF_OR_AFT = "BEF" Or BEF_OR_AFT = "BEFORE" Then
                wrk = "　" & wrk
            Else
                wrk = wrk & "　"
            End If
        Next LBcnt

        If BEF_OR_AFT = "BEF" Or BEF_OR_AFT = "BEFORE" Then
            rtn = Right(wrk, MAX_LEN)
        Else
            rtn = Left(wrk, MAX_LEN)
        End If


        ADD_SPACE_to_STR_zen2 = rtn

    End Function

    Public Function B_Instr(ByRef in_str As String, ByRef srch_str As String) As Short
        '
        ' 関数名:B_Instr()
        ' 機能:後ろ(Back)からサーチするInstr　Borlandにはなかった関数
        ' 2018/06/26追加
        ' 参考:Borland SRCH Shift-JIS にもあるのはなぜか
        Dim lp_cnt As Short
        Dim rtn As Short
        For lp_cnt = Len(in_str) To 1 Step -1
            If lp_cnt + Len(srch_str) - 1 > Len(in_str) Then GoTo LOOP_END
            If Mid(in_str, lp_cnt, Len(srch_str)) = srch_str Then
                rtn = lp_cnt
                B_Instr = rtn
                Exit Function
            End If
LOOP_END:
        Next lp_cnt
        rtn = 0
        B_Instr = rtn
    End Function
    Public Function B_Instr_with_start_pos(ByRef st_pos As Short, ByRef in_str As String, ByRef srch_str As String) As Short
        '
        ' 関数名:B_Instr_with_start_pos()
        ' 機能:後ろ(Back)からサーチするInstr　Borlandにはなかった関数
        ' 2018/06/26追加
        ' 参考:Borland SRCH Shift-JIS にもあるのはなぜか
        Dim lp_cnt As Short
        Dim rtn As Short
        Dim lc_st As Short

        lc_st = st_pos
        For lp_cnt = lc_st To 1 Step -1
            If lp_cnt + Len(srch_str) - 1 > Len(in_str) Then GoTo LOOP_END
            If Mid(in_str, lp_cnt, Len(srch_str)) = srch_str Then
                rtn = lp_cnt
                B_Instr_with_start_pos = rtn
                Exit Function
            End If
LOOP_END:
        Next lp_cnt
        rtn = 0
        B_Instr_with_start_pos = rtn
    End Function


    Sub SET_STR_by_pos(ByRef in_str As String, ByRef set_str As String, ByRef set_pos As Integer)

        ' *****************************************************************************************
        '   入力文字in_strのset_posから始まる位置以降にset_strを上書き
        '   入力文字をset_strで置き換える関数
        '   入力文字の途中の位置から指定文字で上書データを返す　
        '   存在しない位置から上書きする場合は空白で埋めて行われる
        '　　　　       HITACHI EBCDIC->JIS VB4.0とは動きが異なる

        ' *****************************************************************************************
        Dim wrk_len As Integer
        wrk_len = Len(set_str)
        Mid$(in_str, set_pos, wrk_len) = set_str


    End Sub

    Function EISUJI_CHK(ByRef inp_chr As String) As Short
        '1バイトをチェックし、英数字かを返す
        If (Mid(inp_chr, 1, 1) >= "A" And Mid(inp_chr, 1, 1) <= "Z") Or (Mid(inp_chr, 1, 1) >= "a" And Mid(inp_chr, 1, 1) <= "z") Or (IsNumeric(Mid(inp_chr, 1, 1))) Then
            EISUJI_CHK = 1
        Else
            EISUJI_CHK = 0
        End If
    End Function
    Function EISUJI_not_POS(ByRef inp_str As String, ByRef inp_st_pos As Short) As Short
        '2019/03/16
        '英数字でない位置を返す
        Dim lb_cnt As Short
        Dim wrk As String
        Dim wrk_chr As String
        Dim rtn As Short
        rtn = -1
        wrk = inp_str & " "  ' 長さCHK不要
        For lb_cnt = inp_st_pos To Len(wrk)
            wrk_chr = Mid(wrk, lb_cnt, 1)
            If (wrk_chr >= "A" And wrk_chr <= "Z") Or (wrk_chr >= "a" And wrk_chr <= "z") Or (IsNumeric(wrk_chr)) Then
                rtn = lb_cnt
            Else
                rtn = lb_cnt - 1
                Exit For
            End If
        Next
        EISUJI_not_POS = rtn
    End Function

    Function cut_CR_LF(ByRef inp_str As String) As String
        '文字列の最初のCR/LFをそれより前で切り返す
        Dim rtn_str As String
        Dim wrk As String
        Dim wrkp As Short
        wrk = inp_str
        wrkp = InStr(wrk, Chr(10))
        If wrkp <> 0 Then
            wrk = Left(wrk, wrkp - 1)
        End If
        wrkp = InStr(wrk, Chr(13))
        If wrkp <> 0 Then
            wrk = Left(wrk, wrkp - 1)
        End If

        rtn_str = wrk
        cut_CR_LF = rtn_str

    End Function
    ''' <summary>
    ''' HTM_add_tag() <---文字挿入でもあるのでHTM_Tagの関数群は他と異なり文字が増えることを考慮するように改修が必要
    ''' </summary>
    ''' <param name="st_pos"></param>
    ''' <param name="inp_str"></param>
    ''' <param name="ahref_str"></param>
    ''' <param name="srch_str"></param>
    Function HTM_Tag_Ahref(ByRef st_pos As Short, ByRef inp_str As String, ByRef ahref_str As String, ByRef srch_str As String) As String
        '2007/06/01
        Dim wrk1 As String
        Dim wrk2 As String
        Dim rtn As String
        Dim posi As Short

        rtn = ""

        posi = InStr(st_pos, inp_str, srch_str)
        If posi = 0 Then
            HTM_Tag_Ahref = rtn
            Exit Function
        End If
        wrk1 = Mid(inp_str, 1, posi - 1)
        wrk2 = Mid(inp_str, posi + Len(srch_str), Len(inp_str) - posi + Len(srch_str) + 1)
        rtn = wrk1 & "<A HREF=" & Double_quotation_add(ahref_str) & ">" & srch_str & "</A>" & wrk2

        HTM_Tag_Ahref = rtn

    End Function

    ''' <param name="st_pos"></param>
    ''' <param name="inp_str"></param>
    ''' <param name="color_str"></param>
    ''' <param name="except_color_str"></param>
    ''' <param name="srch_str"></param>
    ''' <returns> *** 2008/05/09　プロ必の色付け用に作成</returns>
    Function HTM_Tag_FONT_COLOR(ByRef st_pos As Short, ByRef inp_str As String, ByRef color_str As String, ByRef except_color_str As String, ByRef srch_str As String) As String
        '*** 2008/05/09　プロ必の色付け用に作成

        Dim wrk1 As String
        Dim wrk2 As String
        Dim rtn As String
        Dim posi As Short

        rtn = ""

        If srch_str = "" Then
            rtn = HTM_Tag_font_color_add(inp_str, except_color_str)
            HTM_Tag_FONT_COLOR = rtn
            Exit Function
        End If

        posi = InStr(st_pos, inp_str, srch_str)
        If posi = 0 Then
            rtn = inp_str
            HTM_Tag_FONT_COLOR = rtn
            Exit Function
        End If
        wrk1 = Mid(inp_str, 1, posi - 1)
        wrk2 = Mid(inp_str, posi + Len(srch_str), Len(inp_str) - posi + Len(srch_str) + 1)

        If except_color_str <> "" Then                                    '****==== 2008/05/22　黒の部分を検索しないので黒を黒で囲む HTM_font_Add_Tag
            wrk1 = HTM_Tag_font_color_add(wrk1, except_color_str)
            wrk2 = HTM_Tag_font_color_add(wrk2, except_color_str)
        End If

        rtn = wrk1 & "<font color=" & Double_quotation_add(color_str) & ">" & srch_str & "</font>" & wrk2
        st_pos = Len(rtn) - Len(wrk2) + 1

        HTM_Tag_FONT_COLOR = rtn

    End Function

    ''' <param name="inp_str"></param>
    ''' <param name="COLOR"></param>
    ''' <remarks> 2008/05/09　プロ必の色付け用に作成</remarks>
    Function HTM_Tag_font_color_add(ByRef inp_str As String, ByRef COLOR As String) As String
        '2008/05/09'

        Dim rtn As String

        If COLOR = "" Then
            rtn = inp_str
        Else
            rtn = "<font color=" & Double_quotation_add(COLOR) & ">" & inp_str & "</font>"
        End If

        HTM_Tag_font_color_add = rtn

    End Function

End Class
