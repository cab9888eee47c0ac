''' <summary>
''' Runs an installed copy of COBplusEDIT.exe as its own process, the way a shortcut would, and
''' checks what it prints and the files it writes. Install copies the program into the folder from
''' Ui.Folder and rewrites its COBplusEDIT.ini with the test's KEY=value settings. Shortcut then
''' starts that copy under mono, using the folder as working directory, and returns the copy's
''' standard output. Where a test names an .mdb in BATCH-MDB-FILE, it fills that file in the install
''' folder before the run.
''' </summary>
Public Class CommandLineTests
    ''' <summary>A copy of the program in a folder of its own, its settings changed by the given KEY=value lines.</summary>
    Friend Shared Function Install(ParamArray settings As String()) As String
        Dim dir As String = Ui.Folder()
        ' Ui.Program is called before the loop reads start_dir. The extension test is
        ' case-sensitive, so a file ending in .EXE is not copied.
        Ui.Program()
        For Each f As String In Directory.GetFiles(start_dir)
            If {".exe", ".dll", ".ini", ".config"}.Contains(Path.GetExtension(f)) Then File.Copy(f, Path.Combine(dir, Path.GetFileName(f)))
        Next
        ' Each key keeps its "=", so "OUTF-PRG=out" gives "OUTF-PRG=". This stops a key from
        ' matching an ini line for a longer name that only begins with it.
        Dim keys As String() = settings.Select(Function(s) s.Split("="c)(0) & "=").ToArray()
        Dim ini As String = Path.Combine(dir, "COBplusEDIT.ini")
        ' ReadAllLines has read the whole ini before WriteAllLines reopens it. Lines starting with
        ' a key are dropped and the settings are appended, so each setting replaces the copied one
        ' instead of standing beside it.
        File.WriteAllLines(ini, File.ReadAllLines(ini).Where(Function(l) Not keys.Any(Function(k) l.StartsWith(k))).Concat(settings))
        Return dir
    End Function

    ''' <summary>Starts the installed program with args as a shortcut would, and returns what it printed.</summary>
    Private Shared Function Shortcut(dir As String, ParamArray args As String()) As String
        ' The executable and every argument are wrapped in double quotes, so a path with spaces
        ' reaches mono as one argument.
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(dir, "COBplusEDIT.exe") & """ " & String.Join(" ", args.Select(Function(a) """" & a & """"))) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = dir}
        Using p As Process = Process.Start(start)
            ' Output is read to its end before waiting, because waiting first could stall a child
            ' that has filled the redirected pipe.
            Dim output As String = p.StandardOutput.ReadToEnd()
            ' A run still going after 60 seconds is killed. The exit code must be 0 for the test
            ' to pass.
            If Not p.WaitForExit(60000) Then p.Kill()
            Assert.Equal(0, p.ExitCode)
            Return output
        End Using
    End Function

    <Fact>
    Public Sub PLUS_function_writes_the_page_into_the_shortcut_output_folder()
        Dim output As String = Ui.Folder()
        Dim input As String = Ui.Folder("CLSRC.PLS", "PROCEDURE MAINP EXPORTED 'MAINENT';" & vbCrLf & "BEGIN" & vbCrLf & "  CALLED;" & vbCrLf & "END;" & vbCrLf & "PROCEDURE CALLED;" & vbCrLf)
        Dim printed As String = Shortcut(Install("OUTF-PRG=" & output), "FUNC=<PLUS>", Path.Combine(input, "CLSRC.PLS"))
        Assert.Contains("<A HREF=""#CALLED""><font color=HOTPINK>CALLED</font></A>;", File.ReadAllText(Path.Combine(output, "CLSRC.htm")))
        ' The BROWSER line joins the folder and the page with a backslash, so the expected text is
        ' built the same way rather than with Path.Combine.
        Assert.Contains("BROWSER " & output & "\CLSRC.htm", printed)
    End Sub

    <Fact>
    Public Sub PLUS_function_links_a_call_to_the_other_elements_page_through_the_levels_mdb()
        Dim output As String = Ui.Folder()
        Dim dir As String = Install("OUTF-PRG=" & output, "MDB-HTM-PROG=USE", "BATCH-MDB-FILE=1,lvl.mdb")
        Ui.ModuleTable(Path.Combine(dir, "lvl.mdb"), {"CLMAIN", "MAINENT"}, {"ELTB", "ENTB"})
        ' SUBB is declared IMPORTED 'ENTB', so its call is expected to link to ELTB's page at
        ' ENTB. That link comes from the pairs written into lvl.mdb, not from an anchor in
        ' CLMAIN's own page.
        Dim input As String = Ui.Folder("CLMAIN.PLS", "PROCEDURE SUBB IMPORTED 'ENTB';" & vbCrLf & "PROCEDURE MAINP EXPORTED 'MAINENT';" & vbCrLf & "BEGIN" & vbCrLf & "  SUBB;" & vbCrLf & "END;" & vbCrLf)
        Shortcut(dir, "FUNC=<PLUS>", "LEVEL=<1>", Path.Combine(input, "CLMAIN.PLS"))
        Assert.Contains("  <A HREF=""ELTB.htm"">●</A><A HREF=""ELTB.htm#ENTB"">SUBB</A>; ", File.ReadAllText(Path.Combine(output, "CLMAIN.htm")))
    End Sub

    <Fact>
    Public Sub IACULL_function_writes_the_listing_page()
        Dim output As String = Ui.Folder()
        Dim input As String = Ui.Folder("CULL.TXT", "IACULL" & vbCrLf & "CULL MODELX" & vbCrLf & "ELTA 0120 0130V" & vbCrLf & "@END" & vbCrLf)
        Shortcut(Install("OUTF-PRG=" & output), "FUNC=<IACULL>", Path.Combine(input, "CULL.TXT"))
        Dim page As String = File.ReadAllText(Path.Combine(output, "CULL.htm"))
        Assert.Contains("<A HREF=""#LAST$$"">PLUS更新リンク</A>", page)
        ' Each number on the ELTA line gets its own link, anchored by the number and the element
        ' name. The trailing V stays in the link text, 0130V, but is left out of the anchor "0130
        ' ELTA".
        Assert.Contains("<A HREF=""#0120 ELTA"">0120</A>", page)
        Assert.Contains("<A HREF=""#0130 ELTA"">0130V</A>", page)
    End Sub

    <Fact>
    Public Sub JUMPEXPORT_function_asks_the_browser_for_the_page_of_the_exporting_element()
        Dim dir As String = Install("MDB-HTM-PROG=USE", "BATCH-MDB-FILE=1,jump.mdb", "HTTP-EXPORT-PATH=1,http://host/doc,htm")
        Ui.ModuleTable(Path.Combine(dir, "jump.mdb"), {"ELTB", "ENTB"})
        ' No source file is passed. The exporting element comes from jump.mdb alone, and the
        ' request joins the HTTP-EXPORT-PATH base, ELTB and the htm extension.
        Assert.Contains("BROWSER http://host/doc/ELTB.htm", Shortcut(dir, "FUNC=<JUMPEXPORT>", "JUMPEXPORT=<ENTB>"))
    End Sub

    <Fact>
    Public Sub MSGID_function_writes_the_message_file_from_both_tables()
        Dim dir As String = Install("MDB-HTM-PROG=USE", "BATCH-MDB-FILE=1,msgid.mdb")
        Ui.NewMdb(Path.Combine(dir, "msgid.mdb"))
        Create_MSG_mdb()
        Create_MSGID_mdb()
        ' Each open is closed again before the next open and before the program is started.
        MSG_Open_file_mdb("msgid")
        MSGID_insert("E0012", "ERRA", "MSGDEF", "NO")
        dbDatabase.Close()
        MSG_Open_file_mdb("msg")
        MSG_insert("E0012", "JPN", "ファイルがない", "XIS$COMUPRT")
        dbDatabase.Close()
        ' TEMP$MSG.TXT is expected in the install folder, which is the working directory. It
        ' combines the msgid row's DEFINE name and place with the msg row's text.
        Dim printed As String = Shortcut(dir, "FUNC=<MSGID>", "MSGID=<E0012>")
        Assert.Contains("EDITOR TEMP$MSG.TXT", printed)
        Dim text As String = File.ReadAllText(Path.Combine(dir, "TEMP$MSG.TXT"))
        Assert.Contains("DEFINE名=ERRA       DEFINE場所=MSGDEF", text)
        Assert.Contains("MSGID=E0012", text)
        Assert.Contains("ファイルがない", text)
    End Sub
End Class
