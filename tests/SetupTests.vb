''' <summary>
''' Checks the Load and Browse setup buttons of the four tabs: which missing values or files stop
''' them, and which commands reach the analyzer log when they run. Calibrated restarts Bench with a
''' full setup.set whose four setup paths name measure.set, but it does not create that file. Each
''' test writes or deletes measure.set itself. Tests clear the log before the click under test, so
''' earlier traffic cannot satisfy an assertion.
''' </summary>
Public Class SetupTests

    ''' <summary>
    ''' Starts from a setup.set with decoder 1 V, encoder 0.25 V, mobile input 0.5 V, mobile output
    ''' 2 V, one setup file for every tab, a wav file at -3 dBFS, Minimize, Start and Scale Peak to
    ''' Full Scale ticked, and the analyzer filter ticked. (Minimizing is not seen under Xvfb, which
    ''' has no window manager to iconify the window.)
    ''' </summary>
    Private Shared Function Calibrated(ByVal GenFiltChecked As String) As Bench
        Dim Bench As New Bench
        ' All four setup-file lines point at this path; the file itself is left for each test to
        ' create.
        Dim Setup As String = Path.Combine(Bench.WorkingDir, "measure.set")
        ' GenFiltChecked fills the generator-filter tick line, so callers pass "0" or "1" to
        ' choose whether the generator filter is on.
        Bench.Restart("UPV_1GA50_SETUP", "", "1", "", ".25", "", ".5", "", "2", Setup, Setup, Setup, Setup, Bench.WriteFile("speech.wav", "wave"), "-3", "1", "1", "0", Bench.WriteFile("gen.npz", "filter"), GenFiltChecked, Bench.WriteFile("an.npz", "filter"), "1", "0", "1")
        Return Bench
    End Function

    <Theory>
    <InlineData("UplinkSetupLoadButton", False, New String() {"CH1", "INPut:CHANnel CH2", "TOTal -9.021 DBV", "RANGe2:VALue 0.71"})>
    <InlineData("UplinkSetupBrowseButton", False, New String() {"CH1", "INPut:CHANnel CH2", "TOTal -9.021 DBV", "RANGe2:VALue 0.71"})>
    <InlineData("DownlinkSetupLoadButton", True, New String() {"CH2", "INPut:CHANnel CH1", "TOTal -15.041 DBV", "RANGe1:VALue 1.42"})>
    <InlineData("DownlinkSetupBrowseButton", True, New String() {"CH2", "INPut:CHANnel CH1", "TOTal -15.041 DBV", "RANGe1:VALue 1.42"})>
    <InlineData("NetworkLoopSetupLoadButton", True, New String() {"CH1", "INPut:CHANnel CH1", "TOTal -9.021 DBV", "RANGe1:VALue 1.42"})>
    <InlineData("NetworkLoopBrowseButton", True, New String() {"CH1", "INPut:CHANnel CH1", "TOTal -9.021 DBV", "RANGe1:VALue 1.42"})>
    <InlineData("MobileLoopSetupLoadButton", False, New String() {"CH2", "INPut:CHANnel CH2", "TOTal -15.041 DBV", "RANGe2:VALue 0.71"})>
    <InlineData("MobileLoopBrowseButton", False, New String() {"CH2", "INPut:CHANnel CH2", "TOTal -15.041 DBV", "RANGe2:VALue 0.71"})>
    Public Sub LoadSetupSendsTheCalibratedLevelsAndStartsAMeasurement(ByVal Button As String, ByVal AnalyzerFilter As Boolean, ByVal Sent() As String)
        ' "0" leaves the generator filter off, which is why UFILter9 must never be sent.
        Using Bench As Bench = Calibrated("0")
            If Button.Contains("Browse") Then
                ' With measure.set gone, only the chosen file can satisfy the load-command check.
                File.Delete(Path.Combine(Bench.WorkingDir, "measure.set"))
                Bench.WriteFile("chosen.set", "state")
                Bench.Files.Enqueue("chosen.set")
            Else
                Bench.WriteFile("measure.set", "state")
            End If
            ' Empties the log so that only commands caused by this click are checked.
            Bench.Log.GetStringBuilder().Clear()
            Bench.Click(Button)
            Dim Log As String = Bench.Log.ToString()
            ' Browse loads the chosen file; Load loads the one named in setup.set.
            Assert.Contains("> MMEMory:LOAD:STATe '" & Path.Combine(Bench.WorkingDir, If(Button.Contains("Browse"), "chosen.set", "measure.set")) & "'", Log)
            Assert.Contains("> MMEMory:LOAD:ARBitrary '" & Path.Combine(Bench.WorkingDir, "speech.wav") & "'", Log)
            ' Sent(0) is the output channel; the remaining entries may appear anywhere in the log.
            Assert.Contains("> OUTPut:CHANnel " & Sent(0), Log)
            For Each Command As String In Sent.Skip(1)
                Assert.Contains(Command, Log)
            Next
            ' Only the Downlink and Network Loop cases send the analyzer filter; the equality
            ' checks that it is sent there and absent everywhere else.
            Assert.Equal(AnalyzerFilter, Log.Contains("> SENSe:UFILter8:FNAMe '" & Path.Combine(Bench.WorkingDir, "an.npz") & "'"))
            Assert.DoesNotContain("UFILter9", Log)
            ' After line endings are unified, one block checks the order: the scaling command, an
            ' error query answered with no error, the connection closed, and a new connection
            ' opened to localhost.
            Assert.Contains("> SOURce:PLAY:SCALepktofs ON" & vbLf & "UPx > Syst:Err?" & vbLf & "UPx < 0,""No error""" & vbLf & "UPx Close" & vbLf & "UPx InitTCP localhost", Log.Replace(vbCrLf, vbLf))
            Assert.Contains("> INIT:CONT OFF", Log)
        End Using
    End Sub

    <Fact>
    Public Sub LoadSetupNeedsItsValuesAndAnExistingSetupFile()
        Using Bench As New Bench
            ' With no values at all, Mobile Loop names both of the values it needs.
            Bench.Click("MobileLoopSetupLoadButton")
            Assert.True(Bench.Shown("Encoder calibration value missing"))
            Assert.True(Bench.Shown("Decoder calibration value missing"))
            ' Network Loop needs the mobile input and output values instead.
            Bench.Click("NetworkLoopBrowseButton")
            Assert.True(Bench.Shown("Mobile input calibration value missing"))
            Assert.True(Bench.Shown("Mobile output calibration value missing"))
            ' Cleared so that the messages of the next click are checked on their own.
            Bench.Messages.Clear()
            Bench.WriteFile("chosen.set", "state")
            ' Even with a file ready to pick, Browse warns about the missing values.
            Bench.Click("MobileLoopBrowseButton", "chosen.set")
            Assert.True(Bench.Shown("Encoder calibration value missing"))
            Assert.True(Bench.Shown("Decoder calibration value missing"))
            ' No load command is sent at any point.
            Assert.DoesNotContain("MMEM", Bench.Log.ToString())
        End Using
        Using Bench As Bench = Calibrated("0")
            ' The values are present, but measure.set was never written.
            Bench.Click("DownlinkSetupLoadButton")
            Assert.True(Bench.Shown("Specified setup file does not exist."))
            Assert.DoesNotContain("measure.set", Bench.Log.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub UplinkLoadNeedsTheGeneratorFilterOfTheMobileInputCalibration()
        ' The generator filter is ticked, but the mobile input value in setup.set carries no
        ' filter.
        Using Bench As Bench = Calibrated("1")
            Bench.WriteFile("measure.set", "state")
            Bench.Click("UplinkSetupLoadButton")
            Assert.True(Bench.Shown("Calibration was done with different filter setting."))
            Assert.DoesNotContain("measure.set", Bench.Log.ToString())

            Bench.WriteFile("in.ccl", "UPV_1GA50_CAL", "mobile_in", ".5", Path.Combine(Bench.WorkingDir, "gen.npz"))
            Bench.Click("MobileInCalBrowseButton2", "in.ccl")
            Bench.Click("UplinkSetupLoadButton")
            ' The load now sends the filter as user filter 9 and selects it for the generator.
            Assert.Contains("> SENSe:UFILter9:FNAMe '" & Path.Combine(Bench.WorkingDir, "gen.npz") & "'", Bench.Log.ToString())
            Assert.Contains("> SOURce:FILTer UFIL9", Bench.Log.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' A mobile input value measured with the generator filter keeps that filter for loading,
    ''' whether its file is saved (then with the filter in it) or not.
    ''' </summary>
    <Theory>
    <InlineData("MobileInCalButton", False, "UplinkSetupLoadButton")>
    <InlineData("MISpeechCalButton", False, "UplinkSetupLoadButton")>
    <InlineData("UplinkIOCalButton", True, "UplinkSetupLoadButton")>
    <InlineData("UplinkIOSpeechCalButton", True, "UplinkSetupLoadButton")>
    <InlineData("NetworkLoopIOCalButton", True, "NetworkLoopSetupLoadButton")>
    <InlineData("NetworkLoopSpeechCalButton", True, "NetworkLoopSetupLoadButton")>
    Public Sub AMobileInputValueKeepsTheGeneratorFilterItWasMeasuredWith(ByVal Calibration As String, ByVal Saved As Boolean, ByVal Load As String)
        ' Calibrated("1") makes the calibration run with the generator filter ticked.
        Using Bench As Bench = Calibrated("1")
            Dim Filter As String = Path.Combine(Bench.WorkingDir, "gen.npz")
            Bench.WriteFile("measure.set", "state")
            ' An empty picks array leaves the queue empty, so the cases with Saved = False cancel
            ' the save dialog.
            Bench.Click(Calibration, If(Saved, {"in.ccl"}, {}))
            If Saved Then Assert.Equal({"mobile_in", Filter}, File.ReadAllLines(Path.Combine(Bench.WorkingDir, "in.ccl")).Where(Function(Line, Index) Index = 1 Or Index = 3))
            Bench.Log.GetStringBuilder().Clear()
            Bench.Click(Load)
            ' No mismatch warning appears, whether the value came from a saved file or only from
            ' the calibration run.
            Assert.False(Bench.Shown("different filter setting"))
            Assert.Contains("> SENSe:UFILter9:FNAMe '" & Filter & "'", Bench.Log.ToString())
        End Using
    End Sub

End Class
