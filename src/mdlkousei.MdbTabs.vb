Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class mdlkousei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' What every MDB job sets before the MDB_IF routines run: the .mdb of the MDB field (relative
    ''' to the program folder), the column sizes by LANG_PRCS_type, no task type left from an
    ''' earlier job, and a fresh log. False, with a message, when no MDB file is named, or when
    ''' the named one does not exist and the job does not create it.
    ''' </summary>
    Private Function MDB_job_start(ByRef lang As String, ByRef internal As Boolean, Optional ByVal new_file As Boolean = False) As Boolean
        If MDB_NAME = "" Or InStr(MDB_NAME, "*") <> 0 Then
            MsgBox("MDBファイル名を指定してください")
            Return False
        End If
        ChDrive(start_dir)
        ChDir(start_dir)
        If Not new_file And Dir(MDB_NAME) = "" Then
            MsgBox("MDBファイルのオープンに失敗しました" & MDB_NAME)
            Return False
        End If
        LANG_PRCS_type = lang
        cls2200.TASK_TYPE = ""
        MDB_Internal = internal
        File_name_mdb = MDB_NAME
        Call reOPEN_log()
        Return True
    End Function

    Private Sub menu_mdb_init_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_mdb_init.Click
        If Not MDB_job_start(Def_lang_prcs_Plus_ext, False, True) Then Exit Sub
        ' CreateDatabase fails on an existing file, and Create_mdb's error handler ends the program.
        If Dir(File_name_mdb) <> "" Then
            MsgBox("MDBファイルは既に存在します " & File_name_mdb)
            Exit Sub
        End If
        Create_mdb("", df_mdllist)
        MsgBox("MDBを作成しました " & File_name_mdb)
    End Sub

    Private Sub Cmd_extMDB_cre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_extMDB_cre.Click
        If Not MDB_job_start(Def_lang_prcs_Plus_ext, False) Then Exit Sub
        If Find_Table_mdb(df_mdllist) Then
            MsgBox("テーブルは既に存在します " & df_mdllist)
            Exit Sub
        End If
        Create_mdb("tblonly", df_mdllist)
        MsgBox("テーブルを作成しました " & df_mdllist)
    End Sub

    ''' <summary>Fills mdllist from the chosen file with the given reader (xqt_plus_ext or xqt_plus_ext_2).</summary>
    Private Sub MDB_ext_insert(ByVal reader As System.Action)
        If Not MDB_job_start(Def_lang_prcs_Plus_ext, False) Then Exit Sub
        If fileio_File_name = "" Or InStr(fileio_File_name, "*") <> 0 Then
            MsgBox("ファイルを選択してください")
            Exit Sub
        End If
        MDB_tbl_NAME = df_mdllist
        Open_file_mdb(df_mdllist)
        Open_file_txt()
        reader()
        FileClose(Filenum)
        dbDatabase.Close()
        MsgBox("MDBテーブル設定終了しました")
    End Sub

    Private Sub Cmd_extMDB_insert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_extMDB_insert.Click, menu_mdb_make2_2.Click
        MDB_ext_insert(AddressOf xqt_plus_ext_2)
    End Sub

    Private Sub menu_mdb_make_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_mdb_make_2.Click
        MDB_ext_insert(AddressOf xqt_plus_ext)
    End Sub

    Private Sub Cmd_extMDB_sel2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_extMDB_sel2.Click
        If Option_ext_some.Checked Then
            fileio_f_Check_File_Value = 1
            fileio_f_Check_File_enabled = 1
        End If
        Fileio_which = "IN"
        My.Forms.fileio_f.ShowDialog()
    End Sub

    Private Sub Option_ext_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_ext_all.CheckedChanged, Option_ext_some.CheckedChanged, Option_ext_st.CheckedChanged
        Text_ext_st.Enabled = Option_ext_st.Checked
    End Sub

    ''' <summary>
    ''' For each chosen listing: its element key as prog_htm derives it from the file name, the
    ''' type registered for it, then its export and imports written into its mdllist row.
    ''' </summary>
    Private Sub Cmd_extMDB_update_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_extMDB_update.Click, menu_mdb_make2_4.Click
        Dim i As Integer
        Dim found As Short
        Dim wk_name As String = ""
        Dim wk_kaku As String = ""
        Dim pos As Short

        If Not MDB_job_start(Def_lang_prcs_Plus_ext, False) Then Exit Sub
        If Fileio_in_path = "" Or Fileio_in_cnt = 0 Then
            MsgBox("入力ファイルを選択してください")
            Exit Sub
        End If
        MDB_tbl_NAME = df_mdllist
        Open_file_mdb(df_mdllist)
        For i = 0 To Fileio_in_cnt - 1
            th.Phase_file_name(Fileio_in_list(i), wk_name, wk_kaku)
            pos = InStr(wk_name, "[")
            If pos <> 0 And InStr(wk_name, "]") <> 0 Then
                wk_name = VB.Left(wk_name, pos - 1)
            End If
            th.Text_chg(wk_name, Element_name, ".", "/")
            If Option_ext_st.Checked And UCase(Element_name) < UCase(Trim(Text_ext_st.Text)) Then
                Continue For
            End If
            Element_type = SQL_sel_by_element(Element_name, "setumei", found)
            If found = 0 Then
                PrintLine(Filenum_err, "MDB未登録エレメント " & Element_name & " FILE=" & Fileio_in_list(i))
                Continue For
            End If
            Filenum = FreeFile()
            FileOpen(Filenum, Fileio_in_path & "\" & Fileio_in_list(i), OpenMode.Input)
            read_procedure_FOR_mdb_update(Element_name)
            FileClose(Filenum)
            Export_name = Export_name_hairetu(0)
            Update_mdb("")
        Next
        dbDatabase.Close()
        MsgBox("MDBテーブル更新終了しました")
    End Sub

    ''' <summary>Reports the exports that more than one mdllist row holds.</summary>
    Private Sub menu_mdb_edit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_mdb_edit.Click
        Dim eof_flg As Short
        Dim first_flg As Short = 1
        Dim holders As New System.Collections.Generic.Dictionary(Of String, String)
        Dim dup_cnt As Integer

        If Not MDB_job_start(Def_lang_prcs_Plus_ext, False) Then Exit Sub
        Open_file_mdb(df_mdllist)
        Do
            SQL_sel_ALL(df_mdllist, first_flg, "", eof_flg)
            first_flg = 0
            If eof_flg = 1 Then Exit Do
            If Trim(Select_export_name) = "" Then Continue Do
            If holders.ContainsKey(Select_export_name) Then
                PrintLine(Filenum_err, "export重複 " & Select_export_name & " : " & holders(Select_export_name) & " " & Select_elt_name)
                dup_cnt = dup_cnt + 1
            Else
                holders.Add(Select_export_name, Select_elt_name)
            End If
        Loop
        dbDatabase.Close()
        MsgBox("export重複件数=" & dup_cnt & "  " & File_name_err)
    End Sub

    Private Sub Cmd_sel_vb_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_sel_vb.Click
        Dim i As Integer
        Dim wk_name As String = ""
        Dim wk_kaku As String = ""

        Fileio_which = "IN"
        My.Forms.fileio_f.ShowDialog()
        ' The VB table is named after the folder's project file.
        vb_vbp_name = ""
        For i = 0 To Fileio_in_cnt - 1
            th.Phase_file_name(Fileio_in_list(i), wk_name, wk_kaku)
            If LCase(wk_kaku) = "vbp" Then
                vb_vbp_name = wk_name
            End If
        Next
    End Sub

    ''' <summary>
    ''' The PLUSmdb (0), COBOLmdb (1) and VBmdb (2) tabs keep the chosen program's procedures in a
    ''' table of its own name. False, with a message, when no source or no MDB file is chosen.
    ''' </summary>
    Private Function MDB_int_start(ByRef index As Short) As Boolean
        Dim lang() As String = {Def_lang_prcs_Plus_int, Def_lang_prcs_cobol, Def_lang_prcs_vb}
        If index = 2 Then
            MDB_tbl_NAME = vb_vbp_name
        Else
            MDB_tbl_NAME = fileio_File_no_qual
        End If
        If MDB_tbl_NAME = "" Or InStr(MDB_tbl_NAME, "*") <> 0 Then
            MsgBox("ソースプログラムを選択してください")
            Return False
        End If
        If Not MDB_job_start(lang(index), True) Then Return False
        ' Values the routines read for their first row, left over from earlier jobs.
        Element_type = ""
        Element_EMBM = ""
        Export_name_cnt = 1
        cls2200.root_PLUS_procedure_cnt = 0
        Return True
    End Function

    Private Sub Cmd_intMDB_cre_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_intMDB_cre.Click
        If Not MDB_int_start(Cmd_intMDB_cre.GetIndex(eventSender)) Then Exit Sub
        If Find_Table_mdb(MDB_tbl_NAME) Then
            DROP_mdb(MDB_tbl_NAME)
        End If
        Create_mdb("tblonly", MDB_tbl_NAME)
        MsgBox("テーブルを作成しました " & MDB_tbl_NAME)
    End Sub

    Private Sub Cmd_intMDB_insert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_intMDB_insert.Click
        Dim index As Short = Cmd_intMDB_insert.GetIndex(eventSender)
        If Not MDB_int_start(index) Then Exit Sub
        If index = 2 Then
            VB_mdb_make()
        Else
            ' Both routines read the open source first, then reopen it for their second pass.
            Open_file_mdb(MDB_tbl_NAME)
            Open_file_txt()
            If index = 0 Then
                xqt_plus_int_mdb()
            Else
                xqt_COBOL_mdb()
            End If
            FileClose(Filenum)
        End If
        dbDatabase.Close()
        MsgBox("テーブルに登録しました " & MDB_tbl_NAME)
    End Sub

    Private Sub Cmd_cre_tbl_rvs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_cre_tbl_rvs.Click
        If Not MDB_job_start(Def_lang_prcs_Reverse, False) Then Exit Sub
        If Find_Table_mdb(df_RVS) Then
            DROP_mdb(df_RVS)
        End If
        Create_RVS_mdb()
        MsgBox("テーブルを作成しました " & df_RVS)
    End Sub

    Private Sub Cmd_ins_tbl_rvs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_ins_tbl_rvs.Click
        Dim eof_flg As Short
        Dim first_flg As Short = 1
        Dim cnt As Integer

        If Not MDB_job_start(Def_lang_prcs_Reverse, False) Then Exit Sub
        Open_file_mdb(df_mdllist)
        Open_file_RVS_mdb(0)
        Do
            SQL_sel_ALL(df_mdllist, first_flg, "", eof_flg)
            first_flg = 0
            If eof_flg = 1 Then Exit Do
            Insert_RVS_mdb()
            cnt = cnt + 1
        Loop
        dbDatabase.Close()
        MsgBox("reverseに登録しました 件数=" & cnt)
    End Sub

    ''' <summary>
    ''' For each reverse row from the restart number on, the elements of the mdllist rows that
    ''' import its export go into its import columns (Update_RVS_mdb reads Import_hairetu as them).
    ''' </summary>
    Private Sub Cmd_upd_tbl_rvs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_upd_tbl_rvs.Click
        Dim eof_flg As Short
        Dim first_flg As Short
        Dim i, j As Integer
        Dim start_no As Integer
        Dim callers As New System.Collections.Generic.List(Of String())
        Dim rows As New System.Collections.Generic.List(Of String())

        If Not MDB_job_start(Def_lang_prcs_Reverse, False) Then Exit Sub
        start_no = Val(Text_rvs_st.Text)
        If start_no < 1 Then start_no = 1
        Open_file_mdb(df_mdllist)
        ' SQL_sel_ALL keeps one cursor, so each table is read in a pass of its own.
        first_flg = 1
        Do
            SQL_sel_ALL(df_mdllist, first_flg, "", eof_flg)
            first_flg = 0
            If eof_flg = 1 Then Exit Do
            Dim caller(Select_import_cnt) As String
            caller(0) = Trim(Select_elt_name)
            For j = 0 To Select_import_cnt - 1
                caller(j + 1) = Trim(Select_import_name(j))
            Next
            callers.Add(caller)
        Loop
        first_flg = 1
        Do
            SQL_sel_ALL(df_RVS, first_flg, "", eof_flg)
            first_flg = 0
            If eof_flg = 1 Then Exit Do
            rows.Add(New String() {Select_elt_name, Select_export_name})
        Loop
        For i = start_no - 1 To rows.Count - 1
            Element_name = rows(i)(0)
            Export_name = rows(i)(1)
            If Trim(Export_name) = "" Then Continue For
            Import_cnt = 0
            For Each caller As String() In callers
                If Array.IndexOf(caller, Trim(Export_name), 1) > 0 Then
                    Import_hairetu(Import_cnt) = caller(0)
                    Import_cnt = Import_cnt + 1
                End If
            Next
            Update_RVS_mdb(df_RVS)
        Next
        dbDatabase.Close()
        MsgBox("reverse更新終了しました")
    End Sub
End Class
