''' <summary>
''' Builds tables of procedures and their calls in a new .mdb from PLUS, COBOL and VB sources,
''' working through the main window's program tabs. The tables are read back with
''' ExternalMdbTests.Rows, one pipe-joined string per row. Every test goes through ProgramTab, which
''' initialises the database on tab 0 and then moves to the tab it was asked for. On each tab the
''' order is pick the source, create the table, then insert. The table takes the source's name
''' without its extension, or the .vbp's name for VB. Later tests choose sources one after another,
''' across tabs and layouts, and check that nothing from an earlier source leaks into a later table.
''' </summary>
Public Class ProgramMdbTests
    ''' <summary>The main window on one program tab, with a new .mdb (holding mdllist) named.</summary>
    Private Shared Function ProgramTab(ui As Ui, tab As Integer) As mdlkousei
        Dim main As mdlkousei = Ui.Program()
        main.Frame_vb.Visible = True                  ' as the setting VISIBLE=FRAME_VB shows it
        ' menu_mdb_init runs while tab 0 is selected; only after that is the requested tab shown.
        main.SSTab_main.SelectedIndex = 0
        ' A random six-character suffix gives each test its own .mdb file.
        main.Text_MDB.Text = "int" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".mdb"
        main.menu_mdb_init.PerformClick()
        main.SSTab_main.SelectedIndex = tab
        Return main
    End Function

    <Fact>
    Public Sub PLUS_tab_stores_each_procedure_with_its_calls()
        ' MAINMOD has an exported procedure that calls a local one, while TAILMOD's last header is
        ' not closed.
        Dim dir As String = Ui.Folder("MAINMOD.PLS",
            "PROCEDURE MAINP EXPORTED 'MAINENT';" & vbCrLf & "BEGIN" & vbCrLf & "  CALLED;" & vbCrLf & "END;" & vbCrLf &
            "PROCEDURE CALLED;" & vbCrLf & "BEGIN" & vbCrLf & "END;" & vbCrLf,
            "TAILMOD.PLS", "PROCEDURE MAINT EXPORTED 'TENT';" & vbCrLf & "BEGIN" & vbCrLf & "  LAST;" & vbCrLf & "END;" & vbCrLf & "PROCEDURE LAST" & vbCrLf)
        Using ui As New Ui()
            Dim main As mdlkousei = ProgramTab(ui, 1)
            ui.PickFile(dir, "MAINMOD.PLS")
            main._Cmd_SEL_FILE_0.PerformClick()
            ' Create must come before insert, and the insert fills the table named after the file
            ' that was just picked.
            main._Cmd_intMDB_cre_0.PerformClick()
            main._Cmd_intMDB_insert_0.PerformClick()
            ui.Done()
            ' After the first collected message, the create and the insert each report the module
            ' name.
            Assert.Equal({"テーブルを作成しました MAINMOD", "テーブルに登録しました MAINMOD"}, ui.Messages.Skip(1).ToArray())
            ui.PickFile(dir, "TAILMOD.PLS")
            main._Cmd_SEL_FILE_0.PerformClick()
            main._Cmd_intMDB_cre_0.PerformClick()
            main._Cmd_intMDB_insert_0.PerformClick()
            ui.Done()
            Assert.Equal("内部エラーPROCEDURE LAST", ui.Messages(4))              ' a header that the file ends before its ";"
        End Using
        ' An exported procedure's row holds its name, its module and the procedures it calls. A
        ' procedure with no calls repeats its own name in the second field and leaves the last one
        ' empty. LAST is still stored even though its header was reported as an error.
        Assert.Equal({"MAINP|MAINMOD|CALLED", "CALLED|CALLED|"}, ExternalMdbTests.Rows("MAINMOD"))
        Assert.Equal({"MAINT|TAILMOD|LAST", "LAST|LAST|"}, ExternalMdbTests.Rows("TAILMOD"))
    End Sub

    <Fact>
    Public Sub COBOL_tab_stores_each_section_with_its_performs_and_calls()
        ' MAIN-RTN is expected to be stored as main_rtn, with its PERFORM and CALL targets joined
        ' by a comma in source order. MOVE SECTION-CNT inside P100 is not taken as a section
        ' header, so P100's row lists only OTHERPG.
        Dim dir As String = Ui.Folder("CBLPROG.COB",
            "       IDENTIFICATION DIVISION." & vbCrLf & "       PROGRAM-ID. CBLPROG." & vbCrLf &
            "       PROCEDURE DIVISION." & vbCrLf & "       MAIN-RTN SECTION." & vbCrLf &
            "           PERFORM P100." & vbCrLf & "           CALL 'SUBPGM'." & vbCrLf & "           STOP RUN." & vbCrLf &
            "       P100 SECTION." & vbCrLf & "           MOVE SECTION-CNT TO B." & vbCrLf & "           CALL 'OTHERPG'." & vbCrLf)
        Using ui As New Ui()
            Dim main As mdlkousei = ProgramTab(ui, 2)
            ui.PickFile(dir, "CBLPROG.COB")
            main._Cmd_SEL_FILE_1.PerformClick()
            main._Cmd_intMDB_cre_1.PerformClick()
            ' The create is clicked twice, yet the table is still expected to hold each section
            ' only once.
            main._Cmd_intMDB_cre_1.PerformClick()
            main._Cmd_intMDB_insert_1.PerformClick()
            ui.Done()
        End Using
        Assert.Equal({"main_rtn|CBLPROG|P100,SUBPGM", "P100|P100|OTHERPG"}, ExternalMdbTests.Rows("CBLPROG"))
    End Sub

    <Fact>
    Public Sub Sources_chosen_one_after_another_from_one_folder_each_fill_their_table()
        Dim dir As String = Ui.Folder(
            "ORDMAIN.PLS", "PROCEDURE MAINP EXPORTED 'MAINENT';" & vbCrLf & "BEGIN" & vbCrLf & "  CALLED;" & vbCrLf & "END;" & vbCrLf & "PROCEDURE CALLED;" & vbCrLf,
            "ORDCBL.COB", "       PROCEDURE DIVISION." & vbCrLf & "       MAIN-RTN SECTION." & vbCrLf & "           CALL 'SUBPGM'." & vbCrLf & "       P100 SECTION." & vbCrLf)
        Using ui As New Ui()
            Dim main As mdlkousei = ProgramTab(ui, 1)
            ' With nothing picked, the select and create are expected to give the
            ' ソースプログラムを選択してください message, and the next pick then goes through as usual.
            ui.OnShow(Of fileio)(Sub(f) f.commandok.PerformClick())      ' OK with no file picked
            main._Cmd_SEL_FILE_0.PerformClick()
            main._Cmd_intMDB_cre_0.PerformClick()
            ui.PickFile(dir, "ORDMAIN.PLS")
            main._Cmd_SEL_FILE_0.PerformClick()
            main._Cmd_intMDB_cre_0.PerformClick()
            main._Cmd_intMDB_insert_0.PerformClick()
            ' The COBOL source comes from the same folder right after the PLUS run, so its table
            ' shows whether anything from the PLUS run carries over.
            main.SSTab_main.SelectedIndex = 2
            ui.PickFile(dir, "ORDCBL.COB")                                ' the folder the dialog shows again
            main._Cmd_SEL_FILE_1.PerformClick()
            main._Cmd_intMDB_cre_1.PerformClick()
            main._Cmd_intMDB_insert_1.PerformClick()
            ui.Done()
            Assert.Equal("ソースプログラムを選択してください", ui.Messages(1))
        End Using
        Assert.Equal({"MAINP|ORDMAIN|CALLED", "CALLED|CALLED|"}, ExternalMdbTests.Rows("ORDMAIN"))
        ' ORDCBL has no PROGRAM-ID line, yet its first section's row still carries ORDCBL, the
        ' name of the file.
        Assert.Equal({"main_rtn|ORDCBL|SUBPGM", "P100|P100|"}, ExternalMdbTests.Rows("ORDCBL"))
    End Sub

    <Fact>
    Public Sub VB_tab_stores_each_procedure_of_the_project_with_its_calls()
        ' The project file lists only Form1.frm, yet Module1.bas is expected in the table as well;
        ' the folder is what gets picked.
        Dim dir As String = Ui.Folder(
            "PRJ.vbp", "Form=Form1.frm" & vbCrLf,
            "Form1.frm", "Private Sub Command1_Click()" & vbCrLf & "    Calc 1" & vbCrLf & "End Sub" & vbCrLf &
                         "Private Sub Command2_Click()" & vbCrLf & "    FastCalc 2" & vbCrLf & "End Sub" & vbCrLf,
            "Module1.bas", "Public Function Calc(a As Integer) As Integer" & vbCrLf & "    Calc = a + 1" & vbCrLf & "End Function" & vbCrLf)
        Using ui As New Ui()
            Dim main As mdlkousei = ProgramTab(ui, 3)
            ui.PickFolder(dir)
            main.Cmd_sel_vb.PerformClick()
            main._Cmd_intMDB_cre_2.PerformClick()
            main._Cmd_intMDB_insert_2.PerformClick()
            ui.Done()
        End Using
        ' Rows hold file, procedure and calls. Command1's call to Calc is stored as
        ' Form1.frm__Calc, while FastCalc, which no file defines, leaves Command2_Click with no
        ' calls.
        Assert.Equal({"Form1.frm|Command1_Click|Form1.frm__Calc", "Form1.frm|Command2_Click|", "Module1.bas|Calc|"}, ExternalMdbTests.Rows("PRJ"))
    End Sub

    <Fact>
    Public Sub COBOL_sources_and_listings_read_one_after_another_are_each_read_at_their_own_columns()
        Dim wide As String = Space(30)                               ' PROGRAM-ID at column 38
        ' WIDE.COB is shifted 30 columns, CBLPROG.COB is not, and the listing's lines are shifted
        ' 24 columns after an @ELT,L header. Each is expected to be read at its own columns, so
        ' the columns found for one source must not carry into the next.
        Dim dir As String = Ui.Folder("WIDE.COB", wide & "       IDENTIFICATION DIVISION." & vbCrLf & wide & "       PROGRAM-ID. WIDE." & vbCrLf & wide & "       PROCEDURE DIVISION." & vbCrLf &
            wide & "       W-RTN SECTION." & vbCrLf & wide & "           CALL 'SUBW'." & vbCrLf & wide & "       W100 SECTION." & vbCrLf,
            "CBLPROG.COB", "       PROGRAM-ID. CBLPROG." & vbCrLf & "       PROCEDURE DIVISION." & vbCrLf & "       MAIN-RTN SECTION." & vbCrLf &
            "           CALL 'SUBPGM'." & vbCrLf & "       P100 SECTION." & vbCrLf)
        Dim list As String = Ui.Folder("ELEMENTS.TXT", "CBLX COB" & vbCrLf)
        Dim listings As String = Ui.Folder("CBLX.COB", "@ELT,L QUAL*F.CBLX" & vbCrLf & "ELT  LISTING" & vbCrLf &
            Space(24) & "       PROGRAM-ID. CBLX." & vbCrLf & Space(24) & "           CALL 'SUBQ'." & vbCrLf)
        Using ui As New Ui()
            Dim main As mdlkousei = ProgramTab(ui, 2)
            ' cobolMdb runs the COBOL tab's pick, select, create and insert for one file of dir.
            Dim cobolMdb = Sub(source As String)
                               ui.PickFile(dir, source)
                               main._Cmd_SEL_FILE_1.PerformClick()
                               main._Cmd_intMDB_cre_1.PerformClick()
                               main._Cmd_intMDB_insert_1.PerformClick()
                           End Sub
            cobolMdb("WIDE.COB")
            main.Frame_mdb_ext.Visible = True                           ' then the 外部mdb tab
            main.Cmd_extMDB_sel2.Visible = True
            main.SSTab_main.SelectedIndex = 0
            ' ELEMENTS.TXT puts the element CBLX into mdllist, and the update from the listings
            ' folder adds SUBQ, the call found in CBLX.COB.
            ui.PickFile(list, "ELEMENTS.TXT")
            main.Cmd_extMDB_sel.PerformClick()
            main.Cmd_extMDB_insert.PerformClick()
            ui.PickFolder(listings)
            main.Cmd_extMDB_sel2.PerformClick()
            main.Cmd_extMDB_update.PerformClick()
            ' Back on the COBOL tab, CBLPROG at the standard columns must give the same rows it
            ' would give if read on its own.
            main.SSTab_main.SelectedIndex = 2
            cobolMdb("CBLPROG.COB")
            ui.Done()
        End Using
        Assert.Equal({"main_rtn|WIDE|SUBW", "W100|W100|"}, ExternalMdbTests.Rows("WIDE"))
        Assert.Equal({"CBLX|CBLX|SUBQ"}, ExternalMdbTests.Rows("mdllist"))
        Assert.Equal({"main_rtn|CBLPROG|SUBPGM", "P100|P100|"}, ExternalMdbTests.Rows("CBLPROG"))
    End Sub
End Class
