' Keeps the calibration tool's state on disk in line-oriented text files, using Visual Basic file
' numbers: 1 when reading settings, 2 when writing them, and 4 for calibration, curve and version
' files. Form1_Load prepares the working directory from the program's Files folder, guided by
' Version.Inf, and then calls LoadSettings. Form1_Closing calls SaveSettings, which writes the
' same fields in the same order that LoadSettings reads them back. The browse routines read a
' calibration file through LoadCalFile, then update the matching calibration field and every text
' box that mirrors it.
Imports System.IO
Imports System.Threading
Imports UPx

Imports System.Data.OleDb

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " I/O and Conversion"

    ''' <summary>
    ''' Reads setup.set line by line, in the exact order SaveSettings writes it, so a field added to
    ''' one method must be added at the same position in the other. Each value is applied to the
    ''' form as soon as it is read. If a read fails partway through, the fields already applied stay
    ''' and the rest keep their current values.
    ''' </summary>
    Private Sub LoadSettings()
        Dim SettingsFile As String
        SettingsFile = WorkingDir + "\setup.set"
        Try
            ' If file exists: load setup.
            If System.IO.File.Exists(SettingsFile) Then
                FileOpen(1, SettingsFile, OpenMode.Input)
                ' A first line other than the header skips the whole body, and the form keeps its
                ' designer defaults.
                If LineInput(1) = "UPV_1GA50_SETUP" Then
                    Dim Temp As String

                    'Load Calibration file information.
                    Temp = LineInput(1) 'Decoder
                    ' Only the first text box of each mirrored group is saved, so one stored line
                    ' fills every copy.
                    Me.DecoderCalFileTextBox1.Text = Temp
                    Me.DecoderCalFileTextBox2.Text = Temp
                    Me.DecoderCalFileTextBox3.Text = Temp
                    Temp = LineInput(1)
                    ' An empty value line leaves DecoderCalValue and its display boxes unchanged.
                    ' This matches SaveSettings, which writes an empty line when the value equals
                    ' NaN.
                    If Temp <> String.Empty Then
                        DecoderCalValue = Val(Temp)
                        ' Volts are shown as millivolts. For example, 0.0123 becomes 12.3 and
                        ' displays as "12.3 mV", while 0.0005 displays as ".5 mV" because "#"
                        ' drops the leading zero.
                        Me.DecoderCalValueTextBox1.Text = (DecoderCalValue * 1000.0).ToString("#.## mV")
                        Me.DecoderCalValueTextBox2.Text = (DecoderCalValue * 1000.0).ToString("#.## mV")
                        Me.DecoderCalValueTextBox3.Text = (DecoderCalValue * 1000.0).ToString("#.## mV")
                    End If

                    Temp = LineInput(1) 'Encoder
                    Me.EncoderCalFileTextBox1.Text = Temp
                    Me.EncoderCalFileTextBox2.Text = Temp
                    Temp = LineInput(1)
                    If Temp <> String.Empty Then
                        EncoderCalValue = Val(Temp)
                        Me.EncoderCalValueTextBox1.Text = (EncoderCalValue * 1000.0).ToString("#.## mV")
                        Me.EncoderCalValueTextBox2.Text = (EncoderCalValue * 1000.0).ToString("#.## mV")
                    End If

                    Temp = LineInput(1) 'Mobile-In
                    Me.MobileInCalFileTextBox1.Text = Temp
                    Me.MobileInCalFileTextBox2.Text = Temp
                    Temp = LineInput(1)
                    If Temp <> String.Empty Then
                        MobileInCalValue = Val(Temp)
                        Me.MobileInCalValueTextBox1.Text = (MobileInCalValue * 1000.0).ToString("#.## mV")
                        Me.MobileInCalValueTextBox2.Text = (MobileInCalValue * 1000.0).ToString("#.## mV")
                    End If

                    Temp = LineInput(1) 'Mobile-Out
                    Me.MobileOutCalFileTextBox1.Text = Temp
                    Me.MobileOutCalFileTextBox2.Text = Temp
                    Temp = LineInput(1)
                    If Temp <> String.Empty Then
                        MobileOutCalValue = Val(Temp)
                        Me.MobileOutCalValueTextBox1.Text = (MobileOutCalValue * 1000.0).ToString("#.## mV")
                        Me.MobileOutCalValueTextBox2.Text = (MobileOutCalValue * 1000.0).ToString("#.## mV")
                    End If

                    'Setup files.
                    Me.UplinkSetupTextBox.Text = LineInput(1)
                    Me.DownlinkSetupTextBox.Text = LineInput(1)
                    Me.NetworkLoopSetupTextBox.Text = LineInput(1)
                    Me.MobileLoopSetupTextBox.Text = LineInput(1)

                    'Wav files and reference level.
                    Me.WavFileTextBox1.Text = LineInput(1)
                    Me.WavFileTextBox2.Text = Me.WavFileTextBox1.Text
                    Me.WavFileTextBox3.Text = Me.WavFileTextBox1.Text
                    Me.WavFileTextBox4.Text = Me.WavFileTextBox1.Text
                    Temp = LineInput(1)
                    ' Val returns a Double that becomes the control's Decimal Value. A number
                    ' outside the control's Minimum and Maximum throws, which ends the load in the
                    ' Catch block.
                    Me.dBFSUpDown1.Value = Val(Temp)
                    Me.dBFSUpDown2.Value = Val(Temp)
                    Me.dBFSUpDown3.Value = Val(Temp)
                    Me.dBFSUpDown4.Value = Val(Temp)

                    'Check or uncheck Minimize Application.
                    Temp = LineInput(1)
                    ' Any text whose Val is not exactly 1, including an empty line, unchecks the
                    ' box.
                    If Val(Temp) = 1 Then
                        MinimizeCheckBox.Checked = True
                    Else
                        MinimizeCheckBox.Checked = False
                    End If

                    'Check or uncheck Start Application.
                    Temp = LineInput(1)
                    If Val(Temp) = 1 Then
                        StartCheckBox.Checked = True
                    Else
                        StartCheckBox.Checked = False
                    End If

                    'Added 06-11-02
                    ' ------------------------------------------------------------------
                    If Not EOF(1) Then
                        'Added 07-03-28
                        ' --------------------------------------------------------------
                        ' Manual Mode
                        Temp = LineInput(1)
                        ' Reached only when more lines follow the Start flag, so a settings file
                        ' that ends there still loads. The block then needs all six of its lines.
                        ' Running out midway makes LineInput throw, and the load stops in the
                        ' Catch block.
                        If Val(Temp) = 1 Then
                            RadioButton26.Checked = True
                        Else
                            RadioButton26.Checked = False
                        End If

                        'Filter file
                        GenFiltTextBox.Text = LineInput(1)
                        GenFiltTextBox1.Text = GenFiltTextBox.Text
                        Temp = LineInput(1)
                        If Val(Temp) = 1 Then
                            GenFiltCheckBox.Checked = True
                        Else
                            GenFiltCheckBox.Checked = False
                        End If
                        ' --------------------------------------------------------------
                        'End added 07-03-28

                        'Check or uncheck Anti-Filter.
                        AnFiltTextBox1.Text = LineInput(1)
                        AnFiltTextBox2.Text = AnFiltTextBox1.Text
                        Temp = LineInput(1)
                        If Val(Temp) = 1 Then
                            AnFiltCheckBox1.Checked = True
                        Else
                            AnFiltCheckBox1.Checked = False
                        End If

                        'Stores the opened tab.
                        Temp = LineInput(1)
                        ' The saved index is applied as is, so the application reopens on the tab
                        ' that was showing when it was closed.
                        TabControl1.SelectedIndex = CInt(Val(Temp))

                        'Added 07-01-05
                        ' --------------------------------------------------------------
                        If Not EOF(1) Then
                            ' A second EOF check lets files that end after the tab index load
                            ' without the FS Monitor flag.
                            Temp = LineInput(1)
                            'FS Monitor
                            If Val(Temp) = 1 Then
                                FSCheckBox1.Checked = True
                            Else
                                FSCheckBox1.Checked = False
                            End If
                        End If
                        ' --------------------------------------------------------------
                        'End added 07-01-05

                    End If
                    ' ------------------------------------------------------------------
                    'End added 06-11-02

                End If
                ' Closes file 1 on every normal path, including when the header did not match.
                FileClose(1)
            End If
        Catch ex As Exception
            ' FileClose with no arguments closes every open file number, so file 1 is released
            ' whichever read failed.
            FileClose()
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites setup.set from the current form state in the order LoadSettings expects. The
    ''' optional sections are always written, so a saved file always carries every line.
    ''' </summary>
    Private Sub SaveSettings()
        Dim SettingsFile As String
        SettingsFile = WorkingDir + "\setup.set"
        Try
            ' If file exists, delete it and creates a new one.
            If System.IO.File.Exists(WorkingDir + "\setup.set") Then
                ' The old file is deleted first, so output always starts from an empty file.
                System.IO.File.Delete(WorkingDir + "\setup.set")
            End If
            FileOpen(2, SettingsFile, OpenMode.Output)
            PrintLine(2, "UPV_1GA50_SETUP")
            'Stores Calibration file information.
            PrintLine(2, Me.DecoderCalFileTextBox1.Text)
            ' Writing an empty line here, rather than a number, makes LoadSettings skip this value
            ' on the next start.
            If DecoderCalValue <> NaN Then
                PrintLine(2, DecoderCalValue.ToString())
            Else
                PrintLine(2, "")
            End If
            PrintLine(2, Me.EncoderCalFileTextBox1.Text)
            If EncoderCalValue <> NaN Then
                PrintLine(2, EncoderCalValue.ToString())
            Else
                PrintLine(2, "")
            End If
            PrintLine(2, Me.MobileInCalFileTextBox1.Text)
            If MobileInCalValue <> NaN Then
                PrintLine(2, MobileInCalValue.ToString())
            Else
                PrintLine(2, "")
            End If
            PrintLine(2, Me.MobileOutCalFileTextBox1.Text)
            If MobileOutCalValue <> NaN Then
                PrintLine(2, MobileOutCalValue.ToString())
            Else
                PrintLine(2, "")
            End If
            'Stores Setup files.
            PrintLine(2, Me.UplinkSetupTextBox.Text)
            PrintLine(2, Me.DownlinkSetupTextBox.Text)
            PrintLine(2, Me.NetworkLoopSetupTextBox.Text)
            PrintLine(2, Me.MobileLoopSetupTextBox.Text)
            'Stores Wav files and reference level (dBFS).
            PrintLine(2, Me.WavFileTextBox1.Text)
            ' Only the first reference level is stored. LoadSettings copies it to all four up-down
            ' controls.
            PrintLine(2, Me.dBFSUpDown1.Value.ToString())
            'Store Minimize Application.
            If MinimizeCheckBox.Checked = True Then
                PrintLine(2, "1")
            Else
                PrintLine(2, "0")
            End If
            'Store Start Application.
            If StartCheckBox.Checked = True Then
                PrintLine(2, "1")
            Else
                PrintLine(2, "0")
            End If

            'Added 06-11-02
            ' -----------------------------------------------------------------------------
            'Store manual mode.
            If RadioButton26.Checked = True Then
                ' Booleans are stored as "1" or "0" to match the Val(Temp) = 1 checks in
                ' LoadSettings.
                PrintLine(2, "1")
            Else
                PrintLine(2, "0")
            End If
            PrintLine(2, GenFiltTextBox.Text)
            'Store Filter.
            If GenFiltCheckBox.Checked = True Then
                PrintLine(2, "1")
            Else
                PrintLine(2, "0")
            End If
            ' -----------------------------------------------------------------------------
            'Store Anti-Filter.
            PrintLine(2, AnFiltTextBox1.Text)
            If AnFiltCheckBox1.Checked = True Then
                PrintLine(2, "1")
            Else
                PrintLine(2, "0")
            End If
            'Stores the opened Tab Page.
            PrintLine(2, TabControl1.SelectedIndex.ToString())
            'Added 07-01-05
            ' --------------------------------------------------------------
            'FS Monitor
            If FSCheckBox1.Checked = True Then
                PrintLine(2, "1")
            Else
                PrintLine(2, "0")
            End If
            ' --------------------------------------------------------------
            'End added 07-01-05
            FileClose(2)
        Catch ex As Exception
            ' On failure every file number is closed, so file 2 is not left open and a partially
            ' written setup.set stays on disk.
            FileClose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a calibration file of three lines: the header, the calibration type and the value.
    ''' LoadCalFile checks the first two lines before it accepts the third.
    ''' </summary>
    Private Sub StoreCalFile(ByVal FileName As String, ByVal CalValue As Double, ByVal CalType As String)
        Try
            If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)
            FileOpen(4, FileName, OpenMode.Output)
            PrintLine(4, "UPV_1GA50_CAL")
            PrintLine(4, CalType)
            ' Keeps up to six decimals. For example, 0.0123456789 is written as ".012346", which
            ' Val reads back as 0.012346.
            PrintLine(4, CalValue.ToString("#.######"))
            FileClose(4)
        Catch ex As Exception
            FileClose(4)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as the three-argument overload, plus an optional fourth line naming a filter
    ''' file. LoadCalFile reads that fourth line only for the "mobile_in" type.
    ''' </summary>
    Private Sub StoreCalFile(ByVal FileName As String, ByVal CalValue As Double, ByVal CalType As String, ByVal FilterFile As String)
        Try
            If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)
            FileOpen(4, FileName, OpenMode.Output)
            PrintLine(4, "UPV_1GA50_CAL")
            PrintLine(4, CalType)
            PrintLine(4, CalValue.ToString("#.######"))
            ' An empty FilterFile writes no fourth line. Reading such a mobile_in file then hits
            ' end of file in LoadCalFile.
            If FilterFile <> String.Empty Then
                PrintLine(4, FilterFile)
            End If
            FileClose(4)
        Catch ex As Exception
            FileClose(4)
        End Try
    End Sub

    ''' <summary>
    ''' Writes an I/O curve as a two-line header followed by one "X,Y" line for each point. The loop
    ''' length comes from XValues.
    ''' </summary>
    Private Sub StoreCurve(ByVal FileName As String, ByVal XValues() As Double, ByVal YValues() As Double)
        Dim Index As Int32
        Try
            If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)
            FileOpen(4, FileName, OpenMode.Output)
            PrintLine(4, "I/O Curve")
            PrintLine(4, "X,Y")
            For Index = 0 To XValues.Length - 1
                ' Each coordinate keeps up to three decimals with a leading zero. For example,
                ' 1.23456 and 0.5 become "1.235,0.5". If YValues is shorter than XValues, the
                ' indexing throws and the file keeps only the lines already written.
                PrintLine(4, XValues(Index).ToString("0.###") + "," + YValues(Index).ToString("0.###"))
            Next
            FileClose(4)
        Catch ex As Exception
            FileClose(4)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored calibration value, or NaN when the file is missing, is not a calibration
    ''' file, holds another calibration type, or fails to read before the value is parsed. Callers
    ''' use NaN to decide whether to keep the result. For "mobile_in", FilterFile is also set from
    ''' the fourth line.
    ''' </summary>
    Private Function LoadCalFile(ByVal FileName As String, ByVal CalType As String, ByRef FilterFile As String) As Double
        Dim CalString As String
        Dim ReturnValue As Double
        ' NaN is the result for every path that never reaches the Val call.
        ReturnValue = NaN
        Try
            If System.IO.File.Exists(FileName) Then
                FileOpen(4, FileName, OpenMode.Input)
                If LineInput(4) = "UPV_1GA50_CAL" Then
                    If LineInput(4) = CalType Then
                        ' The value is parsed before the filter line is read. A mobile_in file
                        ' without a fourth line makes LineInput throw, but the parsed value is
                        ' still returned and FilterFile keeps its incoming value.
                        CalString = LineInput(4)
                        ReturnValue = Val(CalString)
                        Select Case CalType
                            Case "mobile_in"
                                FilterFile = LineInput(4)
                            Case Else
                                'Do nothing.
                        End Select
                    Else
                        'MessageBox.
                        MessageBox.Show("This file does not match the type of calibration value.", "Input and Output Calibration for PESQ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    'MessageBox.
                    MessageBox.Show("This file is not a valid calibration file.", "Input and Output Calibration for PESQ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                FileClose(4)
            End If
        Catch ex As Exception
            FileClose(4)
        End Try
        ' Assigning to the function name sets the return value after the Try block, so the Catch
        ' path returns whatever ReturnValue held at the time.
        LoadCalFile = ReturnValue
    End Function

    ''' <summary>
    ''' Returns the version text stored in Version.Inf, or an empty string when the file is missing
    ''' or its header does not match. Form1_Load compares the result with Version.
    ''' </summary>
    Private Function ReadVersionFile() As String
        Dim SettingsFile As String
        Dim ReturnValue As String
        ReturnValue = String.Empty
        Try
            SettingsFile = WorkingDir + "\Version.Inf"
            If System.IO.File.Exists(SettingsFile) Then
                FileOpen(4, SettingsFile, OpenMode.Input)
                If LineInput(4) = "UPV_1GA50_VER" Then
                    ReturnValue = LineInput(4)
                End If
                FileClose(4)
            End If
        Catch ex As Exception
            MessageBox.Show("Error while reading version file.", "Input and Output Calibration for PESQ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ReadVersionFile = ReturnValue
    End Function

    ''' <summary>
    ''' Writes the header line and the current Version. This records that the working directory was
    ''' filled from this program's Files folder.
    ''' </summary>
    Private Sub WriteVersionFile()
        Dim SettingsFile As String
        Try
            SettingsFile = WorkingDir + "\Version.Inf"
            If System.IO.File.Exists(SettingsFile) Then System.IO.File.Delete(SettingsFile)
            FileOpen(4, SettingsFile, OpenMode.Output)
            PrintLine(4, "UPV_1GA50_VER")
            PrintLine(4, Version)
            FileClose(4)
        Catch ex As Exception
            MessageBox.Show("Error while writing version file.", "Input and Output Calibration for PESQ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region "Form1_Load & Form1_Closing"

    ''' <summary>
    ''' Prepares the working directory before any settings are read. A new directory gets a copy of
    ''' every file in the Files folder. A directory with a matching version is left as is. Otherwise
    ''' the user chooses between overwriting all files and adding only the missing ones.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FileName As String
        Dim CopyRequired As Boolean
        CopyRequired = True
        Dim Code As String
        Dim OldVersion As Boolean
        OldVersion = False
        ' Creating the directory here is what lets LoadSettings and the browse dialogs rely on
        ' WorkingDir existing.
        If Not Directory.Exists(WorkingDir) Then
            Directory.CreateDirectory(WorkingDir)
            For Each Code In Directory.GetFiles(ProgramDir + "\Files")
                FileName = WorkingDir + "\" + Path.GetFileName(Code)
                File.Copy(Code, FileName)
            Next
            WriteVersionFile()
        Else
            ' CopyRequired stays True when Version.Inf is missing, so an unversioned directory is
            ' treated as old.
            If File.Exists(WorkingDir + "\Version.Inf") Then
                If ReadVersionFile() = Version Then
                    CopyRequired = False
                End If
            End If
            If CopyRequired Then
                If System.Windows.Forms.MessageBox.Show("Old version of working directory detected. Do you want to update (recommended)?", "Input and Output Calibration for PESQ", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    For Each Code In Directory.GetFiles(ProgramDir + "\Files")
                        FileName = WorkingDir + "\" + Path.GetFileName(Code)
                        ' Passing True overwrites files that already exist, so any edited copies
                        ' in the working directory are replaced.
                        File.Copy(Code, FileName, True)
                        WriteVersionFile()
                    Next
                Else
                    ' Declining copies only the missing files and does not write Version.Inf, so
                    ' the same question appears again on the next start.
                    For Each Code In Directory.GetFiles(ProgramDir + "\Files")
                        FileName = WorkingDir + "\" + Path.GetFileName(Code)
                        If Not File.Exists(FileName) Then
                            File.Copy(Code, FileName)
                        End If
                    Next
                End If
            End If
        End If
        ' Runs last, so any setup.set just copied from the Files folder is the one that gets read.
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Settings are saved on every close, including closes started by CloseButton through Me.Close.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SaveSettings()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

#End Region

#Region "Browse Decoder Calibration"

    ''' <summary>
    ''' Lets the user pick a decoder calibration file and loads it with type "decoder". On success
    ''' it updates DecoderCalValue and the three mirrored file and value boxes. FilterFile is passed
    ''' only because LoadCalFile requires it.
    ''' </summary>
    Private Sub DecoderCalBrowse()
        Dim CalValue As Double
        Dim FilterFile As String
        Try
            ' OpenFileDialog1 is shared by the browse routines, so Title, Filter and the start
            ' location are set again each time.
            ' A file that still exists is preselected. Otherwise the dialog opens in the working
            ' directory.
            If File.Exists(Me.DecoderCalFileTextBox1.Text) Then
                OpenFileDialog1.FileName = Me.DecoderCalFileTextBox1.Text
            Else
                OpenFileDialog1.InitialDirectory = WorkingDir
            End If
            OpenFileDialog1.Title = "Load Decoder Calibration"
            OpenFileDialog1.Filter = "UPV Calibration Files (*.ccl)|*.ccl"
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                CalValue = LoadCalFile(OpenFileDialog1.FileName, _
                "decoder", FilterFile)
                ' LoadCalFile returns NaN for a rejected file, and only a result that compares
                ' below NaN replaces the current calibration and its displays.
                If CalValue < NaN Then
                    DecoderCalValue = CalValue
                    DecoderCalFileTextBox1.Text = OpenFileDialog1.FileName
                    DecoderCalFileTextBox2.Text = OpenFileDialog1.FileName
                    DecoderCalFileTextBox3.Text = OpenFileDialog1.FileName
                    DecoderCalValueTextBox1.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")
                    DecoderCalValueTextBox2.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")
                    DecoderCalValueTextBox3.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Decoder calibration could not be loaded.", "Browse Decoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region "Browse Encoder Calibration"

    ''' <summary>
    ''' Works like DecoderCalBrowse but with type "encoder" and two mirrored pairs of text boxes.
    ''' The existing file is preselected when it still exists, and otherwise the dialog starts in
    ''' the working directory.
    ''' </summary>
    Private Sub EncoderCalBrowse()
        Dim CalValue As Double
        Dim FilterFile As String
        Try
            If File.Exists(EncoderCalFileTextBox1.Text) Then
                OpenFileDialog1.FileName = EncoderCalFileTextBox1.Text
            Else
                OpenFileDialog1.InitialDirectory = WorkingDir
            End If
            OpenFileDialog1.Title = "Load Encoder Calibration"
            OpenFileDialog1.Filter = "UPV Calibration Files (*.ccl)|*.ccl"
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                CalValue = LoadCalFile(OpenFileDialog1.FileName, _
                "encoder", FilterFile)
                ' The same NaN comparison guards the update, so a rejected or mismatched file
                ' leaves EncoderCalValue and its boxes unchanged.
                If CalValue < NaN Then
                    EncoderCalValue = CalValue
                    EncoderCalFileTextBox1.Text = OpenFileDialog1.FileName
                    EncoderCalFileTextBox2.Text = OpenFileDialog1.FileName
                    EncoderCalValueTextBox1.Text = (1000.0 * EncoderCalValue).ToString("#.## mV")
                    EncoderCalValueTextBox2.Text = (1000.0 * EncoderCalValue).ToString("#.## mV")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Encoder calibration could not be loaded.", "Browse Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

End Class
