''' <summary>
''' Runs the main window's program-to-spreadsheet job from start to end and checks the saved sheet's
''' cell texts. MakeSheet queues answers on a Ui: the input folder pick, the output folder pick,
''' then the XLS_make form with either the VB or the PLUS option set. It then clicks the menu item,
''' and the Ui's timer answers each dialog as it shows. Cells reads the cells back from the file.
''' The PLUS test first writes a module table into a new .mdb, which the job reads to name each
''' imported procedure's module.
''' </summary>
Public Class XlsTests
    ''' <summary>Runs PLUS/VBプログラム TO XLS from the main window on the input folder.</summary>
    Private Shared Function MakeSheet(ui As Ui, input As String, vb As Boolean, Optional output As String = Nothing) As String
        If output Is Nothing Then output = Ui.Folder()
        Dim main As mdlkousei = Ui.Program()
        ' Each action goes to the first queued one of its form type, so the first fileio_f that
        ' shows gets the input folder and the second gets the output folder.
        ui.PickFolder(input)
        ui.PickFolder(output)
        ui.OnShow(Of XLS_make)(Sub(f)
                                   f.Option_XLS_vb.Checked = vb
                                   f.Option_XLS_2200.Checked = Not vb
                                   f.menu_xls_sel_folderin.PerformClick()
                                   f.menu_xls_sel_folderout.PerformClick()
                                   f.xls_makeDO.PerformClick()
                                   f.Close()
                               End Sub)
        main.prog_to_xls.Visible = True          ' as the setting VISIBLE=PROG_TO_XLS shows it
        main.prog_to_xls.PerformClick()
        ' Rethrows any failure inside an action first, so a broken dialog step is reported in
        ' place of a missing message.
        ui.Done()
        Assert.Contains("XLS作成終了しました", ui.Messages)
        Return output
    End Function

    ''' <summary>The saved sheet's cell texts, "|" between them.</summary>
    Private Shared Function Cells(sheet As String) As String
        ' Captures the text between each ss:Data tag and the next "<". An empty cell gives an
        ' empty part, as in "||".
        Return String.Join("|", Text.RegularExpressions.Regex.Matches(File.ReadAllText(sheet), "<ss:Data[^>]*>([^<]*)<").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value))
    End Function

    <Fact>
    Public Sub VB_project_gives_a_row_per_procedure()
        Dim input As String = Ui.Folder(
            "PRJ.vbp", "Form=Form1.frm" & vbCrLf & "Module=Module1; Module1.bas" & vbCrLf,
            "Form1.frm", "VERSION 5.00" & vbCrLf & "Begin VB.Form Form1" & vbCrLf &
                         "   Begin VB.CommandButton Command1" & vbCrLf & "      Caption         =   ""Execute""" & vbCrLf &
                         "   End" & vbCrLf & "End" & vbCrLf &
                         "Private Sub Command1_Click()" & vbCrLf & "    Calc 1" & vbCrLf & "End Sub" & vbCrLf,
            "Module1.bas", "Attribute VB_Name = ""Module1""" & vbCrLf &
                           "Public Function Calc(a As Integer) As Integer" & vbCrLf & "    ' adds one" & vbCrLf &
                           "    Calc = a + 1" & vbCrLf & "End Function" & vbCrLf)
        Using ui As New Ui()
            Dim sheet As String = Path.Combine(MakeSheet(ui, input, True), "PRJ.xls")
            ' The form's row takes the button caption as its description. The module's row takes
            ' the comment line under the header, leading spaces kept.
            Assert.Equal("NO|ファイル名|sub/function名|説明|1|Form1.frm|Command1_Click|Execute|2|Module1.bas|Calc|    ' adds one", Cells(sheet))
            Assert.Contains("#B4B4B4", File.ReadAllText(sheet))
            Dim blocked As String = Ui.Folder()
            ' A directory already holding the sheet's path makes the save fail, and the job
            ' reports that nothing was written.
            Directory.CreateDirectory(Path.Combine(blocked, "PRJ.xls"))          ' the sheet can't be saved there
            MakeSheet(ui, input, True, blocked)
            Assert.Contains("書き込みはされませんでした", ui.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PLUS_program_names_each_procedure_kind()
        Dim input As String = Ui.Folder(
            "MAINMOD.PLS", "PROCEDURE MAINP EXPORTED 'MAINENT';" & vbCrLf & "BEGIN" & vbCrLf & "  CALLED;" & vbCrLf & "END;" & vbCrLf &
                           """* inner step *" & vbCrLf & "PROCEDURE CALLED;" & vbCrLf & "BEGIN" & vbCrLf & "END;" & vbCrLf &
                           "PROCEDURE OTHERP IMPORTED 'OTHERENT';" & vbCrLf & "PROCEDURE TAILP" & vbCrLf)
        Ui.Program().Text_MDB.Text = Path.Combine(Ui.Folder(), "plus.mdb")
        Ui.ModuleTable(MDB_NAME, {"MAINMOD", "MAINENT"}, {"OTHERMOD", "OTHERENT"})
        para_MDB_HTM_PROG = "USE"
        MDB_tbl_NAME = Nothing          ' as after start: the job sets both itself
        MDB_HTM_USE = Nothing
        Try
            Using ui As New Ui()
                Dim sheet As String = Path.Combine(MakeSheet(ui, input, False), "MAINMOD.xls")
                ' MAINP is EXPORTED, so it is the parent. CALLED, after the quoted comment, is
                ' internal. OTHERP's entry OTHERENT maps to OTHERMOD through the table.
                Assert.Equal("NO|PROCEDURE名|タイプ（エレメント名）|説明|1|MAINP|親モジュール||2|CALLED|内部モジュール| INNER STEP|3|OTHERP|OTHERMOD||4|TAILP||", Cells(sheet))
            End Using
        Finally
            ' Runs even when an assertion fails, so later tests start with the setting empty.
            para_MDB_HTM_PROG = ""
        End Try
    End Sub
End Class
