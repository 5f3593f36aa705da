' Runs the calibration routines and connects this form's buttons, check boxes and spin boxes to
' the routines that do the work. Each loop calibration follows the same sequence. It tells the
' operator which codec mode to set, resets Calib's error info and runs a Calib measurement against
' a setup file in WorkingDir. On success it stores the two returned levels in the form's
' calibration fields, shows them in mV in every matching text box, and offers to save each one
' through SaveFileDialog1 and StoreCalFile. DecoderCalValue is shared state: MISpeechCalibration
' runs only once it holds a measured value, and ClearButton resets it and the other three values
' to NaN. Paired controls are kept equal by handlers that copy values to each other and stop once
' the values match.
Option Strict On

Imports System.IO
Imports System.Text
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits Form

#Region " Calibration methods "

    ''' <summary>
    ''' Measures the mobile input and mobile output levels in one pass, using the generator as both
    ''' signal sources. The A value becomes MobileInCalValue and the B value becomes
    ''' MobileOutCalValue, and each can then be saved to its own .ccl file.
    ''' </summary>
    Private Sub NetworkLoopIOSpeechCalibration()
        ' Each filter path is used only when its check box is ticked; an unticked box passes
        ' String.Empty to the calibration.
        Dim GenFilters, AnFilters As String
        GenFilters = String.Empty : AnFilters = String.Empty
        If GenFiltCheckBox.Checked Then GenFilters = GenFiltTextBox.Text
        If AnFiltCheckBox1.Checked Then AnFilters = AnFiltTextBox1.Text
        MessageBox.Show("Set CMU speech codec to 'Loopback'!", "Network Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' The error info is cleared first so that the UPVError test below reflects only this
        ' measurement.
        Calib.ResetUPVErrorInfo()
        Dim Levels As CMUCalFunctions.ValuePair = Calib.InOutSpeechCal(WorkingDir & "\LoopCal.SET", SignalSources.Generator, SignalSources.Generator, GenFilters, AnFilters)
        ' The error is checked before the levels are looked at, and it ends the routine without
        ' changing any stored value.
        If Calib.UPVError Then
            MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' A level counts as measured only if it lies below NaN, the same value ClearButton stores
        ' to mark a calibration as unset. Both levels must pass, or neither is kept.
        If Levels.AValue < NaN And Levels.BValue < NaN Then
            MobileInCalValue = Levels.AValue
            ' The generator filter string is kept next to the value and written into the input
            ' calibration file, so a later load can tell which filter the level was measured with.
            MobileInCalFilter = GenFilters
            ' The "#.## mV" format drops a leading zero. For example, 0.0123456 V shows as "12.35
            ' mV", but 0.0005 V shows as ".5 mV".
            MessageBox.Show("FS peak mobile input voltage = " & (1000 * MobileInCalValue).ToString("#.## mV"), "Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
            MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")
            MobileOutCalValue = Levels.BValue
            MessageBox.Show("Maximum peak mobile output voltage = " & (1000 * MobileOutCalValue).ToString("#.## mV"), "Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            MobileOutCalValueTextBox1.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            MobileOutCalValueTextBox2.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            ' Pending paint messages are processed so the new text box values are drawn before the
            ' modal save dialog blocks the UI.
            Application.DoEvents()
            ' The input file is offered first and the output file second. Both dialogs reuse
            ' SaveFileDialog1, so its title, folder and filter are set again each time.
            With SaveFileDialog1
                .Title = "Save Mobile Input Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = DialogResult.OK Then
                    ' Only the input calibration file receives the filter string; the output file
                    ' below is stored without one.
                    StoreCalFile(.FileName, MobileInCalValue, "mobile_in", GenFilters)
                    MobileInCalFileTextBox1.Text = .FileName
                    MobileInCalFileTextBox2.Text = .FileName
                Else
                    ' Cancelling clears only the file name boxes. The measured value stays in
                    ' MobileInCalValue and in its value text boxes.
                    MobileInCalFileTextBox1.Text = "" 'cancel
                    MobileInCalFileTextBox2.Text = ""
                End If
            End With
            With SaveFileDialog1
                .Title = "Save Mobile Output Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = DialogResult.OK Then
                    StoreCalFile(.FileName, MobileOutCalValue, "mobile_out")
                    MobileOutCalFileTextBox1.Text = .FileName
                    MobileOutCalFileTextBox2.Text = .FileName
                Else
                    MobileOutCalFileTextBox1.Text = "" 'cancel
                    MobileOutCalFileTextBox2.Text = ""
                End If
            End With
        Else
            ' This warning is reached when the measurement ran without an error flag but one or
            ' both levels were not below NaN. Nothing is stored in that case.
            MessageBox.Show("Calibration not successful.", "Network Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Calibrates the encoder input and decoder output using CMUP532 as both sources and no
    ''' filters. Unlike the speech variant below, it calls Calib.InOutCal. The A level becomes
    ''' EncoderCalValue and the B level becomes DecoderCalValue.
    ''' </summary>
    Private Sub MobileLoopIOCalibration()
        MessageBox.Show("Set CMU speech codec to 'Codec Cal.'!", "Mobile Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Calib.ResetUPVErrorInfo()
        Dim Levels As CMUCalFunctions.ValuePair = Calib.InOutCal(WorkingDir & "\LoopCal.SET", SignalSources.CMUP532, SignalSources.CMUP532, String.Empty, String.Empty)
        If Calib.UPVError Then
            MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Both levels must lie below NaN, the unset marker, before either field is overwritten.
        If Levels.AValue < NaN And Levels.BValue < NaN Then
            EncoderCalValue = Levels.AValue
            MessageBox.Show("FS peak encoder input voltage = " & (1000 * EncoderCalValue).ToString("#.## mV"), "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            EncoderCalValueTextBox1.Text = (1000 * EncoderCalValue).ToString("#.## mV")
            EncoderCalValueTextBox2.Text = (1000 * EncoderCalValue).ToString("#.## mV")
            ' DecoderCalValue also gates MISpeechCalibration, so a successful run here enables
            ' that routine.
            DecoderCalValue = Levels.BValue
            MessageBox.Show("FS peak decoder output voltage = " & (1000 * DecoderCalValue).ToString("#.## mV"), "DecoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            DecoderCalValueTextBox1.Text = (1000 * DecoderCalValue).ToString("#.## mV")
            DecoderCalValueTextBox2.Text = (1000 * DecoderCalValue).ToString("#.## mV")
            ' The decoder value appears in three text boxes, against two for the encoder, so all
            ' three are written here and cleared together on cancel.
            DecoderCalValueTextBox3.Text = (1000 * DecoderCalValue).ToString("#.## mV")
            Application.DoEvents()
            With SaveFileDialog1
                .Title = "Save Encoder Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = DialogResult.OK Then
                    ' The encoder file is offered before the decoder file. Neither file carries a
                    ' filter string, because this calibration runs without filters.
                    StoreCalFile(.FileName, EncoderCalValue, "encoder")
                    EncoderCalFileTextBox1.Text = .FileName
                    EncoderCalFileTextBox2.Text = .FileName
                Else
                    EncoderCalFileTextBox1.Text = "" 'cancel
                    EncoderCalFileTextBox2.Text = ""
                End If
            End With
            With SaveFileDialog1
                .Title = "Save Decoder Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = DialogResult.OK Then
                    StoreCalFile(.FileName, DecoderCalValue, "decoder")
                    DecoderCalFileTextBox1.Text = .FileName
                    DecoderCalFileTextBox2.Text = .FileName
                    DecoderCalFileTextBox3.Text = .FileName
                Else
                    ' Cancelling leaves DecoderCalValue in memory, so MISpeechCalibration can
                    ' still use it even though no file name is shown.
                    DecoderCalFileTextBox1.Text = "" 'cancel
                    DecoderCalFileTextBox2.Text = ""
                    DecoderCalFileTextBox3.Text = ""
                End If
            End With
        Else
            MessageBox.Show("Calibration not successful.", "Mobile Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Same flow and same field updates as MobileLoopIOCalibration, except that it measures through
    ''' Calib.InOutSpeechCal. Either routine can therefore supply the DecoderCalValue that
    ''' MISpeechCalibration requires.
    ''' </summary>
    Private Sub MobileLoopIOSpeechCalibration()
        MessageBox.Show("Set CMU speech codec to 'Codec Cal.'!", "Mobile Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Calib.ResetUPVErrorInfo()
        ' The sources and empty filter arguments match the non-speech mobile loop call; only the
        ' Calib method differs.
        Dim Levels As CMUCalFunctions.ValuePair = Calib.InOutSpeechCal(WorkingDir & "\LoopCal.SET", SignalSources.CMUP532, SignalSources.CMUP532, String.Empty, String.Empty)
        If Calib.UPVError Then
            MessageBox.Show(Calib.UPVErrorMessage, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Levels.AValue < NaN And Levels.BValue < NaN Then
            EncoderCalValue = Levels.AValue
            MessageBox.Show("FS peak encoder input voltage = " & (1000 * EncoderCalValue).ToString("#.## mV"), "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            EncoderCalValueTextBox1.Text = (1000 * EncoderCalValue).ToString("#.## mV")
            EncoderCalValueTextBox2.Text = (1000 * EncoderCalValue).ToString("#.## mV")
            DecoderCalValue = Levels.BValue
            MessageBox.Show("FS peak decoder output voltage = " & (1000 * DecoderCalValue).ToString("#.## mV"), "DecoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            DecoderCalValueTextBox1.Text = (1000 * DecoderCalValue).ToString("#.## mV")
            DecoderCalValueTextBox2.Text = (1000 * DecoderCalValue).ToString("#.## mV")
            DecoderCalValueTextBox3.Text = (1000 * DecoderCalValue).ToString("#.## mV")
            Application.DoEvents()
            With SaveFileDialog1
                .Title = "Save Encoder Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = DialogResult.OK Then
                    StoreCalFile(.FileName, EncoderCalValue, "encoder")
                    EncoderCalFileTextBox1.Text = .FileName
                    EncoderCalFileTextBox2.Text = .FileName
                Else
                    EncoderCalFileTextBox1.Text = "" 'cancel
                    EncoderCalFileTextBox2.Text = ""
                End If
            End With
            With SaveFileDialog1
                .Title = "Save Decoder Calibration"
                .InitialDirectory = WorkingDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog = DialogResult.OK Then
                    StoreCalFile(.FileName, DecoderCalValue, "decoder")
                    DecoderCalFileTextBox1.Text = .FileName
                    DecoderCalFileTextBox2.Text = .FileName
                    DecoderCalFileTextBox3.Text = .FileName
                Else
                    DecoderCalFileTextBox1.Text = "" 'cancel
                    DecoderCalFileTextBox2.Text = ""
                    DecoderCalFileTextBox3.Text = ""
                End If
            End With
        Else
            MessageBox.Show("Calibration not successful.", "Mobile Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub


#End Region

#Region " Dialog methods "

    ''' <summary>
    ''' Reads a text file line by line and shows its contents in a message box under the given
    ''' caption. It always uses file number 4 with the legacy VB file functions.
    ''' </summary>
    Private Sub ShowInstructions(ByVal CaptionText As String, ByVal TextFileName As String)
        Dim Text, Line As String
        Try
            ' If the file is missing, Text is never assigned, so the box is shown with no body
            ' text.
            If File.Exists(TextFileName) Then
                FileOpen(4, TextFileName, OpenMode.Input)
                ' The first line is read outside the loop so that lines are joined without a
                ' trailing newline. For example, lines "A" and "B" become "A" & NewLine & "B".
                Text = LineInput(4)
                While Not EOF(4)
                    Line = LineInput(4)
                    Text &= ControlChars.NewLine & Line
                End While
                FileClose(4)
            End If
            MessageBox.Show(Text, CaptionText)
        Catch ex As Exception
            FileClose(4)
        End Try
    End Sub

    ''' <summary>
    ''' Measures the mobile input level with a speech signal. It needs a decoder calibration first,
    ''' because DecoderCalValue is passed to Calib.MobileInputSpeechCal. If DecoderCalValue is still
    ''' NaN, the routine returns without any message.
    ''' </summary>
    Private Sub MISpeechCalibration()
        Dim GenFilters As String = String.Empty
        If GenFiltCheckBox.Checked Then GenFilters = GenFiltTextBox.Text
        ' The decoder value must lie below NaN, the unset marker used by ClearButton; otherwise
        ' nothing is shown or measured.
        If DecoderCalValue < NaN Then
            MessageBox.Show("GSM: Set 'Bit Stream' to 'Speechcod./Handset Low'!" & vbNewLine & _
                            "UMTS: Set 'Voice Settings' to 'Speechcodec Low'!" & vbNewLine & _
                            "cdma2000: Set 'Voice Coder' to '8k Enhanced (Low)'!", "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' RadioButton26's state is passed straight through as the last argument, together with
            ' the optional generator filter.
            Dim MobileInCalValue_loc As Double = Calib.MobileInputSpeechCal(WorkingDir & "\PESQ_Uplink.SET", DecoderCalValue, GenFilters, RadioButton26.Checked)
            ' Results of 3.0E+38 or more are treated as failure and silently discarded. Unlike the
            ' loop calibrations, this path does not reset or test Calib's error info.
            If MobileInCalValue_loc < 3.0E+38 Then
                MobileInCalValue = MobileInCalValue_loc
                MobileInCalFilter = GenFilters
                MessageBox.Show("FS peak mobile input voltage = " & (1000 * MobileInCalValue).ToString("#.## mV"), "Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                With SaveFileDialog1
                    .Title = "Save Mobile Input Calibration"
                    .InitialDirectory = WorkingDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog = DialogResult.OK Then
                        ' As in the network loop routine, the filter string is saved with the
                        ' mobile input value.
                        StoreCalFile(.FileName, MobileInCalValue, "mobile_in", GenFilters)
                        MobileInCalFileTextBox1.Text = .FileName
                        MobileInCalFileTextBox2.Text = .FileName
                    Else
                        MobileInCalFileTextBox1.Text = "" 'cancel
                        MobileInCalFileTextBox2.Text = ""
                    End If
                End With

            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a generator filter file and writes the chosen path to both generator
    ''' filter text boxes. If the current path exists, the dialog opens on it; otherwise it starts
    ''' in WorkingDir.
    ''' </summary>
    Private Sub GenFiltBrowse()
        With OpenFileDialog1
            If File.Exists(GenFiltTextBox.Text) Then
                .FileName = GenFiltTextBox.Text
            Else
                .InitialDirectory = WorkingDir
            End If
            .Filter = "UPV Filter Files (*.npz;*.xpz;*.coe)|*.npz;*.xpz;*.coe"
            ' On cancel the text boxes keep their old path, which may be empty.
            If .ShowDialog = DialogResult.OK Then
                GenFiltTextBox.Text = .FileName
                GenFiltTextBox1.Text = .FileName
                Application.DoEvents()
            End If
        End With
        ' Both assignments belong to the single-line If. An empty path unticks both generator
        ' filter boxes, so a filter cannot stay enabled without a file. Unticking also raises
        ' GenFiltCheckBox's CheckedChanged handler.
        If GenFiltTextBox.Text = String.Empty Then GenFiltCheckBox.Checked = False : GenFiltCheckBox1.Checked = False
    End Sub
    ''' <summary>
    ''' Same pattern as GenFiltBrowse for the analyzer filter. The chosen path goes to
    ''' AnFiltTextBox1 and AnFiltTextBox2, and an empty path unticks both analyzer check boxes.
    ''' </summary>
    Private Sub AnFiltBrowse()
        With OpenFileDialog1
            If File.Exists(AnFiltTextBox1.Text) Then
                .FileName = AnFiltTextBox1.Text
            Else
                .InitialDirectory = WorkingDir
            End If
            .Filter = "UPV Filter Files (*.npz;*.xpz;*.coe)|*.npz;*.xpz;*.coe"
            If .ShowDialog = DialogResult.OK Then
                AnFiltTextBox1.Text = .FileName
                AnFiltTextBox2.Text = .FileName
                Application.DoEvents()
            End If
        End With
        If AnFiltTextBox1.Text = String.Empty Then AnFiltCheckBox1.Checked = False : AnFiltCheckBox2.Checked = False
    End Sub

#End Region

#Region " Set-up listing methods "

    ''' <summary>
    ''' Each call creates a new PictureViewer for the given image, so repeated clicks open separate
    ''' viewers.
    ''' </summary>
    Private Sub ShowSchematic(ByVal CaptionText As String, ByVal PictureFileName As String)
        Dim V As New PictureViewer(CaptionText, PictureFileName)
        V.Show()
    End Sub

#End Region

#Region " Event handlers "

    ''' <summary>
    ''' Numbered copies of a button all call one shared routine, so behavior changes belong in that
    ''' routine rather than in these handlers.
    ''' </summary>
    Private Sub DecoderCalBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalBrowseButton1.Click
        DecoderCalBrowse()
    End Sub

    Private Sub DecoderCalBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalBrowseButton2.Click
        DecoderCalBrowse()
    End Sub

    Private Sub EncoderCalBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncoderCalBrowseButton1.Click
        EncoderCalBrowse()
    End Sub

    Private Sub DecoderCalBrowseButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalBrowseButton3.Click
        DecoderCalBrowse()
    End Sub

    Private Sub MobileInCalBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileInCalBrowseButton1.Click
        MobileInCalBrowse()
    End Sub

    Private Sub MobileInCalBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileInCalBrowseButton2.Click
        MobileInCalBrowse()
    End Sub

    Private Sub MobileOutCalBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileOutCalBrowseButton1.Click
        MobileOutCalBrowse()
    End Sub

    Private Sub MobileOutCalBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileOutCalBrowseButton2.Click
        MobileOutCalBrowse()
    End Sub

    Private Sub EncoderCalBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncoderCalBrowseButton2.Click
        EncoderCalBrowse()
    End Sub

    ''' <summary>
    ''' Schematics and instruction texts are read from ProgramDir, while calibration and setup files
    ''' live under WorkingDir.
    ''' </summary>
    Private Sub ShowUplinkSchematicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowUplinkSchematicButton.Click
        ShowSchematic("Uplink Measurement", ProgramDir & "\uplink.gif")
    End Sub

    Private Sub ShowUplinkInstructionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowUplinkInstructionsButton.Click
        ShowInstructions("Uplink Measurement", ProgramDir & "\uplink.txt")
    End Sub

    Private Sub ShowDownlinkSchematicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowDownlinkSchematicButton.Click
        ShowSchematic("Downlink Measurement", ProgramDir & "\downlink.gif")
    End Sub

    Private Sub ShowDownlinkInstructionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowDownlinkInstructionsButton.Click
        ShowInstructions("Downlink Measurement", ProgramDir & "\downlink.txt")
    End Sub

    Private Sub ShowNetworkLoopSchematicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowNetworkLoopSchematicButton.Click
        ShowSchematic("Network Loop Measurement", ProgramDir & "\netloop.gif")
    End Sub

    Private Sub ShowNetworkLoopInstructionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowNetworkLoopInstructionsButton.Click
        ShowInstructions("Network Loop Measurement", ProgramDir & "\netloop.txt")
    End Sub

    Private Sub ShowMobileLoopSchematicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowMobileLoopSchematicButton.Click
        ShowSchematic("Mobile Loop Measurement", ProgramDir & "\mobileloop.gif")
    End Sub

    Private Sub ShowMobileLoopInstructionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowMobileLoopInstructionsButton.Click
        ShowInstructions("Mobile Loop Measurement", ProgramDir & "\mobileloop.txt")
    End Sub

    ''' <summary>
    ''' The four dBFS boxes mirror one another, and the inequality guards stop the chain of events.
    ''' Example: the user sets box 1 to 5. This handler sets box 2, whose handler sets box 3, whose
    ''' handler sets box 4. Box 4's handler finds all values equal, and every remaining check on the
    ''' way back is false.
    ''' </summary>
    Private Sub dBFSUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dBFSUpDown1.ValueChanged
        If dBFSUpDown2.Value <> dBFSUpDown1.Value Then dBFSUpDown2.Value = dBFSUpDown1.Value
        If dBFSUpDown3.Value <> dBFSUpDown1.Value Then dBFSUpDown3.Value = dBFSUpDown1.Value
        If dBFSUpDown4.Value <> dBFSUpDown1.Value Then dBFSUpDown4.Value = dBFSUpDown1.Value
    End Sub

    Private Sub dBFSUpDown2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dBFSUpDown2.ValueChanged
        If dBFSUpDown1.Value <> dBFSUpDown2.Value Then dBFSUpDown1.Value = dBFSUpDown2.Value
        If dBFSUpDown3.Value <> dBFSUpDown2.Value Then dBFSUpDown3.Value = dBFSUpDown2.Value
        If dBFSUpDown4.Value <> dBFSUpDown2.Value Then dBFSUpDown4.Value = dBFSUpDown2.Value
    End Sub

    Private Sub dBFSUpDown3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dBFSUpDown3.ValueChanged
        If dBFSUpDown1.Value <> dBFSUpDown3.Value Then dBFSUpDown1.Value = dBFSUpDown3.Value
        If dBFSUpDown2.Value <> dBFSUpDown3.Value Then dBFSUpDown2.Value = dBFSUpDown3.Value
        If dBFSUpDown4.Value <> dBFSUpDown3.Value Then dBFSUpDown4.Value = dBFSUpDown3.Value
    End Sub

    Private Sub dBFSUpDown4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dBFSUpDown4.ValueChanged
        If dBFSUpDown1.Value <> dBFSUpDown4.Value Then dBFSUpDown1.Value = dBFSUpDown4.Value
        If dBFSUpDown2.Value <> dBFSUpDown4.Value Then dBFSUpDown2.Value = dBFSUpDown4.Value
        If dBFSUpDown3.Value <> dBFSUpDown4.Value Then dBFSUpDown3.Value = dBFSUpDown4.Value
    End Sub

    Private Sub WavFileClearButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileClearButton1.Click
        ClearWavFileTextBoxes()
    End Sub

    Private Sub WavFileClearButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileClearButton2.Click
        ClearWavFileTextBoxes()
    End Sub

    Private Sub WavFileClearButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileClearButton3.Click
        ClearWavFileTextBoxes()
    End Sub

    Private Sub WavFileClearButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileClearButton4.Click
        ClearWavFileTextBoxes()
    End Sub

    Private Sub WavFileBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileBrowseButton1.Click
        WavFileBrowse()
    End Sub

    Private Sub WavFileBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileBrowseButton2.Click
        WavFileBrowse()
    End Sub

    Private Sub WavFileBrowseButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileBrowseButton3.Click
        WavFileBrowse()
    End Sub

    Private Sub WavFileBrowseButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileBrowseButton4.Click
        WavFileBrowse()
    End Sub

    Private Sub DecoderCalButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalButton1.Click
        DecoderCalibration()
    End Sub

    Private Sub DecoderCalButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalButton2.Click
        DecoderCalibration()
    End Sub

    Private Sub DecoderCalButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalButton3.Click
        DecoderCalibration()
    End Sub

    Private Sub EncoderCalButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncoderCalButton1.Click
        EncoderCalibration()
    End Sub

    Private Sub EncoderCalButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncoderCalButton2.Click
        EncoderCalibration()
    End Sub

    Private Sub MobileOutCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileOutCalButton.Click
        MobileOutputCalibration()
    End Sub

    Private Sub MobileInCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileInCalButton.Click
        MobileInputCalibration()
    End Sub

    Private Sub UplinkSetupLoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UplinkSetupLoadButton.Click
        LoadUplinkSetup()
    End Sub

    Private Sub DownlinkSetupLoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownlinkSetupLoadButton.Click
        LoadDownlinkSetup()
    End Sub

    Private Sub NetworkLoopSetupLoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkLoopSetupLoadButton.Click
        LoadNetworkLoopSetup()
    End Sub

    Private Sub MobileLoopSetupLoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileLoopSetupLoadButton.Click
        LoadMobileLoopSetup()
    End Sub

    Private Sub UplinkSetupBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UplinkSetupBrowseButton.Click
        BrowseUplinkSetup()
    End Sub

    Private Sub DownlinkSetupBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownlinkSetupBrowseButton.Click
        BrowseDownlinkSetup()
    End Sub

    Private Sub NetworkLoopBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkLoopBrowseButton.Click
        BrowseNetworkLoopSetup()
    End Sub

    Private Sub MobileLoopBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileLoopBrowseButton.Click
        BrowseMobileLoopSetup()
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        ' All calibration values, file names, setup paths and wav paths are cleared only after the
        ' user confirms with OK.
        If MessageBox.Show("Do you really want to clear all values?", "Clear All Values", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then

            ' Storing NaN marks each calibration as unset, which the "below NaN" checks in the
            ' calibration routines rely on.
            DecoderCalValue = NaN
            EncoderCalValue = NaN
            MobileInCalValue = NaN
            MobileOutCalValue = NaN

            DecoderCalFileTextBox1.Text = ""
            DecoderCalFileTextBox2.Text = ""
            DecoderCalFileTextBox3.Text = ""
            EncoderCalFileTextBox1.Text = ""
            EncoderCalFileTextBox2.Text = ""
            MobileInCalFileTextBox1.Text = ""
            MobileInCalFileTextBox2.Text = ""
            MobileOutCalFileTextBox1.Text = ""
            MobileOutCalFileTextBox2.Text = ""

            DecoderCalValueTextBox1.Text = ""
            DecoderCalValueTextBox2.Text = ""
            DecoderCalValueTextBox3.Text = ""
            EncoderCalValueTextBox1.Text = ""
            EncoderCalValueTextBox2.Text = ""
            MobileInCalValueTextBox1.Text = ""
            MobileInCalValueTextBox2.Text = ""
            MobileOutCalValueTextBox1.Text = ""
            MobileOutCalValueTextBox2.Text = ""

            UplinkSetupTextBox.Text = ""
            DownlinkSetupTextBox.Text = ""
            NetworkLoopSetupTextBox.Text = ""
            MobileLoopSetupTextBox.Text = ""

            WavFileTextBox1.Text = ""
            WavFileTextBox2.Text = ""
            WavFileTextBox3.Text = ""
            WavFileTextBox4.Text = ""

            ' Setting box 1 already updates the other three through the mirror handlers, so the
            ' next three assignments find their values already equal. The value 0 must lie within
            ' each box's Minimum and Maximum.
            dBFSUpDown1.Value = 0
            dBFSUpDown2.Value = 0
            dBFSUpDown3.Value = 0
            dBFSUpDown4.Value = 0

        End If
    End Sub

    Private Sub UplinkIOCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UplinkIOCalButton.Click
        UplinkIOCalibration()
    End Sub

    Private Sub DownlinkIOCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownlinkIOCalButton.Click
        DownlinkIOCalibration()
    End Sub

    Private Sub NetworkLoopIOCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkLoopIOCalButton.Click
        NetworkLoopIOCalibration()
    End Sub

    Private Sub MobileLoopIOCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileLoopIOCalButton.Click
        MobileLoopIOCalibration()
    End Sub

    Private Sub MISpeechCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MISpeechCalButton.Click
        MISpeechCalibration()
    End Sub

    Private Sub GenFiltBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenFiltBrowseButton.Click
        GenFiltBrowse()
    End Sub

    ''' <summary>
    ''' Mirrors the tick into GenFiltCheckBox1, whose own handler runs first. With an empty path,
    ''' that handler opens the browser before the warning appears. If that browse is cancelled, both
    ''' boxes are unticked, the test below reads False, and neither the warning nor a second browse
    ''' follows.
    ''' </summary>
    Private Sub GenFiltCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenFiltCheckBox.CheckedChanged
        GenFiltCheckBox1.Checked = GenFiltCheckBox.Checked
        If GenFiltCheckBox.Checked Then
            ' The warning appears each time the box becomes ticked, whether through this box or
            ' through GenFiltCheckBox1.
            MessageBox.Show("When using a speaker or artificial mouth for feeding the signal to the mobile," & vbNewLine & _
                            "make sure that the power amplifier in use cannot overload the speaker!" & vbNewLine & _
                            "Northwind Instruments assumes no liability for any inappropriate external setup.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' A browse here happens only if the path is still empty after the re-entrant handler
            ' has run.
            If GenFiltTextBox.Text = String.Empty Then GenFiltBrowse()
        End If
    End Sub

    Private Sub GenFiltCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenFiltCheckBox1.CheckedChanged
        GenFiltCheckBox.Checked = GenFiltCheckBox1.Checked
        ' VB's And evaluates both sides, which is harmless here because neither side has side
        ' effects. A tick with no filter path opens the browser.
        If GenFiltCheckBox.Checked And GenFiltTextBox.Text = String.Empty Then GenFiltBrowse()
    End Sub

    Private Sub GenFiltBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenFiltBrowseButton1.Click
        GenFiltBrowse()
    End Sub

    Private Sub AnFiltBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFiltBrowseButton1.Click
        AnFiltBrowse()
    End Sub

    Private Sub AnFiltBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFiltBrowseButton2.Click
        AnFiltBrowse()
    End Sub

    ''' <summary>
    ''' The two analyzer filter check boxes mirror each other, and ticking them with no filter file
    ''' opens the browser, as the generator filter's pair does.
    ''' </summary>
    Private Sub AnFiltCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFiltCheckBox1.CheckedChanged
        ' Setting AnFiltCheckBox2 re-enters through its handler, which writes back the same value.
        ' No further event is raised, so the recursion stops after one step.
        AnFiltCheckBox2.Checked = AnFiltCheckBox1.Checked
        If AnFiltCheckBox1.Checked And AnFiltTextBox1.Text = String.Empty Then AnFiltBrowse()
    End Sub

    Private Sub AnFiltCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFiltCheckBox2.CheckedChanged
        ' Ticking this box reaches the browse through AnFiltCheckBox1's handler, because setting
        ' AnFiltCheckBox1 here raises its CheckedChanged event.
        AnFiltCheckBox1.Checked = AnFiltCheckBox2.Checked
    End Sub

    ''' <summary>
    ''' The four Scale Peak to Full Scale boxes show one setting; every setup load reads FSCheckBox1.
    ''' </summary>
    Private Sub FSCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSCheckBox1.CheckedChanged, FSCheckBox2.CheckedChanged, FSCheckBox3.CheckedChanged, FSCheckBox4.CheckedChanged
        ' Only the four FS check boxes are wired to this handler, so the sender is always a
        ' CheckBox.
        Dim Checked As Boolean = CType(sender, CheckBox).Checked
        ' Each assignment that changes a box raises this same handler again with that box as
        ' sender. It reads the same value and changes nothing further, so the cascade ends.
        FSCheckBox1.Checked = Checked
        FSCheckBox2.Checked = Checked
        FSCheckBox3.Checked = Checked
        FSCheckBox4.Checked = Checked
    End Sub

    Private Sub UplinkIOSpeechCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UplinkIOSpeechCalButton.Click
        UplinkIOSpeechCalibration()
    End Sub

    Private Sub DownlinkIOSpeechCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownlinkIOSpeechCalButton.Click
        DownlinkIOSpeechCalibration()
    End Sub

    ''' <summary>
    ''' The network loop and mobile loop speech buttons lead to the speech-signal routines defined
    ''' above.
    ''' </summary>
    Private Sub NetworkLoopSpeechCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkLoopSpeechCalButton.Click
        NetworkLoopIOSpeechCalibration()
    End Sub

    Private Sub MobileLoopSpeechCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileLoopSpeechCalButton.Click
        MobileLoopIOSpeechCalibration()
    End Sub


#End Region


End Class
