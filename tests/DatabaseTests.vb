''' <summary>
''' Calls the program's mdb routines directly in this process. They work through shared module-level
''' fields (Element_name, Import_hairetu, the Select_ results, dbDatabase) rather than arguments. So
''' each test sets those fields, calls a routine, and then reads the fields back.
''' </summary>
Public Class DatabaseTests
    <Fact>
    Public Sub Inserted_module_is_found_by_element_and_by_export()
        Ui.NewMdb(Path.Combine(Ui.Folder(), "mod.mdb"))
        MDB_Internal = True
        Open_file_mdb("mdllist")
        Element_name = "ELTA"
        Element_type = "PLS"
        Element_EMBM = "EM"
        Export_name = "EXPA"
        Export_name_cnt = 1
        Import_cnt = 2
        Import_hairetu(0) = "CALLED1"
        Import_hairetu(1) = "CALLED2"
        Insert_mdb()
        MDB_tbl_NAME = "mdllist"
        Dim found As Short
        ' The lower-case "elta" still finds the ELTA row, and found is expected to be 1 for that
        ' hit.
        Assert.Equal("PLS", SQL_sel_by_element("elta", "setumei", found))
        Assert.Equal(1S, found)
        Assert.Equal("EXPA", Select_export_name)
        MDB_HTM_USE = "USE"
        Assert.Equal("ELTA", SQL_sel_by_export("EXPA", ""))
        SQL_sel_ALL("mdllist", 1, "", found)
        Assert.Equal({"CALLED1", "CALLED2"}, Select_import_name.Take(Select_import_cnt).ToArray())
        dbDatabase.Close()
    End Sub

    <Fact>
    Public Sub Second_message_of_the_same_key_is_a_duplicate()
        Ui.NewMdb(Path.Combine(Ui.Folder(), "msg.mdb"))
        Create_MSG_mdb()
        MSG_Open_file_mdb("msg")
        Assert.Equal(0, MSG_insert("M001", "1", "first", "SRC"))
        ' A second insert with the same M001 and 1 key is expected to return 3022 instead of 0.
        Assert.Equal(3022, MSG_insert("M001", "1", "again", "SRC"))
        dbDatabase.Close()
    End Sub
End Class
