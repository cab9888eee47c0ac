''' <summary>
''' Checks what the main window's own controls do. The program-to-HTML button opens a different
''' dialog in a different mode for each selected option. Picking from the file list sets the
''' database name, and the make-mdb check shows or hides its frame. The file menu records the file
''' that was picked, and the version menu shows a message. Ui scopes answer the dialogs and collect
''' the message boxes, and the first two tests end by setting an option or check back to a fixed
''' state.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub Each_option_opens_its_dialog_in_its_mode()
        Dim main As mdlkousei = Ui.Program()
        Dim seen As New List(Of String)
        Using ui As New Ui()
            main.Option_plus_COMP.Checked = True
            ' Each OnShow handler is registered just before the click that shows its form; it
            ' records one value and closes the form so that PerformClick returns.
            ui.OnShow(Of prog_htm)(Sub(f)
                                       seen.Add(f.Text)
                                       f.Close()
                                   End Sub)
            main.prog_to_htm.PerformClick()
            main.Option_cobol.Checked = True
            ui.OnShow(Of CBL_htm)(Sub(f)
                                      ' The COBOL dialog is identified by the global
                                      ' LANG_PRCS_type, which is expected to read "cobol", not by
                                      ' a property of the form.
                                      seen.Add(LANG_PRCS_type)
                                      f.Close()
                                  End Sub)
            main.prog_to_htm.PerformClick()
            main.Option_JCL.Checked = True
            ui.OnShow(Of JCL_htm)(Sub(f)
                                      ' Both JCL options open the same JCL_htm form: the plain
                                      ' option is expected on tab 0 and the result option on tab
                                      ' 1.
                                      seen.Add(CStr(f.SSTab1.SelectedIndex))
                                      f.Close()
                                  End Sub)
            main.prog_to_htm.PerformClick()
            main.Option_JCL_rslt.Checked = True
            ui.OnShow(Of JCL_htm)(Sub(f)
                                      seen.Add(CStr(f.SSTab1.SelectedIndex))
                                      f.Close()
                                  End Sub)
            main.prog_to_htm.PerformClick()
        End Using
        Assert.Equal({"コンパイル結果編集", "cobol", "0", "1"}, seen.ToArray())
        main.Option_plus_ext.Checked = True
    End Sub

    <Fact>
    Public Sub Picking_an_mdb_sets_the_database_name()
        Dim main As mdlkousei = Ui.Program()
        ' The file is empty; the assertion is only about the name the list selection puts into
        ' MDB_NAME.
        File.WriteAllText(Path.Combine(start_dir, "pick.mdb"), "")
        main.File1.Path = start_dir
        main.File1.SelectedIndex = main.File1.Items.IndexOf("pick.mdb")
        Assert.Equal("pick.mdb", MDB_NAME)
        ' Frame_mdb_file follows the check both ways, and the test leaves the box checked.
        main.Check_make_mdb.CheckState = CheckState.Checked
        Assert.True(main.Frame_mdb_file.Visible)
        main.Check_make_mdb.CheckState = CheckState.Unchecked
        Assert.False(main.Frame_mdb_file.Visible)
        main.Check_make_mdb.CheckState = CheckState.Checked
    End Sub

    <Fact>
    Public Sub File_menu_picks_one_file()
        Dim dir As String = Ui.Folder("a.txt", "1", "SRC.PLS", "2")
        Dim main As mdlkousei = Ui.Program()
        Using ui As New Ui()
            ui.PickFile(dir, "SRC.PLS")
            ' After the pick, fileio_File_no_qual holds the name without its extension, and the
            ' current directory is expected to be start_dir again, not the folder that was browsed
            ' to.
            main.menu_fille_SEL.PerformClick()
        End Using
        Assert.Equal("SRC.PLS", fileio_File_name)
        Assert.Equal("SRC", fileio_File_no_qual)
        Assert.Equal(dir, fileio_File_dir)
        Assert.Equal(start_dir, CurDir())
    End Sub

    <Fact>
    Public Sub Version_menu_names_the_program_and_its_version()
        Dim main As mdlkousei = Ui.Program()
        Using ui As New Ui()
            main.menu_ver.PerformClick()
            ' The expected text is the product name, two spaces, then a four-part version.
            Assert.Equal({"COBplusEDIT  Version 1.0.0.0"}, ui.Messages.ToArray())
        End Using
    End Sub
End Class
