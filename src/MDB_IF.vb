' Reads and writes a DAO database file (File_name_mdb) through module-wide objects: an element
' table with export, exportcnt, setumei, other, ElementExport and numbered import columns, a
' reverse table with the same layout, and msg and msgid tables. A caller first opens the file with
' Open_file_mdb, Open_file_RVS_mdb or MSG_Open_file_mdb, which set dbWorkspace, dbDatabase,
' dbTable and dbTableR; the insert, update, delete and select routines then work through those
' shared objects. Rows to write come mostly from module-level variables such as element_name,
' export_name, Import_hairetu and Import_cnt, and lookups copy row values back into shared Select_
' variables. The Create_ routines build tables and close the database when they finish, so a
' caller must open it again afterwards. Most routines log their SQL to Filenum_log, write failures
' to Filenum_err, and count them in the shared mdb_err_cnt; past a per-routine limit the program
' ends.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Module MDB_IF
    ''' <summary>
    ''' Returns the trimmed column named by in_retu ("setumei", "other", "export" or "exportcnt")
    ''' from the first row of MDB_tbl_NAME whose element equals in_str, and sets out_elt_ok to 0
    ''' when no row matches. Every non-null one of those four columns is also copied, trimmed, into
    ''' Select_setumei, Select_other, Select_export_name and Select_exportcnt, so one call fills all
    ''' four whatever in_retu asks for. A null column returns "". For example, in_retu "other" on a
    ''' row whose other is null returns "" while out_elt_ok stays 1.
    ''' </summary>
    Public Function SQL_sel_by_element(ByRef in_str As String, ByRef in_retu As String, ByRef out_elt_ok As Short) As String
        ' ***
        ' 機能           mdllistを対象に、element名のselectを行い結果を返す
        ' ***
        ''START Error
        On Error GoTo ERR_RTN
        ' Only Select_export_name is cleared at entry, so when there is no row or Export is null
        ' it reads empty rather than holding the previous element's value. The other three Select_
        ' variables keep whatever an earlier call left in them.
        Select_export_name = ""
        ''END Error
        Dim rs As DAO.Recordset
        Dim sql As String
        SQL_sel_by_element = ""
        ' Found is assumed until the query proves otherwise. An error raised while opening or
        ' reading jumps to ERR_RTN with out_elt_ok still 1 and the result "".
        out_elt_ok = 1
        ' Sql_str doubles single quotes, so an element such as O'X is sent as 'O''X'. If several
        ' rows share the element, only the first returned is read.
        sql = "SELECT * FROM " & MDB_tbl_NAME & " WHERE element ='" & Sql_str(in_str) & "';"
        rs = dbDatabase.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' EOF straight after opening means the WHERE clause matched no row.
        If rs.EOF Then
            out_elt_ok = 0
        Else
            If Not IsDBNull(rs.Fields("setumei").Value) Then
                Select_setumei = Trim(rs.Fields("setumei").Value)
                If in_retu = "setumei" Then
                    SQL_sel_by_element = Trim(rs.Fields("setumei").Value)
                End If
            End If
            If Not IsDBNull(rs.Fields("other").Value) Then
                Select_other = Trim(rs.Fields("other").Value)
                If in_retu = "other" Then
                    SQL_sel_by_element = Trim(rs.Fields("other").Value)
                End If
            End If
            If Not IsDBNull(rs.Fields("Export").Value) Then
                Select_export_name = Trim(rs.Fields("Export").Value)
                If in_retu = "export" Then
                    SQL_sel_by_element = Trim(rs.Fields("Export").Value)
                End If
            End If
            If Not IsDBNull(rs.Fields("exportcnt").Value) Then
                Select_exportcnt = Trim(rs.Fields("exportcnt").Value)
                If in_retu = "exportcnt" Then
                    SQL_sel_by_element = Trim(rs.Fields("exportcnt").Value)
                End If
            End If
        End If
        ' Skips the error message on the normal path but still passes through the close at
        ' PROC_END.
        GoTo PROC_END
ERR_RTN:
        MsgBox("element名のselectでエラーが発生しました   element名=" & in_str)
PROC_END:
        ' The recordset is closed on both the normal and the error path. The Nothing test covers
        ' an error raised before OpenRecordset assigned rs.
        If Not rs Is Nothing Then rs.Close()
    End Function

    ''' <summary>
    ''' Does the same lookup against mdllist but keys on ElementExport, which Insert_mdb and
    ''' Update_mdb build as element &amp; "__" &amp; trimmed export. Unlike SQL_sel_by_element, it
    ''' returns only the requested column and sets no Select_ variables. If the requested column is
    ''' null, the later ElseIf tests fail because in_retu differs, so the result is "" while
    ''' out_elt_ok is 1.
    ''' </summary>
    Public Function SQL_sel_by_ElementExport(ByRef in_str As String, ByRef in_retu As String, ByRef out_elt_ok As Short) As String
        ' ***
        ' 機能           mdllistを対象に、element名+exoort名のselectを行い結果を返す
        ' ***
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        Dim rs As DAO.Recordset
        Dim sql As String
        SQL_sel_by_ElementExport = ""
        out_elt_ok = 1
        ' The caller must pass the full combined key. For element "E1" and export "X", in_str is
        ' "E1__X".
        sql = "SELECT * FROM mdllist WHERE ElementExport ='" & Sql_str(in_str) & "';"
        rs = dbDatabase.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rs.EOF Then
            out_elt_ok = 0
        Else
            If in_retu = "setumei" And Not IsDBNull(rs.Fields("setumei").Value) Then
                SQL_sel_by_ElementExport = Trim(rs.Fields("setumei").Value)
            ElseIf in_retu = "other" And Not IsDBNull(rs.Fields("other").Value) Then
                SQL_sel_by_ElementExport = Trim(rs.Fields("other").Value)
            ElseIf in_retu = "export" And Not IsDBNull(rs.Fields("Export").Value) Then
                SQL_sel_by_ElementExport = Trim(rs.Fields("Export").Value)
            ElseIf in_retu = "exportcnt" And Not IsDBNull(rs.Fields("exportcnt").Value) Then
                SQL_sel_by_ElementExport = Trim(rs.Fields("exportcnt").Value)

            End If
        End If
        GoTo PROC_END
ERR_RTN:
        MsgBox("element名のselectでエラーが発生しました   element名=" & in_str)
PROC_END:
        If Not rs Is Nothing Then rs.Close()
    End Function
    ''' <summary>
    ''' Does a reverse lookup: returns the trimmed element of a mdllist row whose export equals
    ''' in_str, choosing among rows with the same export by matching their other column against
    ''' in_Conflict_Sentaku. It runs only when MDB_HTM_USE equals DF_MDB_USE; otherwise it returns
    ''' "" without touching the database.
    ''' </summary>
    Public Function SQL_sel_by_export(ByRef in_str As String, ByRef in_Conflict_Sentaku As String) As String
        ' ***
        ' 機能           mdllistを対象に、export名のselectを行い結果を返す
        ' ***
        '''20160317-----------------------------START
        ' In_strをTrimしてしまうと、
        ' 欧文モジュールの中で
        ' export+++++のデータを作成した後、やまと易しい
        ' 漢字語句を検索するために、Trim(in_str)での検索の際にtrimで変換してしまうとexport名が+だけなので
        ' 検索できずにＮＯＴ　ＦＯＵＮＤで処理が終わってしまう。ダメ。
        '''20160317-----------------------------END

        Dim rs As DAO.Recordset
        Dim j As Integer, sql As String
        Dim Bmem As String
        SQL_sel_by_export = ""
        ' In every other mode the function returns the "" set just above.
        If MDB_HTM_USE = DF_MDB_USE Then
            ' 欧文入力でＮＣの処理

            If Rename_ENTRY_TOP_chr_CNT <> 0 Then
                ' オプションでtopの１つ文字が指定されている場合
                Dim wk_trim_in_str As String

                ' Rename_ENTRY_TOP_chr gives another form of in_str. When that form differs, the
                ' query matches rows stored under either spelling with OR.
                wk_trim_in_str = Rename_ENTRY_TOP_chr(in_str)

                If wk_trim_in_str <> in_str Then
                    sql = "SELECT * FROM mdllist WHERE export='" & Sql_str(in_str) & "' OR export='" & Sql_str(wk_trim_in_str) & "'  ;"
                Else
                    ' Top文字が含まれない場合（Trim後に変化しない）
                    sql = "SELECT * FROM mdllist WHERE export='" & Sql_str(in_str) & "';"
                End If
            Else
                ' top文字は指定されていない場合
                sql = "SELECT * FROM mdllist WHERE export='" & Sql_str(in_str) & "';"
            End If
            ''''END 20160315 TOP文字変換

            PrintLine(Filenum_log, "SQL sel_by_export  SQL= " & sql)
            ' Every candidate query is logged first, so the log shows which form was searched.
            rs = dbDatabase.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' Scans at most 101 rows. EOF or a null Export ends the search with "". A null or
            ' blank other, or a blank in_Conflict_Sentaku, accepts the current row. An other equal
            ' to in_Conflict_Sentaku also accepts the row; any other row is skipped with MoveNext.
            ' Example: two rows whose other is "A" and "B", with in_Conflict_Sentaku "B": the
            ' first is skipped and the second row's element is returned.
            For j = 0 To 100
                If rs.EOF Then
                    PrintLine(Filenum_log, "SQL sel_by_export  rs eof " & in_str)
                    ' Jumping to PROC_END bypasses the element read, so the result stays "".
                    GoTo PROC_END
                End If
                If IsDBNull(rs.Fields("Export").Value) = True Then
                    PrintLine(Filenum_log, "SQL sel_by_export  rs export " & in_str)
                    GoTo PROC_END
                End If
                If IsDBNull(rs.Fields("other").Value) = True Then
                    PrintLine(Filenum_log, "SQL sel_by_export  rs other " & in_str)
                    ' A row with no other value cannot take part in the choice, so it is taken as
                    ' is.
                    Exit For
                End If
                Bmem = rs.Fields("other").Value
                If Trim(Bmem) = "" Then
                    Exit For
                End If
                ' A blank choice means the caller has no preference, so the current row is taken.
                If Trim(in_Conflict_Sentaku) = "" Then
                    PrintLine(Filenum_log, "SQL sel_by_export  Conflict_Sentaku " & in_str)
                    Exit For
                End If
                ' This compare is exact and untrimmed, while the blank tests above use Trim, so
                ' trailing spaces on either side make the values differ.
                If in_Conflict_Sentaku = Bmem Then
                    PrintLine(Filenum_log, "SQL sel_by_export  complete ok " & in_str)
                    Exit For
                Else
                    rs.MoveNext()
                    PrintLine(Filenum_log, "SQL sel_by_export  NOT EQU BMEM " & in_str)
                    PrintLine(Filenum_log, "SQL sel_by_export  in_Conflict_Sentaku= " & in_Conflict_Sentaku)
                End If
            Next
            ' Reads the row the loop stopped on, which is either the matching row or the first
            ' acceptable one.
            SQL_sel_by_export = Trim(rs.Fields("element").Value)
