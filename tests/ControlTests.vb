''' <summary>
''' Checks that the form's repeated controls stay in step across the four tabs, that Browse loads a
''' calibration only from a matching file, and that each tab's schematic and instructions buttons
''' show the right content. Each test starts a fresh Bench, writes its input files into the working
''' folder, and then clicks or sets controls directly. Assertions read the copies of a setting on
''' the other tabs, right after the change, to prove the mirroring happens at once.
''' </summary>
Public Class ControlTests

    <Fact>
    Public Sub BrowseLoadsAStoredCalibrationOnlyFromAFileOfItsType()
        Using Bench As New Bench
            ' Each file has the header, the type and a value in volts; in.ccl adds a fourth line
            ' with a filter file name, and other.ccl lacks the header.
            Bench.WriteFile("dec.ccl", "UPV_1GA50_CAL", "decoder", ".5")
            Bench.WriteFile("enc.ccl", "UPV_1GA50_CAL", "encoder", ".25")
            Bench.WriteFile("in.ccl", "UPV_1GA50_CAL", "mobile_in", ".125", "gen.npz")
            Bench.WriteFile("out.ccl", "UPV_1GA50_CAL", "mobile_out", "2")
            Bench.WriteFile("other.ccl", "something else")

            ' An encoder file picked for a decoder value is refused because of its type.
            Bench.Click("DecoderCalBrowseButton1", "enc.ccl")
            Assert.True(Bench.Shown("This file does not match the type of calibration value."))
            Bench.Click("MobileOutCalBrowseButton1", "other.ccl")
            Assert.True(Bench.Shown("This file is not a valid calibration file."))
            ' The two texts are concatenated, so both boxes must be empty after the two refusals.
            Assert.Equal("", Bench.Text("DecoderCalValueTextBox1") & Bench.Text("MobileOutCalValueTextBox1"))

            ' Each value is loaded through a Browse on one tab and read back from a box on
            ' another, which proves the copies are linked.
            Bench.Click("DecoderCalBrowseButton2", "dec.ccl")
            Bench.Click("EncoderCalBrowseButton1", "enc.ccl")
            Bench.Click("MobileInCalBrowseButton1", "in.ccl")
            Bench.Click("MobileOutCalBrowseButton2", "out.ccl")
            ' Volts become mV: .5 gives 500 mV and 2 gives 2000 mV, with no decimals where none
            ' are needed.
            Assert.Equal("500 mV", Bench.Text("DecoderCalValueTextBox3"))
            Assert.Equal("250 mV", Bench.Text("EncoderCalValueTextBox2"))
            Assert.Equal("125 mV", Bench.Text("MobileInCalValueTextBox2"))
            Assert.Equal("2000 mV", Bench.Text("MobileOutCalValueTextBox1"))
            Assert.Equal(Path.Combine(Bench.WorkingDir, "in.ccl"), Bench.Text("MobileInCalFileTextBox2"))
        End Using
    End Sub

    ''' <summary>
    ''' On the mobile-loop tab the Browse beside the decoder value is DecoderCalBrowseButton3 and
    ''' the one beside the encoder value is EncoderCalBrowseButton2.
    ''' </summary>
    <Fact>
    Public Sub EachMobileLoopBrowseLoadsTheValueBesideIt()
        Using Bench As New Bench
            Bench.WriteFile("dec.ccl", "UPV_1GA50_CAL", "decoder", ".5")
            Bench.WriteFile("enc.ccl", "UPV_1GA50_CAL", "encoder", ".25")
            ' Equal Top means the button and the box share a row on the tab.
            Dim Beside As Func(Of String, String, Boolean) = Function(Button, Box) Bench.Find(Of Button)(Button).Top = Bench.Find(Of TextBox)(Box).Top
            Assert.True(Beside("DecoderCalBrowseButton3", "DecoderCalValueTextBox3"))
            Assert.True(Beside("EncoderCalBrowseButton2", "EncoderCalValueTextBox2"))

            Bench.Click("DecoderCalBrowseButton3", "dec.ccl")
            Bench.Click("EncoderCalBrowseButton2", "enc.ccl")
            Assert.Equal("500 mV", Bench.Text("DecoderCalValueTextBox3"))
            Assert.Equal("250 mV", Bench.Text("EncoderCalValueTextBox2"))
            ' No message box was shown, so neither file was refused as the wrong type.
            Assert.Empty(Bench.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub WavFileBrowseAndClearSetAllFourFields()
        Using Bench As New Bench
            Dim Wav As String = Bench.WriteFile("speech.wav", "wave")
            ' A single Browse on tab 3 fills all four wav boxes with the full path.
            Bench.Click("WavFileBrowseButton3", "speech.wav")
            Assert.Equal({Wav, Wav, Wav, Wav}, {1, 2, 3, 4}.Select(Function(n) Bench.Text("WavFileTextBox" & n)).ToArray())
            ' A single Clear on a different tab empties all four boxes.
            Bench.Click("WavFileClearButton2")
            Assert.Equal({"", "", "", ""}, {1, 2, 3, 4}.Select(Function(n) Bench.Text("WavFileTextBox" & n)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub TheFourDbfsFieldsAndTheFourScaleBoxesEachShowOneSetting()
        Using Bench As New Bench
            ' Setting Value fires the change handlers at once, so the other three copies can be
            ' checked without pumping messages.
            Bench.Find(Of NumericUpDown)("dBFSUpDown3").Value = -5
            Assert.Equal({-5D, -5D, -5D, -5D}, {1, 2, 3, 4}.Select(Function(n) Bench.Find(Of NumericUpDown)("dBFSUpDown" & n).Value).ToArray())
            ' Ticking or unticking any one of the four boxes reaches all four.
            Bench.Check("FSCheckBox3", True)
            Assert.Equal({True, True, True, True}, {1, 2, 3, 4}.Select(Function(n) Bench.Checked("FSCheckBox" & n)).ToArray())
            Bench.Check("FSCheckBox2", False)
            Assert.Equal({False, False, False, False}, {1, 2, 3, 4}.Select(Function(n) Bench.Checked("FSCheckBox" & n)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub EachFiltersTwoBoxesMirrorEachOtherAndTickingWithoutAFileBrowses()
        Using Bench As New Bench
            Dim Generator As String = Bench.WriteFile("gen.npz", "filter")
            Dim Analyzer As String = Bench.WriteFile("an.npz", "filter")

            ' Nothing is queued, so the dialog that ticking opens is cancelled and neither box
            ' stays ticked.
            Bench.Check("AnFiltCheckBox2", True)
            Assert.False(Bench.Checked("AnFiltCheckBox1") Or Bench.Checked("AnFiltCheckBox2"))
            Bench.Files.Enqueue("an.npz")
            ' With an.npz queued, the tick holds, reaches the other box and fills in the file
            ' path.
            Bench.Check("AnFiltCheckBox2", True)
            Assert.True(Bench.Checked("AnFiltCheckBox1"))
            Assert.Equal(Analyzer, Bench.Text("AnFiltTextBox1"))
            Bench.Check("AnFiltCheckBox1", False)
            Assert.False(Bench.Checked("AnFiltCheckBox2"))
            ' A Browse beside box 1 also changes the file shown beside box 2.
            Bench.Click("AnFiltBrowseButton1", "gen.npz")
            Assert.Equal(Generator, Bench.Text("AnFiltTextBox2"))

            Bench.Files.Enqueue("gen.npz")
            ' Ticking the generator filter shows a warning, answered with OK because no button is
            ' queued, and the tick is kept.
            Bench.Check("GenFiltCheckBox1", True)
            Assert.True(Bench.Shown("Warning: When using a speaker or artificial mouth"))
            Assert.True(Bench.Checked("GenFiltCheckBox"))
            Assert.Equal(Generator, Bench.Text("GenFiltTextBox"))
            Assert.Equal(Generator, Bench.Text("GenFiltTextBox1"))
            Bench.Check("GenFiltCheckBox", False)
            Assert.False(Bench.Checked("GenFiltCheckBox1"))
        End Using
    End Sub

    <Fact>
    Public Sub EachTabShowsItsSchematicAndItsInstructions()
        Using Bench As New Bench
            ' Each entry gives the control-name part, the window title and the name of the
            ' instructions file in the program folder.
            For Each Tab As String() In {({"Uplink", "Uplink", "uplink"}), ({"Downlink", "Downlink", "downlink"}), ({"NetworkLoop", "Network Loop", "netloop"}), ({"MobileLoop", "Mobile Loop", "mobileloop"})}
                Bench.Click("Show" & Tab(0) & "SchematicButton")
                Dim Viewer As PictureViewer = Application.OpenForms.OfType(Of PictureViewer).Single()
                Assert.Equal(Tab(1) & " Measurement", Viewer.Text)
                Assert.NotNull(Viewer.Controls.OfType(Of PictureBox).Single().Image)
                ' Closed so that on the next tab, Single finds only that tab's viewer.
                Viewer.Close()
                Bench.Click("Show" & Tab(0) & "InstructionsButton")
                ' The instructions appear as a message box titled "<tab> Measurement"; trailing
                ' whitespace is trimmed and line endings are unified before the comparison.
                Assert.Equal(Tab(1) & " Measurement: " & File.ReadAllText(Path.Combine(Bench.ProgramDir, Tab(2) & ".txt")).TrimEnd().Replace(vbCrLf, vbLf), Bench.Messages.Last().Replace(vbCrLf, vbLf))
            Next
        End Using
    End Sub

End Class
