''' <summary>
''' Turns folders of PLS, SKEL, MASM, COBOL, VB, runstream and LA files into HTML or text pages
''' through the main window's TO HTM button. That button opens the dialog for the chosen option, and
''' the tests check anchors, links and colours in what is written. RunDialog selects the option,
''' sets an action that runs in dialog T and then closes it, clicks the button and calls ui.Done.
''' ProgHtm adds two folder picks, input before output, matching the dialog's menu order. Listing
''' builds PLS compile listings, and Page reads a written file whole.
''' </summary>
Public Class HtmDialogTests
    ''' <summary>A PLS compile listing: line, level and generation numbers in the 40 columns before the code.</summary>
    Private Shared Function Listing(ParamArray code As String()) As String
        ' The two header lines make the text a compile listing rather than a plain source.
        Dim text As String = "@PLS,SI SRC.LIST" & vbCrLf & "PLS  COMPILE LISTING" & vbCrLf
        For i As Integer = 0 To code.Length - 1
            ' The level is the leading spaces divided by two, plus one. "    LSUB;" has 4 spaces,
            ' which gives level 3.
            Dim level As Integer = (code(i).Length - code(i).TrimStart().Length) \ 2 + 1
            ' Four 6-wide columns (line, 1, level, line) are padded to 40 characters, so the code
            ' starts in column 41. For code index 4 the prefix is "     5     1     3     5"
            ' followed by 16 spaces.
            text &= String.Format("{0,6}{1,6}{2,6}{3,6}", i + 1, 1, level, i + 1).PadRight(40) & code(i) & vbCrLf
        Next
        Return text
    End Function

    ''' <summary>Chooses the option on the main window, presses its TO HTM button and runs act in the dialog T.</summary>
    Private Shared Sub RunDialog(Of T As Form)(ui As Ui, choose As Func(Of mdlkousei, RadioButton), act As Action(Of T))
        Dim main As mdlkousei = Ui.Program()
        choose(main).Checked = True
        ' The action is set before the click, so it is ready when T opens. The form is closed once
        ' act is done.
        ui.OnShow(Of T)(Sub(f)
                            act(f)
                            f.Close()
                        End Sub)
        main.prog_to_htm.PerformClick()
        ' ui.Done follows the click, so tests read ui.Messages only after the dialog has finished.
        ui.Done()
    End Sub

    ''' <summary>Runs prog_htm on input with the program kind picked; returns the output folder.</summary>
    Private Shared Function ProgHtm(ui As Ui, choose As Func(Of mdlkousei, RadioButton), kind As Func(Of prog_htm, RadioButton), input As String) As String
        Dim output As String = Ui.Folder()
        ui.PickFolder(input)
        ' The input folder is picked first because the in menu is clicked before the out menu.
        ui.PickFolder(output)
        RunDialog(Of prog_htm)(ui, choose, Sub(f)
                                               kind(f).Checked = True
                                               f.menu_in_prghtm.PerformClick()
                                               f.menu_out_prghtm.PerformClick()
                                               f.xqt_prog_htm.PerformClick()
                                           End Sub)
        Return output
    End Function

    Private Shared Function Page(dir As String, name As String) As String
        Return File.ReadAllText(Path.Combine(dir, name))
    End Function

    <Fact>
    Public Sub PLUS_sources_and_listings_get_pages_with_anchors_and_links()
        Dim input As String = Ui.Folder(
            "A_LIST.PLS", Listing("PROCEDURE LMAIN EXPORTED 'LENT';", "BEGIN", "  LSUB;", "END;", "PROCEDURE LSUB;", "BEGIN", "END;"),
            "B_SRC.PLS", "PROCEDURE MAINP EXPORTED 'MAINENT';" & vbCrLf & "BEGIN" & vbCrLf & "  CALLED;" & vbCrLf & "END;" & vbCrLf &
                         "PROCEDURE CALLED;" & vbCrLf & "BEGIN" & vbCrLf & "END;" & vbCrLf,
            "C_ELT.PLS", "@ELT,L QUAL*F.ELTC" & vbCrLf & "ELT  LISTING" & vbCrLf & "-QUAL*F.ELTC V2" & vbCrLf,
            "D_TAIL.PLS", "PROCEDURE TAILP" & vbCrLf)
        Using ui As New Ui()
            ui.PickFolder(input)
            ' Using the input folder as the output folder is expected to be refused with exactly
            ' one message, before ProgHtm runs again with a separate output folder.
            ui.PickFolder(input)
            RunDialog(Of prog_htm)(ui, Function(m) m.Option_plus_ext, Sub(f)
                                                                        f.menu_in_prghtm.PerformClick()
                                                                        f.menu_out_prghtm.PerformClick()
                                                                        f.xqt_prog_htm.PerformClick()
                                                                    End Sub)
            Assert.Equal({"入力と出力のフォルダを分けてください"}, ui.Messages.ToArray())
            Dim output As String = ProgHtm(ui, Function(m) m.Option_plus_ext, Function(f) f.Option_plus, input)
            Dim list As String = Page(output, "A_LIST.htm")
            ' In the listing page, a link to PROCEDURE$$START leads to an anchor placed just
            ' before the one named after LMAIN's entry, LENT.
            Assert.Contains("<A HREF=""#PROCEDURE$$START"">PROCEDURE 開始</A>", list)
            Assert.Contains("<A NAME=""PROCEDURE$$START""></A>" & vbCrLf & "<A NAME=""LENT""></A>", list)
            Assert.Contains("<A HREF=""#LSUB""><font color=HOTPINK>LSUB</font></A>;", list)
            Assert.Contains("<A NAME=""LSUB""></A>     5", list)
            Dim src As String = Page(output, "B_SRC.htm")
            Assert.Contains("  <A HREF=""#CALLED""><font color=HOTPINK>CALLED</font></A>;", src)
            ' In a plain source the anchor goes directly before the PROCEDURE header, as no number
            ' columns come first.
            Assert.Contains("<A NAME=""CALLED""></A>PROCEDURE CALLED;", src)
            Assert.EndsWith("</PRE></BODY></HTML>" & vbCrLf, src)
            Assert.Contains(vbCrLf & "-QUAL*F.ELTC V2 " & vbCrLf, Page(output, "C_ELT.htm"))     ' an ELT listing's "-" line is no compile line
            Assert.Contains("PROCEDURE TAILP", Page(output, "D_TAIL.htm"))                       ' a header that the file ends before its ";"
        End Using
    End Sub

    <Fact>
    Public Sub SKEL_defines_get_anchors_and_processes_link_to_them()
        ' S1 defines SUBA and then processes it. S2 processes a name that has no define.
        Dim input As String = Ui.Folder("S1.SKL", "*DEFINE SUBA" & vbCrLf & " ABC" & vbCrLf & "*ENDDEFINE" & vbCrLf & "*PROCESS SUBA" & vbCrLf,
                                        "S2.SKL", "*PROCESS NOWHERE" & vbCrLf)
        Using ui As New Ui()
            Dim output As String = ProgHtm(ui, Function(m) m.Option_plus_ext, Function(f) f.Option_skel, input)
            Dim s1 As String = Page(output, "S1.htm")
            ' The *DEFINE line gets the SUBA anchor, and the block is coloured white through
            ' *ENDDEFINE.
            Assert.Contains("<A NAME=""SUBA""></A><font color=WHITE>", s1)
            Assert.Contains("*ENDDEFINE </font>", s1)
            Assert.Contains("*PROCESS <A HREF=""#SUBA""><font color=HOTPINK>SUBA</font></A>", s1)
            ' With no matching define, S2's line stays plain, with a trailing space added.
            Assert.Contains("*PROCESS NOWHERE " & vbCrLf, Page(output, "S2.htm"))
        End Using
    End Sub

    <Fact>
    Public Sub MASM_labels_get_anchors_and_jumps_link_to_them()
        ' START and LOOP are labels in the first column. M2 has no label.
        Dim input As String = Ui.Folder("M1.MSM", "START  LA  A0,X" & vbCrLf & "       J   LOOP" & vbCrLf & "LOOP   LA  A1,Y" & vbCrLf & "       JZ  A0,START" & vbCrLf & "       END" & vbCrLf,
                                        "M2.MSM", "       LA  A0,X" & vbCrLf)
        Using ui As New Ui()
            Dim output As String = ProgHtm(ui, Function(m) m.Option_plus_ext, Function(f) f.Option_masm, input)
            Dim m1 As String = Page(output, "M1.htm")
            ' A labelled line ends with its anchor after the code.
            Assert.Contains("START  LA  A0,X  <A NAME=""START""></A>", m1)
            Assert.Contains("       J   <A HREF=""#LOOP""><font color=HOTPINK>LOOP</font></A>", m1)
            ' A jump operand that names a label links to that label, here START after "A0,".
            Assert.Contains("       JZ  A0,<A HREF=""#START""><font color=HOTPINK>START</font></A>", m1)
            Assert.Contains("       LA  A0,X " & vbCrLf, Page(output, "M2.htm"))
        End Using
    End Sub

    <Fact>
    Public Sub Compile_edit_marks_calls_and_draws_nest_lines()
        Dim input As String = Ui.Folder(
            "A_LIST.PLS", Listing("PROCEDURE LMAIN EXPORTED 'LENT';", "BEGIN", "  IF X THEN", "  BEGIN", "    LSUB;", "    Y := 1;", "  END;", "END;", "PROCEDURE LSUB;"),
            "B.PLS", "NOT A LISTING" & vbCrLf)
        Using ui As New Ui()
            ' This option writes .txt files, so A_LIST.txt is read instead of a page.
            Dim output As String = ProgHtm(ui, Function(m) m.Option_plus_COMP, Function(f) f.Option_plus, input)
            Dim lines As String() = File.ReadAllLines(Path.Combine(output, "A_LIST.txt"))
            Assert.Equal("     4     1     2     4                 +BEGIN ", lines(5))
            ' The call is marked with ◆. The following [ 9 is the listing line of PROCEDURE LSUB,
            ' code index 8.
            Assert.StartsWith("     5     1     3     5                 |  ◆LSUB ;   [ 9", lines(6))
            Assert.Equal("     7     1     2     7                 |END; ", lines(8))
            ' B.PLS has no listing header and is expected to come through with its text at the
            ' start.
            Assert.StartsWith("NOT A LISTING", File.ReadAllText(Path.Combine(output, "B.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub COBOL_performs_link_to_their_sections_and_calls_are_coloured()
        ' CBLPROG has a section P100, a PERFORM of it, a CALL, and a commented CALL with * in
        ' column 7.
        Dim input As String = Ui.Folder("A1.COB", "           PROGRAM-ID. A1." & vbCrLf, "CBLPROG.COB",
            "       IDENTIFICATION DIVISION." & vbCrLf & "       PROGRAM-ID. CBLPROG." & vbCrLf &
            "       PROCEDURE DIVISION." & vbCrLf & "       MAIN-RTN SECTION." & vbCrLf &
            "           PERFORM P100." & vbCrLf & "           CALL 'SUBPGM'." & vbCrLf & "      *    CALL 'NOTACALL'." & vbCrLf & "           STOP RUN." & vbCrLf &
            "       P100 SECTION." & vbCrLf & "           DISPLAY 'X'." & vbCrLf, "OTHER.COB", "       PROGRAM-ID. OTHER." & vbCrLf)
        Dim output As String = Ui.Folder()
        Using ui As New Ui()
            ui.PickFolder(input)
            ui.PickFolder(output)
            RunDialog(Of CBL_htm)(ui, Function(m) m.Option_cobol, Sub(f)
                                                                    f.menu_in_CBLhtm.PerformClick()
                                                                    f.menu_out_CBLhtm.PerformClick()
                                                                    f.xqt_CBL_htm.PerformClick()
                                                                End Sub)
        End Using
        Dim cbl As String = Page(output, "CBLPROG.htm")
        ' The PROCEDURE DIVISION line is preceded by a <BR> and the PROCEDURE$$START anchor.
        Assert.Contains("<BR><A NAME=""PROCEDURE$$START""></A>" & vbCrLf & "       PROCEDURE DIVISION.", cbl)
        Assert.Contains("PERFORM <A HREF=""#P100""><font color=HOTPINK>P100</font></A>.", cbl)
        ' In a CALL, only the called name inside the quotes is coloured.
        Assert.Contains("CALL '<font color=YELLOW>SUBPGM</font>'.", cbl)
        Assert.DoesNotContain("<font color=YELLOW>NOTACALL", cbl)                ' A1's PROGRAM-ID column is not CBLPROG's
        ' Each SECTION line gets an anchor named after its section, which PERFORM links to.
        Assert.Contains("<A NAME=""P100""></A>       P100 SECTION.", cbl)
        Assert.Contains("       PROGRAM-ID. OTHER.", Page(output, "OTHER.htm"))
    End Sub

    <Fact>
    Public Sub VB_files_get_an_index_of_procedures_and_call_links()
        ' PRJ.vbp lists only Form1.frm. The test expects pages for both the form and the module,
        ' and none for the .vbp.
        Dim input As String = Ui.Folder(
            "PRJ.vbp", "Form=Form1.frm" & vbCrLf,
            "Form1.frm", "Private Sub Command1_Click()" & vbCrLf & "    Calc 1" & vbCrLf & "End Sub" & vbCrLf,
            "Module1.bas", "Public Function Calc(a As Integer) As Integer" & vbCrLf & "    Calc = a + 1" & vbCrLf & "End Function" & vbCrLf)
        Dim output As String = Ui.Folder()
        Using ui As New Ui()
            ui.PickFolder(input)
            ui.PickFolder(output)
            RunDialog(Of VB_htm)(ui, Function(m) m.Option_vb, Sub(f)
                                                                f.menu_in_VBhtm.PerformClick()
                                                                f.menu_out_VBhtm.PerformClick()
                                                                f.xqt_VB_htm.PerformClick()
                                                            End Sub)
            Assert.Equal({"作成終了しました"}, ui.Messages.ToArray())
        End Using
        ' A page keeps the whole file name and adds .htm, so Form1.frm becomes Form1.frm.htm.
        Assert.Equal({"Form1.frm.htm", "Module1.bas.htm"}, Directory.GetFiles(output).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
        Dim form As String = Page(output, "Form1.frm.htm")
        ' Each procedure gets an index link in hot pink.
        Assert.Contains("<A HREF=""#Command1_Click""><font color=hotpink>Command1_Click</font></A>", form)
        ' Calc, called in the form, links across to the anchor on the module's page.
        Assert.Contains("    <A HREF=""Module1.bas.htm#Calc"">Calc</A> 1", form)
        Assert.Contains("<A NAME=""Calc"">", Page(output, "Module1.bas.htm"))
    End Sub

    <Fact>
    Public Sub VB_second_run_keeps_nothing_of_the_first()
        ' The first folder holds a form with a control block and a comment inside Cmd1_Click. The
        ' second holds only a module.
        Dim first As String = Ui.Folder("Form1.frm", "Begin VB.CommandButton Cmd1" & vbCrLf & "   Caption = ""Run""" & vbCrLf & "End" & vbCrLf &
                                        "Private Sub Cmd1_Click()" & vbCrLf & "' runs it" & vbCrLf & "End Sub" & vbCrLf)
        Dim second As String = Ui.Folder("Module1.bas", "Sub FillGrid()" & vbCrLf & "    x = 1" & vbCrLf & "End Sub" & vbCrLf)
        Dim outputs As String() = {Ui.Folder(), Ui.Folder()}
        Using ui As New Ui()
            ui.PickFolder(first)
            ui.PickFolder(outputs(0))
            ui.PickFolder(second)
            ui.PickFolder(outputs(1))
            RunDialog(Of VB_htm)(ui, Function(m) m.Option_vb, Sub(f)
                                                                ' Two runs in one dialog use the four folder picks
                                                                ' in order: first and outputs(0), then second and
                                                                ' outputs(1).
                                                                For run As Integer = 1 To 2
                                                                    f.menu_in_VBhtm.PerformClick()
                                                                    f.menu_out_VBhtm.PerformClick()
                                                                    f.xqt_VB_htm.PerformClick()
                                                                Next
                                                            End Sub)
        End Using
        Dim page As String = HtmDialogTests.Page(outputs(1), "Module1.bas.htm")
        ' The module page lists FillGrid under the SUB/FUNCTION heading of its index.
        Assert.Contains("<TD><font color=GOLD> （ SUB/FUNCTION 　）　</font></TD><TD><A HREF=""#FillGrid"">", page)
        ' Nothing of the first run's comment text is expected in the second run's page.
        Assert.DoesNotContain("runs it", page)
    End Sub

    <Fact>
    Public Sub Runstream_links_lead_above_the_output_folder_or_into_a_dropped_folder()
        Dim input As String = Ui.Folder("JOB1.TXT", "@ADD QUAL*FILE.ELT1" & vbCrLf)
        ' The folder name uses the full-width ＊ that the links use for the * of QUAL*FILE.
        Dim output As String = Path.Combine(Ui.Folder(), "PROJ＊FILE")
        Dim dropped As String = Ui.Folder()
        Directory.CreateDirectory(output)
        Using ui As New Ui()
            ui.PickFolder(input)
            ui.PickFolder(output)
            RunDialog(Of JCL_htm)(ui, Function(m) m.Option_JCL, Sub(f)
                                                                  f.Option_no_default.Checked = True
                                                                  ' With Option_out_folder, @ADD QUAL*FILE.ELT1 links
                                                                  ' to QUAL＊FILE\ELT1.htm beside the output folder, in
                                                                  ' the output folder's parent.
                                                                  f.Option_out_folder.Checked = True
                                                                  f.menu_in_JCLhtm.PerformClick()
                                                                  f.menu_out_JCLhtm.PerformClick()
                                                                  f.xqt_JCL_htm.PerformClick()
                                                                  Assert.Contains("<A HREF=""file:///" & Path.GetDirectoryName(output) & "\QUAL＊FILE\ELT1.htm""", Page(output, "JOB1.htm"))
                                                                  Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, {dropped}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
                                                                  ' OnDragDrop is protected, so it is invoked by
                                                                  ' reflection on List_OUT_PATH with a file drop
                                                                  ' holding the dropped folder.
                                                                  GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.List_OUT_PATH, {drop})
                                                                  ' Option_clip_path makes the second run link into
                                                                  ' the dropped folder.
                                                                  f.Option_clip_path.Checked = True
                                                                  f.xqt_JCL_htm.PerformClick()
                                                              End Sub)
            ' Only the second run's message names the dropped folder, where the pages are to be
            ' moved.
            Assert.Equal({"作成終了しました", "作成終了しました。次のフォルダにファイルを移して使用してください。" & dropped}, ui.Messages.ToArray())
        End Using
        ' The second run rewrites JOB1.htm in the same output folder, so after the dialog its link
        ' leads into the dropped folder.
        Assert.Contains("<A HREF=""file:///" & dropped & "\QUAL＊FILE\ELT1.htm""", Page(output, "JOB1.htm"))
    End Sub

    <Fact>
    Public Sub LA_file_chosen_anew_in_the_open_dialog_is_the_one_converted()
        Dim input As String = Ui.Folder("LA1.LOG", "Date: 2026-12-15" & vbCrLf & "0334:00.0   RUNA   ABC" & vbCrLf,
                                        "LA2.LOG", "Date: 2026-12-16" & vbCrLf & "0335:00.0   RUNB   XYZ" & vbCrLf)
        Using ui As New Ui()
            RunDialog(Of JCL_htm)(ui, Function(m) m.Option_JCL_rslt, Sub(f)
                                                                       f.Option_LA.Checked = True
                                                                       For Each name As String In {"LA1.LOG", "LA2.LOG"}
                                                                           ' Each run first sets a fresh fileio_f action, then
                                                                           ' clicks the input menu. The file is found by its
                                                                           ' name's index in the list.
                                                                           ui.OnShow(Of fileio_f)(Sub(d)
                                                                                                      d.Dirselect.Path = input
                                                                                                      d.Check_File.CheckState = CheckState.Checked
                                                                                                      d.Fileselect.SetSelected(d.Fileselect.Items.IndexOf(name), True)
                                                                                                      d.commandok.PerformClick()
                                                                                                  End Sub)
                                                                           f.menu_in_JCLhtm.PerformClick()
                                                                           ' The second conversion is expected to take LA2.LOG,
                                                                           ' the file just chosen, and not LA1.LOG.
                                                                           f.xqt_JCL_htm.PerformClick()
                                                                       Next
                                                                   End Sub)
        End Using
        ' The page is written beside its log, in the input folder.
        Assert.Contains("0335:00.0   RUNB   XYZ", Page(input, "LA2.htm"))
    End Sub

    <Fact>
    Public Sub Runstream_adds_and_starts_link_to_their_elements_with_an_index()
        ' JOB1 has @RUN, an @ADD with a qualifier, an @START with a leading * and no qualifier,
        ' and @XQT. OLD.HTM is not a job.
        Dim input As String = Ui.Folder("JOB1.TXT", "@RUN JOB1,ACC,PROJ" & vbCrLf & "@ADD QUAL*FILE.ELT1" & vbCrLf & "@START *RUNF.ELT2" & vbCrLf & "@XQT PROG" & vbCrLf,
                                        "JOB2.TXT", "@ADD FILE.ELT3" & vbCrLf, "OLD.HTM", "<HTML></HTML>")
        Dim output As String = Ui.Folder()
        Using ui As New Ui()
            ui.PickFolder(input)
            ui.PickFolder(output)
            RunDialog(Of JCL_htm)(ui, Function(m) m.Option_JCL, Sub(f)
                                                                  f.Option_HTTP.Checked = True
                                                                  f.Text_http.Text = "http://host/"
                                                                  f.Option_no_default.Checked = True
                                                                  f.Check_idx.CheckState = CheckState.Checked
                                                                  f.menu_in_JCLhtm.PerformClick()
                                                                  f.menu_out_JCLhtm.PerformClick()
                                                                  f.xqt_JCL_htm.PerformClick()
                                                              End Sub)
        End Using
        Dim job1 As String = Page(output, "JOB1.htm")
        ' With Option_HTTP, the link is the Text_http base, then the qualifier written with ＊, a
        ' backslash and ELT1.htm. The whole @ADD line is the link text.
        Assert.Contains("<A HREF=""http://host/QUAL＊FILE\ELT1.htm"" STYLE=""text-decoration:none;"">@ADD QUAL*FILE.ELT1  </A>", job1)
        ' @START *RUNF.ELT2 takes PROJ, the third field of @RUN, as its qualifier, which gives
        ' PROJ＊RUNF.
        Assert.Contains("<A HREF=""http://host/PROJ＊RUNF\ELT2.htm""", job1)
        ' @XQT gets no link, only the trailing spaces.
        Assert.Contains("@XQT PROG  " & vbCrLf, job1)
        ' Check_idx adds 00.htm, which links each job page into the IMG frame.
        Dim index As String = Page(output, "00.htm")
        Assert.Contains("<A HREF=""JOB1.htm"" TARGET=""IMG""", index)
        Assert.Contains("<A HREF=""JOB2.htm"" TARGET=""IMG""", index)
        ' The existing OLD.HTM is expected not to be listed.
        Assert.DoesNotContain("OLD", index)
        ' 00index.htm is the frame page that loads 00.htm.
        Assert.Contains("<FRAME SRC='00.htm'", Page(output, "00index.htm"))
    End Sub

    <Fact>
    Public Sub LA_result_gets_its_pages_and_the_run_results_theirs()
        ' LA.LOG's RUNA line names a run whose runstream RUNA.TXT sits in the same folder. RUNB
        ' has no runstream there.
        Dim input As String = Ui.Folder("LA.LOG", "Date: 2026-12-15" & vbCrLf & "0334:00.0   RUNA   ABC START" & vbCrLf & "0335:00.0   RUNB   XYZ" & vbCrLf,
                                        "RUNA.TXT", "@RUN RUNA" & vbCrLf & "@ADD Q*F.E" & vbCrLf)
        Using ui As New Ui()
            ' This action is set before RunDialog so that it is ready when the input menu opens
            ' fileio_f. Index 0 is LA.LOG, first of the sorted names.
            ui.OnShow(Of fileio_f)(Sub(f)
                                       f.Dirselect.Path = input
                                       f.Check_File.CheckState = CheckState.Checked
                                       f.Fileselect.SetSelected(0, True)
                                       f.commandok.PerformClick()
                                   End Sub)
            RunDialog(Of JCL_htm)(ui, Function(m) m.Option_JCL_rslt, Sub(f)
                                                                       f.Option_LA_and_rslt.Checked = True
                                                                       f.menu_in_JCLhtm.PerformClick()
                                                                       f.xqt_JCL_htm.PerformClick()
                                                                   End Sub)
        End Using
        ' Option_LA_and_rslt writes its LA pages into the input folder itself.
        Assert.Contains("<FRAME SRC=""01-LA.htm"" FRAMEBORDER=0>", Page(input, "01-LA-index-LA.htm"))
        Assert.Contains("LA index", Page(input, "01-LA.htm"))
        Dim la As String = Page(input, "LA.htm")
        ' The found run gets a page in a RUNHTM subfolder, and LA.htm opens it in a new window.
        Assert.Contains("<A HREF=""RUNHTM/RUNA.htm"" TARGET=""_blank""", la)
        Assert.Contains("0335:00.0   RUNB   XYZ", la)
        Assert.Contains("@ADD Q*F.E  ", Page(Path.Combine(input, "RUNHTM"), "RUNA.htm"))
        ' RUNHTM is expected to hold only its index pages and RUNA.htm, so RUNB gets no page.
        Assert.Equal({"00.htm", "00index.htm", "RUNA.htm"}, Directory.GetFiles(Path.Combine(input, "RUNHTM")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
    End Sub
End Class