PROC_END:
            ' PROC_END sits inside the If, so the close runs only when the recordset was opened in
            ' this mode.
            rs.Close()
        End If
    End Function
    ''' <summary>
    ''' Acts as a cursor over a whole table. Call it with first_flg 1 to open SQL_RS, then with
    ''' first_flg 0 to get each next row. Each call loads the current row into the Select_ variables
    ''' and Select_import_name, then advances. eof_flg becomes 1 once the rows run out, and SQL_RS
    ''' is closed at that point, so reading again needs first_flg 1. The return value is always " ".
    ''' </summary>
    Public Function SQL_sel_ALL(ByRef tblnam As String, ByRef first_flg As Short, ByRef embm_val As String, ByRef eof_flg As Short) As String
        ' ***
        ' 機能           単純にファイルの順にselectする
        ' ***
        Dim Ik As Integer
        Dim sql As String

        ' Every output is reset before reading, so a null column in this row does not carry over
        ' the previous row's value; the defaults are " " for text and 0 for counts.
        eof_flg = 0
        SQL_sel_ALL = " "
        Select_elt_name = " "
        Select_export_name = " "
        Select_exportcnt = 0
        Select_setumei = " "
        Select_other = " "


        Select_elt_export = " "
        Select_import_cnt = 0

        sql = "SELECT * FROM " & tblnam & " ;"
        ' Later calls rely on the position left by the MoveNext at the end of the previous call.
        If first_flg = 1 Then
            SQL_RS = dbDatabase.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        End If
        If SQL_RS.EOF Then
            eof_flg = 1
            ' Closed here, so a further call with first_flg 0 would use a closed recordset.
            SQL_RS.Close()
            GoTo PROC_END
        End If
        If IsDBNull(SQL_RS.Fields("element").Value) = False Then
            Select_elt_name = SQL_RS.Fields("element").Value
        End If
        If IsDBNull(SQL_RS.Fields("Export").Value) = False Then
            Select_export_name = SQL_RS.Fields("Export").Value
        End If
        If IsDBNull(SQL_RS.Fields("exportcnt").Value) = False Then
            Select_exportcnt = SQL_RS.Fields("exportcnt").Value
        End If
        If IsDBNull(SQL_RS.Fields("setumei").Value) = False Then
            Select_setumei = SQL_RS.Fields("setumei").Value
        End If

        If IsDBNull(SQL_RS.Fields("other").Value) = False Then
            Select_other = SQL_RS.Fields("other").Value
        End If

        If IsDBNull(SQL_RS.Fields("ElementExport").Value) = False Then
            ' CStr turns the ElementExport value into a string before it is stored.
            Select_elt_export = CStr(SQL_RS.Fields("ElementExport").Value)
        End If
        ' Import columns are read by position from DBimport_start_colum, not by name, so this
        ' depends on the field order Create_mdb appends. Reading stops at the first null or blank.
        ' Example: import1 "A", import2 "B", import3 blank gives Select_import_cnt 2, and anything
        ' after the blank is not read.
        For Ik = 0 To df_DBimport_max - 1
            If IsDBNull(SQL_RS.Fields(Ik + DBimport_start_colum).Value) = True Then
                Exit For
            End If
            Dim WK_S As String
            WK_S = Trim(SQL_RS.Fields(Ik + DBimport_start_colum).Value)
            If WK_S = "" Then
                Exit For
            End If
            ' Slots at Select_import_cnt and above still hold names from earlier rows, so callers
            ' must use the count, not the array length.
            Select_import_name(Ik) = WK_S
            Select_import_cnt = Select_import_cnt + 1
        Next
        ' Advances so the next call reads the following row. At the last row this leaves EOF for
        ' the next call to detect.
        SQL_RS.MoveNext()
PROC_END:
    End Function
    ''' <summary>
    ''' Removes repeated names from Import_hairetu(0 to Import_cnt-1), keeps the first occurrence,
    ''' packs the survivors to the front and lowers Import_cnt. A single space marks a removed slot.
    ''' Example: A, B, A, C becomes A, B, " ", C and then A, B, C with Import_cnt 3. Entries that
    ''' were already " " before the call are dropped as well.
    ''' </summary>
    Private Sub IMPORT_hairetu_adjust()
        Dim j, k, ix As Integer

        ' 同一のIMPORT名ならば２番目以降をナシにする
        For j = 0 To Import_cnt - 1
            ' Only later slots are compared with slot j, so the earliest copy is the one kept.
            For ix = j + 1 To Import_cnt - 1
                If Import_hairetu(j) = Import_hairetu(ix) Then
                    Import_hairetu(ix) = " "
                End If
            Next
        Next
        ' In MDB_Internal mode the packing goes through Import_hairetu_WK. Otherwise the
        ' List_import list box on mdlkousei is used as the staging area and also ends up showing
        ' the result.
        If MDB_Internal Then
            k = 0
            For j = 0 To Import_cnt - 1
                If Import_hairetu(j) <> " " Then
                    ' k counts the survivors, so it indexes the next free slot in the work array.
                    Import_hairetu_WK(k) = Import_hairetu(j)
                    k = k + 1
                End If
            Next
            Import_cnt = k
            For j = 0 To Import_cnt - 1
                Import_hairetu(j) = Import_hairetu_WK(j)
            Next
        Else
            ' The list box is emptied first, so afterwards it holds exactly the surviving names.
            Call CObj(mdlkousei.Controls("List_import")).Items.Clear()
            ' k starts at the full count and drops by one for each blank slot skipped, so it ends
            ' equal to the number of items added.
            k = Import_cnt
            For j = 0 To Import_cnt - 1
                If Import_hairetu(j) <> " " Then
                    Call CObj(mdlkousei.Controls("List_import")).Items.Add(Import_hairetu(j))
                Else
                    k = k - 1
                End If
            Next
            Import_cnt = k
            For j = 0 To Import_cnt - 1
                ' The array is rebuilt by reading the list box back by position, so it takes
                ' whatever order the list box holds.
                Import_hairetu(j) = VB6.GetItemString(mdlkousei.Controls("List_import"), j)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Appends one row to dbTable, opened by Open_file_mdb, from element_name, element_type,
    ''' element_EMBM, Export_name and the de-duplicated Import_hairetu. export_name and Export_name
    ''' are the same variable, because Visual Basic names ignore case. On error the details are
    ''' logged and the routine returns. Once the shared mdb_err_cnt exceeds 1, the program ends.
    ''' </summary>
    Public Sub Insert_mdb()
        Dim in_str As String
        Dim j, k As Integer
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        k = Export_name_cnt
        ' 同一のIMPORT名ならば２番目以降をナシにする
        Call IMPORT_hairetu_adjust()

        PrintLine(Filenum_log, "***** start insert-mdb ********")
        PrintLine(Filenum_log, "element_name=" & element_name & " export_name=" & export_name)
        PrintLine(Filenum_log, "import_name =")
        For j = 0 To Import_cnt - 1
            PrintLine(Filenum_log, Import_hairetu(j))
        Next
        dbTable.AddNew()
        dbTable.Fields("element").Value = element_name
        dbTable.Fields("setumei").Value = element_type
        dbTable.Fields("other").Value = element_EMBM
        dbTable.Fields("Export").Value = Export_name
        ' Builds the combined key used by SQL_sel_by_ElementExport and Update_mdb_by_eltexp.
        ' Element "E1" with export "X " gives "E1__X", and a blank export gives "E1__".
        dbTable.Fields("ElementExport").Value = element_name & "__" & Trim(Export_name)
        ' A blank export always stores exportcnt 0, whatever Export_name_cnt holds.
        If Trim(Export_name) = "" Then
            k = 0
        End If
        dbTable.Fields("exportcnt").Value = k
        ' Slot j goes to column "import" & j+1, so slot 0 goes to import1. There is no cap against
        ' df_DBimport_max here. A count beyond the defined columns raises an error, which is
        ' handled at ERR_RTN.
        For j = 0 To Import_cnt - 1
            in_str = "import" & j + 1
            dbTable.Fields(in_str).Value = Trim(Import_hairetu(j))
        Next
        ' Update commits the row built since AddNew. A failure here also goes to ERR_RTN.
        dbTable.Update()
