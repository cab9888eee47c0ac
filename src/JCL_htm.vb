' Turns job-control scripts, their run results and an LA file into browsable HTML pages with
' colouring, anchors and links. Load sets the form up from the command-line mode, and the menu
' handlers fill the shared input and output paths. xqt_JCL_htm_Click drives each run: it checks
' the paths, can first write the LA pages through LA_TO_HTM, then writes one .htm per text file
' through JCL_by_1file, with an optional framed index. JCL_by_1file keeps per-file @USE and @COPY
' tables in form fields that FILE2200_NAME reads to resolve file names. The LA path needs
' LA_1ST_READ to fill the run list before LA_ABOUT_LINK_SETUP and LA_BY_1FILE read it.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class JCL_htm
	'
	Dim fm_File_name_out As String
	''' <summary>
	''' File number of the per-file page now open; the next field is the index page's. Zero means no
	''' file is open, which Load sets and xqt checks before closing a leftover index.
	''' </summary>
	Dim fm_Filenum_out As Short 
	Dim fm_Filenum_list_out As Short 
	Dim fm_RUNID As String
	Dim fm_PROJ As String
	Dim fm_QUAL As String
	Dim fm_USE_LEFT(200) As String
	Dim fm_USE_RIGHT(200) As String
	Dim fm_USE_CNT As Integer 
	Dim fm_COPY_LEFT_F(500) As String
	Dim fm_COPY_LEFT_E(500) As String
	Dim fm_COPY_RIGHT_F(500) As String
	Dim fm_COPY_RIGHT_E(500) As String
	Dim fm_COPY_CNT As Integer 
	Dim fm_BATCH_FLG As Short
	Dim fm_more_upper_folder As String
	''' <summary>
	''' Qualifier or project used when a file name has none of its own. xqt sets it from the form
	''' options and FILE2200_NAME reads it.
	''' </summary>
	Dim fm_default_project As String
	'
	Dim fm_LA_FILE As String
	''' <summary>
	''' fm_LA_FILE is the LA file of the current run. The SAVE copy lets a later run reuse it until
	''' menu_in_JCLhtm_Click clears it for a new choice.
	''' </summary>
	Dim fm_LA_FILE_SAVE As String
	''' <summary>
	''' Names of the LA frame page and the LA index page that LA_BY_1FILE writes. The per-file loop
	''' skips inputs with these names, and the browser is opened on the first one.
	''' </summary>
	Dim fm_LA_IDX_FILE1 As String
	Dim fm_LA_IDX_FILE2 As String
	''' <summary>
	''' Capacity of the run list; LA_1ST_READ ends the whole program when the count reaches it.
	''' </summary>
	Const DF_List_MAX_cnt As Short = 3000
	''' <summary>
	''' Parallel run-list arrays filled by LA_1ST_READ and used at indexes 0 to fm_List_cnt-1. They
	''' hold the ST key text, the date-time key, the run id, the entry kind (one of the constants
	''' below) and the file name LA_ABOUT_LINK_SETUP matched to the id.
	''' </summary>
	Dim fm_List_ST_q_f_e(DF_List_MAX_cnt) As String
	Dim fm_List_DATE(DF_List_MAX_cnt) As String
	Dim fm_List_runid(DF_List_MAX_cnt) As String
    Dim fm_List_ST_OR_RUNID(DF_List_MAX_cnt) As String
    Dim fm_List_about_URL(DF_List_MAX_cnt) As String
    Dim fm_List_cnt As Integer
    ''' <summary>
    ''' Input folder where the LA pages are written; per-file pages go to its RUNHTM subfolder.
    ''' </summary>
    Dim fm_LA_htm_out_path As String
    Dim fm_htm_folder As String
    ''' <summary>
    ''' Prefix that marks a date line in the LA file. Its length also sets where
    ''' LA_PHASE_date_yyyy_mm_dd starts reading fields.
    ''' </summary>
    Dim fm_date_keyword As String
    '
    Const df_TPS_RUNID As String = "TPSRUNID" 'あいまい
    ''' <summary>
    ''' Entry kinds stored in fm_List_ST_OR_RUNID. Ids beginning with '*' get the TPS kind, ids on
    ''' EXEC 8 lines followed by START get the with-START kind, other ids at column 13 get the plain
    ''' kind, and ST key-ins get the ST kind.
    ''' </summary>
    Const df_BATDEM_RUNID As String = "NONTPSRUNID" ' 確定
    Const df_BATDEM_RUNID_with_START As String = "NONTPSRUNIDwithSTART" ' 確定
    Const df_ST As String = "ST"

    ''' <summary>
    ''' Resets the per-form state and picks options from the command-line mode. An empty
    ''' COMMAND_FUNC clears both paths for interactive use; any other mode selects the output-folder
    ''' link option and unchecks the index. The frames shown depend on LANG_PRCS_type.
    ''' </summary>
    Private Sub JCL_htm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        fm_default_project = ""
        fm_htm_folder = "RUNHTM"
        fm_date_keyword = "Date:"
        Option_RSLT_only.Checked = True
        fm_LA_FILE = ""
        fm_LA_FILE_SAVE = ""
        menu_color.Visible = False
        fm_Filenum_out = 0
        fm_Filenum_list_out = 0
        Check_mdl_cnv.Visible = False
        '
        If COMMAND_FUNC = "" Then
            Fileio_in_path = ""
            Fileio_out_path = ""
        Else
            Option_out_folder.Checked = True
            Check_idx.CheckState = System.Windows.Forms.CheckState.Unchecked
            ' In JCL mode the default project chooses the qualifier option. Two fixed texts select
            ' the no-default or file-qualifier mode, and any other non-empty text becomes the
            ' default qualifier shown in Text_QUAL.
            If COMMAND_FUNC = DF_CMD_FUNC_JCL Then
                Select Case JCL_Default_project
                    Case "プロジェクトコードなし"
                        Option_no_default.Checked = True
                    Case "ファイル修飾子"
                        Option_FILE_qual.Checked = True
                    ' An empty value is refused, and End stops the whole application, not just
                    ' this form.
                    Case ""
                        MsgBox("QUALパラメタ不正")
                        End
                    Case Else
                        Option_default_qual.Checked = True
                        Text_QUAL.Text = JCL_Default_project
                End Select
            ElseIf COMMAND_FUNC = DF_CMD_FUNC_LAonly Then
                Option_LA.Checked = True
            ElseIf COMMAND_FUNC = DF_CMD_FUNC_LAtoo Then
                ' LA-and-results mode turns on both the index and the LA about-links, so
                ' LA_ABOUT_LINK_SETUP runs during the conversion.
                Option_LA_and_rslt.Checked = True
                Check_idx.CheckState = System.Windows.Forms.CheckState.Checked
                Check_LA_about_link.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                Option_RSLT_only.Checked = True
            End If

        End If


        '
        If LANG_PRCS_type = "jcl_rslt" Then
            Frame_JCL.Visible = False
            Frame_qual.Visible = False
            Check_u_LINE.Visible = False
            Frame_RSLT.Visible = True
            menu_out_JCLhtm.Visible = False
            '
            SSTab1.SelectedIndex = 1
            color_active_tab = df_color_JCL_RSLT_idx
            '
            If MDB_NAME <> "" Then
                ' The model-conversion checkbox is offered only when a database name is set.
                MDB_HTM_USE = "USE"
                Check_mdl_cnv.Visible = True
            End If
            '
        Else
            Frame_JCL.Visible = True
            Frame_qual.Visible = True
            Check_u_LINE.Visible = True
            Frame_RSLT.Visible = False
            menu_out_JCLhtm.Visible = True
            '
            SSTab1.SelectedIndex = 0
            color_active_tab = df_color_JCL_idx
        End If
        '
        If COMMAND_FUNC = DF_CMD_FUNC_JCLrslt Then
            ' In the results command mode the conversion is also pre-checked, so HDR_JUDGE
            ' rewrites header lines with database lookups.
            If MDB_NAME <> "" Then
                MDB_HTM_USE = "USE"
                Check_mdl_cnv.Visible = True
                Check_mdl_cnv.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts a dropped folder as the link base for the clip-path option. The path goes into item
    ''' 0 of List_OUT_PATH, which xqt and JCL_by_1file read.
    ''' </summary>
    Private Sub List_OUT_PATH_OLEDragDrop(ByRef Data As Object, ByRef Effect As Integer, ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
        Dim WK_F_PATH As String ' file path name
        Dim WK_PICK_F_NAME As String
        Dim WK_PICK_FOLDER_NAME As String

        ' DF_vbCFFiles is the file-drop list. Only the first dropped item is used, and it must be a
        ' folder.
        If Data.GetFormat(DF_vbCFFiles) Then

            WK_F_PATH = Data.Files(1)


            th.Phase_PATH(WK_F_PATH, WK_PICK_FOLDER_NAME, WK_PICK_F_NAME)

            ' A non-empty name part means a file was dropped instead of a folder, and the list
            ' keeps its old value.
            If WK_PICK_F_NAME <> "" Then
                MsgBox("フォルダで指定してください")
            Else
                VB6.SetItemString(List_OUT_PATH, 0, Data.Files(1))
            End If
        End If

    End Sub

    Private Sub List_OUT_PATH_DragEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DragEventArgs) Handles List_OUT_PATH.DragEnter
        eventArgs.Effect = System.Windows.Forms.DragDropEffects.Copy
    End Sub

    Private Sub List_OUT_PATH_DragDrop(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DragEventArgs) Handles List_OUT_PATH.DragDrop
        ' Wraps the .NET drag data in a VB6 DataObject so the VB6-style handler can read it.
        ' Button and shift state are passed as zero.
        List_OUT_PATH_OLEDragDrop(New VB6.DataObject(eventArgs.Data), 0, 0, 0, eventArgs.X, eventArgs.Y)
    End Sub
    Public Sub menu_back_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_back.Click
        Me.Close()
    End Sub

    Public Sub menu_color_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_color.Click

    End Sub

    ''' <summary>
    ''' Prepares the shared file dialog for choosing input. fileio_f_Check_File_Value and
    ''' Fileio_out_path must be set before ShowDialog.
    ''' </summary>
    Public Sub menu_in_JCLhtm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_in_JCLhtm.Click

        fileio_f_Check_File_Value = 0
        ' A new choice of input replaces the LA file kept from the last run.
        fm_LA_FILE_SAVE = ""
        If LANG_PRCS_type = "jcl" Then

        ElseIf LANG_PRCS_type = "jcl_rslt" Then
            If Option_RSLT_only.Checked = True Then
                ' In results mode the output path gets a fixed marker text. The check value is 1
                ' for results-only and 0 for the LA modes.
                Fileio_out_path = "ＤＭＹ＄＄"
                fileio_f_Check_File_Value = 1
            Else
                Fileio_out_path = "ＤＭＹ＄＄"
                fileio_f_Check_File_Value = 0
            End If
            '
            If Option_LA_and_rslt.Checked = True Or Option_LA.Checked = True Then
                ' ファイル選択では１ファイルのみ
            End If
            '
        End If

        ' Fileio_which tells the shared dialog whether it is choosing input or output.
        Fileio_which = "IN"
        fileio_f.ShowDialog()
    End Sub

    Public Sub menu_out_JCLhtm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_out_JCLhtm.Click

        ' ------------------
        ' OUTPUT FOLDER SET
        ' ------------------
        Fileio_which = "OUT"
        fileio_f.ShowDialog()
    End Sub
    '

    Private Function FILE2200_NAME(ByRef WK_F_QUAL As String, ByRef WK_pika As String, ByRef WK_F_NAME As String) As String
        ' Joins a qualifier, separator and file name into one full file name. With neither
        ' qualifier nor separator, the name is first looked up in the @USE table, newest first,
        ' and the mapped file is returned. Otherwise it is prefixed with the @RUN project or,
        ' failing that, the default project. Example: with no USE entry, fm_PROJ "ABC" and name
        ' "DATA" give "ABC*DATA".
        Dim WK_FILE As String
        Dim i As Integer
        If WK_F_QUAL = "" And WK_pika = "" Then ' ファイル名のみ
            ' The name TPF$ is looked up on the right side of the @COPY table instead, newest
            ' first, and replaced by the matching left file. With no match it stays "TPF$".
            If WK_F_NAME = "TPF$" Then
                WK_FILE = "TPF$"  '  USE/COPY *TPF$
                For i = fm_COPY_CNT - 1 To 0 Step -1
                    If fm_COPY_RIGHT_F(i) = WK_F_NAME Then
                        WK_FILE = fm_COPY_LEFT_F(i)
                        Exit For
                    End If
                Next

            Else
                For i = fm_USE_CNT - 1 To 0 Step -1
                    If fm_USE_LEFT(i) = WK_F_NAME Then
                        FILE2200_NAME = fm_USE_RIGHT(i)
                        Exit Function
                    End If
                Next

                If fm_PROJ = "" Then
                    ' With fm_PROJ and the default both empty, name DATA gives "*DATA".
                    WK_FILE = Trim(fm_default_project) & "*" & WK_F_NAME
                Else
                    WK_FILE = fm_PROJ & "*" & WK_F_NAME
                End If
            End If
        ElseIf WK_F_QUAL = "" And WK_pika = "*" Then
            ' A bare '*' uses the @QUAL qualifier. When there is none, the default project is
            ' stored into fm_QUAL, so later calls in the same file see it too. If both are empty
            ' the result is empty, which @ADD/@START treat as "no link".
            If fm_QUAL = "" Then fm_QUAL = Trim(fm_default_project)
            If fm_QUAL = "" Then
                WK_FILE = ""
            Else
                WK_FILE = fm_QUAL & "*" & WK_F_NAME
            End If
        Else
            ' With an explicit qualifier the three parts are joined as given; "Q", "*", "F" gives
            ' "Q*F".
            WK_FILE = WK_F_QUAL & WK_pika & WK_F_NAME
        End If
        FILE2200_NAME = WK_FILE
    End Function

    ''' <summary>
    ''' Runs the conversion. The checks come in order: input path, output path, then that the two
    ''' differ. Results mode works inside the input folder and writes pages to a RUNHTM subfolder
    ''' there, optionally producing the LA pages first. JCL mode checks the qualifier and link
    ''' options. Every selected file then becomes one page, with an optional index, and a browser
    ''' launch or a message ends the run.
    ''' </summary>
    Public Sub xqt_JCL_htm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles xqt_JCL_htm.Click
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Dim i As Integer
        Dim wk1_str As String
        Dim wk2_str As String
        Dim wk_element_type As String
        Dim wk_file_name_with_period As String
        Dim wk_ret As Integer
        Dim IDX_TXT As Short
        ' Records whether this run opened the database, so that the database is closed at the end
        ' only in that case.
        Dim MDB_USE_FLG As Short = 0
        Reload_Color_ini_para()
        set_Fileio_out_path()
        wk2_str = ""
        If Fileio_in_path = "" Then
            MsgBox("入力ファイルを選択してください(JCL)")
        ElseIf Fileio_out_path = "" Then
            MsgBox("出力フォルダを選択してください")
        ElseIf Fileio_in_path = Fileio_out_path Then
            MsgBox("入力と出力のフォルダを分けてください")
        Else
            reOPEN_log()

            If LANG_PRCS_type = "jcl_rslt" Then
                '
                driveselect.Drive = Fileio_in_path
                ' The drive, folder and file-list controls are pointed at the input folder.
                ' Fileselect then lists its files, which the LA branch uses as the input list.
                ChDrive((driveselect.Drive))
                Dirselect.Path = Fileio_in_path
                Fileselect.Path = Dirselect.Path
                ChDir(Fileio_in_path)
                '
                Dim wk_dirname As String
                ' The RUNHTM folder is made relative to the input folder just entered, only when
                ' Dir$ finds no such directory.
                wk_dirname = Dir$(fm_htm_folder, FileAttribute.Directory)
                If wk_dirname = "" Then
                    MkDir(fm_htm_folder)
                End If
                '
                Fileio_out_path = CurDir() & "\" & fm_htm_folder
                ' The per-file output now points at the RUNHTM subfolder, while the LA pages go
                ' into the input folder itself.
                fm_LA_htm_out_path = CurDir()
                '
                If Option_LA_and_rslt.Checked = True Or Option_LA.Checked = True Then

                    ' A repeat run without a new input choice reuses the saved LA file as the
                    ' single selection.
                    If fm_LA_FILE_SAVE <> "" Then
                        Fileio_in_list(0) = fm_LA_FILE_SAVE
                        Fileio_in_cnt = 1
                    End If
                    '
                    If Fileio_in_cnt <> 1 Then
                        ' LA modes take exactly one selected file; zero or several stop the run.
                        MsgBox("選択できるのは１ファイルのみです")
                        Exit Sub
                    End If
                    '
                    fm_LA_FILE = Fileio_in_list(0)
                    ' Once the LA file is fixed, the input list is replaced by every file in the
                    ' folder. The loop below converts them all, and LA_ABOUT_LINK_SETUP searches
                    ' their names.
                    fm_LA_FILE_SAVE = fm_LA_FILE
                    For i = 0 To Fileselect.Items.Count - 1
                        Fileio_in_list(i) = Fileselect.Items(i)
                        Fileio_in_cnt = Fileselect.Items.Count
                    Next
                    '
                    Dim WK_ret_short As Short
                    ' A non-zero return means the LA file had an HTML extension and nothing was
                    ' written, so the run stops.
                    WK_ret_short = LA_TO_HTM()
                    If WK_ret_short <> 0 Then
                        Exit Sub
                    End If
                    ' LA-only mode jumps past the per-file conversion, the index and the log
                    ' handling, straight to the browser launch.
                    If Option_LA.Checked = True Then
                        GoTo FINISHED
                    End If
                End If
            Else
                ' JCL mode: the default project comes from the qualifier options, and an empty
                ' qualifier text stops the run when the default-qualifier option is chosen.
                If Option_default_qual.Checked = True Then
                    If Trim(Text_QUAL.Text) = "" Then
                        MsgBox("デフォルトの@QUAL識別子を指定してください")
                        Exit Sub
                    End If
                    fm_default_project = Trim(Text_QUAL.Text)
                ElseIf Option_no_default.Checked = True Then
                    fm_default_project = ""
                ElseIf Option_FILE_qual.Checked = True Then
                    ' The file-qualifier option needs the output-folder link option; any other
                    ' combination stops the run.
                    If Option_out_folder.Checked = True Then
                        '出力フォルダの一部にqual*fileがあること　　前提
                        Dim str_pika As Short
                        ' The default project is everything before the full-width asterisk. For
                        ' example, output folder C:\W\ABC＊DATA gives C:\W\ABC.
                        str_pika = InStr(Fileio_out_path, "＊")
                        If str_pika <> 0 Then
                            fm_default_project = Mid(Fileio_out_path, 1, str_pika - 1)
                        Else
                            MsgBox("出力フォルダの一部にqual＊fileが含むように選択してください(1)")
                            Exit Sub
                        End If
                    Else
                        MsgBox("出力フォルダのパスと同じにするを選択する　にしてください")
                        Exit Sub
                    End If
                End If

                ' Checks the link option. A dropped path must not contain the full-width asterisk,
                ' an HTTP prefix is trimmed, and an output folder must contain one.
                If Option_clip_path.Checked = True Then
                    Dim str_pika As Short
                    str_pika = InStr(VB6.GetItemString(List_OUT_PATH, 0), "＊")
                    If str_pika <> 0 Then
                        MsgBox("ドラッグ＆ドロップで指定したパスにはqual＊fileが含まないようにしてください")
                        Exit Sub
                    End If
                ElseIf Option_HTTP.Checked = True Then
                    Text_http.Text = Trim(Text_http.Text)
                ElseIf Option_out_folder.Checked = True Then
                    Dim str_pika As Short
                    str_pika = InStr(Fileio_out_path, "＊")
                    If str_pika = 0 Then
                        MsgBox("出力フォルダの一部にqual＊fileが含むように選択してください(2)")
                        Exit Sub
                    End If
                    ' 出力フォルダの１階層上のパス名を取得する
                    Dim wk_idx As Short
                    ' Forward slashes become backslashes only for the search. The cut is taken
                    ' from the unchanged path at the returned position, so both separators give
                    ' the same length.
                    wk_idx = th.B_Instr(Replace(Fileio_out_path, "/", "\"), "\")
                    If wk_idx <> 0 Then
                        fm_more_upper_folder = Mid(Fileio_out_path, 1, wk_idx - 1)
                    Else
                        MsgBox("出力フォルダ指定エラー？？？")
                        Exit Sub
                    End If
                End If
            End If
            ' Text_QUAL is upper-cased only after use; the default project stored above keeps the
            ' case as typed.
            Text_QUAL.Text = UCase(Text_QUAL.Text)

            '
            ChDrive(My.Application.Info.DirectoryPath)
            ' The current directory goes back to the program folder before any page is opened.
            ChDir(My.Application.Info.DirectoryPath)
            ' The index page 00.htm always uses the results colour set, in JCL mode as well.
            If Check_idx.CheckState = System.Windows.Forms.CheckState.Checked Then ' index file open
                IDX_TXT = df_color_JCL_RSLT_idx
                ' An index left open by an earlier run is closed before a new file number is
                ' taken.
                If fm_Filenum_list_out <> 0 Then FileClose(fm_Filenum_list_out)
                fm_Filenum_list_out = FreeFile()
                '
                FileOpen(fm_Filenum_list_out, Fileio_out_path & "\" & "00.htm", OpenMode.Output)
                PrintLine(fm_Filenum_list_out, "<HTML>" & _
                                               "<HEAD>" & _
                                               "<TITLE>" & "index" & "</TITLE>" & _
                                               "</HEAD>")
                PrintLine(fm_Filenum_list_out, "<BODY BGCOLOR=" & th.Double_quotation_add(COLOR_BGCOLOR(IDX_TXT)) & " TEXT=" & th.Double_quotation_add(COLOR_TEXT(IDX_TXT)) & " LINK=" & th.Double_quotation_add(COLOR_LINK(IDX_TXT)) & " VLINK=" & th.Double_quotation_add(COLOR_VLINK(IDX_TXT)) & " ALINK=" & th.Double_quotation_add(COLOR_ALINK(IDX_TXT)) & ">")

            End If
            ' With conversion checked, the database is opened once for the whole run and closed at
            ' the end through MDB_USE_FLG.
            If Check_mdl_cnv.CheckState = System.Windows.Forms.CheckState.Checked Then
                File_name_mdb = MDB_NAME
                Call MDB_IF.Open_file_mdb("")
                MDB_USE_FLG = 1
            End If
            '
            Progress_file_cnt = 0
            '
            For i = 0 To Fileio_in_cnt - 1
                ' Each file is classified by its extension. HTML files, the LA file and its two
                ' index pages are skipped. Other non-TXT files are converted only when cls2200
                ' reports a symbolic element, and TXT files always are.
                File_name = Fileio_in_list(i)
                '
                PrintLine((Filenum_log), ("xqt jcl htm  処理開始　file= ") & File_name)
                ' fm_File_name_out receives the name part, and wk2_str is then compared as the
                ' extension.
                wk1_str = th.Phase_file_name(File_name, fm_File_name_out, wk2_str)
                wk2_str = UCase((wk2_str))
                If wk2_str = "HTM" Or wk2_str = "HTML" Then
                    ' htmはスルー
                ElseIf File_name = fm_LA_FILE Then
                    If Check_idx.CheckState = System.Windows.Forms.CheckState.Checked Then
                        ' 表示せず
                    End If
                ElseIf File_name = fm_LA_IDX_FILE1 Or File_name = fm_LA_IDX_FILE2 Then
                    ' LAのインデックスファイル、スルー

                Else
                    If wk2_str <> "TXT" Then
                        ' 対象がtxt以外の場合のシンボリック変換
                        If LANG_PRCS_type = "jcl_rslt" Then
                            ' Results mode passes "TXT." and JCL mode passes "TXT" to the
                            ' converter. Only a symbolic-element result goes on, with the returned
                            ' name as the page name.
                            wk1_str = cls2200.U2200ElementName_to_PcName("TXT.", File_name, wk_element_type)
                        Else
                            wk1_str = cls2200.U2200ElementName_to_PcName("TXT", File_name, wk_element_type)
                        End If
                        If wk_element_type = cls2200.DF_ELT_SYM Then
                            ' over write
                            wk2_str = "TXT"
                            fm_File_name_out = wk1_str
                        Else
                            GoTo BY_PASS
                        End If
                    ElseIf LANG_PRCS_type <> "jcl_rslt" Then
                        ' For JCL TXT files whose name part has a period, Text_chg is given '.'
                        ' and '／', and its output becomes the page name.
                        Dim wk_pos As Short
                        wk_pos = InStr(fm_File_name_out, ".")
                        If wk_pos <> 0 Then
                            wk1_str = fm_File_name_out
                            wk_pos = th.Text_chg(wk1_str, fm_File_name_out, ".", "／")
                        End If
                    End If

                    If wk2_str <> "TXT" Then GoTo BY_PASS

                    wk_file_name_with_period = fm_File_name_out 'file name with period
                    '
                    File_name = Fileio_in_list(i)
                    ' Both file numbers are module-wide because JCL_by_1file reads Filenum and
                    ' writes fm_Filenum_out. Both files must therefore be open before the call.
                    Filenum = FreeFile()
                    FileOpen(Filenum, Fileio_in_path & "\" & File_name, OpenMode.Input)
                    ' *******************************
                    ' OUT HTML FILE or HTM open
                    fm_File_name_out = UCase(fm_File_name_out) & ".htm"
                    '
                    fm_Filenum_out = FreeFile()
                    FileOpen(fm_Filenum_out, Fileio_out_path & "\" & fm_File_name_out, OpenMode.Output)
                    '
                    PrintLine(Filenum_log, ("xqt jcl htm  処理開始2　file= ") & File_name)
                    ' JCL_by_1file closes neither file; they are closed here after the index line
                    ' is written.
                    wk_ret = JCL_by_1file(File_name)
                    '1ファイル分
                    If Check_idx.CheckState = System.Windows.Forms.CheckState.Checked Then
                        Dim wk_style1 As String
                        wk_style1 = (" STYLE=") & th.Double_quotation_add("text-decoration:none;")
                        ' Each index entry targets the frame named IMG that 00index.htm defines.
                        PrintLine(fm_Filenum_list_out, ("<A HREF=") & th.Double_quotation_add(fm_File_name_out) & (" TARGET=") & th.Double_quotation_add("IMG") & wk_style1 & (">") & fm_File_name_out & ("</A><BR>"))
                    End If
                    '
                    FileClose(Filenum)
                    FileClose(fm_Filenum_out)
BY_PASS:
                End If

                ' DoEvents runs every 10th file to keep the form responsive. The percentage uses
                ' integer division: 3 of 7 files gives 300 \ 7 = 42. The cap keeps the bar at 100
                ' or below.
                Progress_file_cnt = Progress_file_cnt + 1
                Progress_doevent = Progress_file_cnt Mod 10
                If Progress_doevent = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                End If
                Label_sts.Text = ("処理済ファイル数=") & Progress_file_cnt & (" of ") & Fileio_in_cnt
                progressval = (100 * Progress_file_cnt) \ Fileio_in_cnt
                If progressval > 100 Then progressval = 100
                ProgressBar1.Value = progressval

            Next
            ' The index page is finished and a two-column frameset is written: 00.htm in a
            ' 250-pixel left column and an empty frame named IMG for the pages.
            If Check_idx.CheckState = System.Windows.Forms.CheckState.Checked Then
                PrintLine(fm_Filenum_list_out, "</BODY></HTML>")
                FileClose(fm_Filenum_list_out)
                ' frame file
                fm_Filenum_out = FreeFile()
                FileOpen(fm_Filenum_out, Fileio_out_path & "\" & "00index.htm", OpenMode.Output)
                PrintLine(fm_Filenum_out, "<HTML>" & _
                                               "<HEAD>" & _
                                               "<TITLE>" & "index" & "</TITLE>" & _
                                               "</HEAD>")
                PrintLine(fm_Filenum_out, "<FRAMESET COLS='250,*'>")
                PrintLine(fm_Filenum_out, "<FRAME SRC='00.htm' FRAMEBORDER=0>")
                PrintLine(fm_Filenum_out, "<FRAME SRC='' NAME='IMG' FRAMEBORDER=0>")
                PrintLine(fm_Filenum_out, "<BODY></BODY></FRAMESET></HTML>")
                FileClose(fm_Filenum_out)
            End If

            ' The log is closed, and deleted when Normal_Log_DEL is 1. LA-only runs reach FINISHED
            ' by jumping past this.
            FileClose(Filenum_log)

            If Normal_Log_DEL = 1 Then
                Kill(File_name_log)
            End If
' Batch runs end silently. JCL runs show a message for the chosen link option. Results runs open
' the browser on the LA frame page, or on the page just written when one file was selected;
' otherwise they show a message.
FINISHED:
            '
            If COMMAND_BAT = "YES" Then
                ' bat executionの戻り
            ElseIf LANG_PRCS_type = "jcl" Then
                If Option_clip_path.Checked = True Then
                    MsgBox("作成終了しました。次のフォルダにファイルを移して使用してください。" & VB6.GetItemString(List_OUT_PATH, 0))
                ElseIf Option_HTTP.Checked = True Then
                    MsgBox("作成終了しました")
                ElseIf Option_out_folder.Checked = True Then
                    MsgBox("作成終了しました")
                End If
            Else
                ' ブラウザ起動
                If Option_LA_and_rslt.Checked = True Or Option_LA.Checked = True Then
                    Dim wk_brauza As Integer
                    ' The path is quoted so that spaces in it survive; BRAUZA holds the program
                    ' that Shell starts.
                    wk_brauza = Shell(BRAUZA & "  " & Chr(34) & Fileio_in_path & "\" & fm_LA_IDX_FILE1 & Chr(34), 1)
                Else
                    If Fileio_in_cnt = 1 Then
                        Dim wk_brauza As Integer
                        wk_brauza = Shell(BRAUZA & "  " & Chr(34) & Fileio_out_path & "\" & fm_File_name_out & Chr(34), 1)
                    Else
                        MsgBox("作成終了しました")
                    End If
                End If
            End If
            If MDB_USE_FLG = 1 Then dbDatabase.Close()
            '
            fm_LA_IDX_FILE1 = ""
            ' The LA index names are cleared so that the next run's file loop does not skip files
            ' by old names.
            fm_LA_IDX_FILE2 = ""
            '
        End If
    End Sub
    Private Function JCL_by_1file(ByRef IN_FILE As String) As Integer
        Dim hdr_anchor_flg As Boolean
        Dim wk_hdr_found As Boolean
        Dim IDX_TXT As Short
        ' The result colour set is used for results and the RUNSTREAM set for job-control scripts.
        ' The LA pages use the LA set.
        If LANG_PRCS_type = "jcl_rslt" Then
            IDX_TXT = df_color_JCL_RSLT_idx
        Else
            IDX_TXT = df_color_JCL_idx
        End If
        Dim WK_CSS As String
        ' CSS_PATH and DF_CSS_FNAME_RUN are joined into the stylesheet link, and the page title is
        ' the output file name.
        WK_CSS = " href='" & CSS_PATH & DF_CSS_FNAME_RUN & "'"
        PrintLine(fm_Filenum_out, "<HTML>" & _
                               "<HEAD>" & _
                               "<link rel=stylesheet type='text/css' " & WK_CSS & ">")
        PrintLine(fm_Filenum_out, "<TITLE>" & fm_File_name_out & "</TITLE>")
        PrintLine(fm_Filenum_out, "<meta http-equiv='Content-Type' content='text/html' charset='Shift_JIS'></HEAD>")
        PrintLine(fm_Filenum_out, "<BODY BGCOLOR=" & th.Double_quotation_add(COLOR_BGCOLOR(IDX_TXT)) & " TEXT=" & th.Double_quotation_add(COLOR_TEXT(IDX_TXT)) & " LINK=" & th.Double_quotation_add(COLOR_LINK(IDX_TXT)) & " VLINK=" & th.Double_quotation_add(COLOR_VLINK(IDX_TXT)) & " ALINK=" & th.Double_quotation_add(COLOR_ALINK(IDX_TXT)) & "><PRE>")

        Dim wk_cmdstr As String
        Dim x As Integer
        Dim wk_hdr_line_cnt As Integer
        Dim i As Short
        Dim wk_cnt As Short
        Dim set_cnt As Short ' 方言取り込みカウント
        Dim wk_USE_LEFT As String
        Dim wk_USE_RIGHT As String
        Dim wk_color_tani As String
        Dim wk_old_str As String
        Dim WK_cls2200_edit_PROJ_DIR As String
        Dim wk_F_QUAL As String
        Dim wk_F_pika As String
        Dim wk_F_NAME As String
        Dim wk_element_name As String
        Dim wk_element_type As String
        Dim wk_LEFT_STRING_f As String
        Dim wk_LEFT_STRING_e As String
        Dim wk_RIGHT_STRING_f As String
        Dim wk_RIGHT_STRING_e As String
        Dim wk_pos_string As String
        Dim wk_pos_string_VAR As String
        Dim WK_IDX As Integer
        Dim out_bf As String
        Dim out_af As String
        Dim out_hr As String

        ' The per-file state is reset here, so @USE, @COPY, @QUAL and project values never carry
        ' over from one input file to the next.
        x = 0
        fm_BATCH_FLG = 0
        fm_QUAL = ""
        fm_PROJ = ""
        fm_USE_CNT = 0
        fm_COPY_CNT = 0
        '
        Dim wk_revstr As String
        Dim wk_1line_ucase As String
        Dim wk_1line_KEEP As String
        Dim wk_hdr_A_NAME_cnt As Integer
        Dim WK_pika As String
        wk_hdr_A_NAME_cnt = 0
        wk_hdr_line_cnt = 0
        Do Until EOF(Filenum)
            wk_revstr = LineInput(Filenum)
            hdr_anchor_flg = False
            ' HDR_JUDGE hands back the line in wk_1line_KEEP, rewritten only by model conversion.
            ' A header also gets a numbered anchor when TRACE_HDR_A_NAME is set, and every 100th
            ' header yields to the UI.
            wk_hdr_found = HDR_JUDGE(wk_revstr, wk_1line_KEEP)
            If wk_hdr_found = True Then
                wk_revstr = wk_1line_KEEP
                If TRACE_HDR_A_NAME <> "" Then
                    hdr_anchor_flg = True
                    wk_hdr_A_NAME_cnt = wk_hdr_A_NAME_cnt + 1

                End If
                wk_hdr_line_cnt = wk_hdr_line_cnt + 1
                Dim xmod100 As Integer
                xmod100 = wk_hdr_line_cnt Mod 100
                If xmod100 = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If

            ' A trailing blank is always added, so the line is never empty and the length check
            ' below never skips a line.
            wk_revstr = RTrim$(wk_revstr) & Space(1)

            ' Angle brackets are replaced with the texts &lt and &gt, but only when at least one
            ' bracket is present. This happens before any tags are added, so only the tags built
            ' later stay live HTML.
            i = InStr(wk_revstr, "<")
            If i = 0 Then
                i = InStr(wk_revstr, ">")
            End If
            If i <> 0 Then
                i = th.Text_chg(wk_revstr, wk_revstr, "<", "&lt")
                i = th.Text_chg(wk_revstr, wk_revstr, ">", "&gt")
            End If
            wk_1line_ucase = UCase(wk_revstr)
            ' Only the first line is tested for @RUN, and that sets batch mode for the whole file.
            If x = 0 Then ' 初回のみ

                If Mid$(wk_1line_ucase, 1, 1) <> "@" And LANG_PRCS_type = "jcl" Then
                 ' nv chg not yet
                End If


                If (Mid$(wk_1line_ucase, 1, 4)) = "@RUN" Then
                    fm_BATCH_FLG = 1

                End If
            End If

            If Len(wk_1line_ucase) = 0 Then GoTo NEXT_LINE

            wk_revstr = wk_revstr & Space(1)

            x = x + 1
            wk_cnt = 1
            ' The first upper-cased field is the command. When it holds a comma, the first piece
            ' from Text_pick is used, so options after the comma do not change the command.
            wk_cmdstr = th.Field_get(wk_1line_ucase, wk_cnt)
            set_cnt = wk_cnt
            If wk_cmdstr = "" Then GoTo NEXT_LINE
            If Mid$(wk_1line_ucase, 1, 1) = "@" Then
                i = InStr(wk_cmdstr, ",")
                If i <> 0 Then
                    wk_cnt = 1
                    wk_cmdstr = th.Text_pick(wk_cmdstr, ",", wk_cnt)
                End If
                ' Lines starting with @ take their colour from the command, and an unknown command
                ' falls back to the @UNDEF entry. Other lines get no whole-line colour.
                WK_pika = wk_cmdstr
                '
                wk_color_tani = GET_TANKA_COLOR(IDX_TXT, WK_pika)
                '
                If wk_color_tani = "" Then
                    '
                    wk_old_str = "@UNDEF"
                    wk_color_tani = GET_TANKA_COLOR(IDX_TXT, wk_old_str)
                    '
                End If
            Else
                WK_pika = ""
                wk_color_tani = "" ' 固定部分に色付けしない
            End If
            ' With string colours configured, the returned count says how many entries of
            ' STRING_match_IDX_PER_LINE apply to this line. Those matches replace the whole-line
            ' colour below.
            If STRING_color_CNT(IDX_TXT) > 0 Then
                '
                STRING_match_IDX_PER_LINE_cnt = srch_STRING_for_color(IDX_TXT, wk_revstr)
                '
            Else
                STRING_match_IDX_PER_LINE_cnt = 0
                '
            End If
            Select Case WK_pika
                '
                Case "@RUN"
                    ' @RUN is parsed only in batch files; its project also becomes the qualifier
                    ' for later '*' names.
                    If fm_BATCH_FLG = 1 Then
                        i = cls2200.TANKA_RUN_PHASE(wk_1line_ucase, fm_RUNID, fm_PROJ)
                        fm_QUAL = fm_PROJ
                    End If
                Case "@QUAL"
                    '
                    '   TRUST
                    '
                    fm_QUAL = cls2200.TANKA_QUAL_PHASE(wk_1line_ucase)
                ' A successful @USE stores the left name and the right side resolved by
                ' FILE2200_NAME. Order matters because the right side may itself refer to an
                ' earlier @USE.
                Case "@USE"
                    i = cls2200.TANKA_USE_PHASE(wk_1line_ucase, wk_USE_LEFT, wk_USE_RIGHT)
                    If i = 0 Then
                        fm_USE_LEFT(fm_USE_CNT) = wk_USE_LEFT
                        i = cls2200.U2200_FILE_PHASE(wk_USE_RIGHT, wk_F_QUAL, wk_F_pika, wk_F_NAME)
                        fm_USE_RIGHT(fm_USE_CNT) = FILE2200_NAME(wk_F_QUAL, wk_F_pika, wk_F_NAME)
                        fm_USE_CNT = fm_USE_CNT + 1
                    End If
                Case "@COPY"
                    ' Both @COPY operands are resolved against the tables built so far, and only
                    ' then is the entry added.
                    i = cls2200.TANKA_COPY_PHASE(wk_1line_ucase, wk_LEFT_STRING_f, wk_LEFT_STRING_e, wk_RIGHT_STRING_f, wk_RIGHT_STRING_e)
                    If i = 0 Then
                        fm_COPY_LEFT_E(fm_COPY_CNT) = wk_LEFT_STRING_e
                        fm_COPY_RIGHT_E(fm_COPY_CNT) = wk_RIGHT_STRING_e
                        i = cls2200.U2200_FILE_PHASE(wk_LEFT_STRING_f, wk_F_QUAL, wk_F_pika, wk_F_NAME)
                        fm_COPY_LEFT_F(fm_COPY_CNT) = FILE2200_NAME(wk_F_QUAL, wk_F_pika, wk_F_NAME)
                        i = cls2200.U2200_FILE_PHASE(wk_RIGHT_STRING_f, wk_F_QUAL, wk_F_pika, wk_F_NAME)
                        fm_COPY_RIGHT_F(fm_COPY_CNT) = FILE2200_NAME(wk_F_QUAL, wk_F_pika, wk_F_NAME)
                        fm_COPY_CNT = fm_COPY_CNT + 1
                    End If
                ' In results mode these lines are only coloured. In JCL mode the file is resolved
                ' first, and an empty result means no link.
                Case "@ADD", "@START"
                    '
                    If LANG_PRCS_type = "jcl_rslt" Then
                         GoTo BY_PASS_2200
                    End If
                    '
                    i = cls2200.TANKA_ADD_START_PHASE(wk_1line_ucase, wk_F_QUAL, wk_F_pika, wk_F_NAME, wk_element_name)
                    WK_cls2200_edit_PROJ_DIR = FILE2200_NAME(wk_F_QUAL, wk_F_pika, wk_F_NAME)
                    If WK_cls2200_edit_PROJ_DIR = "" Then GoTo BY_PASS_2200

                    ' The link target is the PC folder name of the file plus the element page,
                    ' under the base chosen by the link option. For the HTTP option this is
                    ' Text_http.Text & folder & "\" & element & ".htm".
                    WK_cls2200_edit_PROJ_DIR = cls2200.U2200FileName_to_PcName(WK_cls2200_edit_PROJ_DIR)
                    wk_element_name = cls2200.U2200ElementName_to_PcName("TXT", wk_element_name, wk_element_type)
                    If Option_clip_path.Checked = True Then
                        WK_cls2200_edit_PROJ_DIR = "file:///" & VB6.GetItemString(List_OUT_PATH, 0) & "\" & WK_cls2200_edit_PROJ_DIR
                    ElseIf Option_HTTP.Checked = True Then
                        WK_cls2200_edit_PROJ_DIR = Text_http.Text & WK_cls2200_edit_PROJ_DIR
                    ElseIf Option_out_folder.Checked = True Then
                        WK_cls2200_edit_PROJ_DIR = "file:///" & fm_more_upper_folder & "\" & WK_cls2200_edit_PROJ_DIR
                    End If
                    ' The two anchors differ only in the inline style, which is added when
                    ' Check_u_LINE is unchecked.
                    If Check_u_LINE.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                        Dim wk_style1 As String
                        wk_style1 = " STYLE=" & th.Double_quotation_add("text-decoration:none;")
                        ' スタイルでアンダーラインを消す
                        out_bf = "<A HREF=" & Chr(34) & WK_cls2200_edit_PROJ_DIR & "\" & wk_element_name & ".htm" & Chr(34) & wk_style1 & ">"
                    Else
                        out_bf = "<A HREF=" & Chr(34) & WK_cls2200_edit_PROJ_DIR & "\" & wk_element_name & ".htm" & Chr(34) & ">"
                    End If
                    out_hr = wk_revstr
                    out_af = "</A>"
                    ' The whole escaped line, trailing blanks included, becomes the link text, and
                    ' the colour tags are put around it afterwards.
                    wk_revstr = out_bf & out_hr & out_af

                Case "@XQT"
                    GoTo BY_PASS_2200
                Case Else
                    If Mid$(WK_pika, 1, 1) = "@" Then

                    End If
            End Select

BY_PASS_2200:

            ' With no string matches, the line is wrapped in the command colour. Otherwise
            ' ADD_font_color_TAG runs once per match, each time receiving the command colour.
            If STRING_match_IDX_PER_LINE_cnt = 0 Then
                If wk_color_tani <> "" Then
                    wk_revstr = "<FONT COLOR=" & wk_color_tani & ">" & wk_revstr & "</FONT>"
                End If
            Else
                For WK_IDX = 0 To STRING_match_IDX_PER_LINE_cnt - 1
                    wk_pos_string = COLOR_STRING(IDX_TXT, STRING_match_IDX_PER_LINE(WK_IDX))
                    wk_pos_string_VAR = COLOR_STRING_VAR(IDX_TXT, STRING_match_IDX_PER_LINE(WK_IDX))
                    wk_revstr = ADD_font_color_TAG("RUN", wk_revstr, wk_pos_string_VAR, wk_color_tani, wk_pos_string)
                Next

            End If
NEXT_LINE:
            ' The header anchor is added last, outside any colour or link tags.
            If hdr_anchor_flg = True Then
                Call A_NAME_SET(wk_revstr, wk_hdr_A_NAME_cnt)
            End If

            PrintLine(fm_Filenum_out, wk_revstr)
        Loop
        PrintLine(fm_Filenum_out, "</PRE></BODY></HTML>")
    End Function

    ''' <summary>
    ''' Returns 1 without writing anything when the LA file has an HTM or HTML extension, and 0
    ''' after the passes otherwise. The order is fixed: LA_1ST_READ fills the run list,
    ''' LA_ABOUT_LINK_SETUP matches list entries to folder files when checked, and LA_BY_1FILE
    ''' writes the pages from both.
    ''' </summary>
    Public Function LA_TO_HTM() As Short
        Dim WK_F_NAME As String
        Dim WK_ELEMENT_TYPE As String
        Dim WK_RET As String
        WK_RET = th.Phase_file_name(fm_LA_FILE, WK_F_NAME, WK_ELEMENT_TYPE)
        WK_ELEMENT_TYPE = UCase(WK_ELEMENT_TYPE)

        If WK_ELEMENT_TYPE = "HTM" Or WK_ELEMENT_TYPE = "HTML" Then
            Call MsgBox("HTMファイルを入力として選択できません ")
            GoTo JT_ERROR
        End If

        Call LA_1ST_READ()
        If Check_LA_about_link.CheckState = System.Windows.Forms.CheckState.Checked Then
            Call LA_ABOUT_LINK_SETUP()
        End If

        Call LA_BY_1FILE()
        GoTo NORMAL_END
JT_ERROR:
        LA_TO_HTM = 1
        Exit Function
NORMAL_END:
        LA_TO_HTM = 0
    End Function
    ''' <summary>
    ''' Reads the LA file once to build the run list. Date lines set the current date. Timed lines
    ''' (':' at column 5, '.' at column 8) are ST key-ins when columns 39-42 read " ST ", and run-id
    ''' lines otherwise. Each entry's date-time key is the date plus six time characters.
    ''' </summary>
    Public Function LA_1ST_READ() As Short

        fm_List_cnt = 0
        Dim idx As Short
        Dim x As Integer
        Dim wk_1line_ucase As String
        Dim wk_1line_ucase2 As String
        Dim wk_1line_revstr As String
        Dim wk_cnt As Short
        Dim WK_HMS As String
        Dim WK_hiduke As String
        WK_hiduke = Space(0)
        Filenum = FreeFile()
        ' *******************************
        ' INPUT  LA FILE OPEN
        FileOpen((Filenum), Fileio_in_path & "\" & fm_LA_FILE, OpenMode.Input)

        Do Until EOF(Filenum)
            wk_1line_revstr = LineInput(Filenum)
            wk_1line_revstr = RTrim$(wk_1line_revstr) & Space(1)

            ' Mid over the keyword length compares the start of the line with the date keyword;
            ' lines that differ fall to the Else branch.
            Select Case Mid(wk_1line_revstr, 1, Len(fm_date_keyword))
                Case fm_date_keyword
                    WK_hiduke = LA_PHASE_date_yyyy_mm_dd(wk_1line_revstr)

                Case Else
                    ' ST KEY IN TAG DETECT

                    If Mid$(wk_1line_revstr, 5, 1) = ":" And Mid$(wk_1line_revstr, 8, 1) = "." Then
                        ' 時分秒、小数  あり　（後の小数点の扱い未定）
                        WK_HMS = Mid$(wk_1line_revstr, 1, 4) & Mid$(wk_1line_revstr, 6, 2)
                        ' The time key takes columns 1-4 and 6-7 and skips the ':' at column 5, so
                        ' "1234:56.7" gives "123456".
                        If Mid$(wk_1line_revstr, 39, 4) = " ST " Then
                            wk_cnt = 39
                            ' Field_get is called repeatedly with the same counter, starting at
                            ' column 39, to read past the ST token. It is called once more when
                            ' the field read starts with a comma.
                            wk_1line_ucase = th.Field_get(wk_1line_revstr, wk_cnt)
                            wk_1line_ucase = th.Field_get(wk_1line_revstr, wk_cnt)
                            If (Mid$(wk_1line_ucase, 1, 1)) = "," Then
                                wk_1line_ucase = th.Field_get(wk_1line_revstr, wk_cnt)
                            End If

                            wk_cnt = 1
                            ' Only the part before the first comma is kept as the ST key.
                            idx = InStr(wk_1line_ucase, ",")
                            If idx <> 0 Then
                                fm_List_ST_q_f_e(fm_List_cnt) = th.Text_pick(wk_1line_ucase, ",", wk_cnt)
                            Else
                                fm_List_ST_q_f_e(fm_List_cnt) = th.Field_get(wk_1line_ucase, wk_cnt)
                            End If
                            fm_List_DATE(fm_List_cnt) = WK_hiduke & WK_HMS
                            fm_List_ST_OR_RUNID(fm_List_cnt) = df_ST
                            fm_List_about_URL(fm_List_cnt) = ""
                            fm_List_cnt = fm_List_cnt + 1
                        Else
                            wk_cnt = 13
                            wk_1line_ucase = th.Field_get(wk_1line_revstr, wk_cnt)
                            ' 03 : 34 : 00 * "704"* GS 一般受付　　キーイン
                            If wk_1line_ucase = "" Then
                                ' Error
                            ElseIf Mid$(wk_1line_ucase, 1, 1) = "*" Then
                                ' A '*' id is a TPS run and is listed once; a repeat of an id
                                ' already listed with the TPS kind is skipped.
                                For x = 0 To fm_List_cnt - 1
                                    If fm_List_runid(x) = wk_1line_ucase And fm_List_ST_OR_RUNID(x) = df_TPS_RUNID Then
                                        GoTo NEXT_LINE ' ST以降のみ
                                    End If

                                Next

                                fm_List_runid(fm_List_cnt) = wk_1line_ucase
                                fm_List_DATE(fm_List_cnt) = WK_hiduke & WK_HMS
                                fm_List_ST_OR_RUNID(fm_List_cnt) = df_TPS_RUNID
                                fm_List_about_URL(fm_List_cnt) = ""
                                fm_List_cnt = fm_List_cnt + 1
                                GoTo NEXT_LINE
                            End If

                            ' "EXEC 8" at column 13 with START in the field after the one at
                            ' column 54 marks a run start. These entries are not deduplicated, and
                            ' they are the only run-id entries the index page lists.
                            If Mid$(wk_1line_revstr, 13, 6) = "EXEC 8" Then

                                wk_cnt = 54
                                wk_1line_ucase = th.Field_get(wk_1line_revstr, wk_cnt)
                                If wk_1line_ucase = "" Then
                                    ' Error - RUNID?
                                    GoTo NEXT_LINE
                                Else
                                    wk_1line_ucase2 = th.Field_get(wk_1line_revstr, wk_cnt)
                                    If wk_1line_ucase2 = "" Or wk_1line_ucase2 <> "START" Then GoTo NEXT_LINE
                                    fm_List_runid(fm_List_cnt) = wk_1line_ucase
                                    fm_List_DATE(fm_List_cnt) = WK_hiduke & WK_HMS
                                    fm_List_ST_OR_RUNID(fm_List_cnt) = df_BATDEM_RUNID_with_START ' 確実
                                    fm_List_about_URL(fm_List_cnt) = ""
                                    fm_List_cnt = fm_List_cnt + 1
                                    GoTo NEXT_LINE
                                End If

                            Else
                                ' Any other timed line names a run in columns 13-18. An id already
                                ' listed as a plain or with-START run is not added again.
                                wk_1line_ucase = Mid$(wk_1line_revstr, 13, 6)


                                wk_1line_ucase = Trim$(wk_1line_ucase)

                                For x = 0 To fm_List_cnt - 1
                                    If fm_List_runid(x) = wk_1line_ucase And (fm_List_ST_OR_RUNID(x) = df_BATDEM_RUNID Or fm_List_ST_OR_RUNID(x) = df_BATDEM_RUNID_with_START) Then
                                        GoTo NEXT_LINE ' ST以降のみ
                                    End If

                                Next
                                fm_List_runid(fm_List_cnt) = wk_1line_ucase
                                fm_List_DATE(fm_List_cnt) = WK_hiduke & WK_HMS
                                fm_List_ST_OR_RUNID(fm_List_cnt) = df_BATDEM_RUNID ' 確実だろう
                                fm_List_about_URL(fm_List_cnt) = ""
                                fm_List_cnt = fm_List_cnt + 1
                            End If
                        End If
                    End If
            End Select
NEXT_LINE:
            ' Reaching the list capacity shows a message, and End terminates the application.
            If fm_List_cnt >= DF_List_MAX_cnt Then
                MsgBox("ST KEYIN OR BATCH-RUN CNT OVER " & DF_List_MAX_cnt)
                End
            End If
        Loop
        FileClose(Filenum)
    End Function
    ''' <summary>
    ''' Writes three pages into the input folder: the frame page 01-LA-index-&lt;name&gt;.htm, the
    ''' index 01-&lt;name&gt;.htm, and &lt;name&gt;.htm with the whole LA text. A second read of the
    ''' LA file puts named anchors on ST and START lines, built from the key plus the date-time text
    ''' the index links use. It also links run-id lines to their RUNHTM page and text file, and
    ''' colours the rest of each run line by COLOR_RUNID.
    ''' </summary>
    Public Function LA_BY_1FILE() As Short
        Dim x As Integer
        Dim WK_RET As String
        Dim IDX_TXT As Short
        IDX_TXT = df_color_LA_idx
        Dim wk_HMS As String
        Dim wk_start_col As Short
        Dim wk_runid_kaishi_pos As String
        Dim wk_file_name_with_period As String
        Dim wk_file_name_with_period2 As String
        Dim wk_url As String
        Dim wk_1line_ucase As String
        Dim wk_1line_ucase2 As String
        Dim wk_1line_keep As String
        Dim wk_1line_revstr As String
        Dim wk_1line_revstr1 As String
        Dim wk_1line_revstr2 As String
        Dim wk_revstr As String
        Dim WK_hiduke As String
        Dim WK_CMPRUNID As String
        Dim WK_cls2200_edit_PROJ_DIR As String
        Dim url_prefix As String
        Dim WK_F_NAME As String
        Dim wk_F_ext As String
        Dim wk_cntr As Integer
        Dim WK_IDX As Integer
        Dim wk_cnt As Short
        Dim wk_g_cnt As Short

        ' Per-run pages are linked relative to the LA pages, inside the RUNHTM subfolder.
        url_prefix = fm_htm_folder & "/"

        '   file open

        WK_RET = th.Phase_file_name(fm_LA_FILE, WK_F_NAME, wk_F_ext)
        fm_LA_IDX_FILE1 = "01-LA-index-" & WK_F_NAME & ".htm"
        fm_LA_IDX_FILE2 = "01-" & WK_F_NAME & ".htm"
        ' frame file
        fm_Filenum_out = FreeFile()
        FileOpen(fm_Filenum_out, fm_LA_htm_out_path & "\" & fm_LA_IDX_FILE1, OpenMode.Output)

        PrintLine(fm_Filenum_out, "<HTML>" & _
                                       "<HEAD>" & _
                                       "<TITLE>" & "la index" & "</TITLE>" & _
                                       "</HEAD>")
        PrintLine(fm_Filenum_out, "<FRAMESET COLS='250,*'>")
        PrintLine(fm_Filenum_out, "<FRAME SRC=" & th.Double_quotation_add(fm_LA_IDX_FILE2) & " FRAMEBORDER=0>")
        PrintLine(fm_Filenum_out, "<FRAME SRC=" & th.Double_quotation_add(WK_F_NAME & ".htm") & " NAME=" & th.Double_quotation_add("IMG") & " FRAMEBORDER=0>")
        PrintLine(fm_Filenum_out, "<BODY></BODY></FRAMESET></HTML>")
        FileClose(fm_Filenum_out)

        fm_File_name_out = WK_F_NAME & ".htm"
        fm_Filenum_out = FreeFile()
        FileOpen(fm_Filenum_out, fm_LA_htm_out_path & "\" & fm_File_name_out, OpenMode.Output)

        Dim WK_CSS As String
        WK_CSS = " href='" & CSS_PATH & DF_CSS_FNAME_LA & "'"
        PrintLine(fm_Filenum_out, "<HTML>" & _
                                       "<HEAD>" & _
                                       "<link rel=stylesheet type='text/css' " & WK_CSS & ">")
        PrintLine(fm_Filenum_out, "<TITLE>" & fm_File_name_out & "</TITLE>")
        PrintLine(fm_Filenum_out, "<meta http-equiv='Content-Type' content='text/html' charset='Shift_JIS'></HEAD>")
        PrintLine(fm_Filenum_out, "<BODY BGCOLOR=" & th.Double_quotation_add(COLOR_BGCOLOR(IDX_TXT)) & " TEXT=" & th.Double_quotation_add(COLOR_TEXT(IDX_TXT)) & " LINK=" & th.Double_quotation_add(COLOR_LINK(IDX_TXT)) & " VLINK=" & th.Double_quotation_add(COLOR_VLINK(IDX_TXT)) & " ALINK=" & th.Double_quotation_add(COLOR_ALINK(IDX_TXT)) & "><PRE>")

        fm_Filenum_list_out = FreeFile()
        FileOpen(fm_Filenum_list_out, fm_LA_htm_out_path & "\" & fm_LA_IDX_FILE2, OpenMode.Output)
        PrintLine(fm_Filenum_list_out, "<HTML><HEAD><TITLE>" & "LA index" & "</TITLE></HEAD>")
        PrintLine(fm_Filenum_list_out, "<BODY BGCOLOR=" & th.Double_quotation_add(COLOR_BGCOLOR(IDX_TXT)) & " TEXT=" & th.Double_quotation_add(COLOR_TEXT(IDX_TXT)) & " LINK=" & th.Double_quotation_add(COLOR_LINK(IDX_TXT)) & " VLINK=" & th.Double_quotation_add(COLOR_VLINK(IDX_TXT)) & " ALINK=" & th.Double_quotation_add(COLOR_ALINK(IDX_TXT)) & "><PRE>")
        Dim wk_style As String
        wk_style = " STYLE=" & th.Double_quotation_add("text-decoration:none;")
        ' The index lists only ST key-ins and run starts. The link text shows characters 7-12 of
        ' the date-time key, which is the time when the date part has six characters.
        For x = 0 To fm_List_cnt - 1
            If fm_List_ST_OR_RUNID(x) = df_ST Then
                wk_1line_revstr = "<br>" + "<A HREF=" & Chr(34) & fm_File_name_out & "#" & fm_List_ST_q_f_e(x) & fm_List_DATE(x) & Chr(34) & " TARGET=" & th.Double_quotation_add("IMG") & wk_style & ">" & Mid$(fm_List_DATE(x), 7, 6) & "(ST)" & fm_List_ST_q_f_e(x) & "</a>"
                PrintLine(fm_Filenum_list_out, wk_1line_revstr)
            ElseIf fm_List_ST_OR_RUNID(x) = df_BATDEM_RUNID_with_START Then
                wk_1line_revstr = "<br>" + "<A HREF=" & Chr(34) & fm_File_name_out & "#" & fm_List_runid(x) & fm_List_DATE(x) & Chr(34) & " TARGET=" & th.Double_quotation_add("IMG") & wk_style & ">" & Mid$(fm_List_DATE(x), 7, 6) & " " & fm_List_runid(x) & "</a>"
                PrintLine(fm_Filenum_list_out, wk_1line_revstr)
            End If

        Next
        PrintLine(fm_Filenum_list_out, "<br>")
        FileClose(fm_Filenum_list_out)
        '    ＲＵＮ　の部分タグを取り込み
        ' *******************************
        ' INPUT  LA FILE OPEN
        Filenum = FreeFile()
        ' The second pass opens the file again; LA_1ST_READ closed it after its own read.
        FileOpen((Filenum), Fileio_in_path & "\" & fm_LA_FILE, OpenMode.Input)

        Do Until EOF(Filenum)
            wk_1line_revstr = LineInput(Filenum)
            wk_1line_revstr = RTrim$(wk_1line_revstr) & Space(1)
            wk_g_cnt = InStr(wk_1line_revstr, "<")
            If wk_g_cnt = 0 Then wk_g_cnt = InStr(wk_1line_revstr, ">")
            If wk_g_cnt <> 0 Then
                ' e s c
                wk_g_cnt = th.Text_chg(wk_1line_revstr, wk_1line_revstr, "<", "&lt")
                wk_g_cnt = th.Text_chg(wk_1line_revstr, wk_1line_revstr, ">", "&gt")
            End If

            ' wk_revstr keeps the escaped line for the column-13 colouring, while wk_1line_revstr
            ' is rebuilt with links.
            wk_revstr = wk_1line_revstr

            Select Case Mid(wk_1line_revstr, 1, Len(fm_date_keyword))
                Case fm_date_keyword
                    WK_hiduke = LA_PHASE_date_yyyy_mm_dd(wk_1line_revstr)

                Case Else
                    ' ST KEY IN TAG DETECT

                    If Mid$(wk_1line_revstr, 5, 1) = ":" And Mid$(wk_1line_revstr, 8, 1) = "." Then
                        ' 時分秒、小数  あり　（後の小数点の扱い未定）
                        wk_HMS = Mid$(wk_1line_revstr, 1, 4) & Mid$(wk_1line_revstr, 6, 2)
                        If Mid$(wk_1line_revstr, 39, 4) = " ST " Then
                            wk_cnt = 39
                            wk_1line_ucase = th.Field_get(wk_1line_revstr, wk_cnt)
                            wk_1line_ucase = th.Field_get(wk_1line_revstr, wk_cnt)
                            If (Mid$(wk_1line_ucase, 1, 1)) = "," Then
                                wk_1line_ucase = th.Field_get(wk_1line_revstr, wk_cnt)
                            End If

                            wk_cnt = 1
                            wk_g_cnt = InStr(wk_1line_ucase, ",")
                            If wk_g_cnt <> 0 Then
                                wk_1line_keep = th.Text_pick(wk_1line_ucase, ",", wk_cnt)
                            Else
                                wk_1line_keep = th.Field_get(wk_1line_ucase, wk_cnt)
                            End If
                            wk_runid_kaishi_pos = WK_hiduke & wk_HMS
                            wk_1line_ucase = Trim$(wk_1line_keep) & wk_runid_kaishi_pos
                            ' ST lines are coloured with START_EXCEPT_LINK when it is set. They
                            ' then get an empty anchor named key plus date-time, so key K with
                            ' date-time T gives NAME="KT".
                            If START_EXCEPT_LINK <> "" Then
                                wk_1line_revstr = "<FONT COLOR=" & Chr(34) & START_EXCEPT_LINK & Chr(34) & ">" & wk_1line_revstr & "</FONT>"
                            End If
                            wk_1line_revstr = "<A NAME=" & Chr(34) & wk_1line_ucase & Chr(34) & "></A>" & wk_1line_revstr
                        Else
                            wk_cnt = 54
                            wk_1line_ucase = th.Field_get(wk_1line_revstr, wk_cnt)
                            If wk_1line_ucase = "" Then
                                ' Error
                            Else
                                wk_1line_ucase2 = th.Field_get(wk_1line_revstr, wk_cnt)
                                ' A START line gets only an anchor and skips the linking and
                                ' colouring below.
                                If wk_1line_ucase2 = "START" Then
                                    wk_runid_kaishi_pos = WK_hiduke & wk_HMS
                                    wk_1line_ucase = wk_1line_ucase & wk_runid_kaishi_pos
                                    wk_1line_revstr = "<A NAME=" & Chr(34) & wk_1line_ucase & Chr(34) & "></A>" & wk_1line_revstr
                                    GoTo NEXT_1LINE
                                End If
                            End If

                            ' Other timed lines take the run id from the field at column 13; lines
                            ' without one are written as they are.
                            wk_cnt = 13
                            wk_1line_ucase = th.Field_get(wk_1line_revstr, wk_cnt)
                            If wk_1line_ucase = "" Then GoTo NEXT_1LINE

                            wk_1line_keep = wk_1line_ucase
                            wk_start_col = 19
                            If Mid$(wk_1line_ucase, 1, 1) = "*" Then
                                ' TPS RUNID
                            End If

                            wk_1line_keep = wk_1line_ucase
                            wk_runid_kaishi_pos = WK_hiduke & wk_HMS

                            wk_1line_ucase = wk_1line_keep & wk_runid_kaishi_pos

                            wk_url = ""

                            ' With about-links, the id uses the file LA_ABOUT_LINK_SETUP matched
                            ' to it (any run-id kind), and " FOUND " only marks success. Without
                            ' about-links, a link exists only when Dir$ finds <id>.<date-time>.txt
                            ' in the current directory, which xqt has set to the input folder.
                            If Check_LA_about_link.CheckState = System.Windows.Forms.CheckState.Checked Then
                                For wk_cntr = 0 To fm_List_cnt - 1
                                    If (fm_List_ST_OR_RUNID(wk_cntr) = df_BATDEM_RUNID_with_START Or fm_List_ST_OR_RUNID(wk_cntr) = df_BATDEM_RUNID Or fm_List_ST_OR_RUNID(wk_cntr) = df_TPS_RUNID) And _
                                           wk_1line_keep = fm_List_runid(wk_cntr) And _
                                           fm_List_about_URL(wk_cntr) <> "" Then
                                        ' same as txt
                                        '
                                        wk_file_name_with_period = fm_List_about_URL(wk_cntr)
                                        wk_file_name_with_period2 = fm_List_about_URL(wk_cntr)
                                        wk_url = " FOUND "
                                        '
                                        Exit For
                                    End If
                                Next
                            Else
                                wk_file_name_with_period = wk_1line_keep & "." & wk_runid_kaishi_pos
                                wk_file_name_with_period2 = wk_1line_keep & "." & wk_runid_kaishi_pos
                                wk_url = Dir$(wk_1line_keep & "." & wk_runid_kaishi_pos & ".txt")
                            End If

                            ' When linked, columns 1-7 point to the RUNHTM page and columns 8-12
                            ' to the text file, both opening in a new window. Otherwise the first
                            ' 12 columns are kept as plain text.
                            If wk_url <> "" Then
                                '   フレーム先頭に表示するファイル

                                wk_1line_revstr1 = "<A HREF=" & th.Double_quotation_add(url_prefix & wk_file_name_with_period & ".htm") & " TARGET=" & th.Double_quotation_add ("_blank") & wk_style & ">" & Mid$(wk_1line_revstr, 1, 7) & "</a>"
                                wk_1line_revstr2 = "<A HREF=" & th.Double_quotation_add(wk_file_name_with_period2 & ".txt") & " TARGET=" & th.Double_quotation_add ("_blank") & wk_style & ">" & Mid$(wk_1line_revstr, 8, 5) & "</a>"

                                wk_1line_revstr = wk_1line_revstr1 & wk_1line_revstr2
                            Else

                                wk_1line_ucase = Mid$(wk_1line_revstr, 1, 12)

                                wk_1line_revstr = wk_1line_ucase
                            End If

                            wk_start_col = 13
                            wk_g_cnt = 0
                            x = -1
                            ' The run id in columns 13-18 is matched against COLOR_RUNID in order,
                            ' and the first hit wins. An entry ending in '*' matches as a prefix,
                            ' so "AB*" matches "ABC" only at position 1; any other entry matches
                            ' anywhere in the id.
                            For WK_IDX = 0 To RUNID_color_CNT - 1
                                WK_CMPRUNID = Mid$(wk_revstr, wk_start_col, 6)
                                WK_CMPRUNID = Trim$(WK_CMPRUNID)
                                WK_cls2200_edit_PROJ_DIR = COLOR_RUNID(WK_IDX)
                                If Mid$(WK_cls2200_edit_PROJ_DIR, Len(WK_cls2200_edit_PROJ_DIR), 1) = "*" Then
                                    Mid$(WK_cls2200_edit_PROJ_DIR, Len(WK_cls2200_edit_PROJ_DIR), 1) = " "
                                    WK_cls2200_edit_PROJ_DIR = Trim$(WK_cls2200_edit_PROJ_DIR)
                                    wk_g_cnt = InStr(WK_CMPRUNID, WK_cls2200_edit_PROJ_DIR)
                                    If wk_g_cnt = 1 Then
                                        x = WK_IDX
                                        Exit For
                                    End If
                                Else
                                    wk_g_cnt = InStr((WK_CMPRUNID), (WK_cls2200_edit_PROJ_DIR))
                                    If wk_g_cnt > 0 Then
                                        x = WK_IDX
                                        Exit For
                                    End If
                                End If

                            Next
                            ' Short lines are padded with blanks before the rest of the line from
                            ' column 13 is taken.
                            If Len(wk_revstr) < wk_start_col Then wk_revstr = wk_revstr & "              "
                            If x <> -1 Then
                                ' The rest of the line from column 13 is appended after the link
                                ' or plain prefix, coloured with COLOR_RUNID_VAR of the match when
                                ' there is one.
                                wk_1line_revstr = wk_1line_revstr & "<FONT COLOR=" & Chr(34) & COLOR_RUNID_VAR(x) & Chr(34) & ">" & Mid$(wk_revstr, wk_start_col, Len(wk_revstr) - wk_start_col + 1) & "</FONT>"

                            Else
                                wk_1line_revstr = wk_1line_revstr & Mid$(wk_revstr, wk_start_col, Len(wk_revstr) - wk_start_col + 1)
                            End If
                        End If
                    End If
            End Select
NEXT_1LINE:
            ' Every line is written, changed or not; date lines and untimed lines pass through
            ' escaped only.
            PrintLine(fm_Filenum_out, wk_1line_revstr)

        Loop
        FileClose(Filenum)
        FileClose(fm_Filenum_out)
    End Function
    ''' <summary>
    ''' For each run-id entry in the run list, looks through the folder's file names (HTML skipped)
    ''' for the id followed by a character for which EISUJI_CHK returns 0. Only an id matched by
    ''' exactly one file gets that file's name as its about-URL; no match or several matches leave
    ''' it empty.
    ''' </summary>
    Public Sub LA_ABOUT_LINK_SETUP()
        Dim INP_NO As Integer
        Dim WK_IDX As Integer
        Dim idx As Short
        Dim WK_RET As String
        Dim wk_moji_under_link As String
        Dim WK_F_NAME As String
        Dim WK_pika As String
        Dim wk_cnt As Short
        Dim kekka_moji_kosuu As Short
        Dim forward_moji_under_link As String
        For INP_NO = 0 To fm_List_cnt - 1
            If fm_List_ST_OR_RUNID(INP_NO) = df_BATDEM_RUNID Or fm_List_ST_OR_RUNID(INP_NO) = df_BATDEM_RUNID_with_START Or fm_List_ST_OR_RUNID(INP_NO) = df_TPS_RUNID Then
                kekka_moji_kosuu = 0


                For WK_IDX = 0 To Fileio_in_cnt - 1

                    File_name = Fileio_in_list(WK_IDX)

                    WK_RET = th.Phase_file_name(File_name, fm_File_name_out, WK_F_NAME)
                    fm_File_name_out = UCase(fm_File_name_out)

                    WK_F_NAME = UCase(WK_F_NAME)
                    If WK_F_NAME = "HTM" Or WK_F_NAME = "HTML" Then
                        GoTo BY_PASS
                    End If

                    ' The trailing blank means a run-id at the very end of the name is followed by
                    ' a space. The character check below then has something to test.
                    fm_File_name_out = fm_File_name_out & Chr(32)
                    wk_moji_under_link = fm_List_runid(INP_NO)


                    ' TPS ids drop their first character before the search, so "*ABC" is searched
                    ' as "ABC".
                    If fm_List_ST_OR_RUNID(INP_NO) = df_TPS_RUNID Then
                        ' TPSのrunidは　前２文字がYS15 or YS01だが１文字目のみ使用
                        Mid$(wk_moji_under_link, 1, 1) = " "
                        wk_moji_under_link = Trim$(wk_moji_under_link)
                    End If

                    idx = InStr(fm_File_name_out, wk_moji_under_link)
                    If idx <> 0 Then
                        ' The character right after the match decides. For id RUN1, the name "RUN1
                        ' " tests the added blank, while "RUN12" tests '2'.
                        WK_pika = Mid$(fm_File_name_out, (idx + Len(wk_moji_under_link)), 1)
                        wk_cnt = th.EISUJI_CHK(WK_pika)
                        If wk_cnt = 0 Then
                            kekka_moji_kosuu = kekka_moji_kosuu + 1
                            forward_moji_under_link = Trim$(fm_File_name_out)
                        End If
                    End If
BY_PASS:
                Next
                If kekka_moji_kosuu = 1 Then
                    fm_List_about_URL(INP_NO) = forward_moji_under_link
                End If
            End If


        Next

    End Sub
    ''' <summary>
    ''' Reports whether a line is a trace header: some TRACE_HDR_STRING entry matches, anywhere when
    ''' its position is FREE, or exactly at its numeric column. out_str starts as the input and is
    ''' rewritten only for headers when model conversion is checked. Lines starting "* " go to
    ''' phase_SIB_HDR, and lines longer than 35 that start with the TRACE ID prefix go to
    ''' phase_XIS_HDR.
    ''' </summary>
    Public Function HDR_JUDGE(ByRef inp_str As String, ByRef out_str As String) As Boolean

        Dim set_idx As Integer
        Dim i As Short
        Dim WK_pos1 As Short

        HDR_JUDGE = False ' initial
        out_str = inp_str ' inp keep
        For set_idx = 0 To TRACE_HDR_STRING_cnt - 1

            If TRACE_HDR_STRING_pos(set_idx) = "FREE" Then
                ' free placeの場合
                i = InStr(inp_str, TRACE_HDR_STRING(set_idx))
                If i <> 0 Then
                    HDR_JUDGE = True
                    Exit For
                End If

            Else
                ' The position text is converted to a number, and a match needs the whole string
                ' at that column.
                WK_pos1 = TRACE_HDR_STRING_pos(set_idx)
                '対象文字列存在チェック
                If Mid$(inp_str, WK_pos1, Len(TRACE_HDR_STRING(set_idx))) = TRACE_HDR_STRING(set_idx) Then
                    HDR_JUDGE = True
                    Exit For

                End If

            End If


        Next set_idx
        If HDR_JUDGE = True Then
            If Check_mdl_cnv.CheckState = System.Windows.Forms.CheckState.Checked Then

                If Len(inp_str) < 2 Then
                    'NOP
                ElseIf Mid$(inp_str, 1, 2) = "* " Then
                    out_str = phase_SIB_HDR(inp_str)

                ElseIf Mid$(inp_str, 1, 2) = "**" And Len(inp_str) > 35 Then
                    If Mid$(inp_str, 1, 16) = "***** TRACE ID :" Then
                        out_str = phase_XIS_HDR(inp_str)
                    End If
                End If

            End If
        End If

    End Function
    ''' <summary>
    ''' Appends the database lookup result in parentheses to the names after MDL: and UPPER:, so
    ''' MDL:X with result R becomes MDL:X(R). Each label is handled once, the second one searching
    ''' the already rewritten text. A name with an empty result stays unchanged.
    ''' </summary>
    Private Function phase_SIB_HDR(ByRef inp_str As String) As String
        '
        Dim WK_RET As Short
        Dim WK_from As String ' 入力変数名
        Dim WK_to As String '   出力変数名
        Dim WK_mdb_ele As String
        Dim WK_MOJI As String
        Dim WK_2MOJI As String
        Dim WK_set1 As Short
        Dim wk_kekka As String
        Dim WK_moto_string As String
        '* PGM ID : PEPMR31B           ***  STOCK  INQUIRY **SIB
        WK_RET = 0
        WK_from = inp_str
        WK_mdb_ele = "EM"
        WK_to = ""
        WK_MOJI = ""
        WK_2MOJI = ""
        '
        WK_set1 = InStr(WK_from, "MDL:")
        If WK_set1 > 0 Then
            ' The field read starts right after the label.
            WK_MOJI = th.Field_get(WK_from, WK_set1 + Len("MDL:"))
            wk_kekka = MDB_IF.SQL_sel_by_export(WK_MOJI, WK_mdb_ele)
            If wk_kekka <> "" Then
                WK_2MOJI = "MDL:" & WK_MOJI
                WK_to = "MDL:" & WK_MOJI & "(" & wk_kekka & ")"
                WK_RET = th.Text_chg_1cnt(WK_from, WK_moto_string, WK_2MOJI, WK_to)
                WK_from = WK_moto_string
            End If
        End If
        '
        WK_set1 = InStr(WK_from, "UPPER:")
        If WK_set1 > 0 Then
            WK_MOJI = th.Field_get(WK_from, WK_set1 + Len("UPPER:"))
            wk_kekka = MDB_IF.SQL_sel_by_export(WK_MOJI, WK_mdb_ele)
            If wk_kekka <> "" Then
                WK_2MOJI = "UPPER:" & WK_MOJI
                WK_to = "UPPER:" & WK_MOJI & "(" & wk_kekka & ")"
                WK_RET = th.Text_chg_1cnt(WK_from, WK_moto_string, WK_2MOJI, WK_to)
                WK_from = WK_moto_string
            End If
        End If
        phase_SIB_HDR = WK_from
    End Function
    ''' <summary>
    ''' Appends database lookups to up to two names in a TRACE ID header. Pattern 1 ("** " at
    ''' columns 33-35) looks up the name at column 17 and then the one at column 53; pattern 2 looks
    ''' up only the one at column 37. A name that is not found is retried once without a leading
    ''' "RA", so RAXYZ is tried again as XYZ.
    ''' </summary>
    Private Function phase_XIS_HDR(ByRef inp_str As String) As String
        '***** TRACE ID :PEPMR31B      ** TRAN  ***  STOCK  INQUIRY **SIBA CHG
        '***** TRACE ID :PEPMR51C      ** POST  *    STOCK  DIFFERENCE FILE DEV. **XIS-QR5
        Dim WK_1LN As String
        Dim WK_RET As Short
        Dim WK_srch As String
        Dim WK_repl As String
        Dim WK_mdb_ele As String
        Dim wk_kekka As String
        Dim WK_setidx As Short
        Dim WK_MOJI As String
        Dim WK_CNT As Short ' add_len
        Dim WK_pattern As Short
        Dim WK_moto_string As String
        WK_1LN = inp_str
        WK_CNT = 0
        If Mid$(WK_1LN, 33, 3) = "** " Then
            WK_pattern = 1
        Else
            WK_pattern = 2
        End If
        WK_mdb_ele = "EM"
        WK_MOJI = ""
        If WK_pattern = 1 Then
            WK_setidx = 17 ' Len("***** TRACE ID :") + 1
            WK_MOJI = th.Field_get(WK_1LN, WK_setidx)
            If WK_MOJI <> "" Then
                Dim IDX_LOOP As Short
                For IDX_LOOP = 1 To 2
                    wk_kekka = MDB_IF.SQL_sel_by_export(WK_MOJI, WK_mdb_ele)
                    If wk_kekka <> "" Then
                        WK_srch = WK_MOJI
                        WK_repl = WK_MOJI & "(" & wk_kekka & ")"
                        WK_RET = th.Text_chg_1cnt(WK_1LN, WK_moto_string, WK_srch, WK_repl)
                        WK_1LN = WK_moto_string
                        ' WK_CNT is how far the first rewrite pushed later columns. The added text
                        ' is the result plus two parentheses, so a 4-character result moves the
                        ' second name from column 53 to column 59.
                        WK_CNT = Len(WK_repl) - Len(WK_srch)
                        Exit For
                    Else
                        If Mid$(WK_MOJI, 1, 2) = "RA" Then
                            WK_MOJI = Microsoft.VisualBasic.Right(WK_MOJI, Len(WK_MOJI) - 2)
                        Else
                            Exit For
                        End If

                    End If
                Next
            End If
        End If
        '
        If WK_pattern = 1 Then
            WK_setidx = (53 + WK_CNT)
        Else
            WK_setidx = (37 + WK_CNT)
        End If

        WK_MOJI = th.Field_get(WK_1LN, WK_setidx)
        If WK_MOJI <> "" Then
            Dim IDX_LOOP As Short
            For IDX_LOOP = 1 To 2
                wk_kekka = MDB_IF.SQL_sel_by_export(WK_MOJI, WK_mdb_ele)
                If wk_kekka <> "" Then
                    WK_srch = WK_MOJI
                    WK_repl = WK_MOJI & "(" & wk_kekka & ")"
                    WK_RET = th.Text_chg_1cnt(WK_1LN, WK_moto_string, WK_srch, WK_repl)
                    WK_1LN = WK_moto_string
                    Exit For
                Else
                    If Mid$(WK_MOJI, 1, 2) = "RA" Then
                        WK_MOJI = Microsoft.VisualBasic.Right(WK_MOJI, Len(WK_MOJI) - 2)
                    Else
                        Exit For
                    End If

                End If
            Next
        End If
        phase_XIS_HDR = WK_1LN
    End Function
    ''' <summary>
    ''' Puts an empty named anchor before the line and repeats the name after it. With
    ''' TRACE_HDR_A_NAME "H" and number 3, line L becomes &lt;A NAME='H3'&gt;&lt;/A&gt;LH3.
    ''' </summary>
    Public Sub A_NAME_SET(ByRef inp_str As String, ByRef INP_NO As Integer)
        inp_str = "<A NAME='" & TRACE_HDR_A_NAME & INP_NO & "'></A>" & inp_str & TRACE_HDR_A_NAME & INP_NO

    End Sub
    ''' <summary>
    ''' Builds the date part of the run keys from a date line. It reads, in order from just after
    ''' the keyword, positions 3-4 of the year field, the month field as cls2200.month_string_edit
    ''' returns it, and then the day field.
    ''' </summary>
    Public Function LA_PHASE_date_yyyy_mm_dd(ByRef inp_str As String) As String
        Dim i As Short
        Dim WK_YY As String
        Dim WK_MM As String
        Dim WK_DD As String

        i = Len(fm_date_keyword) + 1
        WK_YY = th.Field_get(inp_str, i)
        WK_YY = Mid$(WK_YY, 3, 2)
        WK_MM = th.Field_get(inp_str, i)
        WK_YY = WK_YY & cls2200.month_string_edit(WK_MM)
        WK_DD = th.Field_get(inp_str, i)
        LA_PHASE_date_yyyy_mm_dd = WK_YY & WK_DD
    End Function
End Class
