Public Class StartTests
    <Fact>
    Public Sub Load_reads_the_shipped_settings_and_opens_the_log()
        Dim main As mdlkousei = Ui.Program()
        Assert.Equal("BROWSER", BRAUZA)
        Assert.NotEqual(0, CInt(Filenum_log))
        Assert.True(File.Exists(Path.Combine(start_dir, "COBplusEDIT.log")))
    End Sub
End Class