PROC_END:
        Exit Sub
ERR_RTN:
        PrintLine(Filenum_err, "insert-mdb: Element_name=" & element_name)
        PrintLine(Filenum_err, "insert-mdb: Export_name=" & export_name)
        PrintLine(Filenum_err, "insert-mdb: Err.Number=" & Err.Number)
        MsgBox("重複等のエラーが発生しましたエラーログを参照ください。element=" & element_name)
        mdb_err_cnt = mdb_err_cnt + 1
        If mdb_err_cnt > 1 Then
            End
        End If
        ' Resume clears the error state before leaving through PROC_END.
        Resume PROC_END
    End Sub
    ''' <summary>
    ''' Rewrites export, ElementExport, the import columns, other (only for types that Elt_MASM_chk
    ''' flags) and exportcnt on every row whose element equals element_name. Each column is a
    ''' separate UPDATE run with dbFailOnError, so an error stops the remaining updates. [step]
    ''' records progress for the error log. TUIKA_JOUKEN is raw SQL appended after AND, and it is
    ''' prefixed in place, so the caller's variable changes.
    ''' </summary>
    Public Sub Update_mdb(ByRef TUIKA_JOUKEN As String)

        ' 機能は　改訂時、修改、旧組コード、新組コードを更新するもの
        Dim sql As String
        Dim [step], in_ik As Integer
        Dim j, k As Integer
        Dim ELEMENTEXPORT As String ' element+export結合名作成

        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        If TUIKA_JOUKEN <> "" Then
            ' For example, "export='X'" becomes " AND export='X'" and is appended to each WHERE
            ' clause below.
            TUIKA_JOUKEN = " AND " & TUIKA_JOUKEN
        End If
        PrintLine(Filenum_log, "***** start update-mdb ********")
        PrintLine(Filenum_log, "update-mdb:element_name=" & element_name)
        PrintLine(Filenum_log, "update-mdb:export_name=" & export_name)
        PrintLine(Filenum_log, "update-mdb:Import_cnt=" & Import_cnt)
        [step] = 10
        Call IMPORT_hairetu_adjust()
        [step] = 40
        ' Nothing needs writing when there are no imports, no export name and the type is neither
        ' "MASM" nor "MSM", so the routine leaves early.
        If Import_cnt = 0 And export_name = "" And element_type <> "MASM" And element_type <> "MSM" Then
            GoTo PROC_END
        End If
        PrintLine(Filenum_log, "update-mdb:import cnt=" & Import_cnt)
        PrintLine(Filenum_log, "update-mdb:ajust_cnt=" & in_ik)
        [step] = 50

        ' A missing export is stored as a single space. Because export_name is module-level, the
        ' change remains after the call returns. Trim then makes ElementExport end in "__".
        If export_name = "" Then
            export_name = " "
        End If

        ELEMENTEXPORT = element_name & "__" & Trim(export_name)
        ' The match is on element alone, so every row with that element, further narrowed by
        ' TUIKA_JOUKEN, gets the same export and key.
        sql = "UPDATE mdllist SET export = '" & Sql_str(export_name) & "' , elementexport = '" & Sql_str(ELEMENTEXPORT) & "' " & " WHERE element ='" & Sql_str(element_name) & "'  " & TUIKA_JOUKEN & ";"
        PrintLine(Filenum_log, "sql=" & sql)
        ' dbFailOnError makes a failed statement raise an error, which jumps to ERR_RTN and skips
        ' the rest of the updates.
        dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)

        [step] = 55
        ' Only the first df_DBimport_max names have columns. The overflow is logged to the error
        ' file and the remaining names are not written.
        For j = 0 To Import_cnt - 1
            If j >= df_DBimport_max Then
                PrintLine(Filenum_err, "update-mdb: Element_name=" & element_name)
                PrintLine(Filenum_err, "update-mdb: importが80に達しましたので、ここでmdbへのimport名設定は終了します")
                Exit For
            End If
            ' An empty name is written as a single space, which IMPORT_hairetu_adjust and
            ' SQL_sel_ALL both treat as empty after Trim.
            If Import_hairetu(j) = "" Then
                Import_hairetu(j) = " "
            End If
            [step] = 70
            ' The column name comes from the index, so j=2 writes import3. Columns beyond
            ' Import_cnt are not touched, so they keep any names stored earlier.
            sql = "UPDATE mdllist SET import" & j + 1 & " = '" & Sql_str(Import_hairetu(j)) & "' WHERE element ='" & Sql_str(element_name) & "' " & TUIKA_JOUKEN & ";"
            PrintLine(Filenum_log, "sql=" & sql)
            dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
        Next
        [step] = 80
        ' EMBMの更新
        If cls2200.Elt_MASM_chk(element_type) = 1 Then
            sql = "UPDATE mdllist SET other = '" & Sql_str(MASM_EMBM) & "'  WHERE element ='" & Sql_str(element_name) & "' " & TUIKA_JOUKEN & ";"
            PrintLine(Filenum_log, "sql=" & sql)
            dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
        End If
        [step] = 90
        ' exportcnt is always rewritten from the shared Export_name_cnt, unlike Insert_mdb, which
        ' zeroes it for a blank export.
        sql = "UPDATE mdllist SET exportcnt = '" & Export_name_cnt & "'  WHERE element ='" & Sql_str(element_name) & "' " & TUIKA_JOUKEN & ";"
        PrintLine(Filenum_log, "sql=" & sql)
        dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)

PROC_END:
        Exit Sub
ERR_RTN:
        PrintLine(Filenum_err, "update-mdb: Element_name=" & element_name)
        PrintLine(Filenum_err, "update-mdb: Export_name=" & export_name)
        PrintLine(Filenum_err, "update-mdb: Err.Number=" & Err.Number)
        PrintLine(Filenum_err, "update-mdb: wk-step=" & [step])
        PrintLine(Filenum_err, "Import_cnt=" & Import_cnt)
        PrintLine(Filenum_err, "j=" & j)
        PrintLine(Filenum_err, "k=" & k)
        PrintLine(Filenum_err, "DBG_Line_no=" & DBG_Line_no)
        PrintLine(Filenum_err, "sql=" & sql)
        MsgBox("エラーが発生しましたエラーログを参照ください。処理は継続します " & element_name)
        mdb_err_cnt = mdb_err_cnt + 1
        ' The error path lets processing continue until the shared mdb_err_cnt exceeds 20, and
        ' then ends the program.
        If mdb_err_cnt > 20 Then
            End
        End If
        Resume PROC_END
    End Sub
    ''' <summary>
    ''' Works like Update_mdb but addresses rows of MDB_tbl_NAME by ElementExport and leaves export
    ''' and ElementExport unchanged. The key is rebuilt from the current element_name and
    ''' export_name, so it matches only a row stored with the same pair.
    ''' </summary>
    Public Sub Update_mdb_by_eltexp(ByRef TUIKA_JOUKEN As String)

        ' 機能は　改訂時、修改、旧組コード、新組コードを更新するもの
        Dim sql As String
        Dim [step], j As Integer
        Dim k As Integer
        Dim ELEMENTEXPORT As String ' element+export結合名作成

        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        If TUIKA_JOUKEN <> "" Then
            TUIKA_JOUKEN = " AND " & TUIKA_JOUKEN
        End If
        PrintLine(Filenum_log, "***** start update-mdb ********")
        PrintLine(Filenum_log, "update-mdb:element_name=" & element_name)
        PrintLine(Filenum_log, "update-mdb:export_name=" & export_name)
        [step] = 10
        Call IMPORT_hairetu_adjust()
        [step] = 40
        If Import_cnt = 0 And export_name = "" And element_type <> "MASM" And element_type <> "MSM" Then
            GoTo PROC_END
        End If
        PrintLine(Filenum_log, "update-mdb:import cnt=" & Import_cnt)
        PrintLine(Filenum_log, "update-mdb:import_name =")
        For j = 0 To Import_cnt - 1
            PrintLine(Filenum_log, Import_hairetu(j))
        Next
        [step] = 50

        If export_name = "" Then
            export_name = " "
        End If

        ' Element "E1" with an empty export becomes export " " and the key "E1__", the same form
        ' Insert_mdb stores.
        ELEMENTEXPORT = element_name & "__" & Trim(export_name)

        [step] = 55
        For j = 0 To Import_cnt - 1
            If j >= df_DBimport_max Then
                PrintLine(Filenum_err, "update-mdb: Element_name=" & element_name)
                PrintLine(Filenum_err, "update-mdb: importが80に達しましたので、ここでmdbへのimport名設定は終了します")
                Exit For
            End If
            If Import_hairetu(j) = "" Then
                Import_hairetu(j) = " "
            End If
            [step] = 70
            ' Each import column is set on the rows with this combined key, narrowed further by
            ' TUIKA_JOUKEN when given.
            sql = "UPDATE " & MDB_tbl_NAME & " SET import" & j + 1 & " = '" & Sql_str(Import_hairetu(j)) & "'" & " WHERE ElementExport = '" & Sql_str(ELEMENTEXPORT) & "' " & TUIKA_JOUKEN & ";"

            PrintLine(Filenum_log, "sql=" & sql)
            dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
        Next
        [step] = 80
        ' EMBMの更新
        If cls2200.Elt_MASM_chk(element_type) = 1 Then
            sql = "UPDATE " & MDB_tbl_NAME & " SET other = '" & Sql_str(MASM_EMBM) & "'  WHERE ElementExport = '" & Sql_str(ELEMENTEXPORT) & "' " & TUIKA_JOUKEN & ";"
            PrintLine(Filenum_log, "sql=" & sql)
            dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
        End If
        [step] = 90
        ' exportcnt is taken from Export_name_cnt as in Update_mdb, and is not zeroed for a blank
        ' export.
        sql = "UPDATE " & MDB_tbl_NAME & " SET exportcnt = '" & Export_name_cnt & "'  WHERE ElementExport = '" & Sql_str(ELEMENTEXPORT) & "' " & TUIKA_JOUKEN & ";"
        PrintLine(Filenum_log, "sql=" & sql)
        dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
PROC_END:
        Exit Sub
ERR_RTN:
        PrintLine(Filenum_err, "update-mdb: Element_name=" & element_name)
        PrintLine(Filenum_err, "update-mdb: Export_name=" & export_name)
        PrintLine(Filenum_err, "update-mdb: Err.Number=" & Err.Number)
        PrintLine(Filenum_err, "update-mdb: wk-step=" & [step])
        PrintLine(Filenum_err, "Import_cnt=" & Import_cnt)
        PrintLine(Filenum_err, "j=" & j)
        PrintLine(Filenum_err, "k=" & k)
        PrintLine(Filenum_err, "DBG_Line_no=" & DBG_Line_no)
        PrintLine(Filenum_err, "sql=" & sql)
        MsgBox("エラーが発生しましたエラーログを参照ください。処理は継続します " & element_name)
        mdb_err_cnt = mdb_err_cnt + 1
        If mdb_err_cnt > 20 Then
            End
        End If
        Resume PROC_END
    End Sub


    ''' <summary>
    ''' Copies the Select_ values, which SQL_sel_ALL loads from a row of the main table, into a new
    ''' row of dbTableR opened by Open_file_RVS_mdb. The import columns are not written here;
    ''' Update_RVS_mdb fills them afterwards by element and export. The program ends once
    ''' mdb_err_cnt exceeds 10.
    ''' </summary>
    Public Sub Insert_RVS_mdb()
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        dbTableR.AddNew()
        dbTableR.Fields("element").Value = Select_elt_name
        dbTableR.Fields("setumei").Value = Select_setumei
        dbTableR.Fields("other").Value = Select_other
        dbTableR.Fields("Export").Value = Select_export_name
        ' Select_elt_export is " " when the source row had no ElementExport, because SQL_sel_ALL
        ' resets it to that value.
        dbTableR.Fields("ElementExport").Value = Select_elt_export
        dbTableR.Fields("exportcnt").Value = Select_exportcnt

        dbTableR.Update()
PROC_END:
        Exit Sub
ERR_RTN:
        PrintLine(Filenum_err, "Insert_RVS_mdb: Element_name=" & Select_elt_name)
        PrintLine(Filenum_err, "Insert_RVS_mdb: Export_name=" & Select_export_name)
        PrintLine(Filenum_err, "Insert_RVS_mdb: Err.Number=" & Err.Number)
        MsgBox("重複等のエラーが発生しましたエラーログを参照ください。処理は継続します")
        mdb_err_cnt = mdb_err_cnt + 1
        If mdb_err_cnt > 10 Then
            MsgBox("SQL INSERTのエラー回数が規定値以上発生したため、プログラムを終了します")
            End
        End If
        Resume PROC_END
    End Sub
    ''' <summary>
    ''' Writes Import_hairetu into import1 to importN of the tblnam rows matching both element_name
    ''' and export_name, with literals built by th.Literal_add. It does not de-duplicate, unlike
    ''' Update_mdb, so the array is written as it stands.
    ''' </summary>
    Public Sub Update_RVS_mdb(ByRef tblnam As String)
        Dim sql As String
        Dim [step], j, k As Integer
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        PrintLine(Filenum_log, "***** start Update-RVS-mdb ********")
        PrintLine(Filenum_log, "Update-RVS-mdb:element_name=" & element_name)
        PrintLine(Filenum_log, "Update-RVS-mdb:export_name=" & export_name)
        [step] = 10
        ' Import_hairetu はCODE、export_hairetu  はEXPORTと読み替える
        [step] = 50
        For j = 0 To Import_cnt - 1
            ' On overflow, import1 is overwritten with df_import_OVERFLOW after the earlier
            ' columns were already written. A reader of import1 therefore sees the overflow value
            ' instead of the first name.
            If j >= df_DBimport_max Then
                PrintLine(Filenum_err, "Update-RVS-mdb: Element_name=" & element_name)
                PrintLine(Filenum_err, "Update-RVS-mdb: importが80を超過しました。ここでmdbへのimport名設定は終了します")
                sql = "UPDATE " & tblnam & " SET import1 = " & th.Literal_add(df_import_OVERFLOW) & " WHERE element = " & th.Literal_add(element_name) & " AND  export = " & th.Literal_add(export_name) & " ;"
                PrintLine(Filenum_log, "sql=" & sql)

                dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
                Exit For
            End If
            ' Empty entries are stored as a single space, as in Update_mdb.
            If Import_hairetu(j) = "" Then
                Import_hairetu(j) = " "
            End If
            [step] = 70
            ' Slot j is written to column j+1 on the rows matching both element and export.
            sql = "UPDATE " & tblnam & " SET import" & j + 1 & " = " & th.Literal_add(Import_hairetu(j)) & " WHERE element = " & th.Literal_add(element_name) & " AND  export = " & th.Literal_add(export_name) & " ;"
            PrintLine(Filenum_log, "sql=" & sql)

            dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
        Next
        [step] = 80
PROC_END:
        Exit Sub
ERR_RTN:
        PrintLine(Filenum_err, "Update-RVS-mdb: Element_name=" & element_name)
        PrintLine(Filenum_err, "Update-RVS-mdb: Export_name=" & export_name)
        PrintLine(Filenum_err, "Update-RVS-mdb: Err.Number=" & Err.Number)
        PrintLine(Filenum_err, "Update-RVS-mdb: wk-step=" & [step])
        PrintLine(Filenum_err, "Import_cnt=" & Import_cnt)
        PrintLine(Filenum_err, "j=" & j)
        PrintLine(Filenum_err, "k=" & k)
        PrintLine(Filenum_err, "DBG_Line_no=" & DBG_Line_no)
        PrintLine(Filenum_err, "sql=" & sql)
        MsgBox("エラーが発生しましたエラーログを参照ください。処理は継続します " & element_name)
        mdb_err_cnt = mdb_err_cnt + 1
        ' The program ends once the shared mdb_err_cnt exceeds 20.
        If mdb_err_cnt > 20 Then
            MsgBox("エラー発生回数が超過しました。終了します")
            End
        End If
        Resume PROC_END
    End Sub

    ''' <summary>
    ''' Deletes every row of MDB_tbl_NAME whose element equals element_name, not just one. A delete
    ''' that matches nothing is not an error. Failures are logged and processing continues until
    ''' mdb_err_cnt exceeds 100.
    ''' </summary>
    Public Sub Delete_REC_mdb()
        '機能：mdbから１レコード削除する
        Dim [step] As Integer
        Dim sql As String
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        PrintLine(Filenum_log, "***** start DELETE-mdb ********")
        PrintLine(Filenum_log, "element_name=" & element_name)
        sql = "DELETE * from " & MDB_tbl_NAME & "  WHERE element ='" & Sql_str(element_name) & "';"
        PrintLine(Filenum_log, "sql=" & sql)
        dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
PROC_END:
        Exit Sub
ERR_RTN:
        PrintLine(Filenum_err, "Delete_REC: Element_name=" & element_name)
        PrintLine(Filenum_err, "Delete_REC: Export_name=" & export_name)
        PrintLine(Filenum_err, "Delete_REC: Err.Number=" & Err.Number)
        PrintLine(Filenum_err, " wk-step=" & [step])
        PrintLine(Filenum_err, "sql=" & sql)
        MsgBox("Delete_REC_mdb:エラーが発生しましたエラーログを参照ください。処理は継続します " & element_name)
        mdb_err_cnt = mdb_err_cnt + 1
        If mdb_err_cnt > 100 Then
            End
        End If
        Resume PROC_END
    End Sub
    ''' <summary>
    ''' Opens File_name_mdb by itself, drops table TBL, then closes the database and sets dbDatabase
    ''' and dbWorkspace to Nothing. Any table recordset opened earlier through them can no longer be
    ''' used, so callers must reopen afterwards. Any error ends the program.
    ''' </summary>
    Public Sub DROP_mdb(ByRef TBL As String)
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        Dim msg As String

        PrintLine(Filenum_log, "***** start DROP-mdb ********")
        msg = "DROP TABLE " & TBL & ";"
        PrintLine(Filenum_log, "sql=" & msg)
        ' The shared workspace and database are replaced here, so a connection opened by an
        ' earlier open routine is no longer referenced by them.
        dbWorkspace = DAODBEngine_definst.Workspaces(0)
        dbDatabase = dbWorkspace.OpenDatabase(File_name_mdb)
        dbDatabase.Execute(msg, DAO.RecordsetOptionEnum.dbFailOnError)
        dbDatabase.Close()
        dbDatabase = Nothing
        dbWorkspace = Nothing

PROC_END:
        Exit Sub
ERR_RTN:
        PrintLine(Filenum_err, "DROP-TBL: Err.Number=" & Err.Number)
        PrintLine(Filenum_err, "sql=" & msg)

        MsgBox("DROP-TBL_mdb:エラーが発生しましたエラーログを参照ください。 ")
        End
    End Sub
    ''' <summary>
    ''' Changes to start_dir first, so a relative File_name_mdb resolves there. It then opens the
    ''' database and the table recordset dbTable used by Insert_mdb, taking df_mdllist when tbl_name
    ''' is empty. The database stays open for the update, delete and select routines.
    ''' </summary>
    Public Sub Open_file_mdb(ByRef tbl_name As String)
        '  機能 mdbのオープン
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        ChDrive(start_dir)
        ChDir(start_dir)
        dbWorkspace = DAODBEngine_definst.Workspaces(0)            ' ワークスペースオブジェクトを取得
        dbDatabase = dbWorkspace.OpenDatabase(File_name_mdb)
        ' An empty name selects the default element table.
        If tbl_name = "" Then
            dbTable = dbDatabase.OpenRecordset(df_mdllist)
        Else
            dbTable = dbDatabase.OpenRecordset(tbl_name)
        End If
PROC_END:
        Exit Sub
ERR_RTN:
        mdb_err_cnt = mdb_err_cnt + 1
        PrintLine(Filenum_err, "mdb open error mdb=" & File_name_mdb & tbl_name)
        MsgBox("MDBファイルのオープンに失敗しました" & File_name_mdb)
        ' FileClose with no arguments closes every file opened with FileOpen, including the log
        ' files, before the program ends.
        FileClose()
        End
    End Sub
    ''' <summary>
    ''' Opens dbTableR on table df_RVS for Insert_RVS_mdb. With NEW_FLG 1 it opens the database
    ''' first. Otherwise it reuses the dbDatabase already open, so dbTable and dbTableR share one
    ''' connection, and that database must already be open.
    ''' </summary>
    Public Sub Open_file_RVS_mdb(ByRef NEW_FLG As Short)
        '  機能 mdbのオープン
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        ChDrive(start_dir)
        ChDir(start_dir)
        If NEW_FLG = 1 Then
            dbWorkspace = DAODBEngine_definst.Workspaces(0)            ' ワークスペースオブジェクトを取得
            dbDatabase = dbWorkspace.OpenDatabase(File_name_mdb)
        End If
        dbTableR = dbDatabase.OpenRecordset(df_RVS)         ' テーブルreverseのオープン

PROC_END:
        Exit Sub
ERR_RTN:
        mdb_err_cnt = mdb_err_cnt + 1
        PrintLine(Filenum_err, "Open_file_RVS_mdb mdb open error mdb=" & File_name_mdb & " reverse")
        MsgBox("MDBファイルのオープンに失敗しました" & File_name_mdb)
        FileClose()
        End

    End Sub
    ''' <summary>
    ''' Defines the element table (df_mdllist when tblname is empty) with an auto-number no field as
    ''' primary key, the named text and long fields, and import1 to importN. Field sizes depend on
    ''' LANG_PRCS_type. FUNC "tblonly" adds the table to the existing file; any other value creates
    ''' a new file with CreateDatabase. The database is closed at the end, so callers must open it
    ''' again.
    ''' </summary>
    Public Sub Create_mdb(ByRef FUNC As String, ByRef tblname As String)
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        Dim j As Short
        dbWorkspace = DAODBEngine_definst.Workspaces(0)

        If FUNC = "tblonly" Then
            dbDatabase = dbWorkspace.OpenDatabase(File_name_mdb)
        Else
            dbDatabase = dbWorkspace.CreateDatabase(File_name_mdb, ";LANGID=0x0409;CP=1252;COUNTRY=0")
        End If

        If tblname = "" Then
            dbtabledef = dbDatabase.CreateTableDef(df_mdllist)
        Else
            dbtabledef = dbDatabase.CreateTableDef(tblname)
        End If

        ' define/フィールドの設定
        DBno = dbtabledef.CreateField("no", DAO.DataTypeEnum.dbLong)
        DBelement = dbtabledef.CreateField("element", DAO.DataTypeEnum.dbText)
        DBexport = dbtabledef.CreateField("export", DAO.DataTypeEnum.dbText)
        DBexport_cnt = dbtabledef.CreateField("exportcnt", DAO.DataTypeEnum.dbLong)
        DBsetumei = dbtabledef.CreateField("setumei", DAO.DataTypeEnum.dbText)
        DBother = dbtabledef.CreateField("other", DAO.DataTypeEnum.dbText)
        DBelement_Export = dbtabledef.CreateField("ElementExport", DAO.DataTypeEnum.dbText)

        ' Import fields are 15 characters long when LANG_PRCS_type equals Def_lang_prcs_Plus_ext,
        ' and 60 otherwise.
        For j = 0 To df_DBimport_max - 1
            DBimport(j) = dbtabledef.CreateField("import" & j + 1, DAO.DataTypeEnum.dbText)
            If LANG_PRCS_type = Def_lang_prcs_Plus_ext Then
                DBimport(j).Size = 15
            Else
                DBimport(j).Size = 60
            End If
        Next

        ' no is filled by the database, which is why Insert_mdb never sets it.
        DBno.Attributes = DAO.FieldAttributeEnum.dbFixedField Or DAO.FieldAttributeEnum.dbAutoIncrField     ' AutoナンバーField
        DBno.Size = 6
        DBother.Size = 10
        DBexport_cnt.Size = 3  ' exportcntの字数から考える
        ' Zero-length strings are accepted for these four text fields; ElementExport and the
        ' import fields keep the default.
        DBelement.AllowZeroLength = True     ' ヌル値を設定可能にする
        DBexport.AllowZeroLength = True
        DBother.AllowZeroLength = True
        DBsetumei.AllowZeroLength = True
        If LANG_PRCS_type = Def_lang_prcs_Plus_ext Then
            DBelement_Export.Size = 40
            DBelement.Size = 25
            DBexport.Size = 12
            DBsetumei.Size = 10
        Else
            DBelement_Export.Size = 122
            DBelement.Size = 60
            DBexport.Size = 60
            DBsetumei.Size = 100
        End If

        ' フィールドの追加
        dbtabledef.Fields.Append(DBno)
        dbtabledef.Fields.Append(DBelement)
        dbtabledef.Fields.Append(DBexport)
        dbtabledef.Fields.Append(DBexport_cnt)
        dbtabledef.Fields.Append(DBsetumei)
        dbtabledef.Fields.Append(DBother)
        dbtabledef.Fields.Append(DBelement_Export)
        For j = 0 To df_DBimport_max - 1
            dbtabledef.Fields.Append(DBimport(j))
        Next
        ' テーブルの作成
        dbDatabase.TableDefs.Append(dbtabledef)

        'インデックスの追加
        mainindex = dbtabledef.CreateIndex("主キー")
        DBno = mainindex.CreateField("no")
        mainindex.Primary = True            ' Primary Key に設定
        mainindex.Fields.Append(DBno)
        dbtabledef.Indexes.Append(mainindex)
PROC_END:
        ' Only the normal path reaches this close, because every error ends the program.
        dbDatabase.Close()
        dbDatabase = Nothing
        Exit Sub
ERR_RTN:
        mdb_err_cnt = mdb_err_cnt + 1
        PrintLine(Filenum_err, tblname & " Create mdb: ERROR CODE=" & Err.Number)
        MsgBox("EROR OCCURRED in create mdb   ERROR CODE=" & Err.Number & " " & tblname)
        End
    End Sub
    ''' <summary>
    ''' Adds table df_RVS to the existing file with the same leading fields as the element table at
    ''' fixed sizes. After all importN fields come importelement1 to importelementN, so the first
    ''' importelement field sits df_DBimport_max positions after import1.
    ''' </summary>
    Public Sub Create_RVS_mdb()
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        Dim j As Short
        dbWorkspace = DAODBEngine_definst.Workspaces(0)
        dbDatabase = dbWorkspace.OpenDatabase(File_name_mdb)
        dbtabledefR = dbDatabase.CreateTableDef(df_RVS)

        ' define/フィールドの設定
        DBno = dbtabledefR.CreateField("no", DAO.DataTypeEnum.dbLong)
        DBelement = dbtabledefR.CreateField("element", DAO.DataTypeEnum.dbText)
        DBexport = dbtabledefR.CreateField("export", DAO.DataTypeEnum.dbText)
        DBexport_cnt = dbtabledefR.CreateField("exportcnt", DAO.DataTypeEnum.dbLong)
        DBsetumei = dbtabledefR.CreateField("setumei", DAO.DataTypeEnum.dbText)
        DBother = dbtabledefR.CreateField("other", DAO.DataTypeEnum.dbText)
        DBelement_Export = dbtabledefR.CreateField("ElementExport", DAO.DataTypeEnum.dbText)

        ' Each import field is paired with an importelement field of the same number, and both are
        ' 20 characters long.
        For j = 0 To df_DBimport_max - 1
            DBimport(j) = dbtabledefR.CreateField("import" & j + 1, DAO.DataTypeEnum.dbText)
            DBimportElement(j) = dbtabledefR.CreateField("importelement" & j + 1, DAO.DataTypeEnum.dbText)
            DBimport(j).Size = 20
            DBimportElement(j).Size = 20
        Next j

        DBno.Attributes = DAO.FieldAttributeEnum.dbFixedField Or DAO.FieldAttributeEnum.dbAutoIncrField     ' AutoナンバーField
        DBno.Size = 6
        DBother.Size = 10
        DBexport_cnt.Size = 3  ' exportcntの字数から考える
        DBelement_Export.Size = 40
        DBelement.Size = 25
        DBexport.Size = 12
        DBsetumei.Size = 10

        ' フィールドの追加
        dbtabledefR.Fields.Append(DBno)
        dbtabledefR.Fields.Append(DBelement)
        dbtabledefR.Fields.Append(DBexport)
        dbtabledefR.Fields.Append(DBexport_cnt)
        dbtabledefR.Fields.Append(DBsetumei)
        dbtabledefR.Fields.Append(DBother)
        dbtabledefR.Fields.Append(DBelement_Export)
        For j = 0 To df_DBimport_max - 1
            dbtabledefR.Fields.Append(DBimport(j))
        Next

        ' A second loop appends the importelement fields so that all of them follow the whole
        ' import block, instead of alternating with it.
        For j = 0 To df_DBimport_max - 1
            dbtabledefR.Fields.Append(DBimportElement(j))
        Next j

        ' テーブルの作成
        dbDatabase.TableDefs.Append(dbtabledefR)
        'インデックスの追加

        mainindex = dbtabledefR.CreateIndex("主キー")
        DBno = mainindex.CreateField("no")
        mainindex.Primary = True            ' Primary Key に設定
        mainindex.Fields.Append(DBno)
        dbtabledefR.Indexes.Append(mainindex)

PROC_END:
        dbDatabase.Close()
        dbDatabase = Nothing
        Exit Sub
ERR_RTN:
        mdb_err_cnt = mdb_err_cnt + 1
        PrintLine(Filenum_err, "Create_RVS_mdb: ERROR CODE=" & Err.Number)
        MsgBox("EROR OCCURRED in Create_RVS_mdb   ERROR CODE=" & Err.Number)
        End
    End Sub

    ''' <summary>
    ''' Adds table df_MSG to the existing file. Its primary key is msgid_info, which MSG_insert
    ''' builds as MSGID &amp; "_" &amp; trimmed info, so a repeated MSGID and info pair fails to
    ''' insert.
    ''' </summary>
    Public Sub Create_MSG_mdb()
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error

        dbWorkspace = DAODBEngine_definst.Workspaces(0)
        dbDatabase = dbWorkspace.OpenDatabase(File_name_mdb)
        dbtabledefR = dbDatabase.CreateTableDef(df_MSG)

        DBelement = dbtabledefR.CreateField("element", DAO.DataTypeEnum.dbText)
        DBmsgid = dbtabledefR.CreateField("msgid", DAO.DataTypeEnum.dbText)
        DBinfo = dbtabledefR.CreateField("info", DAO.DataTypeEnum.dbText)
        DBmsg = dbtabledefR.CreateField("msg", DAO.DataTypeEnum.dbText)
        DBmsgid_info = dbtabledefR.CreateField("msgid_info", DAO.DataTypeEnum.dbText)

        DBelement.Size = 25
        DBmsgid.Size = 12
        DBinfo.Size = 15
        DBmsg.Size = 132
        DBmsgid_info.Size = 50

        dbtabledefR.Fields.Append(DBelement)        ' フィールドの追加
        dbtabledefR.Fields.Append(DBmsgid)        ' フィールドの追加
        dbtabledefR.Fields.Append(DBinfo)        ' フィールドの追加
        dbtabledefR.Fields.Append(DBmsg)        ' フィールドの追加
        dbtabledefR.Fields.Append(DBmsgid_info)   ' 主キー

        ' テーブルの作成
        dbDatabase.TableDefs.Append(dbtabledefR)
        'インデックスの追加

        mainindex = dbtabledefR.CreateIndex("主キー")
        ' The index field is created on the index object with the same name as the table field it
        ' covers.
        DBmsgid_info = mainindex.CreateField("msgid_info")
        mainindex.Primary = True            ' Primary Key に設定
        mainindex.Fields.Append(DBmsgid_info)

        dbtabledefR.Indexes.Append(mainindex)
PROC_END:
        dbDatabase.Close()
        dbDatabase = Nothing
        Exit Sub
ERR_RTN:
        mdb_err_cnt = mdb_err_cnt + 1
        MsgBox("EROR OCCURRED in Create MSG_mdb   ERROR CODE=" & Err.Number)
        End
    End Sub
    ''' <summary>
    ''' Adds table df_MSGID to the existing file. Its primary key is element_define_msgid, which
    ''' MSGID_insert and MSGID_update build from element, define and msgid.
    ''' </summary>
    Public Sub Create_MSGID_mdb()
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error

        dbWorkspace = DAODBEngine_definst.Workspaces(0)
        dbDatabase = dbWorkspace.OpenDatabase(File_name_mdb)
        dbtabledefR = dbDatabase.CreateTableDef(df_MSGID)

        DBelement = dbtabledefR.CreateField("element", DAO.DataTypeEnum.dbText)
        DBdefine = dbtabledefR.CreateField("define", DAO.DataTypeEnum.dbText)
        DBmsgid = dbtabledefR.CreateField("msgid", DAO.DataTypeEnum.dbText)
        DBelement_define_msgid = dbtabledefR.CreateField("element_define_msgid", DAO.DataTypeEnum.dbText)
        DBxis_comuprt = dbtabledefR.CreateField("xis_comuprt", DAO.DataTypeEnum.dbText)

        DBelement.Size = 25
        DBdefine.Size = 50
        DBmsgid.Size = 12
        ' The key field's size leaves room for the three parts and the two "_" separators.
        DBelement_define_msgid.Size = 89
        DBxis_comuprt.Size = 12

        dbtabledefR.Fields.Append(DBelement)        ' フィールドの追加
        dbtabledefR.Fields.Append(DBdefine)        ' フィールドの追加
        dbtabledefR.Fields.Append(DBmsgid)        ' フィールドの追加
        dbtabledefR.Fields.Append(DBelement_define_msgid)        ' 主キー
        dbtabledefR.Fields.Append(DBxis_comuprt)   ' フィールドの追加

        ' テーブルの作成
        dbDatabase.TableDefs.Append(dbtabledefR)
        'インデックスの追加

        mainindex = dbtabledefR.CreateIndex("主キー")
        DBelement_define_msgid = mainindex.CreateField("element_define_msgid")
        mainindex.Primary = True            ' Primary Key に設定
        mainindex.Fields.Append(DBelement_define_msgid)
        dbtabledefR.Indexes.Append(mainindex)
PROC_END:
        dbDatabase.Close()
        dbDatabase = Nothing
        Exit Sub
ERR_RTN:
        mdb_err_cnt = mdb_err_cnt + 1
        MsgBox("EROR OCCURRED in Create MSGID_mdb   ERROR CODE=" & Err.Number)
        End
    End Sub
    ''' <summary>
    ''' Opens the file only to list its tables, then closes it and sets dbDatabase and dbWorkspace
    ''' to Nothing, so any connection held there is dropped. There is no error handler, so a
    ''' failure to open reaches the caller.
    ''' </summary>
    Public Function Find_Table_mdb(ByRef strTable As String) As Boolean
        '機能:テーブルの有無をチェックする
        Dim found As Boolean
        ' テーブルの存在チェック
        dbWorkspace = DAODBEngine_definst.Workspaces(0)
        dbDatabase = dbWorkspace.OpenDatabase(File_name_mdb)

        ' データベース中のTableDefオブジェクトを列挙してStrTable名のテーブルが現れればopen成功
        found = False
        Dim dbcTable As DAO.TableDef
        ' The loop keeps going after a match; found only ever changes from False to True.
        For Each dbcTable In dbDatabase.TableDefs
            If dbcTable.Name = strTable Then
                found = True
            End If
        Next dbcTable
        Find_Table_mdb = found
        dbDatabase.Close()
        dbDatabase = Nothing
        dbWorkspace = Nothing
    End Function

    ''' <summary>
    ''' Opens dbTable on the named table, which must be given because there is no default here. The
    ''' database stays open for MSG_insert, MSGID_insert and the update and select routines. The
    ''' return value is never assigned, so it is 0, and any failure ends the program.
    ''' </summary>
    Public Function MSG_Open_file_mdb(ByRef tblname As String) As Short
        '  機能 mdbのオープン
        ''START Error
        On Error GoTo ERR_RTN
        ChDrive(start_dir)
        ChDir(start_dir)
        dbWorkspace = DAODBEngine_definst.Workspaces(0)            ' ワークスペースオブジェクトを取得
        dbDatabase = dbWorkspace.OpenDatabase(File_name_mdb)
        dbTable = dbDatabase.OpenRecordset(tblname)         ' テーブルのオープン
PROC_END:
        Exit Function
ERR_RTN:
        mdb_err_cnt = mdb_err_cnt + 1     ''エラーカウント
        PrintLine(Filenum_err, "mdb open error mdb=" & File_name_mdb)
        PrintLine(Filenum_err, "MSG-Open_file_mdb: Err.Number=" & Err.Number)
        MsgBox("MDBファイルのオープンに失敗しました" & File_name_mdb)
        FileClose()
        End
    End Function
    ''' <summary>
    ''' Appends one row to the table opened by MSG_Open_file_mdb. It returns 0 on success and
    ''' Err.Number on failure, and counts successes in sql_insert_cnt. An empty info becomes " ",
    ''' and because info is ByRef the caller's variable changes too. For MSGID "M01" with an empty
    ''' info, the key is "M01_".
    ''' </summary>
    Public Function MSG_insert(ByRef MSGID As String, ByRef info As String, ByRef msg As String, ByRef file_OMIT_KAKU As String) As Integer
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        PrintLine(Filenum_log, "***** start insert-mdb ********")
        PrintLine(Filenum_log, "MSGID=" & MSGID)
        PrintLine(Filenum_log, "MSG=" & msg)
        dbTable.AddNew()
        dbTable.Fields("element").Value = file_OMIT_KAKU
        If info = "" Then
            info = " "
        End If
        dbTable.Fields("info").Value = info
        dbTable.Fields("msg").Value = msg
        dbTable.Fields("MSGID").Value = MSGID
        ' Trim on info makes an info of " " give the key "M01_", the same key an empty info gives.
        dbTable.Fields("msgid_info").Value = MSGID & "_" & Trim(info)
        dbTable.Update()
        PrintLine(Filenum_log, "***** normal end insert-mdb ********")
        sql_insert_cnt = sql_insert_cnt + 1
PROC_END:
        Exit Function
ERR_RTN:
        MSG_insert = Err.Number
        PrintLine(Filenum_err, "insert-mdb: Err.Number=" & Err.Number)
        ' A duplicate key shows up as df_mdb_conflict and gets an extra log line; the row is not
        ' added.
        If Err.Number = df_mdb_conflict Then
            PrintLine(Filenum_err, "insert-mdb: 3022=重複エラー")
        End If
        mdb_err_cnt = mdb_err_cnt + 1
        PrintLine(Filenum_err, "insert-mdb: msgid=" & MSGID & "　INFO=" & info & "　FILE=" & file_OMIT_KAKU)
        PrintLine(Filenum_err, "insert-mdb: msg=" & msg)
        ' The program ends once the shared mdb_err_cnt exceeds 100.
        If mdb_err_cnt > 100 Then
            MsgBox("SQLエラーが100回を超えました。処理を終了します")
            End
        End If
        Resume PROC_END
    End Function
    ''' <summary>
    ''' Replaces msg on the row whose msgid_info equals MSGID &amp; "_" &amp; info. info is used as
    ''' passed, without MSG_insert's Trim or its change of empty to " ", so the caller must pass the
    ''' form that produced the stored key. Updating no row is not an error.
    ''' </summary>
    Public Function MSG_update(ByRef MSGID As String, ByRef info As String, ByRef msg As String, ByRef file_OMIT_KAKU As String)
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        Dim sql As String
        Dim [step] As Integer   '  wk
        MSG_update = ""
        PrintLine(Filenum_log, "***** start update-mdb ********")
        [step] = 40
        ' Each part is quoted separately with Sql_str, and the parts are joined inside one
        ' literal.
        sql = "UPDATE msg SET msg = '" & Sql_str(msg) & "'  WHERE msgid_info = '" & Sql_str(MSGID) & "_" & Sql_str(info) & "' ;"
        PrintLine(Filenum_log, "sql=" & sql)
        dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
PROC_END:
        Exit Function
ERR_RTN:
        PrintLine(Filenum_err, "update-mdb: Err.Number=" & Err.Number)
        PrintLine(Filenum_err, "update-mdb: wk-step=" & [step])
        PrintLine(Filenum_err, "sql=" & sql)
        MsgBox("エラーが発生しましたエラーログを参照ください。処理は継続します " & file_OMIT_KAKU)
        mdb_err_cnt = mdb_err_cnt + 1
        If mdb_err_cnt > 100 Then
            MsgBox("SQLエラーが100回を超えました。処理を終了します")
            End
        End If
        Resume PROC_END
    End Function
    ''' <summary>
    ''' Appends one row to the msgid table opened by MSG_Open_file_mdb. It returns 0, or Err.Number
    ''' on failure, and counts successes in sql_insert_cnt.
    ''' </summary>
    Public Function MSGID_insert(ByRef MSGID As String, ByRef define As String, ByRef file_OMIT_KAKU As String, ByRef COMUPRT_YES_NO As String)
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        MSGID_insert = 0
        PrintLine(Filenum_log, "***** start insert-mdb ********")
        ' Print without a newline puts MSGID and define on one log line.
        Print(Filenum_log, " MSGID=" & MSGID)
        PrintLine(Filenum_log, " define=" & define)
        dbTable.AddNew()
        dbTable.Fields("element").Value = file_OMIT_KAKU
        dbTable.Fields("MSGID").Value = MSGID
        dbTable.Fields("define").Value = define

        ' For file "F1", define "DEF" and MSGID "M01", the key is "F1_DEF_M01".
        dbTable.Fields("element_define_msgid").Value = file_OMIT_KAKU & "_" & define & "_" & MSGID
        dbTable.Fields("xis_comuprt").Value = COMUPRT_YES_NO

        dbTable.Update()
        PrintLine(Filenum_log, "***** normal end insert-mdb ********")
        sql_insert_cnt = sql_insert_cnt + 1
PROC_END:
        Exit Function
ERR_RTN:
        MSGID_insert = Err.Number
        PrintLine(Filenum_err, "insert-mdb: Err.Number=" & Err.Number)
        If Err.Number = df_mdb_conflict Then
            PrintLine(Filenum_err, "insert-mdb: 3022=重複エラー")
        End If
        mdb_err_cnt = mdb_err_cnt + 1
        PrintLine(Filenum_err, "insert-mdb: msgid=" & MSGID & "　DEFINE=" & define & "　FILE=" & file_OMIT_KAKU)
        If mdb_err_cnt > 100 Then
            MsgBox("SQLエラーが100回を超えました。処理を終了します")
            End
        End If
        Resume PROC_END
    End Function
    ''' <summary>
    ''' Finds rows by element and msgid, rewrites define, and rebuilds element_define_msgid from the
    ''' same three parts, so the key stays in line with the new define.
    ''' </summary>
    Public Function MSGID_update(ByRef MSGID As String, ByRef define As String, ByRef file_OMIT_KAKU As String) As String
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        Dim sql As String
        Dim [step] As Integer   '  wk
        MSGID_update = ""
        PrintLine(Filenum_log, "***** start update-mdb ********")
        [step] = 40
        sql = "UPDATE msgid SET define = '" & Sql_str(define) & "', element_define_msgid = '" & Sql_str(file_OMIT_KAKU) & "_" & Sql_str(define) & "_" & Sql_str(MSGID) & "'  WHERE element = '" & Sql_str(file_OMIT_KAKU) & "' AND msgid = '" & Sql_str(MSGID) & "' ;"
        PrintLine(Filenum_log, "sql=" & sql)
        dbDatabase.Execute(sql, DAO.RecordsetOptionEnum.dbFailOnError)
PROC_END:
        Exit Function
ERR_RTN:
        PrintLine(Filenum_err, "update-mdb: Err.Number=" & Err.Number)
        PrintLine(Filenum_err, "update-mdb: wk-step=" & [step])
        PrintLine(Filenum_err, "sql=" & sql)
        MsgBox("エラーが発生しましたエラーログを参照ください。処理は継続します " & file_OMIT_KAKU)
        mdb_err_cnt = mdb_err_cnt + 1
        If mdb_err_cnt > 100 Then
            MsgBox("SQLエラーが100回を超えました。処理を終了します")
            End
        End If
        Resume PROC_END
    End Function
    ''' <summary>
    ''' Runs in two modes. With IN_FUNC "SRCH_BY_MSGID", IN_DEFINE is treated as a msgid and the
    ''' define is returned. Otherwise the function looks up by define, narrowed by element when
    ''' IN_def_elt is given, and returns the msgid. Only the first row is read, and
    ''' MSGID_selected_element is set from it. No match returns "", and errors are only logged.
    ''' </summary>
    Public Function MSGID_select(ByRef IN_FUNC As String, ByRef IN_DEFINE As String, ByRef IN_def_elt As String) As String
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error
        Dim rs As DAO.Recordset
        Dim sql As String
        If IN_FUNC = "SRCH_BY_MSGID" Then
            sql = "SELECT * FROM msgid WHERE msgid = '" & Sql_str(IN_DEFINE) & "';"
        Else
            ' Without an element, the first row carrying that define is used, whichever element it
            ' belongs to.
            If IN_def_elt = "" Then
                sql = "SELECT * FROM msgid WHERE define = '" & Sql_str(IN_DEFINE) & "';"
            Else
                sql = "SELECT * FROM msgid WHERE define = '" & Sql_str(IN_DEFINE) & "' AND element = '" & Sql_str(IN_def_elt) & "';"
            End If
        End If

        rs = dbDatabase.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        PrintLine(Filenum_log, "sql=" & sql)
        If rs.EOF Then
            MSGID_select = ""
            PrintLine(Filenum_log, "NOT FOUND sql=" & sql)
        Else
            If IN_FUNC = "SRCH_BY_MSGID" Then
                MSGID_select = Trim(rs.Fields("define").Value)
            Else
                MSGID_select = Trim(rs.Fields("MSGID").Value)
            End If
            ' MSGID_selected_element is updated only when a row is found, so after a miss it keeps
            ' the previous value.
            MSGID_selected_element = Trim(rs.Fields("element").Value)
        End If
        GoTo PROC_END
ERR_RTN:
        PrintLine(Filenum_err, "Err.Number=" & Err.Number)
        PrintLine(Filenum_err, "sql=" & sql)
PROC_END:
        ' Closing here covers both paths. The Nothing test covers an error raised before the
        ' recordset was assigned.
        If Not rs Is Nothing Then rs.Close()
    End Function
    ''' <summary>
    ''' Acts as a cursor over the msg rows for IN_MSGID, ordered by info. Call it with sql_continue
    ''' 0 to open MSG_SELECT_RS, then with a non-zero value to get each next row. Each call returns
    ''' msg, sets JPN_ENG to info and MSGID_selected_element to element, then advances. "" marks the
    ''' end, and the recordset is closed at that point.
    ''' </summary>
    Public Function MSG_select(ByRef IN_MSGID As String, ByRef JPN_ENG As String, ByRef IN_def_elt As String, ByRef sql_continue As Short) As String
        ' ***
        ' 機能           define名を基にmsg名を取得する
        ' ***
        ''START Error
        On Error GoTo ERR_RTN
        ''END Error

        Dim sql As String
        Dim bmem As String
        Dim wK_def_elt As String
        ' Giving an element narrows the rows to that element; otherwise every element's rows for
        ' the msgid are returned.
        If IN_def_elt <> "" Then
            'ダブリチェックの場合
            wK_def_elt = " AND element = " & th.Literal_add(IN_def_elt)
        Else
            wK_def_elt = " "
        End If
        sql = "SELECT * FROM msg WHERE msgid = " & th.Literal_add(IN_MSGID) & wK_def_elt & " ORDER BY info ASC ;"
        PrintLine(Filenum_log, "sql=" & sql)
        ' On continuing calls the SQL is still built and logged, but the open recordset is reused,
        ' so changed arguments have no effect until sql_continue is 0 again.
        If sql_continue = 0 Then
            MSG_SELECT_RS = dbDatabase.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset)
        End If
        If MSG_SELECT_RS.EOF Then
            MSG_select = ""
            PrintLine(Filenum_log, "NOT FOUND sql=" & sql)
            MSG_SELECT_RS.Close()
            GoTo PROC_END
        Else
            MSG_select = Trim(MSG_SELECT_RS.Fields("msg").Value)
            MSGID_selected_element = Trim(MSG_SELECT_RS.Fields("element").Value)
            JPN_ENG = Trim(MSG_SELECT_RS.Fields("info").Value)
            bmem = Mid(JPN_ENG, 1, 1)
            ' Advancing now means the next continuing call reads the following info row, or
            ' reaches EOF and returns "".
            MSG_SELECT_RS.MoveNext()
        End If
        Exit Function
ERR_RTN:
        MsgBox("define名のselectでエラーが発生しました   MSGID=" & IN_MSGID)
        PrintLine(Filenum_err, "Err.Number=" & Err.Number)
        PrintLine(Filenum_err, "sql=" & sql)
PROC_END:
        ' Both the not-found path and the error path end here, returning "" or the value set
        ' before the error.
        Return MSG_select
    End Function

    ''' <summary>
    ''' Every quoted value in this module goes through this, except where th.Literal_add is used.
    ''' For example, "it's" becomes "it''s". Table names are concatenated without it.
    ''' </summary>
    Private Function Sql_str(ByVal in_val As String) As String
        ' SQL文字列リテラル用に単一引用符を二重化する
        Sql_str = Replace(in_val, "'", "''")
    End Function
End Module
