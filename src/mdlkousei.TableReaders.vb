' Reads source listings line by line and turns each listing into database records, one per
' element, holding the element's exported name and the names it calls or imports. Every reader
' fills the same shared fields (Element_name, Element_type, Export_name, Import_hairetu with
' Import_cnt) and then calls Insert_mdb or Update_mdb_by_eltexp, so those fields must be set
' before each write. VB_mdb_make makes two passes over the VB files: one registers procedures and
' the other adds their calls. The procedural and COBOL readers expect Filenum to be open already.
' They scan the file once, then reopen it with Open_file_txt for a second pass that writes
' records.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Class mdlkousei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Second VB pass. Collects the calls made inside each procedure and writes them through
    ''' Update_mdb_by_eltexp when the next procedure header appears or the file ends. The result is
    ''' always an empty string.
    ''' </summary>
    Function VB_sub_SF(ByRef IN_FILE As String, ByRef WK_FILE As String, ByRef WK_KAKU As String) As String

        Dim proc_name As String
        Dim event_flg As Short
        Dim pubpri As String
        Dim proc_idx As Integer
        Dim cnt As Integer ' cnt
        Dim rec As String

        VB_sub_SF = ""

        File_name = IN_FILE

        Filenum = FreeFile
        FileOpen(Filenum, Fileio_in_path & "\" & File_name, OpenMode.Input)
        Element_name = IN_FILE


        cnt = 0

        Import_cnt = 0
        Export_name = ""
        Do Until EOF(Filenum)
            rec = LineInput(Filenum)


            rec = rec & " "

            ' The "read" mode is used here, while VB_root_SF uses "make" on the same lines.
            proc_name = clsVbrd.get_VBsubfunc_name("read", rec, IN_FILE, pubpri, event_flg, proc_idx)

            If proc_name <> "" Then
                ' A new header closes the previous procedure. Its calls are written only if it
                ' made at least one, so a procedure with no calls gets no update here.
                If Export_name <> "" And Import_cnt <> 0 Then
                    Export_name_cnt = 1
                    ' pubpri is the value returned for the header line just read, not for the
                    ' procedure being flushed.
                    Element_type = pubpri
                    Update_mdb_by_eltexp("")
                    Import_cnt = 0
                End If
                Export_name = proc_name
            Else
                ' Calls are stored qualified by the source file, so a call to Bar inside a.bas
                ' becomes "a.bas__Bar". A name equal to the current procedure's own name is not
                ' recorded.
                Dim impname As String = clsVbrd.get_VBleaf_subfunc_name(rec, IN_FILE)
                If impname <> "" And impname <> Export_name Then
                    Import_hairetu(Import_cnt) = IN_FILE & "__" & impname
                    Import_cnt = Import_cnt + 1
                End If
            End If

        Loop

        ' Flushes the last procedure, because no later header will trigger the write.
        If Export_name <> "" And Import_cnt <> 0 Then
            Export_name_cnt = 1
            Element_type = pubpri
            Update_mdb_by_eltexp("")
        End If

        FileClose(Filenum)

    End Function

    ''' <summary>
    ''' Builds the VB tables. It first registers every procedure of each frm, bas and cls file, then
    ''' makes a second full pass to attach calls. The second pass starts only after all files have
    ''' been through the first.
    ''' </summary>
    Sub VB_mdb_make()

        Dim junk As String

        Dim I As Integer
        Dim WK_sf As String
        Dim base_name, WK_kaku As String

        Dim fld_value As String
        clsVbrd.root_SubFunc_cnt = 0
        clsVbrd.VB_event_cnt = 0

        ' Opens the MDB_tbl_NAME table that both passes below write into.
        Open_file_mdb(MDB_tbl_NAME)

        For I = 0 To Fileio_in_cnt - 1

            ' The extension comes back from th.Phase_file_name and is lowercased, so "FRM" and
            ' "frm" are handled alike. Files with other extensions are skipped in both passes.
            junk = th.Phase_file_name(Fileio_in_list(I), base_name, WK_kaku)
            WK_kaku = LCase(WK_kaku)
            If WK_kaku = "frm" Or WK_kaku = "bas" Or WK_kaku = "cls" Then
                WK_sf = VB_root_SF(Fileio_in_list(I), base_name, WK_kaku)
            End If

        Next


        For I = 0 To Fileio_in_cnt - 1

            junk = th.Phase_file_name(Fileio_in_list(I), base_name, WK_kaku)
            WK_kaku = LCase(WK_kaku)
            If WK_kaku = "frm" Or WK_kaku = "bas" Or WK_kaku = "cls" Then
                WK_sf = VB_sub_SF(Fileio_in_list(I), base_name, WK_kaku)
            End If

        Next

    End Sub

    ''' <summary>
    ''' First VB pass. Writes one record per procedure header found in the file, each with an empty
    ''' import list, and logs each procedure name.
    ''' </summary>
    Function VB_root_SF(ByRef IN_FILE As String, ByRef WK_FILE As String, ByRef WK_KAKU As String) As String

        Dim proc_name As String
        Dim event_flg As Short
        Dim pubpri As String
        Dim proc_idx As Integer

        Dim cnt As Integer ' cnt
        Dim rec As String
        Dim impname As String
        Dim WK_sel_s As String
        Dim WK_sel_flg As Short


        VB_root_SF = ""

        File_name = IN_FILE

        Filenum = FreeFile
        FileOpen(Filenum, Fileio_in_path & "\" & File_name, OpenMode.Input)

        Element_name = IN_FILE
        ' If records for this file are already present, they are deleted first, so re-reading a
        ' file replaces its entries rather than adding to them.
        WK_sel_s = SQL_sel_by_element(IN_FILE, "setumei", WK_sel_flg)
        If WK_sel_flg = 1 Then ' すでに登録されている !!
            Element_name = IN_FILE
            Delete_REC_mdb()
        End If

        cnt = 0


        Do Until EOF(Filenum)
            rec = LineInput(Filenum)


            rec = rec & " "
            cnt = cnt + 1

            proc_name = clsVbrd.get_VBsubfunc_name("make", rec, IN_FILE, pubpri, event_flg, proc_idx)


            If proc_name <> "" Then

                Export_name = Trim(proc_name)
                Element_type = pubpri
                Export_name_cnt = 1
                ' Import_cnt is reset so the insert carries no calls; calls are attached later by
                ' VB_sub_SF.
                Import_cnt = 0
                Insert_mdb()
                PrintLine(Filenum_log, "vb_root_SF: procedure=" & proc_name)

            End If


        Loop

        FileClose(Filenum)

    End Function
    ''' <summary>
    ''' Reader for procedural listings from an already open Filenum. The first pass finds the line
    ''' of the last EXPORTED (or else IMPORTED) declaration. The file is then reopened, and
    ''' everything after that line is split into procedures, each written with the calls it makes.
    ''' </summary>
    Sub xqt_plus_int_mdb()

        Dim J As Integer
        Dim task_type_wk As String

        Dim call_name As String
        Element_EMBM = ""

        Dim find_pos As Short

        Dim J2 As Integer
        Dim GET_rcd As String

        Dim READ_START_cnt As Integer
        Dim EXP_LINE_cnt As Integer = 0
        Dim exp_proc_name As String
        Dim IMP_LINE_cnt As Integer = 0

        Dim call_pos As Short
        Dim task_found, start_column As Short
        Dim procedure_name As String
        Dim raw_line As String
        Dim LINE_cnt As Integer
        Dim semicolon_pos As Short
        Dim chk_cnt As Integer
        ' 輸入内部・・・・・

        Dim prev_raw_line As String

        exp_proc_name = ""
        LINE_cnt = 0
        raw_line = ""

        Do Until EOF(Filenum)

            prev_raw_line = raw_line
            GET_rcd = LineInput(Filenum)
            raw_line = GET_rcd

            GET_rcd = UCase(GET_rcd)
            LINE_cnt = LINE_cnt + 1
            ' The previous raw line is passed along with the uppercased current one. A task type
            ' of "UPLS" ends the scan.
            task_type_wk = cls2200.TASK_TYPE_set(GET_rcd, task_found, prev_raw_line)
            If task_found = 1 Then
                start_column = cls2200.GET_Start_Column()

                If task_type_wk = "UPLS" Then ' EOF
                    Exit Do
                End If
            End If
            ' A procedure declaration may span lines. The inner loop keeps reading until a line
            ' holds ";", checking each line for EXPORTED and IMPORTED. The header line and up to
            ' 20 more lines are checked; after that the 22nd line is read but not checked.
            procedure_name = cls2200.get_procedure_Name("make", GET_rcd)
            If procedure_name <> "" Then


                PrintLine(Filenum_log, "procedure=" & procedure_name)

                semicolon_pos = 0
                J2 = 0
                Do
                    find_pos = 1
                    If th.Text_find(GET_rcd, "EXPORTED", find_pos) Then
                        EXP_LINE_cnt = LINE_cnt
                        exp_proc_name = procedure_name
                    End If

                    find_pos = 1
                    If th.Text_find(GET_rcd, "IMPORTED", find_pos) Then
                        IMP_LINE_cnt = LINE_cnt
                    End If

                    semicolon_pos = InStr(GET_rcd, ";")
                    If semicolon_pos <> 0 Or EOF(Filenum) Then
                        Exit Do
                    End If

                    GET_rcd = LineInput(Filenum)
                    GET_rcd = UCase(GET_rcd)

                    LINE_cnt = LINE_cnt + 1
                    J2 = J2 + 1
                Loop While J2 <= 20

                ' No ";" within that range shows the internal-error message, and the scan carries
                ' on from the lines already consumed.
                If semicolon_pos = 0 Then
                    MsgBox("内部エラー" & GET_rcd)
                End If
            End If

        Loop


        FileClose(Filenum)

        ' ステートメント種別：　procedure  exported

        Open_file_txt()


        If EXP_LINE_cnt <> 0 Then
            READ_START_cnt = EXP_LINE_cnt
        Else
            READ_START_cnt = IMP_LINE_cnt
        End If

        For J = 1 To READ_START_cnt

            GET_rcd = LineInput(Filenum)

        Next

        chk_cnt = 0

        Element_cnt = 0
        Import_cnt = 0
        Export_name = " "
        ' Calls found before the first procedure header belong to the exported procedure, or to
        ' "main_rtn" if there is none.
        If exp_proc_name = "" Then
            cur_root_procedure = "main_rtn"
        Else
            cur_root_procedure = exp_proc_name
        End If

        raw_line = ""

        Do Until EOF(Filenum)

            prev_raw_line = raw_line
            GET_rcd = LineInput(Filenum)
            raw_line = GET_rcd

            GET_rcd = UCase(GET_rcd)
            task_type_wk = cls2200.TASK_TYPE_set(GET_rcd, task_found, prev_raw_line)
            If task_found = 1 Then
                start_column = cls2200.GET_Start_Column()

                If task_type_wk = "UPLS" Then ' EOF
                    Exit Do
                End If
            End If
            procedure_name = cls2200.get_procedure_Name("get", GET_rcd)
            If procedure_name <> "" Then


                ' Each header closes the procedure read so far. The first record's export name is
                ' the file name without its qualifier; later records use their own procedure name.
                If Element_cnt = 0 Then
                    Export_name = fileio_File_no_qual
                Else
                    Export_name = cur_root_procedure
                End If

                Element_name = cur_root_procedure
                Element_type = ""
                Insert_mdb()
                chk_cnt = chk_cnt + 1

                Import_cnt = 0
                Element_cnt = Element_cnt + 1
                ' From here on, calls are collected under the procedure just declared.
                cur_root_procedure = Trim(procedure_name)
            Else


                call_name = cls2200.get_sub_procedure_name(GET_rcd, call_pos)
                If call_name <> "" Then
                    Import_hairetu(Import_cnt) = call_name

                    Import_cnt = Import_cnt + 1
                End If

            End If
        Loop



        ' The final procedure is written only if at least one header was met. A file with no
        ' headers in the second pass writes nothing.
        If Element_cnt > 0 Then
            Element_name = cur_root_procedure
            Export_name = cur_root_procedure
            Insert_mdb()
            chk_cnt = chk_cnt + 1

        End If

    End Sub


    ''' <summary>
    ''' COBOL reader working from an already open Filenum. The first pass calls
    ''' read_PERFORM_AND_CALL once per line. After reopening, lines up to the program start are
    ''' skipped, and the rest is split at PERFORM targets, with each part's PERFORM and CALL names
    ''' stored as its imports.
    ''' </summary>
    Sub xqt_COBOL_mdb()

        Dim perform_name As String
        Dim call_name As String

        Dim keisei As String
        Dim chk_cnt As Integer
        Dim find_pos As Integer
        Dim prog_started As Short
        Dim prog_start As Short
        Dim LINE_cnt As Integer
        Dim GET_rcd As String
        Dim Found_Flg As Short
        Dim J As Integer
        Dim end_cnt As Integer
        Dim J2 As Integer
        Dim perform_start, perform_end As Short
        Dim start_s As Integer
        Dim proc_type As String
        Dim proc_name As String
        Dim perform_flg As Short
        Dim actual_cnt As Integer
        Dim DROP_FLG As Short
        Dim proc_num As Integer
        Dim revers_interface As Short
        Dim junk As String

        keisei = ""
        chk_cnt = 0

        find_pos = 0
        LINE_cnt = 0

        While Not EOF(Filenum)
            GET_rcd = LineInput(Filenum)

            GET_rcd = UCase(GET_rcd)
            LINE_cnt = LINE_cnt + 1

            ' read_PERFORM_AND_CALL receives only the file name, not the line just read.
            junk = read_PERFORM_AND_CALL(File_name, 0, 0)

        End While

        FileClose(Filenum)

        '==========================================

        Open_file_txt()

        actual_cnt = 0
        prog_started = 0

        chk_cnt = 0
        Element_cnt = 0
        Import_cnt = 0
        Export_name = " "
        ' keisei is never assigned, so the root always starts as "main_rtn".
        If keisei = "" Then
            cur_root_procedure = "main_rtn"
        Else
            cur_root_procedure = keisei
        End If


        Do Until EOF(Filenum)
            GET_rcd = LineInput(Filenum)
            GET_rcd = UCase(GET_rcd)

            ' The line that marks the program start is itself not examined for PERFORM or CALL.
            If prog_started = 0 Then  ' monimove ～ main_rtn section.の部分を読み飛ばす

                prog_start = cls2200.CBL_get_prog_start(GET_rcd)
                If prog_start <> 0 Then
                    prog_started = 1
                End If
            Else

                perform_name = cls2200.CBL_get_PERFORM_body(GET_rcd, perform_flg)
                If perform_name <> "" Then
                    proc_type = srch_proc_list(perform_name, proc_name, proc_num, 1)
                    ' A body found without the PERFORM flag is discarded. Among flagged bodies,
                    ' the first is dropped unless srch_proc_list classes it as "INTERNAL".
                    ' actual_cnt counts flagged bodies whether or not they are kept.
                    If perform_flg = 1 Then  '  PERFORMがあった

                        If actual_cnt = 0 And proc_type <> "INTERNAL" Then
                            perform_name = ""
                        End If
                        actual_cnt = actual_cnt + 1
                    Else
                        perform_name = ""
                    End If
                End If

                If perform_name <> "" Then

                    If Element_cnt = 0 Then
                        Export_name = fileio_File_no_qual
                    Else
                        Export_name = cur_root_procedure
                    End If

                    Element_name = cur_root_procedure

                    Insert_mdb()
                    chk_cnt = chk_cnt + 1
                    Import_cnt = 0
                    Element_cnt = Element_cnt + 1
                    cur_root_procedure = Trim(perform_name)
                Else

                    ' A line that starts no new part is checked for a PERFORM name first, then for
                    ' a CALL name. The first non-empty one becomes an import.
                    call_name = cls2200.CBL_get_PERFORM_name("read", GET_rcd)
                    If call_name = "" Then
                        call_name = cls2200.CBL_get_CALL_name("read", GET_rcd)
                    End If

                    If call_name <> "" Then
                        Import_hairetu(Import_cnt) = call_name

                        Import_cnt = Import_cnt + 1
                    End If

                End If

            End If
        Loop
        '==========================================

        If Element_cnt > 0 Then

            Element_name = cur_root_procedure
            Export_name = cur_root_procedure
            Element_type = ""
            Insert_mdb()
            chk_cnt = chk_cnt + 1
        End If

    End Sub


    Sub xqt_plus_ext()

        Dim keisei As String
        Dim fld_syut As String
        Dim find_pos As Short
        Dim chk_cnt As Integer
        Dim LINE_cnt As Integer
        Dim GET_rcd As String
        Dim Found_Flg As Short
        Dim end_cnt As Integer
        Dim END_Revers As Short
        Dim J As Integer
        Dim chk_end_cnt As Integer

        chk_cnt = 0

        Element_cnt = 0
        Import_cnt = 0
        Export_name = " "
        While Not EOF(Filenum)
            GET_rcd = LineInput(Filenum)
            GET_rcd = UCase(GET_rcd)


            find_pos = InStr(GET_rcd, "@ED,R")

            If find_pos <> 0 Then
                If Element_cnt > 0 Then
                    Insert_mdb()

                    chk_cnt = chk_cnt + 1
                    Import_cnt = 0
                    Export_name = " "
                End If


                ' Element_type is returned by get_element_name and decides which of the checks
                ' below apply to this element.
                Element_name = cls2200.get_element_name(GET_rcd, Element_type)
                Element_name = Trim(Element_name)
                Element_cnt = Element_cnt + 1

            End If

            find_pos = InStr(GET_rcd, "IMPORTED")
            If find_pos <> 0 And (Element_type = "UNDEF" Or cls2200.Elt_PLUS_chk(Element_type) = 1) Then '  読込・取得・undef 
                fld_syut = cls2200.get_import_name(GET_rcd, END_Revers)

                ' An import whose name contains any entry of DEL_IMPORT_MDL is dropped. The jump
                ' still lets the EXPORTED and $EXPORT checks run on the same line.
                If fld_syut <> "" And DEL_IMPORT_MDL_cnt <> 0 Then

                    For J = 0 To DEL_IMPORT_MDL_cnt - 1
                        find_pos = InStr(1, fld_syut, DEL_IMPORT_MDL(J))
                        If find_pos <> 0 Then
                            GoTo SKIP_PROC
                        End If
                    Next
                End If
                If fld_syut <> "" Then
                    Import_hairetu(Import_cnt) = fld_syut

                    Import_cnt = Import_cnt + 1
                End If

            End If

SKIP_PROC:

            find_pos = InStr(GET_rcd, "EXPORTED")
            If find_pos <> 0 And (Element_type = "UNDEF" Or cls2200.Elt_PLUS_chk(Element_type) = 1) Then '  undef 
                fld_syut = cls2200.get_export_name(GET_rcd, END_Revers)
                If fld_syut <> "" Then
                    Export_name = fld_syut
                End If

            End If

            find_pos = InStr(GET_rcd, "$EXPORT")
            ' A $EXPORT found in an UNDEF or MASM element changes its type to "EMMASM". After
            ' that, further $EXPORT lines in the same element no longer pass this test.
            If find_pos <> 0 And (Element_type = "UNDEF" Or Element_type = "MASM") Then '  undef 
                fld_syut = cls2200.MSM_get_DOLLexport_name(GET_rcd)
                If fld_syut <> "" Then
                    Element_type = "EMMASM" ' EXPORT

                    Export_name = fld_syut
                End If

            End If

        End While
        ' Writes the last element, since no further "@ED,R" line will do it.
        If Element_cnt > 0 Then
            Insert_mdb()

            chk_cnt = chk_cnt + 1
        End If
    End Sub


    ''' <summary>
    ''' Reads an element list with one element per non-blank line, made of space-separated fields.
    ''' Elements not yet registered are inserted with no imports and a blank export name; those
    ''' already present are left as they are.
    ''' </summary>
    Sub xqt_plus_ext_2()

        Dim keisei As String
        Dim fld_syut As String

        Dim find_pos As Short
        Dim J2 As Integer
        Dim end_cnt As Integer
        Dim Found_Flg As Short
        Dim Temp_Find_Flg1 As Integer
        Dim Temp_Find_Flg2 As Integer
        Dim END_Revers As Short
        Dim J As Integer
        Dim chk_end_cnt As Integer
        Dim chk_cnt As Integer
        Dim LINE_cnt As Integer
        Dim GET_rcd As String
        Dim fld_no As Short
        Dim sel_flg As Short


        chk_cnt = 0


        Element_cnt = 0
        Import_cnt = 0
        Export_name = " "
        Do Until EOF(Filenum)
            GET_rcd = LineInput(Filenum)

            If Trim(GET_rcd) = "" Then
            Else

                GET_rcd = UCase(GET_rcd) & " "

                ' fld_no starts at 1 and is passed unchanged to each successive th.Field_get call
                ' on the line.
                fld_no = 1

                Element_name = th.Field_get(GET_rcd, fld_no)


                Element_cnt = Element_cnt + 1

                Element_type = th.Field_get(GET_rcd, fld_no)

                ' Under the "XIS" product setting, a third field is required. A line without it
                ' shows the format-error message and ends the whole program.
                If PARA_PRODUCT = "XIS" Then
                    Element_EMBM = th.Field_get(GET_rcd, fld_no)
                    If Element_EMBM = "" Then
                        MsgBox("入力形式エラーです " & GET_rcd)
                        End
                    End If
                Else
                    Element_EMBM = " "
                End If


                Element_name = Trim(Element_name)
                If Element_name <> "" Then
                    ' Only the sel_flg result matters here; 0 means no record exists for the name.
                    fld_syut = SQL_sel_by_element(Element_name, "DMY", sel_flg)
                    If sel_flg = 0 Then ' なし
                        Import_cnt = 0
                        Export_name = " "
                        Insert_mdb()

                    End If
                End If
            End If
        Loop
    End Sub
	''' <summary>
	''' Opens fileio_File_name relative to fileio_File_dir on the shared Filenum. It then switches
	''' the current drive and directory to the application's folder, not back to whatever was
	''' current before the call.
	''' </summary>
	Public Sub Open_file_txt()
		ChDrive(fileio_File_dir)
		ChDir(fileio_File_dir)
		File_name = fileio_File_name
		Filenum = FreeFile()
		FileOpen(Filenum, File_name, OpenMode.Input)
		ChDrive(My.Application.Info.DirectoryPath)
		ChDir(My.Application.Info.DirectoryPath)
	End Sub

End Class
