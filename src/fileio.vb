' A file-picking dialog where the drive, directory and file lists update one another and the
' process's current directory. OK stores the typed or picked name, its part before the dot, and
' the chosen folder in fileio_File_name, fileio_File_no_qual and fileio_File_dir. Both OK and
' Cancel reset the drive and directory to the application folder before closing, and Cancel sets
' none of the three values.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Friend Class fileio
    Inherits System.Windows.Forms.Form

    Private Sub Commandcancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles commandcancel.Click
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Close()
    End Sub

    Private Sub commandok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles commandok.Click
        Dim dot_pos As Short
        fileio_File_name = Me.textfileio.Text
        dot_pos = th.B_Instr(fileio_File_name, ".")
        If dot_pos Then
            ' Mid is 1-based, so a dot at position 7 keeps characters 1 to 6.
            fileio_File_no_qual = Mid(fileio_File_name, 1, dot_pos - 1)
        Else
            fileio_File_no_qual = fileio_File_name
        End If
        ' This is read before the reset below, so it holds the folder set by Dirselect_Change.
        fileio_File_dir = CurDir()
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Close()
    End Sub

    Private Sub Dirselect_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dirselect.Change
        Fileselect.Path = Dirselect.Path
        ChDir(Dirselect.Path)

    End Sub

    Private Sub driveselect_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles driveselect.SelectedIndexChanged
        Dirselect.Path = driveselect.Drive
        ChDrive(driveselect.Drive)

    End Sub

    Private Sub Fileselect_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Fileselect.SelectedIndexChanged
        Me.textfileio.Text = Fileselect.Items.Item(Me.Fileselect.SelectedIndex)
    End Sub

    Private Sub fileio_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Each opening starts with no file chosen, and the lists and the current directory on the
        ' drive list's folder, as fileio_f does.
        Me.textfileio.Text = "*.*"
        ' The handlers are called directly so the lists and current directory follow the drive
        ' even when no change event fires.
        driveselect_SelectedIndexChanged(driveselect, New System.EventArgs())
        Dirselect_Change(Dirselect, New System.EventArgs())
    End Sub

End Class
