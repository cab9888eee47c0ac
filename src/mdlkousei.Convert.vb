' Radio-button handlers record the chosen source kind in the shared LANG_PRCS_type and relabel the
' prog_to_htm button. The two buttons then check the options again to decide which dialog to open.
' Text_MDB's trimmed text is copied into MDB_NAME on every change, and picking an entry in File1
' goes through that same path.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class mdlkousei
    Inherits System.Windows.Forms.Form

    Private Sub Option_plus_ext_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_plus_ext.CheckedChanged
        ' eventSender is typed Object, so .Checked is resolved at run time through late binding,
        ' which Option Strict Off permits. CheckedChanged fires both for the option losing its
        ' check and for the one gaining it, and this test lets only the newly checked option act.
        If eventSender.Checked Then
            prog_to_htm.Text = "PLUS/SKEL/MASM TO HTM"
            ' menu_htm is only changed when mdlkosei_User is above 3. At 3 or below it keeps
            ' whatever state it had.
            If mdlkosei_User > 3 Then
                menu_htm.Enabled = True
            End If
            LANG_PRCS_type = Def_lang_prcs_Plus_ext
        End If
    End Sub

    Private Sub Option_plus_int_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_plus_int.CheckedChanged
        ' This option leaves prog_to_htm's caption as the previously checked option set it, and
        ' hides the MDB name controls.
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
        MDB_Internal = False
        MDB_tbl_NAME = df_mdllist
        ' The cases that share a dialog, Plus_COMP with plus_ext and JCL with JCL_rslt, differ
        ' only in the LANG_PRCS_type their handlers stored. With plus_int checked, no branch
        ' matches, yet the two fields above are still set.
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

    Private Sub prog_to_xls_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles prog_to_xls.Click
        ' Every other option, such as COBOL or JCL, reaches XLS_make as the VB type, replacing
        ' what its handler stored.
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
        ' Trim drops outer spaces, so " a.mdb " becomes "a.mdb".
        MDB_NAME = VB.Trim(Text_MDB.Text)
    End Sub

    Private Sub Option_cobol_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_cobol.CheckedChanged
        If eventSender.Checked Then
            prog_to_htm.Text = "COBOLプログラム TO HTM"
            LANG_PRCS_type = Def_lang_prcs_cobol
        End If
    End Sub

    Private Sub Option_plus_COMP_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_plus_COMP.CheckedChanged
        If eventSender.Checked Then
            prog_to_htm.Text = "PLUSコンパイル編集"
            LANG_PRCS_type = Def_lang_prcs_Plus_COMP
        End If
    End Sub

    Private Sub Option_JCL_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_JCL.CheckedChanged
        If eventSender.Checked Then
            prog_to_htm.Text = "ランストリーム TO HTM"
            LANG_PRCS_type = Def_lang_prcs_JCL
        End If
    End Sub

    Private Sub Option_JCL_rslt_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option_JCL_rslt.CheckedChanged
        If eventSender.Checked Then
            prog_to_htm.Text = "ランストリーム(LA)結果 TO HTM"
            LANG_PRCS_type = Def_lang_prcs_JCL_RSLT
        End If
    End Sub

    Private Sub Check_make_mdb_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check_make_mdb.CheckStateChanged
        ' Only a full Checked state shows the frame; an Indeterminate state hides it.
        Frame_mdb_file.Visible = (Check_make_mdb.CheckState = System.Windows.Forms.CheckState.Checked)
    End Sub

    Private Sub File1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File1.SelectedIndexChanged
        ' Text_MDB_TextChanged takes it into MDB_NAME.
        Text_MDB.Text = File1.Items(File1.SelectedIndex)
    End Sub
End Class
