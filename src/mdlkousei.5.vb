Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class mdlkousei
    Inherits System.Windows.Forms.Form

    Private Sub Option_plus_ext_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_plus_ext.CheckedChanged
        ' CheckedChanged fires on the button being cleared as well as the one being set, so only
        ' the newly checked option acts.
        If eventSender.Checked Then
            prog_to_htm.Text = "PLUS/SKEL/MASM TO HTM"
            ' The menu is only touched when mdlkosei_User is above 3; otherwise its state is left
            ' as it was.
            If mdlkosei_User > 3 Then
                menu_htm.Enabled = True
            End If
            LANG_PRCS_type = Def_lang_prcs_Plus_ext
        End If
    End Sub

    Private Sub Option_plus_int_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_plus_int.CheckedChanged
        If eventSender.Checked Then
            If mdlkosei_User > 3 Then
                menu_htm.Enabled = False
            End If
            LANG_PRCS_type = Def_lang_prcs_Plus_int
            Label_mdb.Visible = False
            Text_MDB.Visible = False
        End If
    End Sub

    Private Sub Option_vb_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_vb.CheckedChanged
        If eventSender.Checked Then
            prog_to_htm.Text = "VBプログラム TO HTM"
            LANG_PRCS_type = Def_lang_prcs_vb
        End If
    End Sub
    Private Sub prog_to_htm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles prog_to_htm.Click
        ' These shared values are reset on every click, before any dialog opens.
        MDB_Internal = False
        MDB_tbl_NAME = df_mdllist
        ' PLUS external and PLUS COMP share one dialog, as do both JCL options; with PLUS internal
        ' checked, no branch runs.
        If Option_plus_ext.Checked Then
            My.Forms.prog_htm.ShowDialog()
        ElseIf Option_cobol.Checked Then
            My.Forms.CBL_htm.ShowDialog()
        ElseIf Option_vb.Checked Then
            My.Forms.VB_htm.ShowDialog()
        ElseIf Option_plus_COMP.Checked Then
            My.Forms.prog_htm.ShowDialog()
        ElseIf Option_JCL.Checked Then
            My.Forms.JCL_htm.ShowDialog()
        ElseIf Option_JCL_rslt.Checked Then
            My.Forms.JCL_htm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Every option except the two PLUS kinds, including COBOL and JCL, is sent as "vb".
    ''' </summary>
    Private Sub prog_to_xls_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles prog_to_xls.Click
        If Option_plus_int.Checked Then
            LANG_PRCS_type = Def_lang_prcs_Plus_int
        ElseIf Option_plus_ext.Checked Then
            LANG_PRCS_type = Def_lang_prcs_Plus_ext
        Else
            LANG_PRCS_type = Def_lang_prcs_vb
        End If
        MDB_tbl_NAME = df_mdllist
        My.Forms.XLS_make.ShowDialog()
    End Sub

    Private Sub Text_MDB_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text_MDB.TextChanged
        ' Runs on every keystroke, so MDB_NAME always holds the trimmed current text.
        MDB_NAME = VB.Trim(Text_MDB.Text)
    End Sub
End Class
