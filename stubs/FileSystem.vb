' Stand-in for Microsoft.VisualBasic's ChDrive, whose Mono build refuses any path without a
' drive letter. This module, in the global namespace, is found before the imported one.
Public Module FileSystem

    ''' <summary>There are no drive letters here, so there is no drive to change.</summary>
    Public Sub ChDrive(drive As String)
    End Sub

End Module
