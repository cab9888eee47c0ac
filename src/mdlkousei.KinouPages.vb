' Writes a folder of HTML pages with one set for each of the 36 keys a to z and 0 to 9. Each page
' is started by write_htm_hdr, which truncates it, and ended by write_htm_trail, which appends the
' closing tags. Open_file_htm opens the page in append mode for what goes between. Frame pages
' pair each key's index- page with its plain page, and top.htm links to every frame page. All
' writers share Filenum_htm, so a page left open by Open_file_htm has to be closed before another
' writer runs.
Partial Friend Class mdlkousei
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' With idx_flg 1, the 36 trailers go to index-a.htm through index-9.htm and carry a back link
	''' to top.htm; any other value ends a.htm through 9.htm.
	''' </summary>
	Private Sub make_HTM_TRAIL(ByRef idx_flg As Short)
		Dim j As Integer
		Dim str_alfa As String
		
		
		For j = Asc("a") To Asc("z")
			str_alfa = Chr(j)
			If idx_flg = 1 Then
				write_htm_trail(idx_flg, "index-" & str_alfa)
			Else
				write_htm_trail(idx_flg, str_alfa)
			End If
		Next 
		For j = Asc("0") To Asc("9")
			str_alfa = Chr(j)
			If idx_flg = 1 Then
				write_htm_trail(idx_flg, "index-" & str_alfa)
			Else
				write_htm_trail(idx_flg, str_alfa)
			End If
		Next 
		
	End Sub
	
	''' <summary>
	''' Must run before any body is written, because each page is opened in Output mode and a later
	''' header would erase it. idx_flg picks the index- pages the same way as in make_HTM_TRAIL.
	''' </summary>
	Private Sub make_HTM_HDR(ByRef idx_flg As Short)
		Dim j As Integer
		Dim str_alfa As String
		
		For j = Asc("a") To Asc("z")
			str_alfa = Chr(j)
			If idx_flg = 1 Then
				write_htm_hdr(idx_flg, "index-" & str_alfa)
			Else
				write_htm_hdr(idx_flg, str_alfa)
			End If
		Next 
		For j = Asc("0") To Asc("9")
			str_alfa = Chr(j)
			If idx_flg = 1 Then
				write_htm_hdr(idx_flg, "index-" & str_alfa)
			Else
				write_htm_hdr(idx_flg, str_alfa)
			End If
		Next 
	End Sub
    ''' <summary>
    ''' For key "a", HTML\frame-a.htm shows index-a.htm in the top 70% frame (IDX) and a.htm below
    ''' it (KINOU); Trim only strips the ends of the whole path.
    ''' </summary>
    Private Sub write_frame_htm(ByRef htm_top_name As String)
        Dim WK_FILE_txt As String = "HTML\" & "frame-" & htm_top_name & ".htm"
        WK_FILE_txt = Trim(WK_FILE_txt)
        Filenum_htm = FreeFile()
        FileOpen(Filenum_htm, WK_FILE_txt, OpenMode.Output)

        PrintLine(Filenum_htm, "<!COBplusEDIT " & editdate & ">")

        PrintLine(Filenum_htm, "<HTML><HEAD><TITLE>")
        PrintLine(Filenum_htm, htm_top_name)

        PrintLine(Filenum_htm, "</TITLE></HEAD>")
        PrintLine(Filenum_htm, "<FRAMESET ROWS=""70%,*"">")
        PrintLine(Filenum_htm, "<FRAME SRC=""index-" & htm_top_name & ".htm"" NAME=""IDX"">")
        PrintLine(Filenum_htm, "<FRAME SRC=""" & htm_top_name & ".htm"" NAME=""KINOU"" scrolling=""yes"">")
        PrintLine(Filenum_htm, "</FRAMESET>")
        PrintLine(Filenum_htm, "</HTML>")
        FileClose(Filenum_htm)
    End Sub
    Private Sub make_frame_htm()
        Dim cnt As Integer
        Dim WK_i_s As String

        For cnt = Asc("a") To Asc("z")
            WK_i_s = Chr(cnt)
            write_frame_htm(WK_i_s)
        Next
        For cnt = Asc("0") To Asc("9")
            WK_i_s = Chr(cnt)
            write_frame_htm(WK_i_s)
        Next
    End Sub
    ''' <summary>
    ''' A paragraph break follows every 14th letter link and every 5th digit link, giving a to n, o
    ''' to z, 0 to 4 and 5 to 9; the extra &lt;p&gt; after z separates letters from digits.
    ''' </summary>
    Private Sub write_top_htm()
        Dim WK_i_s As String
        Dim I As Integer
        Dim cnt As Short
        Dim J As Short

        File_name_htm = "HTML\top.htm"

        Filenum_htm = FreeFile()
        FileOpen(Filenum_htm, File_name_htm, OpenMode.Output)

        PrintLine(Filenum_htm, "<HTML><HEAD><TITLE>")
        PrintLine(Filenum_htm, "top page")

        PrintLine(Filenum_htm, "</TITLE></HEAD>")
        PrintLine(Filenum_htm, "<BODY BGCOLOR=WHITE>")
        PrintLine(Filenum_htm, "<h2>機能概要表示</h2>")
        cnt = 0
        For I = Asc("a") To Asc("z")
            WK_i_s = Chr(I)
            PrintLine(Filenum_htm, "<A HREF=""frame-" & WK_i_s & ".htm"">" & WK_i_s & "　</a>")
            cnt = cnt + 1
            If cnt = 14 Then
                cnt = 0
                PrintLine(Filenum_htm, "<p>")
            End If
        Next
        PrintLine(Filenum_htm, "<p>")
        cnt = 0
        For I = Asc("0") To Asc("9")
            WK_i_s = Chr(I)
            PrintLine(Filenum_htm, "<A HREF=""frame-" & WK_i_s & ".htm"">" & WK_i_s & "　</a>")
            cnt = cnt + 1
            If cnt = 5 Then
                cnt = 0
                PrintLine(Filenum_htm, "<p>")
            End If
        Next

        PrintLine(Filenum_htm, " ")

        PrintLine(Filenum_htm, "</BODY></HTML>")
        FileClose(Filenum_htm)
    End Sub
    ''' <summary>
    ''' Opened in Append mode, so it adds to the header and body already in the page.
    ''' </summary>
    Private Sub write_htm_trail(ByRef idx_flg As Short, ByRef htm_top_name As String)
        Dim WK_FILE_txt As String = htm_top_name & ".htm"
        WK_FILE_txt = "HTML\" & Trim(WK_FILE_txt)
        Filenum_htm = FreeFile()
        FileOpen(Filenum_htm, WK_FILE_txt, OpenMode.Append)

        If idx_flg = 1 Then
            ' target _top replaces the whole frameset with the top page, not just the IDX frame.
            PrintLine(Filenum_htm, "<hr><A HREF=""top.htm"" target=""_top"">back</a>")
        End If
        PrintLine(Filenum_htm, "</BODY></HTML>")
        FileClose(Filenum_htm)
    End Sub

    Private Sub write_htm_hdr(ByRef idx_flg As Short, ByRef htm_top_name As String)
        Dim WK_FILE_txt As String = htm_top_name & ".htm"
        WK_FILE_txt = "HTML\" & Trim(WK_FILE_txt)
        Filenum_htm = FreeFile()
        ' Output mode: a fresh page; write_htm_trail appends its end.
        FileOpen(Filenum_htm, WK_FILE_txt, OpenMode.Output)

        PrintLine(Filenum_htm, "<!COBplusEDIT " & editdate & ">")
        PrintLine(Filenum_htm, "<HTML><HEAD><TITLE>")
        PrintLine(Filenum_htm, htm_top_name)
        PrintLine(Filenum_htm, "</TITLE></HEAD>")
        PrintLine(Filenum_htm, "<BODY BGCOLOR=WHITE>")
        FileClose(Filenum_htm)
    End Sub

    ''' <summary>
    ''' Leaves the page open on Filenum_htm for the caller's writes between header and trailer; the
    ''' caller closes it.
    ''' </summary>
    Private Sub Open_file_htm(ByRef top_name As String)
        File_name_htm = "HTML\" & top_name & ".htm"


        Filenum_htm = FreeFile()
        FileOpen(Filenum_htm, File_name_htm, OpenMode.Append)

    End Sub
End Class
