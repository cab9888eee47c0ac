''' <summary>
''' Registers message definitions and message texts into a fresh .mdb through the MSGREG dialog,
''' then reads them back with MSGID_select and MSG_select. Each test first adds MSGID= or MSG= lines
''' to a copy of the shipped settings file, loads them with get_option and points File_name_info
''' back at the shipped file. After that the order is fixed: name and initialise the database,
''' create the layouts, register the files, then open the msg database by MDB_NAME and query it.
''' Each helper call wraps exactly one shown MSGREG form.
''' </summary>
Public Class MsgRegTests
    ''' <summary>Runs the MSGREG dialog from the main window's メッセージ登録 button.</summary>
    Private Shared Sub MsgReg(ui As Ui, act As Action(Of MSGREG))
        Dim main As mdlkousei = Ui.Program()
        main.Command_MSGREG.Visible = True         ' as the setting VISIBLE=COMMAND_MSGREG shows it
        ' The handler runs the caller's actions on the shown form and then closes it, so the
        ' button click can return to the test.
        ui.OnShow(Of MSGREG)(Sub(f)
                                 act(f)
                                 f.Close()
                             End Sub)
        main.Command_MSGREG.PerformClick()
        ui.Done()
    End Sub

    ''' <summary>Registers the files of input into msg or msgid.</summary>
    Private Shared Sub Register(ui As Ui, input As String, msgid As Boolean)
        ui.PickFolder(input)
        MsgReg(ui, Sub(f)
                       ' The two options are always set as opposites: msgid is chosen for the
                       ' define files and msg for the message text files, with Option_MASM checked
                       ' in both cases.
                       f.Option_MSGID.Checked = msgid
                       f.Option_MSG.Checked = Not msgid
                       f.Option_MASM.Checked = True
                       f.menu_in_CBLhtm.PerformClick()
                       f.xqt_MSGREG.PerformClick()
                   End Sub)
    End Sub

    <Fact>
    Public Sub Defines_and_messages_are_registered_once()
        Dim main As mdlkousei = Ui.Program()
        mdb_err_cnt = 0                            ' as after start: the count is the program's, not this job's
        Dim shipped As String = File_name_info
        ' MSGID=MSGDEF,ERR,BEF,E,4 is expected to turn DEFINE ERRA = 12 in MSGDEF into E0012, the
        ' E followed by the value padded to four digits. OTHER does not start with ERR, so it gets
        ' no entry, and in MSGDF2 only WRNA matches WRN.
        File_name_info = Path.Combine(Ui.Folder("s.ini", File.ReadAllText(shipped) & "MSGID=MSGDEF,ERR,BEF,E,4" & vbCrLf & "MSGID=MSGDF2,WRN,BEF,W,4" & vbCrLf), "s.ini")
        main.get_option()
        File_name_info = shipped
        Dim pad As New String(" "c, 24)
        Dim defines As String = Ui.Folder("MSGDEF.MSM", pad & "DEFINE ERRA = 12;" & vbCrLf & pad & "DEFINE ERRB = 7;" & vbCrLf & pad & "DEFINE OTHER = 5;" & vbCrLf,
                                         "MSGDF2.MSM", pad & "DEFINE ERRC = 3;" & vbCrLf & pad & "DEFINE WRNA = 9;" & vbCrLf)
        ' A message element is an ID line, numbered language lines, an indented continuation and
        ' END ELT; the continuation is expected to join ENG's text with its leading spaces
        ' dropped, giving NO FILEFOUND.
        Dim messages As String = Ui.Folder("XIS$COMUPRT.TXT", "1 MSGID=E0012" & vbCrLf & "2 JPN=ファイルがない" & vbCrLf & "3 ENG=NO FILE" & vbCrLf & "   FOUND" & vbCrLf & "END ELT" & vbCrLf)
        Using ui As New Ui()
            main.Text_MDB.Text = "msg" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".mdb"
            main.menu_mdb_init.PerformClick()
            MsgReg(ui, Sub(f)
                           f.Command_cre_msg.PerformClick()
                           f.Command_cre_msgid.PerformClick()
                       End Sub)
            ' The define files are expected to add 3 records (ERRA, ERRB and WRNA) and the message
            ' file 2 (JPN and ENG); the second pass over the same file reports the duplicate error
            ' naming XIS$COMUPRT and adds 0.
            Register(ui, defines, True)
            Register(ui, messages, False)
            Register(ui, messages, False)
            ' The first collected message is not checked.
            Assert.Equal({"mdb内にmsgのレイアウトを作りました。", "mdb内にmsgidのレイアウトを作りました。",
                          "作成を終了しました MDBレコード新規作成数＝3", "作成を終了しました MDBレコード新規作成数＝2",
                          "重複等のエラーが発生しましたエラーログを参照ください。XIS$COMUPRT", "作成を終了しました MDBレコード新規作成数＝0"},
                         ui.Messages.Skip(1).ToArray())
        End Using
        main.get_option()
        File_name_mdb = MDB_NAME
        MSG_Open_file_mdb("msg")
        Assert.Equal("E0012", MSGID_select("", "ERRA", "MSGDEF"))
        Assert.Equal("E0007", MSGID_select("", "ERRB", "MSGDEF"))
        ' OTHER was never registered, so the lookup with empty arguments finds nothing.
        Assert.Equal("", MSGID_select("", "OTHER", ""))
        Assert.Equal("W0009", MSGID_select("", "WRNA", "MSGDF2"))
        Assert.Equal("", MSGID_select("", "ERRC", ""))                 ' MSGDF2's own entry alone
        Dim info As String = ""
        ' Index 0 gives the ENG text with "ENG" put into info, and index 1 gives the Japanese
        ' text; a second call at index 1 is expected to return an empty string.
        Assert.Equal("NO FILEFOUND", MSG_select("E0012", info, "", 0))
        Assert.Equal("ENG", info)
        Assert.Equal("ファイルがない", MSG_select("E0012", info, "", 1))
        Assert.Equal("", MSG_select("E0012", info, "", 1))
        dbDatabase.Close()
    End Sub

    <Fact>
    Public Sub Message_layouts_store_each_message_whole()
        Dim main As mdlkousei = Ui.Program()
        Dim shipped As String = File_name_info
        ' With MSG=MYMSG,MSGTBL,KEY added, MYMSG.TXT is expected to be read as a table whose
        ' entries come back under the keys KEYA01 and KEYA02.
        File_name_info = Path.Combine(Ui.Folder("s.ini", File.ReadAllText(shipped) & "MSG=MYMSG,MSGTBL,KEY" & vbCrLf), "s.ini")
        main.get_option()
        File_name_info = shipped
        Dim pad As New String(" "c, 24)
        Dim messages As String = Ui.Folder(
            "XIS$OPRMSG.TXT", "XID = M001" & vbCrLf & """FIRST"" &" & vbCrLf & """PART""" & vbCrLf & """SECOND""" & vbCrLf & "END ELT" & vbCrLf,
            "MYMSG.TXT", pad & "MSGTBL" & vbCrLf & pad & "KEYA01 'HELLO'" & vbCrLf & pad & "       'WORLD'" & vbCrLf & pad & "KEYA02 'BYE'" & vbCrLf & pad & "END" & vbCrLf)
        Using ui As New Ui()
            main.Text_MDB.Text = "msg" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".mdb"
            main.menu_mdb_init.PerformClick()
            MsgReg(ui, Sub(f) f.Command_cre_msg.PerformClick())
            Register(ui, messages, False)
        End Using
        main.get_option()
        File_name_mdb = MDB_NAME
        MSG_Open_file_mdb("msg")
        Dim info As String = ""
        Assert.Equal("FIRSTPART", MSG_select("M001", info, "", 0))
        Assert.Equal("SECOND", MSG_select("M001", info, "", 1))
        Assert.Equal("HELLOWORLD", MSG_select("KEYA01", info, "", 0))
        Assert.Equal("BYE", MSG_select("KEYA02", info, "", 0))
        dbDatabase.Close()
    End Sub
End Class
