''' <summary>
''' Checks what the input file dialog fileio_f leaves in the Fileio_ fields, reaching it through
''' prog_htm's input menu. PickInput sets up both dialog actions before clicking TO HTM. The
''' prog_htm action clicks the input menu, which brings up fileio_f and the test's own action, and
''' afterwards closes prog_htm.
''' </summary>
Public Class FileDialogTests
    ''' <summary>Opens fileio_f from prog_htm's 入力ファイル menu and runs pick in it.</summary>
    Private Shared Sub PickInput(ui As Ui, pick As Action(Of fileio_f))
        Dim main As mdlkousei = Ui.Program()
        main.Option_plus_ext.Checked = True
        ui.OnShow(Of prog_htm)(Sub(f)
                                   f.menu_in_prghtm.PerformClick()
                                   f.Close()
                               End Sub)
        ui.OnShow(Of fileio_f)(pick)
        main.prog_to_htm.PerformClick()
    End Sub

    <Fact>
    Public Sub Input_folder_gives_its_files_sorted()
        ' The dot-file is expected to be left out and the rest sorted ignoring case, so A.TXT
        ' comes before b.txt. noext still counts, just as the FileListBox pattern *.* takes names
        ' without a dot.
        Dim dir As String = Ui.Folder("b.txt", "1", "A.TXT", "2", "noext", "3", ".hidden", "4")
        Using ui As New Ui()
            PickInput(ui, Sub(f)
                              f.Dirselect.Path = dir
                              f.commandok.PerformClick()
                          End Sub)
        End Using
        Assert.Equal(dir, Fileio_in_path)
        Assert.Equal(3, Fileio_in_cnt)
        Assert.Equal({"A.TXT", "b.txt", "noext"}, Fileio_in_list.Take(3).ToArray())
    End Sub

    <Fact>
    Public Sub Ticked_file_choice_takes_only_the_selected_files()
        Dim dir As String = Ui.Folder("a.txt", "1", "b.txt", "2", "c.txt", "3")
        Using ui As New Ui()
            PickInput(ui, Sub(f)
                              f.Dirselect.Path = dir
                              f.Check_File.Checked = True
                              ' With Check_File ticked, only the selected index 2, c.txt, is
                              ' taken.
                              f.Fileselect.SetSelected(2, True)
                              f.commandok.PerformClick()
                          End Sub)
        End Using
        Assert.Equal(1, Fileio_in_cnt)
        Assert.Equal("c.txt", Fileio_in_list(0))
    End Sub

    <Fact>
    Public Sub Cancel_changes_nothing()
        Dim dir As String = Ui.Folder("a.txt", "1")
        Using ui As New Ui()
            PickInput(ui, Sub(f)
                              f.Dirselect.Path = dir
                              f.commandcancel.PerformClick()
                          End Sub)
        End Using
        ' Cancelling leaves the input path empty and the output count at 0.
        Assert.Equal("", Fileio_in_path)
        Assert.Equal(0, Fileio_out_cnt)
    End Sub
End Class
