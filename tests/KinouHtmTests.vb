''' <summary>
''' Drives the main window's menus end to end and checks the files they leave under start_dir. Those
''' files are the 機能 listing gathered from source comments, the HTML pages and indexes built from
''' that listing, and the colour page built from a colour-value file. Each test takes the window
''' from Ui.Program, answers dialogs through a Ui scope and clicks menu items in a fixed order: the
''' listing is made before the pages, and menu_htm_end is clicked before any page is read. Shared
''' settings such as DEL_KINOU_MDL_cnt and File_name_color_value are put back in Finally blocks.
''' </summary>
Public Class KinouHtmTests
    <Fact>
    Public Sub Function_pages_are_made_from_the_sources_and_read_back_by_element()
        ' In MAINMOD, "* NOT THIS" comes after the PROCEDURE header and is missing from the
        ' expected listing, so only the comments that come before the header are gathered.
        Dim src As String = Ui.Folder(
            "MAINMOD.PLS", """* 機能 MAIN MODULE " & vbCrLf & """* CALLS THE SUBS " & vbCrLf & "PROCEDURE MAINP EXPORTED 'MAINENT';" & vbCrLf & """* NOT THIS " & vbCrLf,
            "OTHER.PLS", """* 機能 OTHER WORK " & vbCrLf & "PROCEDURE OTHERP EXPORTED 'OTHERENT';" & vbCrLf)
        Dim main As mdlkousei = Ui.Program()
        Using ui As New Ui()
            ui.PickFolder(src)
            main.menu_folder_SEL.PerformClick()
            main.menu_KINOU_make.PerformClick()
            main.menu_htm_make.PerformClick()
            main.menu_htm_end.PerformClick()
            main.menu_htm_idx.PerformClick()
            ui.Done()
        End Using
        ' Each element gives an @ED,R line with its name but no extension, then its comment lines
        ' with the leading "* and the trailing space removed.
        Assert.Equal({"@ED,R .MAINMOD", "機能 MAIN MODULE", "CALLS THE SUBS", "@ED,R .OTHER", "機能 OTHER WORK"}, File.ReadAllLines(File_name_KINOU_ED))
        Dim html As String = Path.Combine(start_dir, "HTML")
        ' MAINMOD is listed in index-m.htm and points at its anchor in m.htm, opening in the KINOU
        ' frame; JUCHU lands in index-j.htm in the next test, so the page is chosen by the
        ' element's first letter.
        Assert.Contains("<A HREF=""m.htm#MAINMOD"" target=""KINOU"">MAINMOD</A>", File.ReadAllText(Path.Combine(html, "index-m.htm")))
        Assert.EndsWith("</BODY></HTML>" & vbCrLf, File.ReadAllText(Path.Combine(html, "o.htm")))
        Assert.Contains("frame-m.htm", File.ReadAllText(Path.Combine(html, "top.htm")))
        Assert.Contains("index-m.htm", File.ReadAllText(Path.Combine(html, "frame-m.htm")))
        Dim lines As New List(Of String)
        ' The same three variables go into every call, and the loop only ends when eof turns
        ' non-zero, so they carry the reader's position from one call to the next.
        Dim fnum, repeat, eof As Short
        lines.Add(get_kinou_from_htm("MAINMOD", fnum, repeat, eof))
        Do While eof = 0
            lines.Add(get_kinou_from_htm("MAINMOD", fnum, repeat, eof))
        Loop
        ' The last call, the one that sets eof, returns an empty string, which is why the expected
        ' array ends with "".
        Assert.Equal({"機能 MAIN MODULE", "CALLS THE SUBS", ""}, lines.ToArray())
    End Sub

    <Fact>
    Public Sub Host_written_image_gives_its_elements_their_entries_but_those_left_out()
        Dim main As mdlkousei = Ui.Program()
        ' The headers carry a qualifier with an asterisk and a spaced extension, yet the element
        ' name is still expected to be the part between the dot and the space, such as JUCHU.
        File.WriteAllLines(File_name_KINOU_ED, {"@ED,R TEST*SRC.JUCHU . PLS", "機能 受注", "@ED,R TEST*SRC.JTEST . PLS", "機能 試験"})
        DEL_KINOU_MDL(0) = "TEST"                          ' DEL-KINOU-MDL=TEST
        ' With TEST as the only exclusion, JTEST is expected in neither the index nor the page,
        ' while JUCHU stays.
        DEL_KINOU_MDL_cnt = 1
        Try
            main.menu_htm_make.PerformClick()
            main.menu_htm_end.PerformClick()
        Finally
            DEL_KINOU_MDL_cnt = 0
        End Try
        Dim html As String = Path.Combine(start_dir, "HTML")
        Dim index As String = File.ReadAllText(Path.Combine(html, "index-j.htm"))
        Assert.Contains("<A HREF=""j.htm#JUCHU"" target=""KINOU"">JUCHU</A>", index)
        Assert.DoesNotContain("JTEST", index)
        Dim page As String = File.ReadAllText(Path.Combine(html, "j.htm"))
        ' The anchor is followed by the element's lines inside a PRE block, with a CRLF after each
        ' line.
        Assert.Contains("<A NAME=""JUCHU""><B>JUCHU</B></A><PRE>" & vbCrLf & "機能 受注" & vbCrLf & "</PRE>", page)
        Assert.DoesNotContain("JTEST", page)
    End Sub

    <Fact>
    Public Sub Colour_page_shows_the_colours_of_the_value_file()
        Dim main As mdlkousei = Ui.Program()
        Dim shipped As String = File_name_color_value
        ' The value file's first line starts with ". " and two name/value lines follow; only the
        ' two name/value lines are expected to count as colours.
        File_name_color_value = Path.Combine(Ui.Folder("c.ini", ". sample" & vbCrLf & "navy #000080" & vbCrLf & "gold #FFD700" & vbCrLf), "c.ini")
        Try
            ' The page is built twice, and COLOR_name_CNT is still 2 afterwards, so the second run
            ' does not add to the count of the first.
            main.menu_color_htm.PerformClick()
            main.menu_color_htm.PerformClick()
        Finally
            File_name_color_value = shipped
        End Try
        Dim page As String = File.ReadAllText(Path.Combine(start_dir, "HTML", "color.htm"))
        ' Names are shown upper-cased, and each value is used both as a cell background and as
        ' text.
        Assert.Contains("<TD BGCOLOR=""#000080"">　　　　</TD><TD>NAVY</TD>", page)
        Assert.Contains("<TD>GOLD</TD><TD>#FFD700</TD>", page)
        Assert.Equal(2, COLOR_name_CNT)
    End Sub
End Class
