''' <summary>
''' Drives the main window's 外部mdb controls by clicking them: creating a table, filling element
''' names from a list file, then filling exports and imports from listings. Each ui.PickFile or
''' ui.PickFolder call is made before the click whose dialog uses it, and ui.Done comes before
''' ui.Messages is read. Rows reads the table back through the program's own SQL_sel_ALL, so the
''' checks see what the program itself would select.
''' </summary>
Public Class ExternalMdbTests
    ''' <summary>The main window with the 外部mdb tab shown as the setting MDB-MAKE=EXTERNAL shows it, and a new .mdb named.</summary>
    Private Shared Function ExternalTab() As mdlkousei
        Dim main As mdlkousei = Ui.Program()
        main.Frame_mdb_ext.Visible = True
        main.Cmd_extMDB_sel2.Visible = True
        main.SSTab_main.SelectedIndex = 0
        ' The name changes on every run, for example ext3f9a1c.mdb, so no test meets a file that
        ' an earlier test created.
        main.Text_MDB.Text = "ext" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".mdb"
        Return main
    End Function

    ''' <summary>Each mdllist row as "element|export|import1,import2...", read by the program's SQL_sel_ALL.</summary>
    Friend Shared Function Rows(table As String) As String()
        Dim list As New List(Of String)
        Dim eof As Short
        ' File_name_mdb is pointed at MDB_NAME before Open_file_mdb, which is given only the table
        ' name.
        File_name_mdb = MDB_NAME
        Open_file_mdb(table)
        ' A first argument of 1 fetches the first row and 0 the next one. The loop ends when eof
        ' becomes nonzero.
        SQL_sel_ALL(table, 1, "", eof)
        Do While eof = 0
            ' Only the first Select_import_cnt entries are joined, since the array may be longer.
            ' An example row is "ELTA|ENTA|ENTB,ENTC".
            list.Add(Trim(Select_elt_name) & "|" & Trim(Select_export_name) & "|" & String.Join(",", Select_import_name.Take(Select_import_cnt)))
            SQL_sel_ALL(table, 0, "", eof)
        Loop
        dbDatabase.Close()
        Return list.ToArray()
    End Function

    <Fact>
    Public Sub Created_table_is_filled_from_an_element_list_then_from_listings()
        Dim main As mdlkousei = ExternalTab()
        ' The blank middle line of the list is expected to add no row.
        Dim list As String = Ui.Folder("ELEMENTS.TXT", "ELTA PLS" & vbCrLf & vbCrLf & "ELTB PLS" & vbCrLf)
        Dim listings As String = Ui.Folder(
            "ELTA.PLS", "PROCEDURE MAINA EXPORTED 'ENTA';" & vbCrLf & "BEGIN" & vbCrLf & "END;" & vbCrLf &
                        "PROCEDURE SUBB IMPORTED 'ENTB';" & vbCrLf & "PROCEDURE SUBC IMPORTED 'ENTC';" & vbCrLf,
            "ELTB.PLS", "PROCEDURE MAINB EXPORTED 'ENTB';" & vbCrLf & "PROCEDURE SUBD" & vbCrLf,
            "NEW.PLS", "PROCEDURE MAINN EXPORTED 'ENTN';" & vbCrLf)
        Using ui As New Ui()
            main.menu_mdb_init.PerformClick()
            ' The first click creates the .mdb. The second is expected to report that it already
            ' exists, as the first two messages checked below show.
            main.menu_mdb_init.PerformClick()
            ui.PickFile(list, "ELEMENTS.TXT")
            main.Cmd_extMDB_sel.PerformClick()
            main.Cmd_extMDB_insert.PerformClick()
            ' Insert is clicked twice, yet the table is expected to hold only the two elements
            ' once each.
            main.Cmd_extMDB_insert.PerformClick()
            Assert.Equal({"ELTA||", "ELTB||"}, Rows("mdllist"))
            ui.PickFolder(listings)
            main.Cmd_extMDB_sel2.PerformClick()
            main.Option_ext_st.Checked = True       ' update tbl再開始エレメント: files before ELTB are skipped
            main.Text_ext_st.Text = "eltb"
            main.Cmd_extMDB_update.PerformClick()
            ' Restarting at "eltb" (lower case) is expected to fill ELTB's export ENTB and leave
            ' ELTA empty.
            Assert.Equal({"ELTA||", "ELTB|ENTB|"}, Rows("mdllist"))
            main.Option_ext_all.Checked = True
            ' The all-files run fills ELTA with ENTA and the imports ENTB and ENTC. NEW.PLS is not
            ' in the list and adds no row, and ELTB's SUBD line, with no IMPORTED, adds no import.
            main.Cmd_extMDB_update.PerformClick()
            ui.Done()
            ' Only the text before the first space of each message is compared, since the messages
            ' go on after it.
            Assert.Equal({"MDBを作成しました", "MDBファイルは既に存在します"}, ui.Messages.Take(2).Select(Function(m) m.Split(" "c)(0)).ToArray())
            Assert.Contains("MDBテーブル更新終了しました", ui.Messages)
        End Using
        Assert.Equal({"ELTA|ENTA|ENTB,ENTC", "ELTB|ENTB|"}, Rows("mdllist"))
    End Sub

    <Fact>
    Public Sub Older_listing_path_after_an_update_reads_a_MASM_export_as_a_fresh_run_does()
        Dim main As mdlkousei = ExternalTab()
        Dim list As String = Ui.Folder("ELEMENTS.TXT", "ELTA PLS" & vbCrLf,
            "ED.TXT", "@ED,R SRC.ASM1 . MASM" & vbCrLf & "E1 OM$ENTRY $EXPORT 'ASM1'" & vbCrLf)
        Dim listings As String = Ui.Folder("ELTA.PLS", "@ELT,L QUAL*F.ELTA" & vbCrLf & "ELT  LISTING" & vbCrLf)
        Using ui As New Ui()
            main.Cmd_extMDB_cre.PerformClick()                        ' no such .mdb yet
            main.menu_mdb_init.PerformClick()
            ui.PickFile(list, "ELEMENTS.TXT")
            main.Cmd_extMDB_sel.PerformClick()
            main.Cmd_extMDB_insert.PerformClick()
            ui.PickFolder(listings)
            main.Cmd_extMDB_sel2.PerformClick()
            ' After the listing-folder update, the make menus read ED.TXT. Its MASM block with
            ' $EXPORT 'ASM1' is expected to add ASM1 as a row that exports ASM1.
            main.Cmd_extMDB_update.PerformClick()
            ui.PickFile(list, "ED.TXT")
            main.menu_mdb_make_1.PerformClick()
            main.menu_mdb_make_2.PerformClick()
            ui.Done()
            ' Clicking create while no such .mdb exists is expected to give the first message: an
            ' open failure followed by MDB_NAME.
            Assert.Equal("MDBファイルのオープンに失敗しました" & MDB_NAME, ui.Messages(0))
        End Using
        Assert.Equal({"ELTA||", "ASM1|ASM1|"}, Rows("mdllist"))
    End Sub

    <Fact>
    Public Sub Older_listing_path_stores_elements_with_their_exports_and_imports()
        Dim main As mdlkousei = ExternalTab()
        Dim listing As String = Ui.Folder("ED.TXT",
            "@ED,R SRC.ELTA . PLS" & vbCrLf & "PROCEDURE MAINA EXPORTED 'ENTA';" & vbCrLf & "PROCEDURE SUBB IMPORTED 'ENTB';" & vbCrLf &
            "@ED,R SRC.ELTB . PLS" & vbCrLf & "PROCEDURE MAINB EXPORTED 'ENTA';" & vbCrLf)
        Using ui As New Ui()
            main.menu_mdb_init.PerformClick()
            ui.PickFile(listing, "ED.TXT")
            main.menu_mdb_make_1.PerformClick()
            main.menu_mdb_make_2.PerformClick()
            ' ELTB exports ENTA as ELTA does, and both rows are stored as given. menu_mdb_edit
            ' then reports one export duplicate along with File_name_err.
            Assert.Equal({"ELTA|ENTA|ENTB", "ELTB|ENTA|"}, Rows("mdllist"))
            main.menu_mdb_edit.PerformClick()
            ui.Done()
            Assert.Contains("export重複件数=1  " & File_name_err, ui.Messages)
        End Using
    End Sub
End Class
