' Stand-in for two members of Microsoft.VisualBasic's FileSystem as Windows has them: Mono's
' ChDrive refuses any path without a drive letter, and Mono's Dir compares case. This module, in
' the global namespace, is found before the imported one.
Imports System.IO

Public Module FileSystem

    ''' <summary>There are no drive letters here, so there is no drive to change.</summary>
    Public Sub ChDrive(drive As String)
    End Sub

    ''' <summary>Dir as on Windows: a name without wildcards matches whatever its case.</summary>
    Public Function Dir(PathName As String, Optional Attributes As FileAttribute = FileAttribute.Normal) As String
        Dim found As String = Microsoft.VisualBasic.FileSystem.Dir(PathName, Attributes)
        If found <> "" OrElse PathName.IndexOfAny({"*"c, "?"c}) >= 0 Then Return found
        Dim full As String = PathName.Replace("\", "/")
        Dim folder As String = Path.GetDirectoryName(full)
        If folder = "" Then folder = "."
        If Not Directory.Exists(folder) Then Return ""
        Dim entries As String() = If((Attributes And FileAttribute.Directory) <> 0, Directory.GetFileSystemEntries(folder), Directory.GetFiles(folder))
        For Each entry As String In entries
            If String.Equals(Path.GetFileName(entry), Path.GetFileName(full), StringComparison.OrdinalIgnoreCase) Then Return Path.GetFileName(entry)
        Next
        Return ""
    End Function

End Module
