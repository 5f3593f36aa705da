''' <summary>
''' Checks start-up and shut-down. A first start fills the working folder from the program folder,
''' and an older version stamp leads to a Yes/No question. setup.set carries the settings and values
''' across a close and a new start. Restart closes the window as its close box does and opens a new
''' Form1 on the same working folder, so files written between starts are what the next start reads.
''' Message boxes are answered from Bench.Buttons, with OK when none is queued.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstStartFillsTheWorkingFolderAndOpensTheFourTabs()
        Using Bench As New Bench
            ' The file name is passed as the assertion message, so a failure names the file that
            ' was not copied.
            For Each Shipped As String In Directory.GetFiles(Path.Combine(Bench.ProgramDir, "Files"))
                Assert.True(File.Exists(Path.Combine(Bench.WorkingDir, Path.GetFileName(Shipped))), Shipped)
            Next
            ' The version stamp is a header line followed by the version.
            Assert.Equal({"UPV_1GA50_VER", "1.6.2"}, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "Version.Inf")))
            Assert.Equal({"Uplink", "Loopback on Network Side", "Downlink", "Loopback on Mobile Side"}, Bench.Find(Of TabControl)("TabControl1").TabPages.Cast(Of TabPage).Select(Function(Page) Page.Text).ToArray())
            ' A first start asks no questions.
            Assert.Empty(Bench.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AStartAfterAnOlderVersionCopiesAllOnYesAndOnlyWhatIsMissingOnNo()
        Using Bench As New Bench
            Dim Stamp As String = Path.Combine(Bench.WorkingDir, "Version.Inf")
            Dim Edited As String = Path.Combine(Bench.WorkingDir, "LoopCal.SET")
            Dim Missing As String = Path.Combine(Bench.WorkingDir, "DecoderCal.SET")
            ' Sets up an older stamp, an edited shipped file and a deleted one.
            File.WriteAllLines(Stamp, {"UPV_1GA50_VER", "1.0"})
            File.WriteAllText(Edited, "edited")
            File.Delete(Missing)

            ' With No, only missing files come back; the edited file and the old stamp stay, so
            ' the question is asked again at the next start.
            Bench.Buttons.Enqueue("No")
            Bench.Restart()
            Assert.True(Bench.Shown("Old version of working directory detected"))
            Assert.True(File.Exists(Missing))
            Assert.Equal("edited", File.ReadAllText(Edited))
            Assert.Equal("1.0", File.ReadAllLines(Stamp)(1))

            ' With Yes, the shipped file overwrites the edit and the stamp is updated.
            Bench.Buttons.Enqueue("Yes")
            Bench.Restart()
            Assert.Equal(File.ReadAllText(Path.Combine(Bench.ProgramDir, "Files", "LoopCal.SET")), File.ReadAllText(Edited))
            Assert.Equal("1.6.2", File.ReadAllLines(Stamp)(1))

            ' With the stamp current, the third start asks nothing, so the two messages are the
            ' two earlier questions.
            Bench.Restart()
            Assert.Equal(2, Bench.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CloseWritesTheSettingsAndTheNextStartReadsThemBack()
        Using Bench As New Bench
            Bench.WriteFile("decoder.ccl", "UPV_1GA50_CAL", "decoder", ".5")
            Bench.Click("DecoderCalBrowseButton1", "decoder.ccl")
            Bench.Find(Of NumericUpDown)("dBFSUpDown1").Value = -3.5D
            Bench.Check("MinimizeCheckBox", False)
            Bench.Find(Of RadioButton)("RadioButton26").Checked = True
            Bench.Check("FSCheckBox1", True)
            Dim Filter As String = Bench.WriteFile("an.npz", "filter")
            Bench.Files.Enqueue("an.npz")
            Bench.Check("AnFiltCheckBox2", True)
            ' Index 2 is the third tab, Downlink.
            Bench.Find(Of TabControl)("TabControl1").SelectedIndex = 2
            ' The Close button writes setup.set and the window is gone, so Start, not Restart,
            ' opens the next one.
            Bench.Click("CloseButton")
            Assert.True(File.Exists(Path.Combine(Bench.WorkingDir, "setup.set")))

            Bench.Start()
            ' Values are read back from the copies on other tabs, so the restored values must also
            ' reach the mirrored boxes.
            Assert.Equal("500 mV", Bench.Text("DecoderCalValueTextBox3"))
            Assert.Equal(Path.Combine(Bench.WorkingDir, "decoder.ccl"), Bench.Text("DecoderCalFileTextBox2"))
            Assert.Equal(-3.5D, Bench.Find(Of NumericUpDown)("dBFSUpDown4").Value)
            Assert.False(Bench.Checked("MinimizeCheckBox"))
            ' This test never touches StartCheckBox, and it is still ticked after the restart.
            Assert.True(Bench.Checked("StartCheckBox"))
            Assert.True(Bench.Find(Of RadioButton)("RadioButton26").Checked)
            Assert.True(Bench.Checked("FSCheckBox1"))
            Assert.Equal(2, Bench.Find(Of TabControl)("TabControl1").SelectedIndex)
            Assert.True(Bench.Checked("AnFiltCheckBox2"))
            Assert.Equal(Filter, Bench.Text("AnFiltTextBox2"))
        End Using
    End Sub

    <Fact>
    Public Sub ClearAllValuesAfterOkLeavesTheValuesEmptyAcrossARestart()
        Using Bench As New Bench
            ' Seeds file names and values for all four calibrations; Restart with lines writes
            ' them before the new start.
            Bench.Restart("UPV_1GA50_SETUP", "dec.ccl", "1", "enc.ccl", ".25", "in.ccl", ".5", "out.ccl", "2", "", "", "", "", "", "0", "1", "1")
            ' Cancel answers the Clear question, so the values stay.
            Bench.Buttons.Enqueue("Cancel")
            Bench.Click("ClearButton")
            Assert.Equal("250 mV", Bench.Text("EncoderCalValueTextBox1"))

            ' Nothing is queued, so the question is answered with OK and all values are cleared.
            Bench.Click("ClearButton")
            For Each Box As String In {"DecoderCalValueTextBox1", "EncoderCalValueTextBox1", "MobileInCalValueTextBox1", "MobileOutCalValueTextBox1", "DecoderCalFileTextBox1"}
                Assert.Equal("", Bench.Text(Box))
            Next
            ' The close inside Restart writes setup.set again, this time with the empty values.
            Bench.Restart()
            Assert.Equal({"", "", "", "", "", "", "", ""}, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "setup.set")).Skip(1).Take(8).ToArray())
            Bench.Click("MobileLoopSetupLoadButton")
            Assert.True(Bench.Shown("Encoder calibration value missing"))
            Assert.True(Bench.Shown("Decoder calibration value missing"))
        End Using
    End Sub

End Class
