Option Strict Off
Option Explicit On

Partial Friend Class mdlkousei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the @ED image: for each file chosen with フォルダ指定, an "@ED,R .element" line, then
    ''' the lines of its first comment block as cls2200.keep_comment gathers them.
    ''' </summary>
    Private Sub menu_KINOU_make_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_KINOU_make.Click
        Dim i As Integer
        Dim Filenum_ed As Short
        Dim line_img As String
        Dim comment_all As String = ""
        Dim comment_kinou As String = ""
        Dim wk_name As String = ""
        Dim wk_kaku As String = ""
        Dim in_block As Boolean

        ' Without a chosen file list, this returns before the Output-mode open below, so an @ED
        ' image from an earlier run is kept.
        If Fileio_in_path = "" Or Fileio_in_cnt = 0 Then
            MsgBox("入力ファイルを選択してください")
            Exit Sub
        End If
        Filenum_ed = FreeFile()
        ' Output mode replaces any earlier image; menu_htm_make reads this same file back.
        FileOpen(Filenum_ed, File_name_KINOU_ED, OpenMode.Output)
        For i = 0 To Fileio_in_cnt - 1
            th.Phase_file_name(Fileio_in_list(i), wk_name, wk_kaku)
            ' The element name on each @ED line is the file's wk_name in upper case.
            PrintLine(Filenum_ed, "@ED,R ." & UCase(wk_name))
            ' Cleared for each file, as MDB_job_start does for each job, so no task type carries
            ' over from the previous file.
            cls2200.TASK_TYPE = ""
            in_block = False
            Filenum = FreeFile()
            FileOpen(Filenum, Fileio_in_path & "\" & Fileio_in_list(i), OpenMode.Input)
            Do While Not EOF(Filenum)
                line_img = LineInput(Filenum)
                ' Reset for each line, so a line for which keep_comment leaves comment_all empty
                ' prints nothing.
                comment_all = ""
                ' Lines before the first comment line are skipped. After the block starts, the
                ' first line not returning 1 ends this file. For example, code, comment, comment,
                ' code, comment writes only the two middle comments.
                If cls2200.keep_comment(line_img, comment_all, comment_kinou, 1) = 1 Then
                    in_block = True
                    If comment_all <> "" Then PrintLine(Filenum_ed, comment_all)
                ElseIf in_block Then
                    Exit Do
                End If
            Loop
            FileClose(Filenum)
        Next
        FileClose(Filenum_ed)
    End Sub

    ''' <summary>
    ''' Starts the pages: writes every page head, then puts each element of the @ED image on the
    ''' content page of its first letter (as get_kinou_from_htm reads it) and on that letter's index.
    ''' An element whose name holds a DEL-KINOU-MDL entry gets no page entry.
    ''' </summary>
    Private Sub menu_htm_make_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_htm_make.Click
        Dim Filenum_ed As Short
        Dim line_img As String
        Dim element As String = ""
        Dim e_type As String = ""
        Dim letter As String
        Dim j As Integer

        ' The "HTML" paths here and in Open_file_htm and write_htm_hdr are relative, so the
        ' current directory must be the program folder first.
        ChDrive(start_dir)
        ChDir(start_dir)
        If Dir("HTML", FileAttribute.Directory) = "" Then
            MkDir("HTML")
        End If
        ' These open all 36 content pages and 36 index pages in Output mode, so a rerun drops
        ' earlier entries. Everything after this appends.
        make_HTM_HDR(0)
        make_HTM_HDR(1)
        Filenum_ed = FreeFile()
        FileOpen(Filenum_ed, File_name_KINOU_ED, OpenMode.Input)
        Do While Not EOF(Filenum_ed)
            line_img = LineInput(Filenum_ed)
            If Mid(line_img, 1, 5) = "@ED,R" Then
                ' The previous element's content page is still open from the line below.
                If element <> "" Then
                    PrintLine(Filenum_htm, "</PRE>")
                    FileClose(Filenum_htm)
                End If
                element = Trim(cls2200.get_element_name(line_img, e_type))
                ' A name containing any entry anywhere is dropped. An entry "TST" drops "ATSTB".
                For j = 0 To DEL_KINOU_MDL_cnt - 1
                    If InStr(1, element, DEL_KINOU_MDL(j)) <> 0 Then element = ""
                Next
                ' The emptied name also makes the ElseIf below skip this element's comment lines.
                If element = "" Then Continue Do
                ' For element "Abc01", letter is "a": index-a.htm links to a.htm#Abc01 in the
                ' KINOU frame.
                letter = LCase(Mid(element, 1, 1))
                Open_file_htm("index-" & letter)
                PrintLine(Filenum_htm, "<A HREF=""" & letter & ".htm#" & element & """ target=""KINOU"">" & element & "</A><BR>")
                FileClose(Filenum_htm)
                Open_file_htm(letter)
                ' The page stays open so the following image lines append to it until the next @ED
                ' line or the end.
                PrintLine(Filenum_htm, "<A NAME=""" & element & """><B>" & element & "</B></A><PRE>")
            ElseIf element <> "" Then
                PrintLine(Filenum_htm, line_img)
            End If
        Loop
        If element <> "" Then
            PrintLine(Filenum_htm, "</PRE>")
            FileClose(Filenum_htm)
        End If
        FileClose(Filenum_ed)
    End Sub

    Private Sub menu_htm_end_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_htm_end.Click
        ChDrive(start_dir)
        ChDir(start_dir)
        ' Closes the pages started by menu_htm_make. Each click appends another trailer, so it
        ' belongs after the entries are written.
        make_HTM_TRAIL(0)
        make_HTM_TRAIL(1)
    End Sub

    Private Sub menu_htm_idx_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_htm_idx.Click
        ChDrive(start_dir)
        ChDir(start_dir)
        ' top.htm links to the frame pages, and each frame page loads index-x.htm and x.htm.
        write_top_htm()
        make_frame_htm()
    End Sub

    ''' <summary>Shows the colours of File_name_color_value as a page of samples in the browser.</summary>
    Private Sub menu_color_htm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_color_htm.Click
        Dim i As Integer
        Dim page As String = start_dir & "\HTML\color.htm"

        ' The loop below reads entries 0 to COLOR_name_CNT - 1 of what the reload fills.
        COLOR_name_CNT = 0
        Reload_Color_value_ini_para()
        ' This path is absolute, so no ChDir is needed, unlike the page menus.
        If Dir(start_dir & "\HTML", FileAttribute.Directory) = "" Then
            MkDir(start_dir & "\HTML")
        End If
        Filenum_htm = FreeFile()
        FileOpen(Filenum_htm, page, OpenMode.Output)
        PrintLine(Filenum_htm, "<HTML><HEAD><TITLE>htmcolor</TITLE></HEAD><BODY BGCOLOR=WHITE><TABLE>")
        For i = 0 To COLOR_name_CNT - 1
            PrintLine(Filenum_htm, "<TR><TD BGCOLOR=""" & COLOR_value(i) & """>　　　　</TD><TD>" & COLOR_name(i) & "</TD><TD>" & COLOR_value(i) & "</TD></TR>")
        Next
        PrintLine(Filenum_htm, "</TABLE></BODY></HTML>")
        FileClose(Filenum_htm)
        ' BRAUZA comes from get_option. Shell returns without waiting for the browser.
        Shell(BRAUZA & "  " & page, AppWinStyle.NormalFocus)
    End Sub
End Class
