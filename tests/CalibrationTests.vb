Public Class CalibrationTests

    <Fact>
    Public Sub DecoderCalShowsTheValueOnEveryTabAndSavesIt()
        Using Bench As New Bench
            Bench.Files.Enqueue("decoder.ccl")
            Bench.Click("DecoderCalButton3")
            Assert.True(Bench.Shown("FS peak decoder output voltage = 223.87 mV"), String.Join("|", Bench.Messages))
            For Each Box As String In {"DecoderCalValueTextBox1", "DecoderCalValueTextBox2", "DecoderCalValueTextBox3"}
                Assert.Equal("223.87 mV", Bench.Text(Box))
            Next
            Assert.Equal(Path.Combine(Bench.WorkingDir, "decoder.ccl"), Bench.Text("DecoderCalFileTextBox2"))
            Assert.Equal({"UPV_1GA50_CAL", "decoder", ".223872"}, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "decoder.ccl")))
        End Using
    End Sub

End Class
