' Runs the form's in/out calibrations and loads measurement setups that depend on their results.
' Calib does the instrument work, and the form keeps the results in shared fields. Each
' calibration method calls Calib.InOutCal or Calib.InOutSpeechCal on LoopCal.SET, copies the
' returned pair into two calibration fields, shows them in millivolts in text boxes and offers to
' save them through SaveFileDialog1; the uplink methods also offer to save the curve. Uplink fills
' MobileInCalValue and DecoderCalValue, downlink fills EncoderCalValue and MobileOutCalValue, and
' network loop fills MobileInCalValue and MobileOutCalValue. The setup loaders read these fields,
' so the matching calibrations or loaded values must come first. Each LoadSetup and calibration
' call is preceded by ResetUPVErrorInfo and followed by a UPVError check that shows the message
' and stops.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick a network loop setup file and loads it with both sources set to
    ''' Generator, passing MobileInCalValue and MobileOutCalValue as the calibration values. The
    ''' file dialog opens only after three checks pass: the generator filter matches the one
    ''' recorded with the mobile input calibration, and both mobile values are present. Those values
    ''' can come from NetworkLoopIOCalibration or from the uplink plus downlink calibrations.
    ''' </summary>
    Private Sub BrowseNetworkLoopSetup()
        Dim GenFilt, AnFilt As String
        ' Cleared by either missing-value check. Both checks always run, so the user can see two
        ' warnings before the method gives up.
        Dim NetworkLoopSetupOK As Boolean = True

        ' An empty string stands for "no filter" in both the match check and the LoadSetup call.
        GenFilt = String.Empty
        AnFilt = String.Empty

        ' A filter counts only when its check box is ticked. If the box is unticked, any text left
        ' in the box is ignored.
        If GenFiltCheckBox.Checked Then GenFilt = GenFiltTextBox.Text
        If AnFiltCheckBox1.Checked Then AnFilt = AnFiltTextBox1.Text

        ' The calibration methods store the generator filter they used in MobileInCalFilter, and
        ' only the current generator filter is compared with it. For example, a calibration run
        ' with the box unticked stored an empty string, so loading with the box ticked and any
        ' text in it fails here. The analyzer filter takes no part in the match.
        If GenFilt = MobileInCalFilter Then
            ' A value counts as present only when it compares below NaN; otherwise the user is
            ' warned and the load is blocked.
            If Not MobileInCalValue < NaN Then
                MessageBox.Show("Mobile input calibration value missing." & vbCrLf & _
                                " Perform mobile input calibration or network loop in/out calibration first" & vbCrLf & _
                                "or load mobile input calibration value!", _
                                "Load Setup for Network Loop", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                NetworkLoopSetupOK = False
            End If
            If Not MobileOutCalValue < NaN Then
                MessageBox.Show("Mobile output calibration value missing." & vbCrLf & _
                                " Perform decoder calibration or network loop in/out calibration first" & vbCrLf & _
                                "or load mobile output calibration value!", _
                                "Load Setup for Network Loop", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                NetworkLoopSetupOK = False
            End If
            ' The dialog is skipped entirely if either value was missing, so no setup is loaded
            ' with an absent calibration.
            If NetworkLoopSetupOK Then
                With OpenFileDialog1
                    ' VB's And evaluates both sides, so File.Exists also runs on an empty path and
                    ' returns False there. A path that still exists is preselected so the user can
                    ' confirm it with one click.
                    If NetworkLoopSetupTextBox.Text <> String.Empty And System.IO.File.Exists(NetworkLoopSetupTextBox.Text) Then
                        .FileName = NetworkLoopSetupTextBox.Text
                    Else
                        ' When FileName is set instead, InitialDirectory keeps whatever value
                        ' earlier uses of the shared dialog left.
                        .InitialDirectory = WorkingDir
                    End If
                    ' OpenFileDialog1 is shared with the mobile loop browse, so the filter is set
                    ' again before every show.
                    .Filter = "UPV Setup Files (*.set)|*.set"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        NetworkLoopSetupTextBox.Text = .FileName
                        ' Processes pending window messages so the closed dialog and the new path
                        ' are painted before LoadSetup runs.
                        Application.DoEvents()

                        ' Clears Calib's error state first, so the UPVError check below reflects
                        ' only this LoadSetup call.
                        Calib.ResetUPVErrorInfo()
                        ' Passes the calibration values, the WAV file and dBFS level from the
                        ' third set of controls, both filter strings and the FSCheckBox1 state to
                        ' Calib in one call.
                        Calib.LoadSetup(SignalSources.Generator, SignalSources.Generator, MobileInCalValue, MobileOutCalValue, NetworkLoopSetupTextBox.Text, WavFileTextBox3.Text, dBFSUpDown3.Value, GenFilt, AnFilt, FSCheckBox1.Checked)
                        ' On a UPV error, the message is shown and the method returns before any
                        ' measurement is started or the form is minimized.
                        If Calib.UPVError = True Then
                            MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        ' The measurement start and the minimize are both optional and happen only
                        ' after a successful load.
                        If StartCheckBox.Checked Then Calib.StartSingleMeasurement()
                        If MinimizeCheckBox.Checked Then WindowState = FormWindowState.Minimized
                    End If
                End With
            End If
        Else
            ' Reached only when the filters differ; neither calibration value is checked in that
            ' case.
            MessageBox.Show("Calibration was done with different filter setting." & vbCrLf & _
                            "Load matching mobile input calibration file " & vbCrLf & _
                            "or perform mobile input (speech) calibration first!", "Load Setup", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Loads the setup named in MobileLoopSetupTextBox without a dialog, with both sources set to
    ''' CMUP532 and the encoder and decoder calibrations as values. No filters are passed and no
    ''' filter match is required.
    ''' </summary>
    Private Sub LoadMobileLoopSetup()
        Dim MobileLoopSetupOK As Boolean = True

        ' Same presence test as the network loop check: a value that does not compare below NaN is
        ' treated as missing.
        If Not EncoderCalValue < NaN Then
            MessageBox.Show("Encoder calibration value missing." & vbCrLf & _
                            " Perform encoder calibration or mobile loop in/out calibration first" & vbCrLf & _
                            "or load encoder calibration value!", _
                            "Load Setup for Mobile Loop", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            MobileLoopSetupOK = False
        End If
        ' Runs even if the encoder value was missing, so both gaps are reported in one pass.
        If Not DecoderCalValue < NaN Then
            MessageBox.Show("Decoder calibration value missing." & vbCrLf & _
                            " Perform decoder calibration or mobile loop in/out calibration first" & vbCrLf & _
                            "or load decoder calibration value!", _
                            "Load Setup for Mobile Loop", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            MobileLoopSetupOK = False
        End If
        ' When a value is missing, the method ends after the warnings and the file path is never
        ' examined.
        If MobileLoopSetupOK = True Then
            ' A path typed or kept in the text box may point to a file that has since gone. This
            ' is the only guard, because no dialog validates the path here.
            If System.IO.File.Exists(MobileLoopSetupTextBox.Text) Then
                Calib.ResetUPVErrorInfo()
                ' Uses the WAV file and dBFS level from the fourth set of controls, which are
                ' separate from the network loop ones.
                Calib.LoadSetup(SignalSources.CMUP532, SignalSources.CMUP532, EncoderCalValue, DecoderCalValue, MobileLoopSetupTextBox.Text, WavFileTextBox4.Text, dBFSUpDown4.Value, String.Empty, String.Empty, FSCheckBox1.Checked)
                ' The Exit Sub only skips the end of the method; the Else branch already keeps
                ' start and minimize from running on error.
                If Calib.UPVError = True Then
                    MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    If StartCheckBox.Checked Then Calib.StartSingleMeasurement()
                    If MinimizeCheckBox.Checked Then WindowState = FormWindowState.Minimized
                End If
            Else
                ' The user is told to open an existing file, which BrowseMobileLoopSetup lets them
                ' do.
                MessageBox.Show("Specified setup file does not exist." & vbCrLf & _
                                "Open existing setup file and re-try!", _
                                "Load Setup", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dialog-based counterpart of LoadMobileLoopSetup. Once both values are present, it lets the
    ''' user choose the file and then performs the same LoadSetup call with the same arguments.
    ''' </summary>
    Private Sub BrowseMobileLoopSetup()
        ' Without both values LoadMobileLoopSetup only warns of the missing ones.
        If Not (EncoderCalValue < NaN And DecoderCalValue < NaN) Then
            LoadMobileLoopSetup()
            Exit Sub
        End If
        With OpenFileDialog1
            ' Preselects the current path only when that file still exists; otherwise the dialog
            ' starts in WorkingDir.
            If MobileLoopSetupTextBox.Text <> String.Empty And System.IO.File.Exists(MobileLoopSetupTextBox.Text) Then
                .FileName = MobileLoopSetupTextBox.Text
            Else
                .InitialDirectory = WorkingDir
            End If
            ' Set again on every use because OpenFileDialog1 is shared with the network loop
            ' browse.
            .Filter = "UPV Setup Files (*.set)|*.set"
            ' Cancelling leaves the text box and the loaded setup unchanged.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                MobileLoopSetupTextBox.Text = .FileName
                ' Lets the form repaint the new path before LoadSetup runs.
                Application.DoEvents()
                Calib.ResetUPVErrorInfo()
                ' These arguments must stay in step with the call in LoadMobileLoopSetup, since
                ' both load the same kind of setup.
                Calib.LoadSetup(SignalSources.CMUP532, SignalSources.CMUP532, EncoderCalValue, DecoderCalValue, MobileLoopSetupTextBox.Text, WavFileTextBox4.Text, dBFSUpDown4.Value, String.Empty, String.Empty, FSCheckBox1.Checked)
                If Calib.UPVError = True Then
                    MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If StartCheckBox.Checked Then Calib.StartSingleMeasurement()
                If MinimizeCheckBox.Checked Then WindowState = FormWindowState.Minimized
            End If
        End With
    End Sub

    ''' <summary>
    ''' Calibrates the uplink direction with Generator as the first source and CMUP532 as the
    ''' second. The result pair becomes MobileInCalValue and DecoderCalValue, and the generator
    ''' filter used is recorded for the network loop filter match. Afterwards it offers to save both
    ''' values and the in/out curve.
    ''' </summary>
    Private Sub UplinkIOCalibration()
        Dim GenFilt As String = String.Empty
        Dim AnFilt As String = String.Empty
        Dim Result As CMUCalFunctions.ValuePair

        ' Cancelling here returns before any instrument call or field change.
        If MessageBox.Show("Do not use this function with coupling via loudspeaker or artificial mouth!" & vbCrLf & _
                           "The speaker may be damaged by overload!" & vbCrLf & _
                           "Click 'Ok' to continue or 'Cancel' to abort!", _
                           "Warning", _
                           MessageBoxButtons.OKCancel, _
                           MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
            ' Only the generator filter is read. AnFilt stays empty, so uplink calibration never
            ' applies an analyzer filter.
            If GenFiltCheckBox.Checked Then GenFilt = GenFiltTextBox.Text

            ' The user must set the codec by hand. The call goes on as soon as the box is closed.
            MessageBox.Show("Set CMU speech codec to 'Handset Low'!", "Uplink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Resets Calib's error state so the following check covers only this calibration run.
            Calib.ResetUPVErrorInfo()
            ' All runs use LoopCal.SET from WorkingDir.
            Result = Calib.InOutCal(WorkingDir & "\LoopCal.SET", SignalSources.Generator, SignalSources.CMUP532, GenFilt, AnFilt)
            ' On error, the stored calibration values and text boxes keep their previous contents.
            If Calib.UPVError = True Then
                MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Both values must pass; if either fails, the old calibration values stay and only a
            ' warning is shown.
            If Result.AValue < NaN And Result.BValue < NaN Then
                MobileInCalValue = Result.AValue
                ' Records the filter together with the value. BrowseNetworkLoopSetup later refuses
                ' to load unless the current generator filter equals this string.
                MobileInCalFilter = GenFilt
                ' Displays the value in millivolts. For example, 0.12345 becomes "123.45 mV", and
                ' 0.0004 becomes ".4 mV" because the # format has no leading zero.
                MessageBox.Show("FS peak mobile input voltage = " & (1000 * MobileInCalValue).ToString("#.## mV"), _
                                "Mobile Input Calibration", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")

                ' The second value of the uplink pair is the decoder output, not a mobile output
                ' value.
                DecoderCalValue = Result.BValue
                MessageBox.Show("FS peak decoder output voltage = " & (1000 * DecoderCalValue).ToString("#.## mV"), _
                                "DecoderCalibration", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                DecoderCalValueTextBox1.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox2.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox3.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                ' Lets the text boxes repaint before the first save dialog appears.
                Application.DoEvents()

                'Storing mobile input calibration:
                With SaveFileDialog1
                    ' SaveFileDialog1 is reused three times in a row, so title, folder and filter
                    ' are set before each show.
                    .Title = "Save Mobile Input Calibration"
                    .InitialDirectory = WorkingDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Only the mobile input file records the generator filter. This lets a
                        ' later load of the file restore the filter that the network loop check
                        ' compares against.
                        StoreCalFile(.FileName, MobileInCalValue, "mobile_in", GenFilt)
                        MobileInCalFileTextBox1.Text = .FileName
                        MobileInCalFileTextBox2.Text = .FileName
                    Else
                        ' Cancelling clears the file name shown, but the value just measured stays
                        ' in MobileInCalValue.
                        MobileInCalFileTextBox1.Text = ""
                        MobileInCalFileTextBox2.Text = ""
                    End If
                End With
                'Storing decoder calibration:
                With SaveFileDialog1
                    .Title = "Save Decoder Calibration"
                    .InitialDirectory = WorkingDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The decoder file is written without a filter argument.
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

                'Storing in/out-curve:
                With SaveFileDialog1
                    ' The curve is offered last, after both calibration files.
                    .Title = "Save In/Out-Curve"
                    .InitialDirectory = WorkingDir
                    .Filter = "Comma Separated Files (*.csv)|*.csv"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Writes the X and Y curve values that Calib holds after the run.
                        StoreCurve(.FileName, Calib.IOCurveXValues, Calib.IOCurveYValues)
                    End If
                End With
            Else
                ' Reached when either returned value fails the below-NaN test without a UPV error
                ' being reported.
                MessageBox.Show("Calibration not successful.", "Uplink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Identical in flow, fields and save steps to UplinkIOCalibration, except that the measurement
    ''' goes through Calib.InOutSpeechCal. Any change to one method's storing or display steps
    ''' likely belongs in both.
    ''' </summary>
    Private Sub UplinkIOSpeechCalibration()
        Dim GenFilt As String = String.Empty
        Dim AnFilt As String = String.Empty
        Dim Result As CMUCalFunctions.ValuePair

        If MessageBox.Show("Do not use this function with coupling via loudspeaker or artificial mouth!" & vbCrLf & _
                           "The speaker may be damaged by overload!" & vbCrLf & _
                           "Click 'Ok' to continue or 'Cancel' to abort!", _
                           "Warning", _
                           MessageBoxButtons.OKCancel, _
                           MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
            If GenFiltCheckBox.Checked Then GenFilt = GenFiltTextBox.Text

            MessageBox.Show("Set CMU speech codec to 'Handset Low'!", "Uplink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Calib.ResetUPVErrorInfo()
            ' The only call that differs from UplinkIOCalibration: the same setup file, sources
            ' and filters go to the speech variant.
            Result = Calib.InOutSpeechCal(WorkingDir & "\LoopCal.SET", SignalSources.Generator, SignalSources.CMUP532, GenFilt, AnFilt)
            If Calib.UPVError = True Then
                MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Same acceptance rule as the plain uplink run: both values must compare below NaN
            ' before anything is overwritten.
            If Result.AValue < NaN And Result.BValue < NaN Then
                MobileInCalValue = Result.AValue
                ' Keeps MobileInCalFilter in step with the speech-based value, so the network loop
                ' filter match still applies.
                MobileInCalFilter = GenFilt
                MessageBox.Show("FS peak mobile input voltage = " & (1000 * MobileInCalValue).ToString("#.## mV"), _
                                "Mobile Input Calibration", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")

                DecoderCalValue = Result.BValue
                MessageBox.Show("FS peak decoder output voltage = " & (1000 * DecoderCalValue).ToString("#.## mV"), _
                                "DecoderCalibration", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                DecoderCalValueTextBox1.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox2.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox3.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                Application.DoEvents()

                'Storing mobile input calibration:
                With SaveFileDialog1
                    .Title = "Save Mobile Input Calibration"
                    .InitialDirectory = WorkingDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        StoreCalFile(.FileName, MobileInCalValue, "mobile_in", GenFilt)
                        MobileInCalFileTextBox1.Text = .FileName
                        MobileInCalFileTextBox2.Text = .FileName
                    Else
                        MobileInCalFileTextBox1.Text = ""
                        MobileInCalFileTextBox2.Text = ""
                    End If
                End With
                'Storing decoder calibration:
                With SaveFileDialog1
                    .Title = "Save Decoder Calibration"
                    .InitialDirectory = WorkingDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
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

                'Storing in/out-curve:
                With SaveFileDialog1
                    .Title = "Save In/Out-Curve"
                    .InitialDirectory = WorkingDir
                    .Filter = "Comma Separated Files (*.csv)|*.csv"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        StoreCurve(.FileName, Calib.IOCurveXValues, Calib.IOCurveYValues)
                    End If
                End With
            Else
                MessageBox.Show("Calibration not successful.", "Uplink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calibrates the downlink direction with CMUP532 as the first source and Generator as the
    ''' second. The pair becomes EncoderCalValue and MobileOutCalValue. There is no speaker-overload
    ''' prompt, no curve is saved and MobileInCalFilter is left untouched.
    ''' </summary>
    Private Sub DownlinkIOCalibration()
        Dim Result As CMUCalFunctions.ValuePair
        Dim AnFilt As String = String.Empty

        ' Only the analyzer filter is read. The generator filter is always passed as an empty
        ' string in the call below.
        If AnFiltCheckBox1.Checked Then AnFilt = AnFiltTextBox1.Text

        MessageBox.Show("Set CMU speech codec to 'Handset Low'!", "Downlink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Calib.ResetUPVErrorInfo()
        ' The source order is the reverse of the uplink call, which swaps the roles of the two
        ' returned values.
        Result = Calib.InOutCal(WorkingDir & "\LoopCal.SET", SignalSources.CMUP532, SignalSources.Generator, String.Empty, AnFilt)
        If Calib.UPVError = True Then
            MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' If either value fails, EncoderCalValue and MobileOutCalValue keep their earlier
        ' contents.
        If Result.AValue < NaN And Result.BValue < NaN Then
            ' Together with DecoderCalValue from an uplink run, this value enables the mobile loop
            ' setup.
            EncoderCalValue = Result.AValue
            MessageBox.Show("FS peak encoder input voltage = " & (1000 * EncoderCalValue).ToString("#.## mV"), _
                            "EncoderCalibration", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            EncoderCalValueTextBox1.Text = (1000 * EncoderCalValue).ToString("#.## mV")
            EncoderCalValueTextBox2.Text = (1000 * EncoderCalValue).ToString("#.## mV")

            ' Together with MobileInCalValue from an uplink or network loop run, this value
            ' enables the network loop setup.
            MobileOutCalValue = Result.BValue
            MessageBox.Show("Maximum peak mobile output voltage = " & (1000 * MobileOutCalValue).ToString("#.## mV"), _
                            "Encoder Calibration", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            MobileOutCalValueTextBox1.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            MobileOutCalValueTextBox2.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            Application.DoEvents()

            'Storing encoder calibration:
            With SaveFileDialog1
                .Title = "Save Encoder Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Encoder and mobile output files are written without a filter argument.
                    StoreCalFile(.FileName, EncoderCalValue, "encoder")
                    EncoderCalFileTextBox1.Text = .FileName
                    EncoderCalFileTextBox2.Text = .FileName
                Else
                    ' Cancelling clears only the displayed file name; the measured value stays in
                    ' use.
                    EncoderCalFileTextBox1.Text = ""
                    EncoderCalFileTextBox2.Text = ""
                End If
            End With
            'Storing mobile output calibration:
            With SaveFileDialog1
                .Title = "Save Mobile Output Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    StoreCalFile(.FileName, MobileOutCalValue, "mobile_out")
                    MobileOutCalFileTextBox1.Text = .FileName
                    MobileOutCalFileTextBox2.Text = .FileName
                Else
                    MobileOutCalFileTextBox1.Text = ""
                    MobileOutCalFileTextBox2.Text = ""
                End If
            End With
        Else
            ' Same warning path as the uplink methods, reached when either value fails the
            ' below-NaN test.
            MessageBox.Show("Calibration not successful.", "Downlink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors DownlinkIOCalibration step for step but measures through Calib.InOutSpeechCal, so
    ''' the two methods should be changed together.
    ''' </summary>
    Private Sub DownlinkIOSpeechCalibration()
        Dim Result As CMUCalFunctions.ValuePair
        Dim AnFilt As String = String.Empty

        If AnFiltCheckBox1.Checked Then AnFilt = AnFiltTextBox1.Text

        MessageBox.Show("Set CMU speech codec to 'Handset Low'!", "Downlink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Calib.ResetUPVErrorInfo()
        ' Same setup file, source order and filters as the plain downlink call; only the speech
        ' variant differs.
        Result = Calib.InOutSpeechCal(WorkingDir & "\LoopCal.SET", SignalSources.CMUP532, SignalSources.Generator, String.Empty, AnFilt)
        If Calib.UPVError = True Then
            MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Result.AValue < NaN And Result.BValue < NaN Then
            EncoderCalValue = Result.AValue
            MessageBox.Show("FS peak encoder input voltage = " & (1000 * EncoderCalValue).ToString("#.## mV"), _
                            "EncoderCalibration", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            EncoderCalValueTextBox1.Text = (1000 * EncoderCalValue).ToString("#.## mV")
            EncoderCalValueTextBox2.Text = (1000 * EncoderCalValue).ToString("#.## mV")

            MobileOutCalValue = Result.BValue
            MessageBox.Show("Maximum peak mobile output voltage = " & (1000 * MobileOutCalValue).ToString("#.## mV"), _
                            "Encoder Calibration", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            MobileOutCalValueTextBox1.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            MobileOutCalValueTextBox2.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            Application.DoEvents()

            'Storing encoder calibration:
            With SaveFileDialog1
                .Title = "Save Encoder Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    StoreCalFile(.FileName, EncoderCalValue, "encoder")
                    EncoderCalFileTextBox1.Text = .FileName
                    EncoderCalFileTextBox2.Text = .FileName
                Else
                    EncoderCalFileTextBox1.Text = ""
                    EncoderCalFileTextBox2.Text = ""
                End If
            End With
            'Storing mobile output calibration:
            With SaveFileDialog1
                .Title = "Save Mobile Output Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    StoreCalFile(.FileName, MobileOutCalValue, "mobile_out")
                    MobileOutCalFileTextBox1.Text = .FileName
                    MobileOutCalFileTextBox2.Text = .FileName
                Else
                    MobileOutCalFileTextBox1.Text = ""
                    MobileOutCalFileTextBox2.Text = ""
                End If
            End With
        Else
            MessageBox.Show("Calibration not successful.", "Downlink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Calibrates the network loop with Generator as both sources and both filters as ticked. The
    ''' pair becomes MobileInCalValue and MobileOutCalValue, which are exactly the two values
    ''' BrowseNetworkLoopSetup requires. No speaker prompt is shown and no curve is saved.
    ''' </summary>
    Private Sub NetworkLoopIOCalibration()
        Dim GenFilt As String = String.Empty
        Dim AnFilt As String = String.Empty
        Dim Result As CMUCalFunctions.ValuePair

        ' Both filters apply here, unlike the uplink (generator only) and downlink (analyzer only)
        ' runs.
        If GenFiltCheckBox.Checked Then GenFilt = GenFiltTextBox.Text
        If AnFiltCheckBox1.Checked Then AnFilt = AnFiltTextBox1.Text

        ' This run asks for a different codec setting than the uplink and downlink calibrations.
        MessageBox.Show("Set CMU speech codec to 'Loopback'!", "Network Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Calib.ResetUPVErrorInfo()
        ' Using Generator for both sources makes the result comparable to a network loop setup,
        ' which BrowseNetworkLoopSetup also loads with Generator for both sources.
        Result = Calib.InOutCal(WorkingDir & "\LoopCal.SET", SignalSources.Generator, SignalSources.Generator, GenFilt, AnFilt)
        If Calib.UPVError = True Then
            MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Both values must compare below NaN; otherwise nothing is overwritten and a warning is
        ' shown.
        If Result.AValue < NaN And Result.BValue < NaN Then
            MobileInCalValue = Result.AValue
            ' Records the generator filter used, so a network loop setup loaded later must use the
            ' same filter.
            MobileInCalFilter = GenFilt
            MessageBox.Show("FS peak mobile input voltage = " & (1000 * MobileInCalValue).ToString("#.## mV"), _
                            "Mobile Input Calibration", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
            MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")

            ' Fills the mobile output value directly, so a downlink run is not needed before
            ' loading a network loop setup.
            MobileOutCalValue = Result.BValue
            MessageBox.Show("Maximum peak mobile output voltage = " & (1000 * MobileOutCalValue).ToString("#.## mV"), _
                            "Encoder Calibration", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            MobileOutCalValueTextBox1.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            MobileOutCalValueTextBox2.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            Application.DoEvents()

            'Storing mobile input calibration:
            With SaveFileDialog1
                .Title = "Save Mobile Input Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' As in the uplink runs, the mobile input file records the generator filter
                    ' with the value.
                    StoreCalFile(.FileName, MobileInCalValue, "mobile_in", GenFilt)
                    MobileInCalFileTextBox1.Text = .FileName
                    MobileInCalFileTextBox2.Text = .FileName
                Else
                    MobileInCalFileTextBox1.Text = ""
                    MobileInCalFileTextBox2.Text = ""
                End If
            End With
            'Storing mobile output calibration:
            With SaveFileDialog1
                .Title = "Save Mobile Output Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The mobile output file records no filter.
                    StoreCalFile(.FileName, MobileOutCalValue, "mobile_out")
                    MobileOutCalFileTextBox1.Text = .FileName
                    MobileOutCalFileTextBox2.Text = .FileName
                Else
                    MobileOutCalFileTextBox1.Text = ""
                    MobileOutCalFileTextBox2.Text = ""
                End If
            End With
        Else
            ' Reached when either returned value fails the below-NaN test without a UPV error
            ' being reported.
            MessageBox.Show("Calibration not successful.", "Network Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

End Class
