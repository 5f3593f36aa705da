' Runs the form's calibration and setup-loading workflow. Each routine either runs a calibration
' through the Calib object, loads a stored calibration file, or loads a UPV setup file for one of
' three test paths. Calibration values live in shared form fields (DecoderCalValue,
' EncoderCalValue, MobileInCalValue, MobileOutCalValue, plus MobileInCalFilter), and each is shown
' in several text boxes at once. The calibrations build on each other: decoder first, then encoder
' and mobile input from the decoder value, then mobile output from the encoder value. Setup
' loaders check that the values their path needs are below NaN before passing them to
' Calib.LoadSetup, and each Calib call shown is preceded by ResetUPVErrorInfo and followed by a
' UPVError check.
Imports System.IO
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick a stored mobile input calibration file and, if it yields a usable value,
    ''' adopts that value and the filter setting returned with it. Any exception from the dialog or
    ''' LoadCalFile ends in one warning box. The fields are only assigned after a successful load,
    ''' so on an exception they keep their previous values.
    ''' </summary>
    Private Sub MobileInCalBrowse()
        Dim calfilter As String
        Dim m_in_calval As Double
        Try
            ' OpenFileDialog1 is shared with the other browse routines, so its title and filter
            ' are set here on every use.
            With OpenFileDialog1
                'Set file name and initial directory
                If File.Exists(MobileInCalFileTextBox1.Text) Then
                    .FileName = MobileInCalFileTextBox1.Text
                Else
                    .InitialDirectory = WorkingDir
                End If
                .Title = "Load Mobile Input Calibration"
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = DialogResult.OK Then
                    ' LoadCalFile gets the "mobile_in" tag and calfilter. Whatever calfilter holds
                    ' afterwards is recorded as MobileInCalFilter, which the uplink and network
                    ' loop loaders compare against the current generator filter setting.
                    m_in_calval = LoadCalFile(.FileName, "mobile_in", calfilter)
                    ' Results not below NaN count as missing, so a failed load leaves the current
                    ' value, file names and filter untouched.
                    If m_in_calval < NaN Then
                        MobileInCalValue = m_in_calval
                        MobileInCalFileTextBox1.Text = .FileName
                        MobileInCalFileTextBox2.Text = .FileName
                        ' Values are held in volts and shown in millivolts. For example, 0.012345
                        ' V becomes 12.345, which "#.##" formats as "12.35 mV". Because "#" digits
                        ' are optional, 0.0005 V shows as ".5 mV".
                        MobileInCalValueTextBox1.Text = (1000.0 * MobileInCalValue).ToString("#.## mV")
                        MobileInCalValueTextBox2.Text = (1000.0 * MobileInCalValue).ToString("#.## mV")
                        MobileInCalFilter = calfilter
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("Mobile input calibration could not be loaded.", _
                "Browse Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as MobileInCalBrowse, but for the mobile output value, using the "mobile_out" tag
    ''' and MobileOutCalFilter. Nothing is replaced unless the loaded value is below NaN.
    ''' </summary>
    Private Sub MobileOutCalBrowse()
        Dim calfilter As String
        Dim m_out_calval As Double
        Try
            With OpenFileDialog1
                'Set file name and initial directory
                If File.Exists(MobileOutCalFileTextBox1.Text) Then
                    .FileName = MobileOutCalFileTextBox1.Text
                Else
                    .InitialDirectory = WorkingDir
                End If
                .Title = "Load Mobile Output Calibration"
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = DialogResult.OK Then
                    ' calfilter is read back after the call and stored only if the value is
                    ' accepted, so the value and its filter change together.
                    m_out_calval = LoadCalFile(.FileName, "mobile_out", calfilter)
                    If m_out_calval < NaN Then
                        MobileOutCalValue = m_out_calval
                        MobileOutCalFileTextBox1.Text = .FileName
                        MobileOutCalFileTextBox2.Text = .FileName
                        MobileOutCalValueTextBox1.Text = (1000.0 * MobileOutCalValue).ToString("#.## mV")
                        MobileOutCalValueTextBox2.Text = (1000.0 * MobileOutCalValue).ToString("#.## mV")
                        MobileOutCalFilter = calfilter
                    End If
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("Mobile output calibration could not be loaded.", _
              "Browse Mobile Output Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Empties all four text boxes that hold the test signal wav path.
    ''' </summary>
    Private Sub ClearWavFileTextBoxes()
        WavFileTextBox1.Text = ""
        WavFileTextBox2.Text = ""
        WavFileTextBox3.Text = ""
        WavFileTextBox4.Text = ""
    End Sub

    ''' <summary>
    ''' Lets the user choose the test signal file and writes it to all four wav text boxes at once.
    ''' The uplink, downlink and network loop loaders read boxes 1, 2 and 3, so they all use the
    ''' same file. Cancelling leaves the boxes unchanged.
    ''' </summary>
    Private Sub WavFileBrowse()
        With OpenFileDialog1
            .Title = "Load Test Signal wav File"
            If File.Exists(WavFileTextBox1.Text) Then
                .FileName = WavFileTextBox1.Text
            Else
                .InitialDirectory = WorkingDir
            End If
            .Filter = "Wave Files (*.wav)|*.wav"
            If .ShowDialog() = DialogResult.OK Then
                WavFileTextBox1.Text = .FileName
                WavFileTextBox2.Text = .FileName
                WavFileTextBox3.Text = .FileName
                WavFileTextBox4.Text = .FileName
            End If
        End With
    End Sub

    ''' <summary>
    ''' First step of the calibration chain. It has no precondition and produces DecoderCalValue,
    ''' which the encoder calibration, mobile input calibration and uplink setup all require.
    ''' </summary>
    Private Sub DecoderCalibration()
        ' The prompt is modal, so the measurement only starts after the user has switched the
        ' codec and clicked OK.
        MessageBox.Show("Set CMU speech codec to 'Decoder Cal.'", "DecoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Clears any error left from an earlier call, so the UPVError check below reflects only
        ' this calibration.
        Calib.ResetUPVErrorInfo()
        ' The measurement uses the DecoderCal.SET setup in the working directory, so that file
        ' must exist there.
        Dim decode_digfullscale As Double = Calib.DecoderCal(WorkingDir & "\DecoderCal.SET")
        ' On a UPV error, Calib's message is shown and the routine stops before touching
        ' DecoderCalValue.
        If Calib.UPVError Then
            MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Only results below 3.0E+38 are adopted. Otherwise the previous DecoderCalValue and text
        ' boxes stay as they were and no save dialog appears.
        If (decode_digfullscale < 3.0E+38) Then
            DecoderCalValue = decode_digfullscale
            MessageBox.Show("FS peak decoder output voltage = " & (1000.0 * DecoderCalValue).ToString("#.## mV"), "DecoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            DecoderCalValueTextBox1.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")
            DecoderCalValueTextBox2.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")
            DecoderCalValueTextBox3.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")

            ' Saving is optional. Cancelling keeps the new value in memory but clears the file
            ' name boxes, so they never name a file that holds a different value.
            With SaveFileDialog1
                .Title = "Save Decoder Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = DialogResult.OK Then
                    StoreCalFile(.FileName, DecoderCalValue, "decoder")
                    DecoderCalFileTextBox1.Text = .FileName
                    DecoderCalFileTextBox2.Text = .FileName
                    DecoderCalFileTextBox3.Text = .FileName
                Else
                    DecoderCalFileTextBox1.Text = ""
                    DecoderCalFileTextBox2.Text = ""
                    DecoderCalFileTextBox3.Text = ""
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Needs DecoderCalValue, which is passed to Calib.EncoderCal together with the same
    ''' DecoderCal.SET setup. The result becomes EncoderCalValue, which mobile output calibration
    ''' and the downlink setup require.
    ''' </summary>
    Private Sub EncoderCalibration()
        Dim enc_digfullscale As Double

        ' A decoder value not below NaN counts as missing, and the user is told to run decoder
        ' calibration instead.
        If (DecoderCalValue < NaN) Then
            MessageBox.Show("Set CMU speech codec to 'Encoder Cal.'", "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Calib.ResetUPVErrorInfo()
            enc_digfullscale = Calib.EncoderCal(WorkingDir & "\DecoderCal.SET", DecoderCalValue)
            If Calib.UPVError Then
                MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' Same acceptance rule as the decoder step: only results below 3.0E+38 replace
            ' EncoderCalValue and lead to the save dialog.
            If (enc_digfullscale < 3.0E+38) Then
                EncoderCalValue = enc_digfullscale
                MessageBox.Show("FS peak encoder input voltage = " & (1000.0 * EncoderCalValue).ToString("#.## mV"), "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                EncoderCalValueTextBox1.Text = (1000.0 * EncoderCalValue).ToString("#.## mV")
                EncoderCalValueTextBox2.Text = (1000.0 * EncoderCalValue).ToString("#.## mV")

                With SaveFileDialog1
                    .Title = "Save Encoder Calibration"
                    .InitialDirectory = WorkingDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        StoreCalFile(.FileName, EncoderCalValue, "encoder")
                        EncoderCalFileTextBox1.Text = .FileName
                        EncoderCalFileTextBox2.Text = .FileName
                    Else
                        EncoderCalFileTextBox1.Text = ""
                        EncoderCalFileTextBox2.Text = ""
                    End If
                End With
            End If

            ' This codec reminder appears whether or not a value was adopted above; only a UPV
            ' error, which exits early, skips it.
            MessageBox.Show("GSM: Set 'Bit Stream' to 'Speechcod./Handset Low'!" & vbNewLine & _
                "UMTS: Set 'Voice Settings' to 'Speechcodec Low'!" & vbNewLine & _
                "cdma2000: Set 'Voice Coder' to '8k Enhanced (Low)' or '8k EVRC (Low)'!")
        Else
            MessageBox.Show("Decoder calibration value missing." & vbNewLine & _
                " Perform decoder calibration first!", "Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Measures the mobile output peak with PESQ_Downlink.set, scaled from EncoderCalValue, so an
    ''' encoder value must be present first. The result becomes MobileOutCalValue, which the
    ''' downlink and network loop setups require.
    ''' </summary>
    Private Sub MobileOutputCalibration()
        Dim maxpeak As Double

        ' An encoder value not below NaN counts as missing; the warning is shown instead and no
        ' measurement runs.
        If (EncoderCalValue < NaN) Then
            Calib.ResetUPVErrorInfo()
            maxpeak = Calib.MobileOutputCal(WorkingDir & "\PESQ_Downlink.set", EncoderCalValue)
            If Calib.UPVError Then
                MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' A result below 3.0E+38 is adopted and offered for saving under the "mobile_out" tag;
            ' otherwise the previous value stays.
            If (maxpeak < 3.0E+38) Then
                MobileOutCalValue = maxpeak
                MessageBox.Show("Maximum peak mobile output voltage = " & (1000.0 * MobileOutCalValue).ToString("#.## mV"), "Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileOutCalValueTextBox1.Text = (1000.0 * MobileOutCalValue).ToString("#.## mV")
                MobileOutCalValueTextBox2.Text = (1000.0 * MobileOutCalValue).ToString("#.## mV")

                With SaveFileDialog1
                    .Title = "Save Mobile Output Calibration"
                    .InitialDirectory = WorkingDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        StoreCalFile(.FileName, MobileOutCalValue, "mobile_out")
                        MobileOutCalFileTextBox1.Text = .FileName
                        MobileOutCalFileTextBox2.Text = .FileName
                    Else
                        MobileOutCalFileTextBox1.Text = ""
                        MobileOutCalFileTextBox2.Text = ""
                    End If
                End With
            End If
        Else
            MessageBox.Show("Encoder calibration value missing." & vbNewLine & _
                " Perform decoder calibration first!", "Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Calibrates the mobile input from DecoderCalValue using UplinkCal.SET, with the generator
    ''' filter state captured once at the start.
    ''' </summary>
    Private Sub MobileInputCalibration()
        Dim calfilter As String
        ' The filter is empty unless the generator filter box is checked, in which case its text
        ' is used. This exact string is what later loaders compare against.
        calfilter = String.Empty
        If GenFiltCheckBox.Checked Then calfilter = GenFiltTextBox.Text
        If (DecoderCalValue < NaN) Then
            MessageBox.Show("GSM: Set 'Bit Stream' to 'Speechcod./Handset Low'!" & vbNewLine & _
                "UMTS: Set 'Voice Settings' to 'Speechcodec Low'!" & vbNewLine & _
                "cdma2000: Set 'Voice Coder' to '8k Enhanced (Low)'!", "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Calib.ResetUPVErrorInfo()
            ' The captured filter is passed to the measurement, so the value is measured under the
            ' same filter that gets recorded with it.
            Dim maxpeak As Double = Calib.MobileInputCal(WorkingDir & "\UplinkCal.SET", DecoderCalValue, calfilter)
            If Calib.UPVError Then
                MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If (maxpeak < 3.0E+38) Then
                MobileInCalValue = maxpeak
                ' The value and filter are updated together, so MobileInCalFilter always describes
                ' the conditions under which MobileInCalValue was measured.
                MobileInCalFilter = calfilter
                MessageBox.Show("FS peak mobile input voltage = " & (1000.0 * MobileInCalValue).ToString("#.## mV"), "Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileInCalValueTextBox1.Text = (1000.0 * MobileInCalValue).ToString("#.## mV")
                MobileInCalValueTextBox2.Text = (1000.0 * MobileInCalValue).ToString("#.## mV")

                With SaveFileDialog1
                    .Title = "Save Mobile Input Calibration"
                    .InitialDirectory = WorkingDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        ' Unlike the other saves, this one also writes the filter, so the file
                        ' carries the filter alongside the value.
                        StoreCalFile(.FileName, MobileInCalValue, "mobile_in", calfilter)
                        MobileInCalFileTextBox1.Text = .FileName
                        MobileInCalFileTextBox2.Text = .FileName
                    Else
                        MobileInCalFileTextBox1.Text = ""
                        MobileInCalFileTextBox2.Text = ""
                    End If
                End With
            End If
        Else
            MessageBox.Show("Decoder calibration value missing." & vbNewLine & _
                " Perform decoder calibration first!", "Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub


    ''' <summary>
    ''' Loads the uplink setup file named in UplinkSetupTextBox. It passes SignalSources.Generator
    ''' and SignalSources.CMUP532 in that order, with MobileInCalValue and DecoderCalValue.
    ''' </summary>
    Private Sub LoadUplinkSetup()
        Dim okFlag As Boolean = True
        Dim calfilter As String
        calfilter = String.Empty
        If GenFiltCheckBox.Checked Then calfilter = GenFiltTextBox.Text
        ' The filter must match first; only then are both required values checked. For example, a
        ' calibration done with the filter box unchecked stored an empty filter, so checking the
        ' box with non-empty text now fails this test.
        If calfilter = MobileInCalFilter Then
            ' okFlag collects both checks, so the user sees a warning for every missing value
            ' rather than only the first.
            If Not (MobileInCalValue < NaN) Then
                MessageBox.Show("Mobile input calibration value missing." & vbNewLine & _
                    " Perform mobile input calibration or uplink in/out calibration first" & vbNewLine & _
                    "or load mobile input calibration value!", "Load Setup for Uplink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                okFlag = False
            End If
            If Not (DecoderCalValue < NaN) Then
                MessageBox.Show("Decoder calibration value missing." & vbNewLine & _
                    " Perform decoder calibration or uplink in/out calibration first" & vbNewLine & _
                    "or load decoder calibration value!", "Load Setup for Uplink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                okFlag = False
            End If
            If okFlag = True Then
                ' The path is checked here because, unlike the browse variant, the text box may
                ' hold a typed or outdated path.
                If File.Exists(UplinkSetupTextBox.Text) Then
                    Calib.ResetUPVErrorInfo()
                    ' The wav file and level come from the uplink controls (box 1, spinner 1). The
                    ' generator filter goes in the first filter slot and the second is left empty.
                    Calib.LoadSetup(SignalSources.Generator, SignalSources.CMUP532, MobileInCalValue, DecoderCalValue, UplinkSetupTextBox.Text, _
                        WavFileTextBox1.Text, dBFSUpDown1.Value(), calfilter, String.Empty, FSCheckBox1.Checked)
                    If Calib.UPVError Then
                        MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    ' Starting the measurement and minimizing only happen after a load without UPV
                    ' error.
                    If StartCheckBox.Checked Then Calib.StartSingleMeasurement()
                    If MinimizeCheckBox.Checked Then Me.WindowState = FormWindowState.Minimized
                Else
                    MessageBox.Show("Specified setup file does not exist." & vbNewLine & _
                                    "Open existing setup file and re-try!", "Load Setup", _
                                     MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Else
            ' Reached when the current filter string differs from the one recorded with the mobile
            ' input value. Nothing is loaded, and neither value is checked.
            MessageBox.Show("Calibration was done with different filter setting." & vbNewLine & _
                "Load matching mobile input calibration file " & vbNewLine & _
                "or perform mobile input (speech) calibration first!", "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Same checks and LoadSetup call as LoadUplinkSetup, but the setup file is chosen through a
    ''' dialog first and written to UplinkSetupTextBox. Cancelling the dialog loads nothing.
    ''' </summary>
    Private Sub BrowseUplinkSetup()
        Dim okFlag As Boolean = True
        Dim calfilter As String
        calfilter = String.Empty
        If GenFiltCheckBox.Checked Then calfilter = GenFiltTextBox.Text
        If calfilter = MobileInCalFilter Then
            If Not (MobileInCalValue < NaN) Then
                MessageBox.Show("Mobile input calibration value missing." & vbNewLine & _
                    " Perform mobile input calibration or uplink in/out calibration first" & vbNewLine & _
                    "or load mobile input calibration value!", "Load Setup for Uplink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                okFlag = False
            End If
            If Not (DecoderCalValue < NaN) Then
                MessageBox.Show("Decoder calibration value missing." & vbNewLine & _
                    " Perform decoder calibration or uplink in/out calibration first" & vbNewLine & _
                    "or load decoder calibration value!", "Load Setup for Uplink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                okFlag = False
            End If
            If okFlag = True Then
                With OpenFileDialog1
                    ' An empty or missing path makes the dialog start in the working directory; an
                    ' existing one is preselected.
                    If (UplinkSetupTextBox.Text <> String.Empty) And File.Exists(UplinkSetupTextBox.Text) Then .FileName = UplinkSetupTextBox.Text Else .InitialDirectory = WorkingDir
                    .Filter = "UPV Setup Files (*.set)|*.set"
                    If .ShowDialog() = DialogResult.OK Then
                        UplinkSetupTextBox.Text = .FileName
                        ' Processes pending window messages so the closed dialog and the new path
                        ' are painted before the LoadSetup call runs.
                        Application.DoEvents()
                        Calib.ResetUPVErrorInfo()
                        Calib.LoadSetup(SignalSources.Generator, SignalSources.CMUP532, MobileInCalValue, DecoderCalValue, UplinkSetupTextBox.Text, _
                        WavFileTextBox1.Text, dBFSUpDown1.Value(), calfilter, String.Empty, FSCheckBox1.Checked)
                        If Calib.UPVError Then
                            MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        If StartCheckBox.Checked Then Calib.StartSingleMeasurement()
                        If MinimizeCheckBox.Checked Then Me.WindowState = FormWindowState.Minimized
                    End If
                End With
            End If
        Else
            MessageBox.Show("Calibration was done with different filter setting." & vbNewLine & _
                "Load matching mobile input calibration file " & vbNewLine & _
                "or perform mobile input (speech) calibration first!", "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Downlink counterpart: it needs EncoderCalValue and MobileOutCalValue and reads only the
    ''' analyzer filter checkbox. There is no filter comparison on this path, so the two value
    ''' checks are the only guards.
    ''' </summary>
    Private Sub LoadDownlinkSetup()
        Dim okFlag As Boolean = True
        Dim calfilter As String
        calfilter = String.Empty
        If AnFiltCheckBox1.Checked Then calfilter = AnFiltTextBox1.Text
        If Not (EncoderCalValue < NaN) Then
            MessageBox.Show("Encoder calibration value missing." & vbNewLine & _
                " Perform encoder calibration or downlink in/out calibration first" & vbNewLine & _
                "or load encoder calibration value!", "Load Setup for Downlink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            okFlag = False
        End If
        ' Each missing value gets its own warning; okFlag then blocks the load if either failed.
        If Not (MobileOutCalValue < NaN) Then
            MessageBox.Show("Mobile output calibration value missing." & vbNewLine & _
                " Perform decoder calibration or downlink in/out calibration first" & vbNewLine & _
                "or load mobile output calibration value!", "Load Setup for Downlink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            okFlag = False
        End If
        If okFlag = True Then
            If File.Exists(DownlinkSetupTextBox.Text) Then
                Calib.ResetUPVErrorInfo()
                ' Mirrors the uplink call with the two SignalSources arguments swapped, the
                ' downlink wav box and level spinner, and the filter in the second filter slot
                ' instead of the first. FSCheckBox1 is shared by all three paths.
                Calib.LoadSetup(SignalSources.CMUP532, SignalSources.Generator, EncoderCalValue, MobileOutCalValue, DownlinkSetupTextBox.Text, _
                WavFileTextBox2.Text, dBFSUpDown2.Value(), String.Empty, calfilter, FSCheckBox1.Checked)
                If Calib.UPVError Then
                    MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                If StartCheckBox.Checked Then Calib.StartSingleMeasurement()
                If MinimizeCheckBox.Checked Then Me.WindowState = FormWindowState.Minimized
            Else
                MessageBox.Show("Specified setup file does not exist." & vbNewLine & _
                                "Open existing setup file and re-try!", "Load Setup", _
                                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dialog-driven variant of LoadDownlinkSetup with the same checks and the same LoadSetup call;
    ''' cancelling loads nothing.
    ''' </summary>
    Private Sub BrowseDownlinkSetup()
        Dim okFlag As Boolean = True
        Dim calfilter As String
        calfilter = String.Empty
        If AnFiltCheckBox1.Checked Then calfilter = AnFiltTextBox1.Text
        If Not (EncoderCalValue < NaN) Then
            MessageBox.Show("Encoder calibration value missing." & vbNewLine & _
                " Perform encoder calibration or downlink in/out calibration first" & vbNewLine & _
                "or load encoder calibration value!", "Load Setup for Downlink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            okFlag = False
        End If
        If Not (MobileOutCalValue < NaN) Then
            MessageBox.Show("Mobile output calibration value missing." & vbNewLine & _
                " Perform decoder calibration or downlink in/out calibration first" & vbNewLine & _
                "or load mobile output calibration value!", "Load Setup for Downlink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            okFlag = False
        End If
        If okFlag = True Then
            With OpenFileDialog1
                If (DownlinkSetupTextBox.Text <> String.Empty) And File.Exists(DownlinkSetupTextBox.Text) Then .FileName = DownlinkSetupTextBox.Text Else .InitialDirectory = WorkingDir
                .Filter = "UPV Setup Files (*.set)|*.set"
                If .ShowDialog() = DialogResult.OK Then
                    DownlinkSetupTextBox.Text = .FileName
                    ' Lets the form repaint the new path and the closed dialog before LoadSetup
                    ' runs.
                    Application.DoEvents()
                    Calib.ResetUPVErrorInfo()
                    Calib.LoadSetup(SignalSources.CMUP532, SignalSources.Generator, EncoderCalValue, MobileOutCalValue, DownlinkSetupTextBox.Text, _
                    WavFileTextBox2.Text, dBFSUpDown2.Value(), String.Empty, calfilter, FSCheckBox1.Checked)
                    If Calib.UPVError Then
                        MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    If StartCheckBox.Checked Then Calib.StartSingleMeasurement()
                    If MinimizeCheckBox.Checked Then Me.WindowState = FormWindowState.Minimized
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Passes SignalSources.Generator in both source slots, with MobileInCalValue and
    ''' MobileOutCalValue, and sends both filters. Only the generator filter is compared against
    ''' MobileInCalFilter; the analyzer filter is passed through unchecked.
    ''' </summary>
    Private Sub LoadNetworkLoopSetup()
        Dim okFlag As Boolean = True
        Dim gencalfilter As String
        Dim ancalfilter As String
        gencalfilter = String.Empty
        ancalfilter = String.Empty
        If GenFiltCheckBox.Checked Then gencalfilter = GenFiltTextBox.Text
        If AnFiltCheckBox1.Checked Then ancalfilter = AnFiltTextBox1.Text
        ' Same order as the uplink loader: filter match first, then both value checks, each with
        ' its own warning.
        If gencalfilter = MobileInCalFilter Then
            If Not (MobileInCalValue < NaN) Then
                MessageBox.Show("Mobile input calibration value missing." & vbNewLine & _
                    " Perform mobile input calibration or network loop in/out calibration first" & vbNewLine & _
                    "or load mobile input calibration value!", "Load Setup for Network Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                okFlag = False
            End If
            If Not (MobileOutCalValue < NaN) Then
                MessageBox.Show("Mobile output calibration value missing." & vbNewLine & _
                    " Perform decoder calibration or network loop in/out calibration first" & vbNewLine & _
                    "or load mobile output calibration value!", "Load Setup for Network Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                okFlag = False
            End If

            If okFlag = True Then
                ' The typed path is checked before loading, as in the other non-dialog loaders.
                If File.Exists(NetworkLoopSetupTextBox.Text) Then
                    Calib.ResetUPVErrorInfo()
                    ' Uses the third wav box and level spinner, so the network loop can have its
                    ' own level while sharing the wav file.
                    Calib.LoadSetup(SignalSources.Generator, SignalSources.Generator, MobileInCalValue, MobileOutCalValue, NetworkLoopSetupTextBox.Text, _
                        WavFileTextBox3.Text, dBFSUpDown3.Value(), gencalfilter, ancalfilter, FSCheckBox1.Checked)
                    If Calib.UPVError Then
                        MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    If StartCheckBox.Checked Then Calib.StartSingleMeasurement()
                    If MinimizeCheckBox.Checked Then Me.WindowState = FormWindowState.Minimized
                Else
                    MessageBox.Show("Specified setup file does not exist." & vbNewLine & _
                                    "Open existing setup file and re-try!", "Load Setup", _
                                     MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Else
            MessageBox.Show("Calibration was done with different filter setting." & vbNewLine & _
                "Load matching mobile input calibration file " & vbNewLine & _
                "or perform mobile input (speech) calibration first!", "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub


End Class
