''' <summary>
''' Drives each calibration button through Bench and checks three things: the values shown, the .ccl
''' files saved and the analyzer traffic that Bench captures from standard error. Every test builds
''' its own Bench, so each one starts on a fresh working folder. Bench.Click queues the given file
''' names for the file dialogs in the order they open, and an empty queue cancels a dialog.
''' Environment variables such as UPX_GAIN_DB, UPX_CLIP_DBV and UPX_OFFLINE are set after the form
''' has started, and Bench.Dispose clears them, so they reach only the test that set them. A saved
''' calibration file holds a header line, the type, the value in volts and, for mobile input, a
''' filter path.
''' </summary>
Public Class CalibrationTests

    <Fact>
    Public Sub DecoderCalShowsTheValueOnEveryTabAndSavesIt()
        Using Bench As New Bench
            ' The click first selects the tab that holds DecoderCalButton3; the save dialog gets
            ' decoder.ccl, which Bench turns into a path inside WorkingDir.
            Bench.Click("DecoderCalButton3", "decoder.ccl")
            ' The result message box is recorded as "caption: text", and Shown matches any part of
            ' that string.
            Assert.True(Bench.Shown("FS peak decoder output voltage = 223.87 mV"))
            ' The value is mirrored into the decoder box of every tab that has one, not only the
            ' tab that was clicked.
            For Each Box As String In {"DecoderCalValueTextBox1", "DecoderCalValueTextBox2", "DecoderCalValueTextBox3"}
                Assert.Equal("223.87 mV", Bench.Text(Box))
            Next
            ' The file box shows the full path because Bench typed WorkingDir plus the name into
            ' the dialog.
            Assert.Equal(Path.Combine(Bench.WorkingDir, "decoder.ccl"), Bench.Text("DecoderCalFileTextBox2"))
            ' The file has three lines: header, type, and the value in volts with six decimals;
            ' .223872 V is 223.872 mV, shown rounded to two decimals as 223.87 mV.
            Assert.Equal({"UPV_1GA50_CAL", "decoder", ".223872"}, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "decoder.ccl")))
        End Using
    End Sub

    <Fact>
    Public Sub AnAnalyzerErrorShowsTheAnalyzersErrorText()
        Using Bench As New Bench
            ' DecoderCal.SET is one of the files a first start copies into the working folder;
            ' with it removed, the analyzer answers with an error instead of a value.
            File.Delete(Path.Combine(Bench.WorkingDir, "DecoderCal.SET"))
            Bench.Click("DecoderCalButton1")
            ' The caption is "UPV Error" and the text starts with the analyzer's error number and
            ' message; the doubled quote is a single quote character in the text.
            Assert.True(Bench.Shown("UPV Error: -256,""File name not found"))
            ' A failed calibration leaves the value box empty.
            Assert.Equal("", Bench.Text("DecoderCalValueTextBox1"))
        End Using
    End Sub

    ''' <summary>
    ''' With the analyzer's firmware not running, a calibration or a setup load warns, hides the
    ''' measuring window and keeps the earlier values, and the program goes on.
    ''' </summary>
    <Theory>
    <InlineData("DecoderCalButton1", "DecoderCalValueTextBox1")>
    <InlineData("EncoderCalButton1", "EncoderCalValueTextBox1")>
    <InlineData("MobileOutCalButton", "MobileOutCalValueTextBox1")>
    <InlineData("MobileInCalButton", "MobileInCalValueTextBox1")>
    <InlineData("MISpeechCalButton", "MobileInCalValueTextBox1")>
    <InlineData("UplinkIOCalButton", "MobileInCalValueTextBox1")>
    <InlineData("UplinkIOSpeechCalButton", "DecoderCalValueTextBox1")>
    <InlineData("UplinkSetupLoadButton", "DecoderCalValueTextBox1")>
    Public Sub WithoutTheAnalyzerACalibrationOrLoadWarnsAndKeepsTheValues(ByVal Button As String, ByVal Box As String)
        Using Bench As New Bench
            Bench.Restart("UPV_1GA50_SETUP", "", "1", "", ".25", "", ".5", "", "", Bench.WriteFile("measure.set", "state"))
            ' Set only after the restart, so start-up runs normally and only the click meets the
            ' offline analyzer; Bench.Dispose clears it again.
            Environment.SetEnvironmentVariable("UPX_OFFLINE", "1")
            ' Captured before the click, so the assertion proves the box is untouched whether it
            ' held a value or was empty.
            Dim Before As String = Bench.Text(Box)
            Bench.Click(Button)
            Assert.True(Bench.Shown("Initialization of UPV remote control failed."))
            ' Measuring windows may still exist after the failure, but none may remain visible.
            Assert.False(Application.OpenForms.OfType(Of Measuring)().Any(Function(Window) Window.Visible))
            Assert.Equal(Before, Bench.Text(Box))
        End Using
    End Sub

    <Fact>
    Public Sub EncoderCalNeedsADecoderValue()
        Using Bench As New Bench
            Bench.Click("EncoderCalButton1")
            Assert.True(Bench.Shown("Decoder calibration value missing"))
            ' The warning comes before any setup is loaded: no MMEM command reaches the log.
            Assert.DoesNotContain("MMEM", Bench.Log.ToString())

            ' No file is queued, so any save dialog this opens is cancelled; the decoder value
            ' still appears and lets the encoder calibration run.
            Bench.Click("DecoderCalButton2")
            Bench.Click("EncoderCalButton2", "encoder.ccl")
            ' The encoder value is mirrored into both encoder boxes; the saved file holds .446684
            ' V, shown as 446.68 mV.
            Assert.Equal("446.68 mV", Bench.Text("EncoderCalValueTextBox1"))
            Assert.Equal("446.68 mV", Bench.Text("EncoderCalValueTextBox2"))
            Assert.Equal({"UPV_1GA50_CAL", "encoder", ".446684"}, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "encoder.ccl")))
        End Using
    End Sub

    <Fact>
    Public Sub MobileOutputCalNeedsAnEncoderValue()
        Using Bench As New Bench
            Bench.Click("MobileOutCalButton")
            Assert.True(Bench.Shown("Encoder calibration value missing"))

            ' A stored encoder calibration, loaded through Browse, supplies the value that the
            ' mobile output calibration needs.
            Bench.WriteFile("encoder.ccl", "UPV_1GA50_CAL", "encoder", ".446684")
            Bench.Click("EncoderCalBrowseButton1", "encoder.ccl")
            Bench.Click("MobileOutCalButton", "out.ccl")
            ' The generator level command reaches the log at -4.0 dBV.
            Assert.Contains("> SOURce:VOLTage:TOTal -4.0 DBV", Bench.Log.ToString())
            Assert.Equal("316.23 mV", Bench.Text("MobileOutCalValueTextBox2"))
            Assert.Equal({"UPV_1GA50_CAL", "mobile_out", ".316228"}, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "out.ccl")))
        End Using
    End Sub

    ''' <summary>
    ''' Mobile Input Cal. and M. I. Speech Cal. (at -16 and -26 dBm0) need a decoder value, send the
    ''' ticked generator filter to the analyzer and save it with the value. The filtered speech
    ''' calibration starts at 0.1 V; at -21 dB that first reading is near enough for the fine search.
    ''' </summary>
    <Theory>
    <InlineData("MobileInCalButton", False, "-6", "446.68 mV")>
    <InlineData("MISpeechCalButton", False, "-21", "75.61 mV")>
    <InlineData("MISpeechCalButton", True, "-21", "75.61 mV")>
    Public Sub MobileInputCalsUseTheGeneratorFilterAndSaveIt(ByVal Button As String, ByVal Reduced As Boolean, ByVal GainDb As String, ByVal Value As String)
        Using Bench As New Bench
            ' The -6 and -21 cases lead to different shown values, 446.68 mV and 75.61 mV.
            Environment.SetEnvironmentVariable("UPX_GAIN_DB", GainDb)
            Bench.Click("MobileInCalButton")
            ' The first click has no decoder value and stops at its warning.
            Assert.True(Bench.Shown("Decoder calibration value missing"))

            Bench.WriteFile("decoder.ccl", "UPV_1GA50_CAL", "decoder", ".223872")
            ' Browse loads the decoder value from a stored file, which the mobile input
            ' calibrations then use.
            Bench.Click("DecoderCalBrowseButton1", "decoder.ccl")
            Dim Filter As String = Bench.WriteFile("gen.npz", "filter")
            ' Queued before ticking, because ticking the filter box without a file opens a file
            ' dialog; without this entry that dialog would be cancelled and the box left unticked.
            Bench.Files.Enqueue("gen.npz")
            Bench.Check("GenFiltCheckBox", True)
            ' The two speech cases differ only in RadioButton26 and expect the same value.
            Bench.Find(Of RadioButton)("RadioButton26").Checked = Reduced
            Bench.Click(Button, "in.ccl")
            ' The full path of the ticked filter goes to the analyzer as user filter 9.
            Assert.Contains("> SENSe:UFILter9:FNAMe '" & Filter & "'", Bench.Log.ToString())
            Assert.Equal(Value, Bench.Text("MobileInCalValueTextBox2"))
            Dim Lines() As String = File.ReadAllLines(Path.Combine(Bench.WorkingDir, "in.ccl"))
            ' Index 1 holds the type and index 3 the filter path; index 2, the value, is checked
            ' through the text box instead.
            Assert.Equal("mobile_in", Lines(1))
            Assert.Equal(Filter, Lines(3))
        End Using
    End Sub

    ''' <summary>
    ''' Each In/Out Cal. and In/Out Speech Cal. shows its two values and saves them (and, on
    ''' Uplink, the in/out curve). The speech sweep runs from -50 to +10 dBV, the other from -70.
    ''' </summary>
    <Theory>
    <InlineData("UplinkIOCalButton", "MobileInCalValueTextBox1", "mobile_in", "DecoderCalValueTextBox3", "decoder", "446.68 mV", 43)>
    <InlineData("UplinkIOSpeechCalButton", "MobileInCalValueTextBox2", "mobile_in", "DecoderCalValueTextBox1", "decoder", "7673.61 mV", 33)>
    <InlineData("DownlinkIOCalButton", "EncoderCalValueTextBox1", "encoder", "MobileOutCalValueTextBox1", "mobile_out", "446.68 mV", 0)>
    <InlineData("DownlinkIOSpeechCalButton", "EncoderCalValueTextBox2", "encoder", "MobileOutCalValueTextBox2", "mobile_out", "7673.61 mV", 0)>
    <InlineData("NetworkLoopIOCalButton", "MobileInCalValueTextBox2", "mobile_in", "MobileOutCalValueTextBox1", "mobile_out", "446.68 mV", 0)>
    <InlineData("NetworkLoopSpeechCalButton", "MobileInCalValueTextBox1", "mobile_in", "MobileOutCalValueTextBox2", "mobile_out", "7673.61 mV", 0)>
    <InlineData("MobileLoopIOCalButton", "EncoderCalValueTextBox2", "encoder", "DecoderCalValueTextBox2", "decoder", "446.68 mV", 0)>
    <InlineData("MobileLoopSpeechCalButton", "EncoderCalValueTextBox1", "encoder", "DecoderCalValueTextBox3", "decoder", "7673.61 mV", 0)>
    Public Sub InOutCalsShowAndSaveBothValues(ByVal Button As String, ByVal FirstBox As String, ByVal FirstType As String, ByVal SecondBox As String, ByVal SecondType As String, ByVal SecondValue As String, ByVal CurveLines As Integer)
        Using Bench As New Bench
            ' The three names feed the dialogs in the order they open: first value file, second
            ' value file, then the curve; names a case does not use stay queued until Bench is
            ' disposed.
            Bench.Click(Button, "first.ccl", "second.ccl", "curve.csv")
            ' The first value is 891.25 mV in every case; only the second differs, 446.68 mV for
            ' the plain calibrations and 7673.61 mV for the speech ones.
            Assert.Equal("891.25 mV", Bench.Text(FirstBox))
            Assert.Equal(SecondValue, Bench.Text(SecondBox))
            ' Index 1 of each saved file is its type, so each file must name the calibration type
            ' of its box.
            Assert.Equal(FirstType, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "first.ccl"))(1))
            Assert.Equal(SecondType, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "second.ccl"))(1))
            ' With zero expected, the expression yields 0 without opening curve.csv, so only the
            ' Uplink cases, with 43 and 33 lines, need that file to exist.
            Assert.Equal(CurveLines, If(CurveLines = 0, 0, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "curve.csv")).Length))
            ' After trimming, the log must end with the connection being closed, so nothing is
            ' sent once the calibration ends.
            Assert.EndsWith("UPx Close", Bench.Log.ToString().TrimEnd())
        End Using
    End Sub

    <Fact>
    Public Sub UplinkInOutCalStopsWhenTheOverloadWarningIsCancelled()
        Using Bench As New Bench
            ' Answers the first message box, the overload warning, with Cancel; any later box
            ' would get OK.
            Bench.Buttons.Enqueue("Cancel")
            Bench.Click("UplinkIOCalButton")
            ' The log never mentions LoopCal, so the calibration stopped at the warning.
            Assert.DoesNotContain("LoopCal", Bench.Log.ToString())
            Assert.Equal("", Bench.Text("MobileInCalValueTextBox1"))
        End Using
    End Sub

    <Fact>
    Public Sub InOutCalWithoutALinearRangeKeepsTheEarlierValues()
        Using Bench As New Bench
            ' setup.set gives mobile input 0.5 V with in.ccl as its file name and leaves the other
            ' values empty; this value must survive the failed calibration.
            Bench.Restart("UPV_1GA50_SETUP", "", "", "", "", "in.ccl", ".5", "", "", "", "", "", "", "", "0", "1", "1")
            ' Makes the analyzer replies leave no linear range for the in/out calibration.
            Environment.SetEnvironmentVariable("UPX_CLIP_DBV", "-100")
            Bench.Click("NetworkLoopIOCalButton")
            Assert.True(Bench.Shown("In/Out Calibration: No signal."))
            Assert.True(Bench.Shown("Calibration not successful."))
            ' The 0.5 V from setup.set is still shown, as 500 mV.
            Assert.Equal("500 mV", Bench.Text("MobileInCalValueTextBox2"))
        End Using
    End Sub

    <Fact>
    Public Sub InOutSpeechCal2FindsTheOneDecibelCompressionPoint()
        Using Bench As New Bench
            ' Runs the calibration routine directly on the LoopCal.SET copy in the working folder,
            ' without going through the form.
            Dim Levels As CMUCalFunctions.ValuePair = New CMUCalFunctions().InOutSpeechCal2(Path.Combine(Bench.WorkingDir, "LoopCal.SET"), SignalSources.Generator, SignalSources.CMUP532)
            Assert.Contains("> INPut:CHANnel CH2", Bench.Log.ToString())
            ' With precision 5, both numbers are rounded to five decimals before they are
            ' compared.
            Assert.Equal(0.177828, Levels.AValue, 5)
            Assert.Equal(3.162278, Levels.BValue, 5)
            Assert.EndsWith("UPx Close", Bench.Log.ToString().TrimEnd())
        End Using
    End Sub

End Class
