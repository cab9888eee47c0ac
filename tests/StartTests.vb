Public Class StartTests
    <Fact>
    Public Sub Load_reads_the_shipped_settings_and_opens_the_log()
        Ui.Program()
        Assert.Equal("BROWSER", BRAUZA)
        ' The log is looked at in a program of its own: the TO HTM jobs of other tests delete it when they end.
        Dim dir As String = CommandLineTests.Install()
        Using p As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(dir, "COBplusEDIT.exe") & """") With {.UseShellExecute = False})
            Dim log As String = Path.Combine(dir, "COBplusEDIT.log")
            For i As Integer = 1 To 300
                If File.Exists(log) OrElse p.HasExited Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Threading.Thread.Sleep(500)
            Assert.False(p.HasExited)
            p.Kill()
            Assert.True(File.Exists(log))
        End Using
    End Sub
End Class
