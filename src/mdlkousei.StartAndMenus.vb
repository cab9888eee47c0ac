Option Strict Off
Option Explicit On

Partial Friend Class mdlkousei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the working folder, builds the helper objects and file paths, reads the command line,
    ''' opens the log and loads the options. The program ends here if the options report an error,
    ''' or once a shortcut FUNC has run; otherwise the form is shown.
    ''' </summary>
    Private Sub mdlkousei_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Open_file_mdb and its siblings go back to start_dir before they open the .mdb.
        start_dir = My.Application.Info.DirectoryPath
        ' ChDir does not change the current drive, so ChDrive must come first for the ChDir to
        ' take effect when the program sits on another drive.
        ChDrive(start_dir)
        ChDir(start_dir)
        th = New NorberiaTxtHdl
        cls2200 = New Class2200
        clsVbrd = New ClassVbRD
        ' The program's own files sit in its folder, whatever folder a job has moved to.
        File_name_info = start_dir & "\COBplusEDIT.ini"
        File_name_log = start_dir & "\COBplusEDIT.log"
        File_name_err = start_dir & "\COBplusEDIT.err"
        File_name_color = start_dir & "\COLOR.ini"
        File_name_color_value = start_dir & "\COLORVALUE.ini"
        File_name_KINOU_ED = start_dir & "\KINOU_ED.txt"
        editdate = Now
        ' import1 is the eighth column of mdllist and reverse (see SQL_sel_ALL).
        DBimport_start_colum = 7
        ' A shortcut run: FUNC=<..> and the other keys, and the file dropped on it.
        Command_str = Command()
        COMMAND_FUNC = cmd_line_PHASE(Command_str, "FUNC=")
        PRODUCT_LEVEL = cmd_line_PHASE(Command_str, "LEVEL=")
        COMMAND_JumpExport = cmd_line_PHASE(Command_str, "JUMPEXPORT=")
        COMMAND_MSGID_define = cmd_line_PHASE(Command_str, "MSGIDDEF=")
        COMMAND_MSGID_val = cmd_line_PHASE(Command_str, "MSGID=")
        COMMAND_ELEMENT = cmd_line_PHASE(Command_str, "ELEMENT=")
        JCL_Default_project = cmd_line_PHASE(Command_str, "QUAL=")
        COMMAND_BAT = cmd_line_PHASE(Command_str, "BAT=")
        ' Each argument without "=" is taken as the input file, resolved against start_dir. With
        ' several such arguments the last one wins, since each overwrites index 0 and the count
        ' stays 1. For example, "C:\src\a.cbl" gives the folder C:\src and the list entry a.cbl.
        For Each arg As String In My.Application.CommandLineArgs
            If InStr(arg, "=") = 0 Then
                Fileio_in_path = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(arg))
                Fileio_in_list(0) = System.IO.Path.GetFileName(arg)
                Fileio_in_cnt = 1
            End If
        Next
        reOPEN_log()
        File1.Path = start_dir
        get_option()
        ' A non-zero PROG_ERR after get_option stops the program before the window or any FUNC
        ' run.
        If PROG_ERR <> 0 Then
            End
        End If
        ' A shortcut run does its one job and ends without showing the window.
        If COMMAND_FUNC <> "" Then
            Command_FUNC_run()
            End
        End If
    End Sub

    Private Sub Command_FUNC_run()
        ' The .mdb is the LEVEL's BATCH-MDB-FILE entry; where none is given, the run uses none.
        Dim mdb_msg As String = ""
        MDB_NAME = ""
        If BATCH_MDB_FILE_cnt > 0 Then mdb_msg = chk_idx_MDB_file(get_para_each_LEVEL(DF_BATCH_MDB_FILE))
        ' A non-empty message from chk_idx_MDB_file aborts the run before any FUNC is dispatched.
        If mdb_msg <> "" Then
            MsgBox(mdb_msg)
            Exit Sub
        End If
        ' Each branch sets the processing type, shows the form for that job, and calls its run
        ' handler directly with Me as sender, as if its button had been pressed.
        Select Case COMMAND_FUNC
            Case DF_CMD_FUNC_IACULL, DF_CMD_FUNC_JumpExport, DF_CMD_FUNC_MSGIDDEF, DF_CMD_FUNC_MSGID
                etc_TO_HTM()
            ' PLUS, MASM and SKEL share one path and one table.
            Case DF_CMD_FUNC_PLUS, DF_CMD_FUNC_MASM, DF_CMD_FUNC_SKEL
                LANG_PRCS_type = Def_lang_prcs_Plus_ext
                MDB_Internal = False
                MDB_tbl_NAME = df_mdllist
                My.Forms.prog_htm.Show()
                My.Forms.prog_htm.xqt_prog_htm_Click(Me, EventArgs.Empty)
            Case DF_CMD_FUNC_COBOL
                LANG_PRCS_type = Def_lang_prcs_cobol
                MDB_Internal = False
                MDB_tbl_NAME = df_mdllist
                My.Forms.CBL_htm.Show()
                My.Forms.CBL_htm.xqt_CBL_htm_Click(Me, EventArgs.Empty)
            Case DF_CMD_FUNC_JCL, DF_CMD_FUNC_JCLrslt, DF_CMD_FUNC_LAonly, DF_CMD_FUNC_LAtoo
                ' Only JCL itself moves the output to the runstream folder. The result, LAonly and
                ' LAtoo variants keep Fileio_out_path as it is. Neither branch sets MDB_Internal
                ' or MDB_tbl_NAME.
                If COMMAND_FUNC = DF_CMD_FUNC_JCL Then
                    LANG_PRCS_type = Def_lang_prcs_JCL
                    Fileio_out_path = Fileio_out_path_runstream
                Else
                    LANG_PRCS_type = Def_lang_prcs_JCL_RSLT
                End If
                My.Forms.JCL_htm.Show()
                My.Forms.JCL_htm.xqt_JCL_htm_Click(Me, EventArgs.Empty)
            Case Else
                ' An unknown FUNC is only reported; Load then ends the program anyway.
                MsgBox("FUNCパラメタ不正 FUNC=" & COMMAND_FUNC)
        End Select
    End Sub

    Private Sub menu_folder_SEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_folder_SEL.Click
        Fileio_which = "IN"
        My.Forms.fileio_f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Four menu items and buttons share this handler and all open the same modal dialog.
    ''' </summary>
    Private Sub menu_fille_SEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fille_SEL.Click, Cmd_extMDB_sel.Click, menu_mdb_make_1.Click, Cmd_SEL_FILE.Click
        My.Forms.fileio.ShowDialog()
    End Sub

    Private Sub Command_MSGREG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command_MSGREG.Click
        My.Forms.MSGREG.ShowDialog()
    End Sub

    Private Sub menu_ver_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_ver.Click
        ' The version shows all four parts of the assembly version.
        MsgBox(My.Application.Info.Title & "  Version " & My.Application.Info.Version.ToString())
    End Sub

    Private Sub menu_end_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_end.Click
        ' Closing raises FormClosed, where the open files are closed.
        Me.Close()
    End Sub

    ''' <summary>
    ''' FileClose with no arguments closes every file opened through FileOpen, not only the log.
    ''' </summary>
    Private Sub mdlkousei_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The log and the error file stay open from reOPEN_log until the program ends.
        FileClose()
    End Sub
End Class
