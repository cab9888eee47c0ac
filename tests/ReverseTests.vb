''' <summary>
''' Builds the reverse table of a fresh .mdb from one edit listing and checks that each exported
''' entry ends up with the elements that import it. The steps run in a fixed order: initialise the
''' database, make the module tables from the listing, then, on tab 5, create, insert and update the
''' reverse table.
''' </summary>
Public Class ReverseTests
    <Fact>
    Public Sub Reverse_row_of_a_called_module_lists_its_callers()
        ' ELTA and ELTB both import ENTC, which ELTC exports; after the update, ELTC's row is
        ' expected to list ELTA,ELTB and the other two rows no callers.
        Dim listing As String = Ui.Folder("ED.TXT",
            "@ED,R SRC.ELTA . PLS" & vbCrLf & "PROCEDURE A EXPORTED 'ENTA';" & vbCrLf & "PROCEDURE X IMPORTED 'ENTC';" & vbCrLf &
            "@ED,R SRC.ELTB . PLS" & vbCrLf & "PROCEDURE B EXPORTED 'ENTB';" & vbCrLf & "PROCEDURE X IMPORTED 'ENTC';" & vbCrLf &
            "@ED,R SRC.ELTC . PLS" & vbCrLf & "PROCEDURE C EXPORTED 'ENTC';" & vbCrLf)
        Dim main As mdlkousei = Ui.Program()
        Using ui As New Ui()
            main.Text_MDB.Text = "rvs" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".mdb"
            main.menu_mdb_init.PerformClick()
            ui.PickFile(listing, "ED.TXT")
            main.menu_mdb_make_1.PerformClick()
            main.menu_mdb_make_2.PerformClick()
            main.Frame_reverse.Visible = True          ' as the setting VISIBLE=FRAME_REVERSE shows it
            main.SSTab_main.SelectedIndex = 5
            main.Cmd_cre_tbl_rvs.PerformClick()
            main.Cmd_ins_tbl_rvs.PerformClick()
            main.Text_rvs_st.Text = "1"
            main.Cmd_upd_tbl_rvs.PerformClick()
            ui.Done()
            ' Skip(3) passes over the messages of the earlier steps; the insert reports 3 rows,
            ' one per element.
            Assert.Equal({"reverseに登録しました 件数=3", "reverse更新終了しました"}, ui.Messages.Skip(3).ToArray())
        End Using
        Assert.Equal({"ELTA|ENTA|", "ELTB|ENTB|", "ELTC|ENTC|ELTA,ELTB"}, ExternalMdbTests.Rows("reverse"))
    End Sub
End Class
