Option Strict Off
Option Explicit On

Partial Friend Class mdlkousei
    Inherits System.Windows.Forms.Form

    Private Sub mdlkousei_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Open_file_mdb and its siblings go back to start_dir before they open the .mdb.
        start_dir = My.Application.Info.DirectoryPath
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
        reOPEN_log()
        File1.Path = start_dir
        get_option()
        If PROG_ERR <> 0 Then
            End
        End If
    End Sub
End Class
