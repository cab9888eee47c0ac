''' <summary>
''' Holds the program's shared state as module-level globals. These are DAO handles and fields, file
''' names with their file numbers, fixed-size arrays for procedure, import, export and color data,
''' and string constants for languages, tasks and command keys. The reading routines pull lines from
''' the already-open file Filenum and fill proc_list (with its parallel proc_type, proc_elt and
''' proc_export_import arrays) or the Import and Export arrays, looking up imported names through
''' MDB_IF.SQL_sel_by_export; srch_proc_list then searches what they built. Reload_Color_ini_para
''' and Reload_Color_value_ini_para parse two settings files into the COLOR_* tables, which
''' GET_TANKA_COLOR, srch_STRING_for_color and ADD_font_color_TAG read back when producing HTML.
''' Many routines write to Filenum_log and call through cls2200 or th, so the log must be open
''' (reOPEN_log) and those objects assigned before they run.
''' </summary>
Module Module2
    ''' <summary>
    ''' Win32 Sleep from kernel32: blocks the calling thread for dwMilliseconds milliseconds.
    ''' </summary>
    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    Public Const DF_vbCFFiles As Short = 15

    Public Const DF_VB5 As String = "VB5"
    Public Const DF_VB2005 As String = "VB2008"
    Public VB_version As String
    ''' <summary>
    ''' Error flag: Reload_Color_ini_para sets it to 1 when it rejects a line and stops reading; no
    ''' routine in this module resets it, so it stays 1 until a caller clears it.
    ''' </summary>
    Public PROG_ERR As Short
    ''' <summary>
    ''' MDB_NAME is the database file name that Set_mdb_name looks up in the current directory;
    ''' chk_idx_MDB_file overwrites it with a BATCH_MDB_FILE entry before checking.
    ''' </summary>
    Public MDB_NAME, MDB_tbl_NAME As String
    Public MDB_Internal As Boolean
    Public Const df_mdllist As String = "mdllist"
    Public Const df_RVS As String = "reverse"
    Public Const df_MSG As String = "msg"
    Public Const df_MSGID As String = "msgid"

    Public intMDB_sts_by_use_bat As String

    '------------------------------------------------------
    '   ＤＢコントロール
    '   SELECTしたテーブルをDOASに持ち、ループで処理する

    'データベース用変数
    Public dbWorkspace As DAO.Workspace     '増やせば複数表示可能
    Public dbDatabase As DAO.Database      '増やせば複数表示可能
    Public dbTable As DAO.Recordset         '増やせば複数表示可能
    Public dbTableR As DAO.Recordset        '増やせば複数表示可能
    Public SQL_RS As DAO.Recordset          '増やせば複数表示可能

    Public dbtabledef As Object
    Public dbtabledefR As Object

    Public DBno As DAO.Field
    Public DBelement As DAO.Field
    Public DBexport As DAO.Field
    Public DBexport_cnt As DAO.Field
    Public DBsetumei As DAO.Field
    Public DBother As DAO.Field
    Public DBelement_Export As DAO.Field
    Public mainindex As DAO.Index

    Public DBmsgid As DAO.Field
    Public DBinfo As DAO.Field
    Public DBmsg As DAO.Field
    Public DBmsgid_info As DAO.Field
    Public DBdefine As DAO.Field
    Public DBelement_define_msgid As DAO.Field
    Public DBxis_comuprt As DAO.Field

    Public Const df_import_OVERFLOW As String = "*TOOMANY*"
    Public Const df_DBimport_max As Short = 80
    ''' <summary>
    ''' Both arrays are declared with upper bound df_DBimport_max, so each has 81 slots, indices 0
    ''' through 80.
    ''' </summary>
    Public DBimport(df_DBimport_max) As DAO.Field
    Public DBimportElement(df_DBimport_max) As DAO.Field
    Public DBimport_start_colum As Short

    Public found_cnt As Integer

    '------------------------------------------------------
    Public File_name As String
    ''' <summary>
    ''' Set from MDB_NAME each time Set_mdb_name runs.
    ''' </summary>
    Public File_name_mdb As String
    Public File_name_log As String
    Public File_name_err As String
    Public File_name_info As String
    Public File_name_htm As String
    Public File_name_sts As String
    Public File_name_ran As String
    Public File_name_ran_idx As String
    Public File_name_color As String
    Public File_name_color_value As String
    Public File_name_msg As String
    Public Const DF_File_name_RVS As String = "TEMP$$REVERSE.TXT"
    Public Const DF_File_name_RVSfcnt As String = "TEMPfnct$$REVERSE.TXT"

    ''' <summary>
    ''' Input file number shared by read_procedure, read_procedure_FOR_mdb_update and
    ''' read_PERFORM_AND_CALL; the caller opens it and none of them closes it. read_procedure and
    ''' read_PERFORM_AND_CALL read until EOF, while read_procedure_FOR_mdb_update can stop mid-file,
    ''' so each scan continues from wherever the previous one left the file.
    ''' </summary>
    Public Filenum As Short
    Public Filenum_mdb As Short
    ''' <summary>
    ''' Log file number; 0 means not open, which reOPEN_log tests before closing. cls2200 keeps its
    ''' own copy, which reOPEN_log refreshes.
    ''' </summary>
    Public Filenum_log As Short
    Public Filenum_err As Short
    Public Filenum_info As Short
    Public Filenum_htm As Short
    Public Filenum_sts As Short
    Public Filenum_ran As Short
    Public Filenum_ran_idx As Short
    Public Filenum_color As Short
    Public Filenum_color_value As Short
    Public Filenum_msg As Short
    Public Filenum_RVS As Short
    Public Filenum_RVSfcnt As Short

    Public editdate As Object
    Public filesize As Integer

    '------------------------------------------------------
    '   ｍｄｌｌｉｓｔの超過件数

    Public DEL_IMPORT_MDL(500) As String
    Public DEL_IMPORT_MDL_cnt As Integer
    Public DEL_KINOU_MDL(500) As Object
    Public DEL_KINOU_MDL_cnt As Integer
    Public USE_PROF_MDL(500) As Object
    Public USE_PROF_MDL_cnt As Integer
    Public OMIT_MAKE_EXPORT(500) As String
    Public OMIT_MAKE_EXPORT_cnt As Integer

    Public DEL_KINOU_WHICH As String

    '------------------------------------------------------
    '   ＩＭＰＯＲＴ情報

    Public Import_cnt As Integer
    ''' <summary>
    ''' Import_hairetu and Import_hairetu_WK therefore have 1000 slots, 0 to 999, and
    ''' read_procedure_FOR_mdb_update can fill all of them starting at index 0.
    ''' </summary>
    Public Const df_Import_max As Short = 999
    Public Import_delete_chr As String
    Public Import_hairetu(df_Import_max) As String
    Public Import_hairetu_WK(df_Import_max) As String

    '------------------------------------------------------
    '   ＥXPORT情報

    Public Export_name As String
    ''' <summary>
    ''' Export_name_hairetu has 31 slots, 0 to 30, but read_procedure_FOR_mdb_update stores at most
    ''' 30 names, in indices 0 to 29.
    ''' </summary>
    Public Const DF_export_hairetu_max As Short = 30
    Public Export_name_hairetu(DF_export_hairetu_max) As String
    Public Export_name_cnt As Integer

    '------------------------------------------------------
    '   ＭＤＢ会員情報
    Public Element_name As String
    ''' <summary>
    ''' read_procedure_FOR_mdb_update chooses its COBOL, MASM or other branch from Element_type, not
    ''' from its own argument, so this must be set before calling it.
    ''' </summary>
    Public Element_cnt As Integer
    Public Element_type As String

    Public Element_EMBM As String

    Public mdb_err_cnt As Integer

    '------------------------------------------------------
    Public fileio_File_name As String

    Public fileio_File_dir As String
    Public fileio_File_no_qual As String
    Public start_dir As String
    Public search_dir As String
    Public search_drive As String
    Public Command_HTM_CNT As Short
    '------------------------------------------------------
    '####################################################################
    '       CLASS SPACE
    Public cls2200 As Class2200
    ''' <summary>
    ''' cls2200 and th are called through by many routines in this module, so both must be assigned
    ''' before those routines run; reOPEN_log also copies the log file number into
    ''' cls2200.Filenum_log.
    ''' </summary>
    Public th As NorberiaTxtHdl
    Public clsVbrd As ClassVbRD
    '＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝

    '   "plus_ext","plus_int","reverse_ext","vb","cobol","plus_comp",JCL_RSLT,JCL

    Public Const Def_lang_prcs_Plus_ext As String = "plus_ext"
    Public Const Def_lang_prcs_Reverse As String = "reverse_ext"
    Public Const Def_lang_prcs_Plus_int As String = "plus_int"
    Public Const Def_lang_prcs_vb As String = "vb"
    Public Const Def_lang_prcs_cobol As String = "cobol"
    Public Const Def_lang_prcs_Plus_COMP As String = "plus_comp"
    Public Const Def_lang_prcs_JCL As String = "jcl"
    Public Const Def_lang_prcs_JCL_RSLT As String = "jcl_rslt"
    ''' <summary>
    ''' Only Def_lang_prcs_Plus_COMP changes behaviour in this module: it turns on page and line
    ''' counting in read_procedure.
    ''' </summary>
    Public LANG_PRCS_type As String             '"cobol","plus"^^^^^^^)
    Public mdlkosei_User As Short
    Public vb_vbp_name As String
    '　デフォールトＣＣＭＤ
    '   mdb検索には、＊予約語が入っているので”CHOUFUKUGYOU=SEIGU”を指定することで選択を可能とする

    Public Choufuku_Sentaku As String
    Public Select_elt_name As String
    Public Select_export_name As String
    Public Select_exportcnt As Integer
    Public Select_setumei As String

    ''' <summary>
    ''' Passed as the second argument of MDB_IF.SQL_sel_by_export by read_PERFORM_AND_CALL, whereas
    ''' read_procedure passes Choufuku_Sentaku in that place.
    ''' </summary>
    Public Select_other As String
    Public Select_import_cnt As Integer
    Public Select_import_name(200) As String
    Public Select_elt_export As String

    '   入出力フォルダ
    Public Fileio_which As String
    Public Fileio_in_cnt As Integer
    Public Fileio_in_path As String
    Public Fileio_in_list(9999) As String
    Public Fileio_out_cnt As Integer
    Public Fileio_out_path As String
    Public Fileio_out_path_runstream As String
    Public Low_Folder_out_path As String

    '#   procedure一覧エリア
    Public cur_root_procedure As String
    ''' <summary>
    ''' Number of entries in the proc_* arrays and also the highest used index, because the readers
    ''' fill them from index 1; slot 0 is left as it was.
    ''' </summary>
    Public proc_cnt As Integer
    ''' <summary>
    ''' The arrays below have 1501 slots, 0 to 1500; read_PERFORM_AND_CALL stops adding once
    ''' proc_cnt reaches 1500.
    ''' </summary>
    Public Const DF_PROCLIST_MAX As Short = 1500
    ''' <summary>
    ''' proc_list, proc_elt, proc_type, proc_export_import, proc_Line and proc_Page are parallel,
    ''' the same index describing one procedure; proc_Line and proc_Page are filled only when
    ''' LANG_PRCS_type is plus_comp.
    ''' </summary>
    Public proc_list(DF_PROCLIST_MAX) As String
    Public proc_elt(DF_PROCLIST_MAX) As String
    Public proc_type(DF_PROCLIST_MAX) As String
    Public proc_export_import(DF_PROCLIST_MAX) As String
    Public proc_Line(DF_PROCLIST_MAX) As String
    Public proc_Page(DF_PROCLIST_MAX) As String
    ''' <summary>
    ''' Set to 1 by read_procedure when a PLUS element yields at least one EXPORTED procedure, and
    ''' reset to 0 at the start of each call.
    ''' </summary>
    Public plus_EXPORTED_exist As Short
    ''' <summary>
    ''' Index that the first procedure after an ELT-to-UPLS task change takes in proc_list; 0 when
    ''' read_procedure saw no such change.
    ''' </summary>
    Public proc_list_UPLS_START As Integer
    '   HTML tag対応PLSとUPLSは共存できない
    '   var proccessでは、PLS 1-1-1（1)は更新の可能性がある)
    '   UPLSは選択処理の場合　共存できないことが必要かも

    '***************************************************
    '**        LOG control
    Public DBG_Line_no As Integer
    ''' <summary>
    ''' LOG_high writes only when this is greater than 2.
    ''' </summary>
    Public LOG_LEVEL As Short
    ''' <summary>
    ''' LOG_kill_reOPEN does anything only when this is 1.
    ''' </summary>
    Public Normal_Log_DEL As Short

    ''' <summary>
    ''' read_procedure_FOR_mdb_update sets it to "BM" at the start and switches it to "EM" once
    ''' cls2200.MSM_get_DOLL_EXTEND returns 1; in "EM" mode export names are looked up first through
    ''' MSM_get_DOLLexport_name.
    ''' </summary>
    Public MASM_EMBM As String

    'KINOU名編集ファイル

    Public File_name_KINOU_ED As String

    Public XLS_DEBUG As Short

    Public FONT_Color As String

    ''' <summary>
    ''' Both headers are matched against lines already converted to upper case, which works because
    ''' neither constant contains a lower-case letter.
    ''' </summary>
    Public Const DF_PLS_REFER As String = "########    CROSS   REFERENCE   ENTRY   LISTING    #########"
    Public Const DF_UPLS_REFER As String = "C R O S S   R E F E R E N C E   L I S T I N G"

    Public procedure_wait_BEGIN As Short
    Public Const DF_BEGIN_LEVEL_cnt As Short = 30
    Public BEGIN_LEVEL_MAX As Short
    Public BEGIN_LEVEL_COLUMN(DF_BEGIN_LEVEL_cnt) As Short
    Public BEGIN_LEVEL_print_cnt(DF_BEGIN_LEVEL_cnt) As Short
    ''' <summary>
    ''' Line number within the current printed page in read_procedure; it wraps to 1 when it passes
    ''' cls2200.Printer_Line_CNT_Per_Page, and CUR_PAGE_CNT then grows by one.
    ''' </summary>
    Public CUR_Printer_Line_CNT_Per_Page As Integer
    Public PAGE_ST(9000) As Integer
    Public PAGE_END(9000) As Integer
    Public CUR_PAGE_CNT As Integer
    Public Const DF_Task_PLS As String = "PLS"
    Public Const DF_Task_UPLS As String = "UPLS"
    ''' <summary>
    ''' DF_Task_ELT and DF_Task_UPLS are compared with the values cls2200.TASK_TYPE_set returns, to
    ''' find element boundaries and the ELT-to-UPLS switch.
    ''' </summary>
    Public Const DF_Task_ELT As String = "ELT"
    Public Const DF_Task_UCOB As String = "UCOB"
    Public Const DF_Task_MASM As String = "MASM"
    Public Const DF_LANG_PLS As String = "PLS"
    Public Const DF_LANG_COB As String = "COB"
    Public Const DF_LANG_VB As String = "VB"
    Public Const DF_LANG_MASM As String = "MASM"
    Public Const DF_LANG_SKEL As String = "SKEL"

    ' BRAUZA
    Public TEXT_EDITOR As String
    Public BRAUZA As String
    '===========================================================
    Public Const DF_http_ABS_Path As String = "HTTP-ABS-PATH"
    ''' <summary>
    ''' http_ABS_Path_lvl and http_ABS_Path have 11 slots each; get_para_each_LEVEL searches indices
    ''' 0 to http_ABS_Path_cnt - 1 by level.
    ''' </summary>
    Public http_ABS_Path_cnt As Integer
    Public http_ABS_Path_lvl(10) As String
    Public http_ABS_Path(10) As String

    Public http_Nest_Path As String
    Public http_Another_Path As String
    '===========================================================
    Public Const df_mdb_conflict As Short = 3022


    '***********************************
    '*  MSGトレース処理
    Public MSGID_PARA_CNT As Integer
    Public MSG_PARA_CNT As Integer

    Public Const DF_MSGPARA_MAX As Short = 200
    Public MSGID_PARA_ELT(DF_MSGPARA_MAX) As String
    Public MSGID_PARA_DEFINE(DF_MSGPARA_MAX) As String
    Public MSGID_PARA_KEY(DF_MSGPARA_MAX) As String
    Public MSGID_PARA_EDIT(DF_MSGPARA_MAX) As String

    Public Const DF_MSG_EDIT_MAX As Short = 1000
    Public Const DF_MSG_EDIT_sub_MAX As Short = 3

    Public MSG_PARA_ELT(DF_MSGPARA_MAX) As String
    Public MSG_PARA_SRCH_START(DF_MSGPARA_MAX) As String
    Public MSG_PARA_MSGID_KEY(DF_MSGPARA_MAX) As String

    Public MSG_SELECT_RS As DAO.Recordset
    '"MSG"のときMSG.MDBを選択　ログファイルもMSG_VB_SKEL<i>MSG.log(s)

    Public MSGREG_FORMAT As String
    Public Const Df_MSG_XIS_COMUPRT As String = "XIS$COMUPRT"
    Public Const Df_MSG_XIS_OPRMSG As String = "XIS$OPRMSG"
    Public Const Df_MSG_CCTUMG As String = "CCTUMG"
    Public Const Df_MSG_OTHER As String = "OTHER"

    'mdb sql文回数
    Public sql_insert_cnt As Integer

    '会社　商品

    Public PARA_PRODUCT As String
    Public PARA_Frame_REF_MSG As Boolean

    '-------------------------------------------------------------
    '   Color Setting

    Public JCL_Default_project As String
    '   COLORテーブル

    Public Const df_max_color_idx As Short = 8
    ''' <summary>
    ''' Row indexes into the per-language COLOR_* arrays, which have df_max_color_idx + 1 = 9 rows;
    ''' Reload_Color_ini_para maps the recognised COLOR= values onto the first eight.
    ''' </summary>
    Public Const df_color_COBOL_idx As Short = 0
    Public Const df_color_PLUS_idx As Short = 1
    Public Const df_color_MASM_idx As Short = 2
    Public Const df_color_JCL_idx As Short = 3
    Public Const df_color_JCL_RSLT_idx As Short = 4
    Public Const df_color_LA_idx As Short = 5
    Public Const df_color_SKEL_idx As Short = 6
    Public Const df_color_VB_idx As Short = 7
    Public Const df_color_RESERVE_idx As Short = 8
    Public color_active_tab As Short

    'cmd-line RUN ID
    Public Const df_max_RUNID_color_idx As Short = 20
    ''' <summary>
    ''' Number of RUNID entries loaded; they occupy COLOR_RUNID indices 0 to RUNID_color_CNT - 1.
    ''' </summary>
    Public RUNID_color_CNT As Integer

    '　JCL_tanka_color_Symbolic, JCL_Result
    Public Const df_max_TANKA_color_idx As Short = 50
    Public TANKA_SYM_color_CNT As Integer
    Public TANKA_RSLT_color_CNT As Integer

    '   文字列colorデータ保持域
    Public Const df_max_STRING_color_idx As Short = 50
    ''' <summary>
    ''' Per-language count of STRING: patterns; COLOR_STRING and COLOR_STRING_VAR are indexed
    ''' (language, entry), each row holding up to 51 entries, 0 to 50.
    ''' </summary>
    Public STRING_color_CNT(df_max_color_idx) As Integer
    Public COLOR_STRING(df_max_color_idx, df_max_STRING_color_idx) As String
    Public COLOR_STRING_VAR(df_max_color_idx, df_max_STRING_color_idx) As String
    ''' <summary>
    ''' Set from a START-EXCEPT-LINK line; Reload_Color_ini_para does not reset it, so a reload
    ''' without that line keeps the earlier value.
    ''' </summary>
    Public START_EXCEPT_LINK As String

    'JCL カラー変数
    Public COLOR_BGCOLOR(df_max_color_idx) As String
    Public COLOR_TEXT(df_max_color_idx) As String
    Public COLOR_LINK(df_max_color_idx) As String
    Public COLOR_VLINK(df_max_color_idx) As String
    Public COLOR_ALINK(df_max_color_idx) As String

    Public COLOR_EXTERNAL_UNDEF(df_max_color_idx) As String
    Public COLOR_INSIDE(df_max_color_idx) As String
    Public COLOR_RUNID(df_max_RUNID_color_idx) As String
    Public COLOR_RUNID_VAR(df_max_RUNID_color_idx) As String

    Public COLOR_TANKA_JCL_SYM(df_max_TANKA_color_idx) As String
    Public COLOR_TANKA_JCL_SYM_VAR(df_max_TANKA_color_idx) As String
    Public COLOR_TANKA_JCL_RSLT(df_max_TANKA_color_idx) As String
    Public COLOR_TANKA_JCL_RSLT_VAR(df_max_TANKA_color_idx) As String

    '文字列 色処理用　マッチ変数格納
    Public STRING_match_IDX_PER_LINE_cnt As Short
    Public Const df_STRING_match_IDX_PER_LINE_max As Short = 5
    ''' <summary>
    ''' Holds pattern indexes found by srch_STRING_for_color; the array has 6 slots but at most 5 (0
    ''' to 4) are written per call, and entries past the returned count are left from earlier calls.
    ''' </summary>
    Public STRING_match_IDX_PER_LINE(df_STRING_match_IDX_PER_LINE_max) As Short

    'Color set カラー変数
    Public COLOR_name_CNT As Integer
    ''' <summary>
    ''' 301 slots; Reload_Color_value_ini_para appends at COLOR_name_CNT, which it never resets, so
    ''' a second call adds the file's names again after the first set.
    ''' </summary>
    Public COLOR_name(300) As String
    Public COLOR_value(300) As String

    '   progress関連
    Public progressval As Integer
    Public Progress_file_cnt As Integer
    Public Progress_doevent As Integer

    'LOG.ini
    'LOG_LEVEL = 0   ' include数表示　ファイルの最終行に出現回数を印字
    'LOG_LEVEL = 1   ' level 0 + log 表示
    'LOG_LEVEL = 2   ' level 1 + load文作成
    '

    Public Const DF_CMD_FUNC_JCL As String = "RUNSTREAM"
    Public Const DF_CMD_FUNC_JCLrslt As String = "RUNSTREAMRSLT"
    Public Const DF_CMD_FUNC_LAonly As String = "LAONLY"
    Public Const DF_CMD_FUNC_LAtoo As String = "LATOO"
    Public Const DF_CMD_FUNC_PRG As String = "PRG"
    Public Const DF_CMD_FUNC_PLUS As String = "PLUS"
    Public Const DF_CMD_FUNC_PLUSedt As String = "PLUSEDIT"
    Public Const DF_CMD_FUNC_MASM As String = "MASM"
    Public Const DF_CMD_FUNC_SKEL As String = "SKEL"
    Public Const DF_CMD_FUNC_COBOL As String = "COBOL"
    Public Const DF_CMD_FUNC_IACULL As String = "IACULL"

    Public Const DF_CMD_FUNC_JumpExport As String = "JUMPEXPORT"
    Public Const DF_CMD_FUNC_MSGIDDEF As String = "MSGIDDEF"
    Public Const DF_CMD_FUNC_MSGID As String = "MSGID"
    Public Const DF_CMD_FUNC_MDBINT_COBOL As String = "MDB-COBOL"
    Public Const DF_CMD_FUNC_MDBINT_PLUS As String = "MDB-PLUS"
    Public Const DF_CMD_KICK_TREE As String = "TREE"

    Public COMMAND_FUNC As String 'CHECK-FILE	"CHECK-FILE"	チェックファイル
    Public COMMAND_BAT As String
    Public Const DF_BATCH_MDB_FILE As String = "BATCH-MDB-FILE"
    ''' <summary>
    ''' BATCH_MDB_FILE holds file names and BATCH_MDB_FILE_lvl the level each applies to;
    ''' get_para_each_LEVEL picks the index for PRODUCT_LEVEL and chk_idx_MDB_file uses it.
    ''' </summary>
    Public BATCH_MDB_FILE(10) As String
    Public BATCH_MDB_FILE_lvl(10) As String
    Public BATCH_MDB_FILE_cnt As Integer

    ''' <summary>
    ''' Matched as a plain string against the *_lvl arrays by get_para_each_LEVEL; when empty, that
    ''' function returns 0 without searching.
    ''' </summary>
    Public PRODUCT_LEVEL As String    '会社の定義：個人１　一般２　大規模３
    Public Command_str As String

    '     parament-UCOB
    '                 PROCESS-TYPE = <VB>
    '                 PROGRAM-ID = <AD10010A>
    '                     LANG = <COB>
    '                     UNDER-LINE=<YES>、<NO>
    Public PARA_UNDER_LINE As String        'YES  or  NO

    Public COMMAND_JumpExport As String   'JumpExport-SetuMei

    Public COMMAND_MSGID_define As String '"define=<XXXXXXXXXX>" mdbに記録されているXXXXXXXXXXをＳＥＬＥＣＴする　RUNSTREAM名ＬＡ利用のJCL
    Public COMMAND_MSGID_val As String '"MSGID=aaaa"
    Public COMMAND_KICK As String 'default is JOB
    Public COMMAND_ELEMENT As String 'default is JOB

    'CSS file 場所

    Public Const DF_CSS_Default_PATH As String = "file:///c:/temp/"
    Public CSS_PATH As String

    Public Const DF_CSS_FNAME_PLUS As String = "plgedit.css"
    Public Const DF_CSS_FNAME_SKEL As String = "plgeditSKEL.css"
    Public Const DF_CSS_FNAME_COB As String = "plgeditCOB.css"
    Public Const DF_CSS_FNAME_VB As String = "plgeditVB.css"
    Public Const DF_CSS_FNAME_RUN As String = "plgeditRUN.css"
    Public Const DF_CSS_FNAME_LA As String = "plgeditLA.css"

    Public fileio_f_Check_File_Value As Short
    Public fileio_f_Check_File_enabled As Short
    Public Const DF_MDB_USE As String = "USE"
    Public Const DF_MDB_NOTUSE As String = "NOTUSE"
    Public MDB_HTM_USE As String
    '
    Public para_MDB_HTM_COBOL As String
    Public para_MDB_HTM_PROG As String
    Public para_MDB_JCL_PROG As String
    Public MDB_MAKE_EXTERNAL_flg As Boolean
    Public Rename_ENTRY_TOP_chr_CNT As Integer
    ''' <summary>
    ''' First-character substitution pairs for Rename_ENTRY_TOP_chr: entry i maps
    ''' Rename_ENTRY_TOP_chr_L(i) to Rename_ENTRY_TOP_chr_R(i); there are 6 slots, of which the
    ''' first Rename_ENTRY_TOP_chr_CNT are used.
    ''' </summary>
    Public Rename_ENTRY_TOP_chr_L(5) As String
    Public Rename_ENTRY_TOP_chr_R(5) As String

    Public Const DF_EXPORT_http_Path As String = "HTTP-EXPORT-PATH"    '<PARA CMD="HTTP-EXPORT-PATH" LVL="1" PATH="" /
    Public Const df_EXPORT_http_max As Short = 10
    Public EXPORT_http_Path_cnt As Integer
    ''' <summary>
    ''' The EXPORT_http_Path arrays have df_EXPORT_http_max + 1 = 11 slots; get_para_each_LEVEL
    ''' scans the first EXPORT_http_Path_cnt of them by level.
    ''' </summary>
    Public EXPORT_http_Path_lvl(df_EXPORT_http_max) As String
    Public EXPORT_http_Path_PATH(df_EXPORT_http_max) As String
    Public EXPORT_http_Path_KAKU(df_EXPORT_http_max) As String
    Public EXPORT_http_Path_TYPE(df_EXPORT_http_max) As String

    Public MSGID_selected_element As String

    Public initial_Check_ABS_path_val As Short
    Public initial_Check_comp_nest_lvl_val As Short
    'カレントフォルダに執拗に series 共通 tree で作成する

    Public Const DF_tree_folder As String = "tree"
    Public Const DF_INTERNAL_folder As String = "internal"
    Public Const DF_EXTERNAL_folder As String = "external"
    Public Const DF_prof_folder As String = "tree\prof"
    Public Const DF_comment_folder As String = "tree\comment"
    Public Const DF_prof_folder_int As String = "tree\prof\internal"
    Public Const DF_prof_folder_ext As String = "tree\prof\external"
    Public Const DF_comment_folder_int As String = "tree\comment\internal"
    Public Const DF_comment_folder_ext As String = "tree\comment\external"

    Public Const df_selectak_hensuu As String = "?"
    '   トレース feature

    Public TRACE_HDR_STRING_cnt As Short
    Public TRACE_HDR_STRING_pos(10) As String
    Public TRACE_HDR_STRING(10) As String
    Public TRACE_HDR_A_NAME As String

    ''' <summary>
    ''' Writes "logval:logimg1logimg2" to Filenum_log only when LOG_LEVEL is above 2, and returns 1
    ''' either way; with LOG_LEVEL 3 and logval 70 the line begins "70:". Callers store the 1 in a
    ''' throwaway variable. The parameters are ByRef, but callers pass literals and expressions,
    ''' which VB passes as temporary copies.
    ''' </summary>
    Public Function LOG_high(ByRef logval As Integer, ByRef logimg1 As String, ByRef logimg2 As String) As Short
        If LOG_LEVEL > 2 Then
            PrintLine(Filenum_log, logval & ":" & logimg1 & logimg2)
        End If
        LOG_high = 1
    End Function

    'original DB(recordset/table) use

    Public Function Set_mdb_name() As String
        ' Copies MDB_NAME into File_name_mdb, then returns what Dir gives for that name in the
        ' current directory: the bare file name when a matching file exists there, or "" when none
        ' does, which chk_idx_MDB_file treats as not found.
        File_name_mdb = MDB_NAME
        'PUBLICの場合にはinclude可能処理ができない。
        ' sys_file名のセットは無い
        Set_mdb_name = Dir(CurDir() & "\" & MDB_NAME, FileAttribute.Normal)
    End Function

    ''' <summary>
    ''' Two-phase reader of HTML\&lt;first character&gt;.htm, driven by the ByRef in_f_num,
    ''' repeat_flg and eof_flg. With repeat_flg 0 it opens the file when in_f_num is 0 and searches
    ''' for a line containing "&gt;" &amp; e_NAME &amp; "&lt;". It returns the trimmed line after
    ''' that match, sets repeat_flg to 1 and leaves the file open. Later calls with repeat_flg set
    ''' return the following lines one at a time until a terminator line sets eof_flg and closes the
    ''' file.
    ''' </summary>
    Public Function get_kinou_from_htm(ByRef e_NAME As String, _
                                                ByRef in_f_num As Short, _
                                                ByRef repeat_flg As Short, _
                                                ByRef eof_flg As Short) As String
        Dim wk_FILE_NAME As String

        Const DF_max_search As Integer = 5000
        get_kinou_from_htm = ""
        eof_flg = 0
        Dim kashoindex As Integer
        Dim htm_line As String
        Dim tag_index As Integer
        Dim kinou_name As String
        Dim wk_init_char_of_e_NAME As String

        ' e_NAME "ABC123" gives "HTML\A.htm", relative to the current directory, so all names with
        ' the same first character share one file.
        wk_init_char_of_e_NAME = Mid(e_NAME, 1, 1)
        wk_FILE_NAME = "HTML\" & wk_init_char_of_e_NAME & ".htm"


        Dim wk_string As String

        ' Missing file: returns "" with eof_flg 1 and opens nothing.
        wk_string = Dir(wk_FILE_NAME, FileAttribute.Normal)
        If wk_string = "" Then
            eof_flg = 1
            Exit Function
        End If
        ' A nonzero in_f_num is taken as already open, so a follow-up call continues from the
        ' current position. After eof_flg closes the file, in_f_num still holds the old number, so
        ' a new search needs it set back to 0 first.
        If in_f_num = 0 Then
            in_f_num = FreeFile()
            FileOpen(in_f_num, wk_FILE_NAME, OpenMode.Input)
        End If

        ' At most 5001 lines are read per call (0 to 5000); if the limit is reached without a
        ' result, "" comes back with eof_flg 0 and the file still open.
        For kashoindex = 0 To DF_max_search
            If EOF(in_f_num) Then
                eof_flg = 1
                Exit For
            End If
            htm_line = LineInput(in_f_num)
            ' tag_index here flags a terminator line, one containing "</" or, failing that, "@ED";
            ' it matters only in repeat mode, since in search mode it is overwritten below.
            tag_index = InStr(htm_line, "</")
            If tag_index = 0 Then
                tag_index = InStr(htm_line, "@ED")
            End If
            '
            kinou_name = cls2200.comment_cut(htm_line)

            ' A line that is blank after cls2200.comment_cut also counts as a terminator.
            If Trim(kinou_name) = "" Then
                tag_index = 1
            End If
            If repeat_flg <> 0 And tag_index <> 0 Then
                eof_flg = 1
                Exit For

            End If
            ' Repeat mode returns the raw, untrimmed line, not the comment-cut text.
            If repeat_flg <> 0 Then
                get_kinou_from_htm = htm_line
                Exit For
            End If
            ' The name must sit between ">" and "<", so "<td>ABC</td>" matches e_NAME "ABC" but
            ' not "AB".
            tag_index = InStr(htm_line, ">" & e_NAME & "<")
            If tag_index <> 0 Then
                ' When the match is on the file's last line there is no following line, so the
                ' call ends with eof_flg 1 and an empty result.
                If EOF(in_f_num) Then
                    eof_flg = 1
                    Exit For
                End If
                htm_line = LineInput(in_f_num)
                get_kinou_from_htm = Trim(htm_line)
                ' repeat_flg 1 switches later calls into repeat mode.
                repeat_flg = 1
                Exit For
            End If
        Next
        '
        If (eof_flg = 1) And (in_f_num <> 0) Then
            ' Closes the file on every end-of-data path that holds a file number.
            FileClose(in_f_num)
        End If
    End Function


    ''' <summary>
    ''' For PLUS, SKEL and MASM element types, reads Filenum to its end and records procedure
    ''' declarations in proc_list and its parallel arrays, starting at index 1. PLUS declarations
    ''' are typed by cls2200.get_procedure_type, SKEL ones are INTERNAL, and IMPORTED entries get
    ''' their owning element from MDB_IF.SQL_sel_by_export. Any other element type skips the scan
    ''' and only logs the MASM counters.
    ''' </summary>
    Public Function read_procedure(ByRef IN_FILE As String, ByRef IN_ELT_TYP As String) As Integer
        Dim jump_st_pos As Short
        Dim jump_end_pos As Short
        Dim jump_typ As String
        Dim label_typ As String

        Dim label_end_pos As Short


        Dim lvlwk As Short
        Dim gen_line As Integer
        Dim repeat_flg As Short
        Dim line_wk As String
        Dim line_wk_2 As String
        Dim PROCEDURE_get As String

        Dim gen_level As Integer

        ' All counters start at 0 on each call, so proc_list is rebuilt from index 1; old entries
        ' above the new proc_cnt stay in the arrays, but srch_proc_list never reads past proc_cnt.
        proc_cnt = 0
        proc_list_UPLS_START = 0

        plus_EXPORTED_exist = 0

        cls2200.root_PLUS_procedure_cnt = 0
        cls2200.root_MASM_procedure_cnt = 0
        cls2200.root_MASM_PIKA_procedure_cnt = 0
        cls2200.root_MASM_jump_cnt = 0
        cls2200.root_MASM_import_name_cnt = 0
        cls2200.MASM_CODE_END = 0
        cls2200.TASK_TYPE = ""
        Dim TASK_TYPE_SAVE As String
        Dim TASK_TYPE As String
        Dim TASK_TYPE_ch As Short
        TASK_TYPE_SAVE = ""

        ' Other element types jump past the scan, leaving proc_cnt 0 and Filenum unread.
        If (cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 1) Or (cls2200.Elt_SKEL_chk(IN_ELT_TYP) = 1) Or (cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1) Then
            '
        Else
            GoTo LANG_PRCS_COB_and_VB_PRG_level_get
        End If
        CUR_Printer_Line_CNT_Per_Page = 0
        CUR_PAGE_CNT = 1
        Dim MASM_list_sub As Short
        MASM_list_sub = 0
        Dim PRENT_LINE_S As String
        Dim PRENT_LINE As String
        Dim reflist_pos As Short

        PRENT_LINE = ""
        'ページ数もログととる;printer only none cr

        Do While EOF(Filenum) = False
            ' PRENT_LINE_S keeps the previous raw line, which cls2200.TASK_TYPE_set receives
            ' together with the uppercased current line.
            PRENT_LINE_S = PRENT_LINE
            PRENT_LINE = LineInput(Filenum)
            line_wk = PRENT_LINE
            line_wk = UCase(line_wk)

            ' With Printer_Line_CNT_Per_Page 60, the 61st line resets the counter to 1 and moves
            ' CUR_PAGE_CNT from 1 to 2, so a procedure declared on it is recorded on page 2.
            If LANG_PRCS_type = Def_lang_prcs_Plus_COMP Then
                CUR_Printer_Line_CNT_Per_Page = CUR_Printer_Line_CNT_Per_Page + 1
                If CUR_Printer_Line_CNT_Per_Page > cls2200.Printer_Line_CNT_Per_Page Then
                    CUR_Printer_Line_CNT_Per_Page = 1
                    CUR_PAGE_CNT = CUR_PAGE_CNT + 1
                End If
            End If

            TASK_TYPE = cls2200.TASK_TYPE_set(line_wk, TASK_TYPE_ch, PRENT_LINE_S)
            'PROCEDURE宣言をlistから外すためのkey

            If (TASK_TYPE_ch = 1) And (TASK_TYPE_SAVE = DF_Task_ELT) And (TASK_TYPE = DF_Task_UPLS) Then
                ' Marks the index the next procedure will take, e.g. 13 when 12 have been found;
                ' TASK_TYPE_SAVE still holds the previous line's type here because it is updated
                ' only after this test.
                proc_list_UPLS_START = proc_cnt + 1
            End If
            TASK_TYPE_SAVE = TASK_TYPE
            ' Lines starting with "@" are still page-counted and passed to TASK_TYPE_set but skip
            ' procedure detection in this loop.
            If Mid(line_wk, 1, 1) = "@" Then
                'AT0300 特殊文字の前でbreak wakeuo
            Else
                If MASM_list_sub = 1 Then
                    Continue Do
                End If

                If (cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1) And (cls2200.MASM_CODE_END = 1) Then
                End If

                ' The header line itself is still scanned, and every later non-"@" line is skipped.
                reflist_pos = InStr(line_wk, DF_PLS_REFER)
                ' The header constants are upper case and line_wk was uppercased, so the match
                ' ignores the case used in the file.
                If reflist_pos = 0 Then
                    reflist_pos = InStr(line_wk, DF_UPLS_REFER)
                End If
                If reflist_pos <> 0 Then
                    MASM_list_sub = 1
                End If
                ' The MASM branch calls both cls2200 phase routines for their effect on the label
                ' and jump state but produces no name, so an element reaching it adds no proc_list
                ' entries here.
                If cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 1 Then
                    PROCEDURE_get = cls2200.get_procedure_Name("make", line_wk)
                ElseIf cls2200.Elt_SKEL_chk(IN_ELT_TYP) = 1 Then
                    PROCEDURE_get = cls2200.SKEL_get_DEFINE_name("make", line_wk)
                ElseIf cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1 Then
                    Call cls2200.MSM_phase_label("make", line_wk, label_end_pos, label_typ)
                    Call cls2200.MSM_phase_instruction("make", line_wk, jump_st_pos, jump_end_pos, jump_typ)
                    PROCEDURE_get = ""
                Else
                    PROCEDURE_get = ""
                End If
                If PROCEDURE_get <> "" Then
                    PrintLine(Filenum_log, "read procedure　procedure名　= " & PROCEDURE_get)
                    proc_cnt = proc_cnt + 1
                    proc_list(proc_cnt) = PROCEDURE_get
                    If LANG_PRCS_type = Def_lang_prcs_Plus_COMP Then
                        ' reflist_pos only receives the return value; gen_line, passed to the
                        ' call, is what gets stored as text in proc_Line.
                        reflist_pos = cls2200.GET_LEVEL_and_GENLINE(line_wk, gen_level, gen_line)
                        proc_Line(proc_cnt) = gen_line
                        proc_Page(proc_cnt) = CUR_PAGE_CNT

                    End If
                    If cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 1 Then
                        ' A PLUS declaration may span lines: each pass hands the current line to
                        ' get_procedure_type, and while repeat_flg is set the next line is read,
                        ' page-counted and uppercased, for up to 20 passes. line_wk_2 is cleared
                        ' every pass, so only the last pass's value is used below.
                        For lvlwk = 1 To 20

                            line_wk_2 = ""
                            proc_type(proc_cnt) = cls2200.get_procedure_type(line_wk, line_wk_2, repeat_flg)
                            If repeat_flg = 0 Or EOF(Filenum) Then
                                'STD の中は
                                Exit For
                            End If
                            line_wk = LineInput(Filenum)
                            If LANG_PRCS_type = Def_lang_prcs_Plus_COMP Then
                                CUR_Printer_Line_CNT_Per_Page = CUR_Printer_Line_CNT_Per_Page + 1
                                If CUR_Printer_Line_CNT_Per_Page > cls2200.Printer_Line_CNT_Per_Page Then
                                    CUR_Printer_Line_CNT_Per_Page = 1
                                    CUR_PAGE_CNT = CUR_PAGE_CNT + 1
                                End If
                            End If
                            ' If the line just read is the last in the file, the loop ends without
                            ' passing it to get_procedure_type.
                            If EOF(Filenum) Then
                                Exit For
                            End If
                            line_wk = UCase(line_wk)
                            '
                        Next
                    ElseIf cls2200.Elt_SKEL_chk(IN_ELT_TYP) = 1 Then
                        ' SKEL definitions are always INTERNAL, and no continuation lines are read
                        ' for them.
                        proc_type(proc_cnt) = "INTERNAL"
                    End If
                    'EXPORTEDは外してもよいデータを集める必要あり

                    If proc_type(proc_cnt) = "EXPORTED" Then
                        ' For EXPORTED the name get_procedure_type left in line_wk_2 is stored as
                        ' the export name.
                        proc_export_import(proc_cnt) = line_wk_2
                        If cls2200.Elt_PLUS_chk(IN_ELT_TYP) = 1 Then
                            plus_EXPORTED_exist = 1
                        End If

                    ElseIf proc_type(proc_cnt) = "IMPORTED" Then
                        ' With line_wk_2 empty, the declared procedure name itself is the import
                        ' name; in both cases the element is looked up with Choufuku_Sentaku and
                        ' then trimmed.
                        If line_wk_2 = "" Then
                            proc_export_import(proc_cnt) = PROCEDURE_get
                            proc_elt(proc_cnt) = MDB_IF.SQL_sel_by_export(PROCEDURE_get, Choufuku_Sentaku)

                        Else
                            proc_export_import(proc_cnt) = line_wk_2

                            proc_elt(proc_cnt) = MDB_IF.SQL_sel_by_export(line_wk_2, Choufuku_Sentaku)
                        End If
                        proc_elt(proc_cnt) = Trim(proc_elt(proc_cnt))
                    End If
                End If
            End If
        Loop
        ' Clears the MASM label and jump state built during the scan, after the whole file has
        ' been read.
        If cls2200.Elt_MASM_chk(IN_ELT_TYP) = 1 Then
            cls2200.MSM_label_jump_reset()
        End If
' Reached by every element type; for types that skip the scan, the three logged counts are the
' zeros set at the start.
LANG_PRCS_COB_and_VB_PRG_level_get:

        PrintLine(Filenum_log, "root_MASM_procedure_cnt　= " & (cls2200.root_MASM_procedure_cnt))
        PrintLine(Filenum_log, "root_MASM_jump_cnt　= " & (cls2200.root_MASM_jump_cnt))
        PrintLine(Filenum_log, "root_MASM_import_name_cnt　= " & (cls2200.root_MASM_import_name_cnt))
    End Function


    ''' <summary>
    ''' Reads Filenum from its current position, uppercasing each line, and fills
    ''' Export_name_hairetu and Import_hairetu from index 0, taking the language from the global
    ''' Element_type. COBOL takes the first PROGRAM-ID as the export and later CALLs as imports,
    ''' MASM takes export labels, and PLUS uses cls2200.get_procedure_type over continuation lines.
    ''' Names are collected from the first line read; found_element only decides where to stop, at a
    ''' task change after an ELT header whose preceding line contains IN_ELEMENT.
    ''' </summary>
    Public Function read_procedure_FOR_mdb_update(ByRef IN_ELEMENT As String) As Integer
        Dim cc_str As String
        Dim success_get As String
        Dim line_wk As String
        Dim found_procedure As Short
        Dim found_element As Short
        Dim lvlwk As Short
        Dim repeat_flg As Short
        Dim PROCEDURE_type As String
        Dim LABEL_check_good As Short
        Dim count As Short
        Const wk_IMPORT As String = "IMPORTED"
        Const wk_EXPORT As String = "EXPORTED"

        line_wk = ""
        proc_cnt = 0
        Import_cnt = 0
        Export_name_hairetu(0) = " "
        Export_name_cnt = 0

        DBG_Line_no = 0

        cls2200.root_PLUS_procedure_cnt = 0
        MASM_EMBM = "BM"

        Dim TASK_TYPE_ch As Short
        Dim TASK_TYPE As String
        Dim LINE_wk_sub As String
        Dim PRENT_LINE As String
        ' count holds LOG_high's 1 here and is reused below for an InStr position.
        count = LOG_high(1, "MDB更新のためのPROCEDUREリード(1): in_file=", IN_ELEMENT)
        found_procedure = 0
        found_element = 0
        cls2200.TASK_TYPE = ""
        cls2200.Adjust_POS = 0
        Do While EOF(Filenum) = False
            PRENT_LINE = line_wk
            line_wk = LineInput(Filenum)
            DBG_Line_no = DBG_Line_no + 1
            line_wk = UCase(line_wk)

            ' PRENT_LINE is the previous line already uppercased, so IN_ELEMENT must be upper case
            ' to be found; InStr matches substrings, so "AB1" is also found in a line naming
            ' "AB100".
            TASK_TYPE = cls2200.TASK_TYPE_set(line_wk, TASK_TYPE_ch, PRENT_LINE)
            If TASK_TYPE_ch = 1 Then
                LINE_wk_sub = TASK_TYPE
                If TASK_TYPE = DF_Task_ELT Then
                    count = InStr(PRENT_LINE, IN_ELEMENT)
                    If count <> 0 Then
                        found_element = 1
                    End If
                ElseIf found_element = 1 Then
                    Exit Do

                End If
            Else

                ' Lines starting with "@" are skipped.
                If Mid(line_wk, 1, 1) = "@" Then
                    Continue Do
                End If
                ' Cleared so that a branch finding nothing leaves cc_str empty and nothing is
                ' stored.
                cc_str = ""
                If cls2200.Elt_COB_chk(Element_type) = 1 Then
                    ' PROGRAM-ID SEARCH
                    If found_procedure = 0 Then
                        ' Until the first PROGRAM-ID is found each line is tested only for it;
                        ' from then on lines are tested only for CALL, so CALLs before the
                        ' PROGRAM-ID are not collected.
                        cc_str = cls2200.CBL_get_PROGRAMID_name("make", line_wk)
                        If cc_str <> "" Then
                            PrintLine(Filenum_log, "MDB更新のためのPROCEDUREリード:program-id found=" & cc_str)
                            PROCEDURE_type = wk_EXPORT
                            found_procedure = 1
                        End If
                    Else
                        cc_str = cls2200.CBL_get_CALL_name("make", line_wk)
                        If cc_str <> "" Then
                            PROCEDURE_type = wk_IMPORT
                        End If
                    End If
                    If cc_str <> "" Then

                        success_get = Trim(cc_str)
                    End If
                ElseIf cls2200.Elt_MASM_chk(Element_type) = 1 Then
                    ' The MASM branch sets the type to EXPORTED for every name it finds.
                    PROCEDURE_type = wk_EXPORT
                    LABEL_check_good = cls2200.MSM_get_DOLL_EXTEND(line_wk)
                    If LABEL_check_good = 1 Then
                        MASM_EMBM = "EM"
                    End If
                    ' Once MASM_EMBM is "EM" it stays so for the rest of this call;
                    ' MSM_get_export_LABEL is the fallback whenever the "EM" lookup gives nothing.
                    If MASM_EMBM = "EM" Then
                        cc_str = cls2200.MSM_get_DOLLexport_name(line_wk)
                    End If
                    If cc_str = "" Then
                        cc_str = cls2200.MSM_get_export_LABEL(line_wk)
                    End If
                    cc_str = Trim(cc_str)
                    If cc_str <> "" Then
                        success_get = cc_str
                    End If

                Else

                    ' For the remaining types a line starting "UPLS-" also ends the read.
                    If Mid(line_wk, 1, 5) = "UPLS-" Then
                        'ELEMENTデータに路替わり
                        Exit Do
                    End If
                    cc_str = cls2200.get_procedure_Name("make", line_wk)

                End If
                If cc_str <> "" Then
                    '   UPLS-000-1000-LAST-PROCEDURE.
                    '    CALL "UPMCRTLG".
                    If cls2200.Elt_PLUS_chk(Element_type) = 1 Then
                        ' success_get is reset to cc_str on each pass before going to
                        ' get_procedure_type; the type and name from the last pass are the ones
                        ' stored.
                        For lvlwk = 1 To 20

                            success_get = cc_str

                            PROCEDURE_type = cls2200.get_procedure_type(line_wk, success_get, repeat_flg)

                            If repeat_flg = 0 Or EOF(Filenum) Then
                                'STD の中は
                                Exit For
                            End If
                            line_wk = LineInput(Filenum)
                            If EOF(Filenum) Then
                                Exit For
                            End If

                            line_wk = UCase(line_wk)
                            '
                        Next
                    End If
                    '
                    'EXPORTEDは外してもよいデータを集める必要あり

                    If PROCEDURE_type = wk_EXPORT Then
                        ' Only indices 0 to 29 are filled, so at most 30 exports are kept and
                        ' later ones are not stored.
                        If Export_name_cnt < DF_export_hairetu_max Then
                            Export_name_hairetu(Export_name_cnt) = success_get
                            Export_name_cnt = Export_name_cnt + 1
                        End If
                    ElseIf PROCEDURE_type = wk_IMPORT And Import_cnt <= df_Import_max Then
                        ' Imports fill indices 0 to 999, the whole array; names past the 1000th
                        ' are not stored.
                        Import_hairetu(Import_cnt) = success_get
                        Import_cnt = Import_cnt + 1
                    End If
                End If
            End If
        Loop

        PrintLine(Filenum_log, "MDB更新のためのPROCEDUREリード(3): Import_cnt=" & Import_cnt)
        PrintLine(Filenum_log, "MDB更新のためのPROCEDUREリード(3): Export_name_cnt=" & Export_name_cnt)

    End Function

    ''' <summary>
    ''' Reads Filenum to its end as COBOL source, rebuilding proc_list from index 1. Each PERFORM
    ''' target becomes an INTERNAL entry and, on lines without one, each CALL target an IMPORTED
    ''' entry. Imported entries get an element from MDB_IF.SQL_sel_by_export only when Check_mdb is
    ''' 1, otherwise "". Returns 1 if at least one entry was added, else 0.
    ''' </summary>
    Public Function read_PERFORM_AND_CALL(ByRef IN_FILE As String, ByRef Check_mdb As Short, ByRef sp_xis As Short) As Short
        Dim PERFORM_name As String
        Dim found_procedure As Short
        Dim line_wk As String
        Dim retcode As Short
        Dim PRENT_LINE_S As String
        Dim PROCEDURE_get As String
        proc_cnt = 0
        cls2200.TASK_TYPE = ""
        cls2200.Adjust_POS = 0
        found_procedure = 0
        read_PERFORM_AND_CALL = 0

        Do While EOF(Filenum) = False

            PRENT_LINE_S = LineInput(Filenum)

            line_wk = UCase(PRENT_LINE_S)
            ' A line starting "@ELT" sets cls2200.TASK_TYPE to ELT; nothing here sets it back.
            If Mid(line_wk, 1, 4) = "@ELT" Then
                cls2200.TASK_TYPE = DF_Task_ELT
            End If

            ' found_procedure stops the PROGRAM-ID lookup after its first hit.
            If found_procedure = 0 Then
                'PROGRAM-ID SEARCH
                PROCEDURE_get = cls2200.CBL_get_PROGRAMID_name("read", line_wk)
                If PROCEDURE_get <> "" Then

                    found_procedure = 1
                End If
            End If
            PERFORM_name = cls2200.CBL_get_PERFORM_name("make", line_wk)
            ' PERFORM is tried first, so a line yielding both a PERFORM and a CALL name records
            ' only the PERFORM; the bound lets proc_cnt reach 1500, the last slot.
            If PERFORM_name <> "" And proc_cnt < DF_PROCLIST_MAX Then
                proc_cnt = proc_cnt + 1


                proc_list(proc_cnt) = PERFORM_name
                proc_type(proc_cnt) = "INTERNAL"
                read_PERFORM_AND_CALL = 1
            Else
                PERFORM_name = cls2200.CBL_get_CALL_name("make", line_wk)
                'CALL "ptsummary" using <--DAT4120*>
                If PERFORM_name <> "" And proc_cnt < DF_PROCLIST_MAX Then
                    proc_cnt = proc_cnt + 1
                    ' Any Check_mdb other than 1 skips the database lookup and leaves the element
                    ' blank.
                    If Check_mdb = 1 Then
                        proc_elt(proc_cnt) = MDB_IF.SQL_sel_by_export(PERFORM_name, Select_other)
                    Else
                        proc_elt(proc_cnt) = ""
                    End If
                    proc_list(proc_cnt) = PERFORM_name
                    proc_type(proc_cnt) = "IMPORTED"
                    read_PERFORM_AND_CALL = 1
                    retcode = LOG_high(70, "read-PERFORM_AND_CALL :CALL found =", proc_elt(proc_cnt))

                    retcode = LOG_high(80, "read-PERFORM_AND_CALL :CALL found =", proc_list(proc_cnt))

                End If

            End If
        Loop
    End Function

    ''' <summary>
    ''' Linear search of proc_list from srch_st (0 counts as 1) up to proc_cnt for an exact match.
    ''' On a hit it returns proc_type and sets OUT_list_idx, and sets out_elt for IMPORTED entries
    ''' with a known element. On a miss it returns "" with out_elt "" and OUT_list_idx unchanged.
    ''' Calling again with srch_st = OUT_list_idx + 1 finds duplicates: with "X" at 3 and 7, srch_st
    ''' 0 gives 3 and srch_st 4 gives 7.
    ''' </summary>
    Public Function srch_proc_list(ByRef in_proc As String, ByRef out_elt As String, _
                                    ByRef OUT_list_idx As Integer, ByRef srch_st As Integer) As String
        Dim p_idx As Integer
        Dim wk_srch_st As Integer

        wk_srch_st = srch_st
        If wk_srch_st = 0 Then
            wk_srch_st = 1
        End If
        srch_proc_list = ""
        out_elt = ""
        For p_idx = wk_srch_st To proc_cnt
            If proc_list(p_idx) = in_proc Then
                srch_proc_list = proc_type(p_idx)
                If (proc_elt(p_idx) <> "") And (proc_type(p_idx) = "IMPORTED") Then
                    out_elt = proc_elt(p_idx)
                    '
                End If
                OUT_list_idx = p_idx
                '
                Exit For
            End If
        Next p_idx

    End Function

    ''' <summary>
    ''' Validates a quoted define value and returns its content, or "" after logging the reason. The
    ''' value must be exactly 10 characters with a single quote at positions 1 and 10; the quotes
    ''' are blanked and the rest trimmed. If the second remaining character is F, W or 0, characters
    ''' 7 and 8 must be numeric: "'XF123456'" returns "XF123456", while "'XF1234AB'" fails on "AB".
    ''' </summary>
    Public Function DEFINE_VAL_COMUPRT_MSGID_CHK(ByRef wk_define_val As String) As String
        Dim wk_val As String
        Dim wk_group_cd As String
        DEFINE_VAL_COMUPRT_MSGID_CHK = ""
        If (wk_define_val = "") Or (Len(wk_define_val) <> 10) Then
            PrintLine(Filenum_log, "define error-a " & wk_define_val)
            Exit Function
        End If
        If (Mid(wk_define_val, 1, 1) <> "'") Or (Mid(wk_define_val, 10, 1) <> "'") Then
            PrintLine(Filenum_log, "define error-b " & wk_define_val)
            Exit Function
        End If
        ' wk_define_val is ByRef, so this rewrites the caller's own string, even when the numeric
        ' check below then fails.
        Mid(wk_define_val, 1, 1) = " "
        Mid(wk_define_val, 10, 1) = " "

        wk_val = Trim(wk_define_val)
        ' Other second characters skip the numeric test, so "'XA1234AB'" is accepted.
        If (Mid(wk_val, 2, 1) = "F") Or (Mid(wk_val, 2, 1) = "W") Or (Mid(wk_val, 2, 1) = "0") Then
            wk_group_cd = Mid(wk_val, 7, 2)
            If IsNumeric(wk_group_cd) = False Then
                PrintLine(Filenum_log, "msgid numeric error=" & wk_val)
                Exit Function
            End If
        End If
        DEFINE_VAL_COMUPRT_MSGID_CHK = wk_val

    End Function

    ''' <summary>
    ''' Finds cmd_key in cmd_str and takes the text th.Text_pick yields for "&gt;" from just past
    ''' the key. If that text begins with "&lt;" after trimming, the "&lt;" is blanked and the
    ''' trimmed rest returned; otherwise, or when the key is absent, "" is returned. InStr takes the
    ''' first occurrence, even inside a longer word, so key "MSGID" is also found within "MSGIDDEF".
    ''' </summary>
    Public Function cmd_line_PHASE(ByRef cmd_str As String, ByRef cmd_key As String) As String
        Dim key_point As Short
        Dim baku_point As Short
        Dim wk_cmd As String

        cmd_line_PHASE = ""        'WITH NOTHING
        key_point = InStr(cmd_str, cmd_key)
        If key_point > 0 Then
            ' baku_point is the first character after the key: a key found at 5 with length 10
            ' gives 15.
            baku_point = key_point + Len(cmd_key)
            wk_cmd = th.Text_pick(cmd_str, ">", baku_point)
            wk_cmd = Trim(wk_cmd)
            If Mid(wk_cmd, 1, 1) = "<" Then
                Mid(wk_cmd, 1, 1) = " "
                cmd_line_PHASE = Trim(wk_cmd)
            End If
        End If

    End Function
    ''' <summary>
    ''' Closes the log and error files if open and reopens both in Output mode, which empties them,
    ''' then hands the new log number to cls2200 so its writes go to the same file.
    ''' </summary>
    Public Sub reOPEN_log()
        '	Open LOG,ERR,move eof
        If Filenum_log <> 0 Then
            FileClose(Filenum_log)
        End If
        If Filenum_err <> 0 Then
            FileClose(Filenum_err)
        End If
        ' FreeFile returns the lowest free number, so the log file must be opened before FreeFile
        ' is called for the error file; swapping the steps would give both the same number.
        Filenum_log = FreeFile()
        'logセット
        FileOpen(Filenum_log, File_name_log, OpenMode.Output)
        'errセット
        Filenum_err = FreeFile()
        FileOpen(Filenum_err, File_name_err, OpenMode.Output)
        cls2200.Filenum_log = Filenum_log
    End Sub

    ''' <summary>
    ''' When Normal_Log_DEL is 1, closes and deletes the log file and reopens both files through
    ''' reOPEN_log, so the error file is emptied as well; any other value leaves the files alone.
    ''' </summary>
    Public Sub LOG_kill_reOPEN()

        If Normal_Log_DEL = 1 Then
            FileClose(Filenum_log)  'clear log file
            ' Zeroing the number keeps reOPEN_log from closing the log a second time.
            Filenum_log = 0
            Kill(File_name_log)
            reOPEN_log()
        End If
    End Sub

    ''' <summary>
    ''' Resets every language row of the COLOR_* tables to defaults, then reads File_name_color line
    ''' by line. A COLOR= line picks the language row, and the key = value lines after it fill that
    ''' row until the next COLOR= line. Keys starting "@", "STRING:" or "RUNID:" append to the
    ''' symbolic/result, pattern and RUNID lists. An unknown language, or a misplaced "@" or RUNID
    ''' key, shows a message, sets PROG_ERR to 1 and stops reading, keeping what was loaded so far.
    ''' </summary>
    Public Sub Reload_Color_ini_para()
        Dim pick_pos As Short
        Dim LINE_IMAGE As String
        Dim wkimg As String
        Dim LANG_color As Integer
        Dim color_wk As String
        Dim color_idx As Integer
        Dim COLOR_item As String
        Dim string_item As String

        '###########RUNID_color_idx##################
        RUNID_color_CNT = 0
        TANKA_SYM_color_CNT = 0
        TANKA_RSLT_color_CNT = 0

        ' All 9 rows, the reserve row included, get these defaults, and their STRING counts go
        ' back to 0.
        For color_idx = 0 To df_max_color_idx
            STRING_color_CNT(color_idx) = 0
            COLOR_BGCOLOR(color_idx) = "BLACK"
            COLOR_TEXT(color_idx) = "WHITE"

            COLOR_LINK(color_idx) = "RED"
            COLOR_VLINK(color_idx) = "orange"
            COLOR_ALINK(color_idx) = "lightblue"
            COLOR_EXTERNAL_UNDEF(color_idx) = "YELLOW"

            COLOR_INSIDE(color_idx) = "HOTPINK"

        Next
        Filenum_color = FreeFile()
        FileOpen(Filenum_color, File_name_color, OpenMode.Input)
        pick_pos = 0
        Dim DEF_VAL As String
        Dim DEF_item2 As String
        Do While EOF(Filenum_color) = False  '次のフィールドへ

            LINE_IMAGE = LineInput(Filenum_color)
            ' Empty lines and lines starting "." are skipped.
            If Len(LINE_IMAGE) < 1 Then
            ElseIf Mid(LINE_IMAGE, 1, 1) = "." Then
            Else
                wkimg = LINE_IMAGE
                'COLOR = BGCOLOR
                LINE_IMAGE = LINE_IMAGE & " ."
                ' The " ." appended above is the delimiter passed to the second th.Text_pick call,
                ' so every line carries one; the same pick_pos, starting at 1, is passed to both
                ' calls.
                pick_pos = 1
                COLOR_item = th.Text_pick(LINE_IMAGE, "=", pick_pos)
                ' DEF_VAL keeps the key before trimming and uppercasing; STRING: patterns are cut
                ' from it, so they keep the case written in the file.
                DEF_VAL = COLOR_item
                COLOR_item = Trim(COLOR_item)
                COLOR_item = UCase(COLOR_item)

                DEF_item2 = th.Text_pick(LINE_IMAGE, " .", pick_pos)
                ' Only the key is uppercased; DEF_item2 keeps its case, so a lower-case language
                ' name after COLOR= is not recognised.
                DEF_item2 = Trim(DEF_item2)

                Select Case COLOR_item
                    Case "COLOR"
                        ' Each COLOR= line clears the OFF-STRING mode. LANG_color starts at 0, so
                        ' keys before the first COLOR= line land in the COBOL row.
                        color_wk = ""
                        If DEF_item2 = DF_CMD_FUNC_COBOL Then
                            LANG_color = df_color_COBOL_idx
                        ElseIf DEF_item2 = DF_CMD_FUNC_PLUS Then

                            LANG_color = df_color_PLUS_idx
                        ElseIf DEF_item2 = "MASM" Then
                            LANG_color = df_color_MASM_idx
                        ElseIf DEF_item2 = DF_CMD_FUNC_JCL Then
                            LANG_color = df_color_JCL_idx
                        ElseIf DEF_item2 = "RUNSTREAM-RESULT" Then
                            LANG_color = df_color_JCL_RSLT_idx
                        ElseIf DEF_item2 = "LA" Then
                            LANG_color = df_color_LA_idx
                        ElseIf DEF_item2 = "SKEL" Then
                            LANG_color = df_color_SKEL_idx
                        ElseIf DEF_item2 = DF_LANG_VB Then
                            LANG_color = df_color_VB_idx
                        Else
                            MsgBox("COLOR= parameter unknown " & wkimg)
                            PROG_ERR = 1
                            FileClose(Filenum_color)
                            Exit Sub
                        End If

                    Case "BGCOLOR"
                        COLOR_BGCOLOR(LANG_color) = DEF_item2
                    Case "TEXT"
                        COLOR_TEXT(LANG_color) = DEF_item2

                    Case "LINK"
                        COLOR_LINK(LANG_color) = DEF_item2
                    Case "VLINK"
                        COLOR_VLINK(LANG_color) = DEF_item2
                    Case "ALINK"
                        COLOR_ALINK(LANG_color) = DEF_item2
                    Case "EXTERNAL-UNDEF"
                        COLOR_EXTERNAL_UNDEF(LANG_color) = DEF_item2
                    Case "INTERNAL"
                        COLOR_INSIDE(LANG_color) = DEF_item2
                    Case "START-EXCEPT-LINK"

                        START_EXCEPT_LINK = DEF_item2
                    Case "OFF-STRING"
                        color_wk = DEF_item2
                        ' UPPER and ALL discard the row's patterns loaded so far; UNDER and ALL
                        ' make later STRING: lines for this row be skipped until the next COLOR=
                        ' line.
                        If (color_wk = "UPPER") Or (color_wk = "ALL") Then
                            STRING_color_CNT(LANG_color) = 0
                        ElseIf color_wk = "UNDER" Then
                            'do nothing
                        Else
                            MsgBox("OFF-STRING パラメタ不正　" & color_wk)
                        End If

                    Case Else
                        ' "@" keys go to the symbolic table under COLOR=RUNSTREAM and to the
                        ' result table under COLOR=RUNSTREAM-RESULT, stored uppercased;
                        ' GET_TANKA_COLOR looks them up by the matching row index.
                        If Mid(COLOR_item, 1, 1) = "@" Then
                            If LANG_color = df_color_JCL_idx Then
                                COLOR_TANKA_JCL_SYM(TANKA_SYM_color_CNT) = COLOR_item
                                COLOR_TANKA_JCL_SYM_VAR(TANKA_SYM_color_CNT) = DEF_item2
                                TANKA_SYM_color_CNT = TANKA_SYM_color_CNT + 1
                            ElseIf LANG_color = df_color_JCL_RSLT_idx Then
                                COLOR_TANKA_JCL_RSLT(TANKA_RSLT_color_CNT) = COLOR_item
                                COLOR_TANKA_JCL_RSLT_VAR(TANKA_RSLT_color_CNT) = DEF_item2
                                TANKA_RSLT_color_CNT = TANKA_RSLT_color_CNT + 1

                            Else
                                MsgBox("@xxxxパラメタは、COLOR=RUNSTREAM または COLOR=RUNSTREAM-RESULTのときのみ指定可能です " & wkimg)
                                PROG_ERR = 1
                                FileClose(Filenum_color)
                                Exit Sub

                            End If
                        ElseIf Mid(COLOR_item, 1, 7) = "STRING:" Then
                            ' The row takes a new pattern while its count is at most 50, so up to
                            ' 51 patterns fit, indices 0 to 50.
                            If (color_wk = "UNDER") Or (color_wk = "ALL") Or STRING_color_CNT(LANG_color) > df_max_STRING_color_idx Then
                                GoTo next_para_read
                            End If
                            ' Drops the seven characters of "STRING:" and keeps everything from
                            ' the eighth.
                            string_item = Mid(DEF_VAL, 8, Len(DEF_VAL) - 8 + 1)
                            COLOR_STRING(LANG_color, STRING_color_CNT(LANG_color)) = string_item
                            COLOR_STRING_VAR(LANG_color, STRING_color_CNT(LANG_color)) = DEF_item2
                            STRING_color_CNT(LANG_color) = STRING_color_CNT(LANG_color) + 1

                        ElseIf Mid(COLOR_item, 1, 6) = "RUNID:" Then
                            If LANG_color <> df_color_LA_idx Then
                                MsgBox("RUNIDパラメタは、COLOR=LAのときのみ指定可能です " & wkimg)
                                PROG_ERR = 1
                                FileClose(Filenum_color)
                                Exit Sub

                            End If
                            ' Blanks "RUNID:" and left-trims, so a key RUNID:ABC is stored as ABC,
                            ' uppercased like every key.
                            Mid(COLOR_item, 1, 6) = "      "
                            COLOR_RUNID(RUNID_color_CNT) = LTrim(COLOR_item)
                            COLOR_RUNID_VAR(RUNID_color_CNT) = DEF_item2
                            RUNID_color_CNT = RUNID_color_CNT + 1

                        End If
                End Select
            End If
next_para_read:

        Loop
        FileClose(Filenum_color)  '外部クローズ
    End Sub

    ''' <summary>
    ''' Reads File_name_color_value into the COLOR_name and COLOR_value tables, one name and value
    ''' per line; empty lines and lines starting "." are skipped. A value not starting with "#"
    ''' shows a message, and End then stops the whole program.
    ''' </summary>
    Public Sub Reload_Color_value_ini_para()
        Dim LINE_IMAGE As String
        Dim wkimg As String
        Dim color_item As String
        Dim color_value As String

        Filenum_color_value = FreeFile()
        FileOpen(Filenum_color_value, File_name_color_value, OpenMode.Input)
        Dim wk_pos As Short
        Do While EOF(Filenum_color_value) = False  '次のフィールドへ

            LINE_IMAGE = LineInput(Filenum_color_value)
            If Len(LINE_IMAGE) < 1 Then
            ElseIf Mid(LINE_IMAGE, 1, 1) = "." Then
            Else
                wkimg = LINE_IMAGE
                ' The whole line is uppercased, so names and values are stored in upper case; the
                ' added blank follows the last field.
                LINE_IMAGE = UCase(LINE_IMAGE) & " "
                wk_pos = 1
                color_item = th.Field_get(LINE_IMAGE, wk_pos)
                color_value = th.Field_get(LINE_IMAGE, wk_pos)
                If Mid(color_value, 1, 1) <> "#" Then
                    MsgBox("colorname   #FFFFFF のような指定でなければなりません READ IMAGE=" & LINE_IMAGE)
                    End
                End If
                COLOR_name(COLOR_name_CNT) = color_item
                ' Qualified with Module2 because the local color_value hides the module array of
                ' the same name, VB names being case-insensitive.
                Module2.COLOR_value(COLOR_name_CNT) = color_value
                COLOR_name_CNT = COLOR_name_CNT + 1
            End If
        Loop
        FileClose(Filenum_color_value)  '外部クローズ
    End Sub
    '------------------------------------------------------
    Public Function GET_TANKA_COLOR(ByRef JCLSYM_OR_JCLRSLT As Short, ByRef TANKA As String) As String
        ' The tables are filled by Reload_Color_ini_para with uppercased keys that start with "@",
        ' so TANKA must be given the same way; the first exact match wins.
        Dim comp_idx As Integer

        ' df_color_JCL_idx searches the symbolic table; any other value searches the result
        ' table. Returns "" when nothing matches.
        If JCLSYM_OR_JCLRSLT = df_color_JCL_idx Then

            For comp_idx = 0 To TANKA_SYM_color_CNT - 1
                If COLOR_TANKA_JCL_SYM(comp_idx) = TANKA Then
                    GET_TANKA_COLOR = COLOR_TANKA_JCL_SYM_VAR(comp_idx)
                    Exit Function
                End If
            Next comp_idx

        Else
            For comp_idx = 0 To TANKA_RSLT_color_CNT - 1
                If COLOR_TANKA_JCL_RSLT(comp_idx) = TANKA Then
                    GET_TANKA_COLOR = COLOR_TANKA_JCL_RSLT_VAR(comp_idx)
                    Exit Function
                End If
            Next comp_idx
        End If
        GET_TANKA_COLOR = ""
    End Function

    ''' <summary>
    ''' Scans str_a for every STRING: pattern of language row ctg and records the pattern index in
    ''' STRING_match_IDX_PER_LINE once per occurrence, up to 5 records per call; returns how many
    ''' were recorded. A trailing "*" is cut off first, so "PERF*" is searched as "PERF". For
    ''' pattern index 2, "CALL", in "CALL X CALL Y", hits at 1 and 8 record 2 twice; the next start,
    ''' 12, plus length 4 exceeds 13 + 1, ending that pattern.
    ''' </summary>
    Public Function srch_STRING_for_color(ByRef ctg As Short, ByRef str_a As String) As Short
        Dim strwk_cnt As Integer

        Dim comp_idx_hit As Short
        Dim STR_WK_HIT_cnt As Short
        Dim start_wkpos As Short
        Dim wk_hit_pos As Integer
        Dim cmp_str As String

        start_wkpos = 1
        srch_STRING_for_color = 0
        comp_idx_hit = 0
        For strwk_cnt = 0 To STRING_color_CNT(ctg) - 1
            cmp_str = COLOR_STRING(ctg, strwk_cnt)
            If Mid(cmp_str, Len(cmp_str), 1) = "*" Then

                Mid(cmp_str, Len(cmp_str), 1) = " "
                cmp_str = RTrim(cmp_str)
            End If

            For wk_hit_pos = 0 To Len(str_a)
                ' Stops when fewer characters remain than the pattern needs, and resets
                ' start_wkpos to 1 for the next pattern.
                If (start_wkpos + Len(cmp_str)) > Len(str_a) + 1 Then
                    start_wkpos = 1
                    Exit For
                End If

                STR_WK_HIT_cnt = InStr(start_wkpos, str_a, cmp_str)
                If STR_WK_HIT_cnt Then
                    ' Hits past the fifth are still walked over but not stored.
                    If comp_idx_hit < df_STRING_match_IDX_PER_LINE_max Then
                        STRING_match_IDX_PER_LINE(comp_idx_hit) = strwk_cnt
                        comp_idx_hit = comp_idx_hit + 1
                    End If
                    start_wkpos = STR_WK_HIT_cnt + Len(cmp_str)
                Else
                    start_wkpos = 1
                    Exit For
                End If
            Next wk_hit_pos

        Next strwk_cnt
        srch_STRING_for_color = comp_idx_hit
    End Function

    ''' <summary>
    ''' Walks str_a as alternating text and HTML tags. Each non-blank text run before a "&lt;" goes
    ''' through th.HTM_Tag_FONT_COLOR with the colors and search string, and each tag from "&lt;" to
    ''' the next "&gt;" is copied unchanged. For "abc&lt;b&gt;def" the result is converted "abc",
    ''' then "&lt;b&gt;", then converted "def". Text directly before a "&lt;/FONT&gt;" is copied as
    ''' it is.
    ''' </summary>
    Public Function ADD_font_color_TAG(ByRef inp_LANG As String, _
                                        ByRef str_a As String, _
                                        ByRef inp_COLOR As String, _
                                        ByRef inp_except_color As String, ByRef inp_srch_str As String _
                                        ) As String
        Dim wk_com_cnt As Integer
        Dim wk_string As String
        Dim sml, str_enter, colorwk_str, wk_srch_str As String
        Dim retcode As Short
        Dim s_kaku_idx, e_kaku_idx, wk_kaku_idx As Short
        Dim close_kaku_idx As Short
        Dim converted_flg As Short
        Dim wk_length As Short
        ADD_font_color_TAG = ""
        retcode = LOG_high(1, "ADD font_color_TAG: string=", str_a)

        colorwk_str = str_a
        s_kaku_idx = 1
        sml = ""
        ' Each pass consumes at least one character, so Len(colorwk_str) passes are enough; the
        ' loop ends early once s_kaku_idx passes the end.
        For wk_com_cnt = 1 To Len(colorwk_str)
            ' wk_srch_str is reset from inp_srch_str on every pass because the "*" handling below
            ' rewrites it per segment. inp_srch_str must not be empty, since Mid with start 0
            ' throws.
            wk_srch_str = inp_srch_str
            If s_kaku_idx > Len(colorwk_str) Then Exit For
            e_kaku_idx = InStr(s_kaku_idx, colorwk_str, "<")
            If e_kaku_idx <> 0 Then
                converted_flg = 0
                ' wk_length is 0 when "<" sits at the current position, as between two adjacent
                ' tags, and nothing is converted then.
                wk_length = e_kaku_idx - s_kaku_idx
                If wk_length > 0 Then
                    wk_string = Mid(colorwk_str, s_kaku_idx, e_kaku_idx - s_kaku_idx)
                    str_enter = wk_string
                    retcode = LOG_high(10, "ADD font_color_TAG: wk_conv_str=", str_enter)

                    ' Needs 7 characters from e_kaku_idx: with "<" at 10 the string must be at
                    ' least 16 long to compare positions 10 to 16.
                    If Len(colorwk_str) >= (e_kaku_idx + 6) Then
                        If UCase(Mid(colorwk_str, e_kaku_idx, 7)) = "</FONT>" Then
                            wk_string = ""

                        End If
                    End If
                    ' Blank runs, and runs emptied by the "</FONT>" test, jump to next_to with
                    ' converted_flg 0, where str_enter, still holding the original text, is
                    ' appended unconverted.
                    If Trim(wk_string) = "" Then
                        GoTo next_to
                    End If
                    If Mid(wk_srch_str, Len(wk_srch_str), 1) = "*" Then
                        Mid(wk_srch_str, Len(wk_srch_str), 1) = " "
                        wk_srch_str = Trim(wk_srch_str)
                        wk_srch_str = cls2200.koumoku_find(inp_LANG, str_enter, wk_srch_str)
                    End If

                    wk_kaku_idx = 1
                    str_enter = th.HTM_Tag_FONT_COLOR(wk_kaku_idx, str_enter, inp_COLOR, inp_except_color, wk_srch_str)
                    converted_flg = 1

                    sml = sml & str_enter
                    retcode = LOG_high(20, "ADD font_color_TAG: wk_conv_str=", str_enter)

                Else
                    str_enter = ""
                End If
next_to:
                If converted_flg = 0 Then
                    sml = sml & str_enter
                End If

                close_kaku_idx = InStr(e_kaku_idx, colorwk_str, ">")
                ' A "<" with no later ">" discards the work so far and returns the input as given.
                If close_kaku_idx = 0 Then
                    sml = colorwk_str
                    Exit For
                End If
                sml = sml & Mid(colorwk_str, e_kaku_idx, close_kaku_idx - e_kaku_idx + 1)

                s_kaku_idx = close_kaku_idx + 1
            Else
                ' No further "<": the rest of the string is converted and the loop ends.
                str_enter = Mid(colorwk_str, s_kaku_idx, Len(colorwk_str) - s_kaku_idx + 1)
                If Mid(wk_srch_str, Len(wk_srch_str), 1) = "*" Then
                    Mid(wk_srch_str, Len(wk_srch_str), 1) = " "
                    wk_srch_str = Trim(wk_srch_str)
                    wk_srch_str = cls2200.koumoku_find(inp_LANG, str_enter, wk_srch_str)

                End If
                wk_kaku_idx = 1
                str_enter = th.HTM_Tag_FONT_COLOR(wk_kaku_idx, str_enter, inp_COLOR, inp_except_color, wk_srch_str)
                sml = sml & str_enter
                retcode = LOG_high(50, "ADD font_color_TAG: wk_conv_str=", str_enter)

                Exit For
            End If
        Next wk_com_cnt

        ADD_font_color_TAG = sml
        retcode = LOG_high(500, "ADD font_color_TAG: rslt-string=", sml)

    End Function

    ''' <summary>
    ''' When Fileio_out_path is empty and Low_Folder_out_path is set, builds the output path as a
    ''' subfolder of Fileio_in_path (in path D:\work and folder out give D:\work\out) and creates it
    ''' when Dir finds nothing. MkDir creates only that last folder, so Fileio_in_path must already
    ''' exist. Otherwise nothing changes.
    ''' </summary>
    Public Sub set_Fileio_out_path()
        Dim wk_OUT_DIR As String

        If (Fileio_out_path = "") And (Low_Folder_out_path <> "") Then
            Fileio_out_path = Fileio_in_path & "\" & Low_Folder_out_path

            wk_OUT_DIR = Dir(Fileio_out_path, FileAttribute.Directory)
            If wk_OUT_DIR = "" Then
                MkDir(Fileio_out_path)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replaces the first character of inp_str using the first pair whose Rename_ENTRY_TOP_chr_L
    ''' value equals it, so pair "$" to "_" turns "$ABC" into "_ABC". The Mid statement writes one
    ''' character, so only the first character of the replacement is used. With no matching pair, or
    ''' a count of 0, the input comes back unchanged.
    ''' </summary>
    Public Function Rename_ENTRY_TOP_chr(ByRef inp_str As String) As String
        Dim edit As String
        Dim cnt As Integer
        edit = inp_str
        For cnt = 0 To Rename_ENTRY_TOP_chr_CNT - 1
            If Mid(inp_str, 1, 1) = Rename_ENTRY_TOP_chr_L(cnt) Then
                Mid(edit, 1, 1) = Rename_ENTRY_TOP_chr_R(cnt)
                Rename_ENTRY_TOP_chr = edit
                Exit Function
            End If
        Next
        Rename_ENTRY_TOP_chr = edit
    End Function

    ''' <summary>
    ''' Returns the index of the entry matching PRODUCT_LEVEL in the table named by fnc:
    ''' HTTP-EXPORT-PATH, HTTP-ABS-PATH or BATCH-MDB-FILE. An empty PRODUCT_LEVEL gives 0 without
    ''' searching; no match, or any other fnc, gives -1. The loops do not stop at a hit, so the last
    ''' match wins: levels "1", "2", "2" with PRODUCT_LEVEL "2" give 2.
    ''' </summary>
    Public Function get_para_each_LEVEL(ByRef fnc As String) As Short
        Dim get_idx As Short
        Dim cnt As Integer
        ' define
        If PRODUCT_LEVEL = "" Then
            get_idx = 0
            get_para_each_LEVEL = get_idx
            Exit Function
        End If
        get_idx = -1
        Select Case fnc
            Case DF_EXPORT_http_Path
                For cnt = 0 To EXPORT_http_Path_cnt - 1
                    If EXPORT_http_Path_lvl(cnt) = PRODUCT_LEVEL Then
                        get_idx = cnt
                    End If
                Next cnt
            Case DF_http_ABS_Path
                For cnt = 0 To http_ABS_Path_cnt - 1
                    If http_ABS_Path_lvl(cnt) = PRODUCT_LEVEL Then
                        get_idx = cnt
                    End If
                Next cnt
            Case DF_BATCH_MDB_FILE
                For cnt = 0 To BATCH_MDB_FILE_cnt - 1
                    If BATCH_MDB_FILE_lvl(cnt) = PRODUCT_LEVEL Then
                        get_idx = cnt
                    End If
                Next cnt
        End Select
        get_para_each_LEVEL = get_idx
    End Function

    ''' <summary>
    ''' wk_idx is used as a BATCH_MDB_FILE index, the kind get_para_each_LEVEL returns for
    ''' DF_BATCH_MDB_FILE, where -1 means no match. Returns "" when the chosen file exists in the
    ''' current directory, or a message otherwise. A negative index returns the no-level message
    ''' without touching MDB_NAME; index 0, which an empty PRODUCT_LEVEL yields, uses the first
    ''' entry.
    ''' </summary>
    Public Function chk_idx_MDB_file(ByRef wk_idx As Short) As String
        Dim res As String
        '<PARA CMD="BATCH-MDB-FILE" LVL="%" FILE_NAME="xxxxx" />

        chk_idx_MDB_file = ""
        If wk_idx < 0 Then
            chk_idx_MDB_file = "コマンドラインのLEVELに応じた指定がありません BATCH-MDB-FILE"
            Exit Function
        End If
        ' MDB_NAME, and through Set_mdb_name File_name_mdb, are overwritten before the existence
        ' check, so they hold the entry even when the file is missing.
        MDB_NAME = BATCH_MDB_FILE(wk_idx)
        res = Set_mdb_name()
        If res = "" Then
            'mdbがなにもない
            chk_idx_MDB_file = "mdbがありません!!　" & MDB_NAME

            Exit Function

        End If

    End Function


End Module
