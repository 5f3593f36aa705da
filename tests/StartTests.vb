Public Class StartTests

    <Fact>
    Public Sub FirstStartFillsTheWorkingFolderAndOpensTheFourTabs()
        Using Bench As New Bench
            For Each Shipped As String In Directory.GetFiles(Path.Combine(Bench.ProgramDir, "Files"))
                Assert.True(File.Exists(Path.Combine(Bench.WorkingDir, Path.GetFileName(Shipped))), Shipped)
            Next
            Assert.Equal({"UPV_1GA50_VER", "1.6.2"}, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "Version.Inf")))
            Assert.Equal({"Uplink", "Loopback on Network Side", "Downlink", "Loopback on Mobile Side"}, Bench.Find(Of TabControl)("TabControl1").TabPages.Cast(Of TabPage).Select(Function(Page) Page.Text).ToArray())
            Assert.Empty(Bench.Messages)
        End Using
    End Sub

End Class
