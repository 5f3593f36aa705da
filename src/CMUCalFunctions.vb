' Calibrates audio levels by remote-controlling an analyzer through the UPx application object
' over TCP at "localhost", and most results come back as linear voltages. The calibration
' functions share one path: show the MeasureBox form, connect with InitiateUpx, clear status with
' *CLS, load a setup state file, configure and run single measurements through UPVCommand and
' UPVQuery, convert the dB result with 10^(dB/20), then close with CloseUpx and hide the form,
' most of them sending Output Off first. UPVCommand and UPVQuery share the _UPVError and
' _UPVErrorMessage state, which persists across calls until ResetUPVErrorInfo clears it. The
' voltage passed in as DecoderCalValue or EncoderCalValue sets the target or source level of the
' later calibrations, and failures come back as the NaN constant. The in/out sweeps leave their
' raw curve in IOCurveXValues and IOCurveYValues.
Imports UPx
Public Class CMUCalFunctions
    ''' <summary>
    ''' The single remote-control object shared by all methods; the constructor creates it, but a
    ''' connection exists only between an InitiateUpx call and the following CloseUpx, so each
    ''' calibration method and LoadSetup opens and closes its own session.
    ''' </summary>
    Private UPV As UPx.Application
    ''' <summary>
    ''' Set by UPVCommand and UPVQuery whenever the instrument reports a non-zero error or a query
    ''' throws; a later successful command does not clear it, so it stays True until
    ''' ResetUPVErrorInfo runs, while _UPVErrorMessage keeps the most recent error text.
    ''' </summary>
    Private _UPVError As Boolean
    Private _UPVErrorMessage As String
    ''' <summary>
    ''' Failure value returned by the calibration functions; unlike Double.NaN it is an ordinary
    ''' finite number, so it compares equal to itself with =.
    ''' </summary>
    Private Const NaN As Double = 3.402823466385E+38
    ''' <summary>
    ''' Progress form shown during measurements; methods set its InfoText and then call DoEvents so
    ''' the text is painted before the blocking instrument calls.
    ''' </summary>
    Private MeasureBox As Measuring
    ''' <summary>
    ''' Set by the in/out calibrations to the swept source levels in dBV (X) and the matching
    ''' readings (Y); stays Nothing until one of them finishes its sweep, and holds the same array
    ''' objects the sweep filled.
    ''' </summary>
    Private _IOCurveXValues As Double()
    Private _IOCurveYValues As Double()

    ''' <summary>
    ''' Only the application object and the form are created here; no connection is opened until
    ''' InitiateUpx.
    ''' </summary>
    Public Sub New()
        UPV = New ApplicationClass
        _UPVError = False
        MeasureBox = New Measuring
    End Sub

    ''' <summary>
    ''' Connects over TCP to Input and polls SYST:ERR? until a reply starts with "0", taking that as
    ''' the sign that the firmware answers with an empty error queue; Count allows at most 10001
    ''' polls. Returns False both when polling runs out and when a call throws (after the message
    ''' box), and the calibration functions stop their work on False.
    ''' </summary>
    Private Function InitiateUpx(ByVal Input As String) As Boolean
        'Input is a IP address or Instrument name. Return value = true means function executed
        'successfully, false means it failed and statements after method
        'call will not be executed.
        Dim SysErr As String
        Dim Finished As Boolean = False
        Dim Count As Integer = 0
        Try
            'Set the Timeout - 60 seconds
            UPV.InitTCP(Input)
            UPV.Timeout = 60001

            'Wait for the UPV to initalize and startup
            Do
                UPV.Write("SYST:ERR?")
                SysErr = UPV.Read
                ' The reply to SYST:ERR? begins with the error number, so a leading "0" means no
                ' error is pending.
                If SysErr.StartsWith("0") Then Finished = True
                Count = Count + 1
            Loop Until Finished = True Or Count > 10000

        Catch ex As Exception
            MessageBox.Show("Initialization of UPV remote control failed." & _
                vbCrLf & "Check whether UPV firmware is running and try again!")
        End Try
        Return Finished
    End Function

    ''' <summary>
    ''' Delay keeps pumping messages for 200 ms after Close, giving a gap before any following
    ''' InitiateUpx.
    ''' </summary>
    Private Sub CloseUpx()
        UPV.Close()
        Delay(200)
    End Sub

    ''' <summary>
    ''' Pops entries off the error queue, one per SYST:ERR? query, until a reply starts with "0";
    ''' the entries are discarded and the shared error flag is not touched.
    ''' </summary>
    Private Sub ClearErrorQueue()
        Dim SysErr As String
        Do
            UPV.Write("SYST:ERR?")
            SysErr = UPV.Read()
        Loop While SysErr.Substring(0, 1) <> "0"
    End Sub

    ''' <summary>
    ''' Sends a command and then one SYST:ERR? query, so each command is followed by a check of the
    ''' error queue; Read repeats while it returns an empty string, and a non-zero reply sets the
    ''' shared flag and message instead of throwing, so the caller continues either way.
    ''' </summary>
    Private Sub UPVCommand(ByVal CommandString As String)
        Dim SysErr As String
        'Send a command to UPx
        UPV.Write(CommandString)

        'Read the Sys Err to check if the command was executed ok
        UPV.Write("Syst:Err?")

        'Wait for the response
        Do
            SysErr = UPV.Read()
        Loop While SysErr = String.Empty

        If Not SysErr.StartsWith("0") Then
            _UPVError = True
            _UPVErrorMessage = SysErr
        End If
    End Sub

    ''' <summary>
    ''' An empty reply triggers a resend, so the query may run more than once. After an exception a
    ''' message box appears, _UPVError is set and Nothing is returned.
    ''' </summary>
    Private Function UPVQuery(ByVal QueryString As String) As String
        'query the value that is the data requested
        Dim SysErr, ReturnValue As String
        Try
            UPV.Write(QueryString)
            ' The 50 ms pause, spent pumping messages, comes before the first Read of the reply.
            Delay(50)
            ' Reads until a non-empty reply arrives, writing the query again after each empty
            ' read.
            Do
                ReturnValue = UPV.Read()
                If ReturnValue = String.Empty Then
                    UPV.Write(QueryString)
                End If
            Loop While ReturnValue = String.Empty

            'Read the Sys Err to check if the query was executed ok
            UPV.Write("Syst:Err?")

            'Wait for the response
            Do
                SysErr = UPV.Read()
            Loop While SysErr = String.Empty

            If Not SysErr.StartsWith("0") Then
                _UPVError = True
                _UPVErrorMessage = SysErr
            End If

            ' The reply text is returned unparsed; callers turn it into a number with Val, which
            ' reads the leading numeric part with a period as decimal separator and gives 0 for
            ' text with no leading number.
            Return ReturnValue
        Catch ex As Exception
            MessageBox.Show("UPV query error")
            _UPVError = True
            _UPVErrorMessage = ex.Message
        End Try
    End Function
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Method:   StartSingleMeasurement()
    'Function: starts a single sweep SA spectrum measurement with continuous mode Off.
    'Input variable(s):  None.
    'Output variable(s): None.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub StartSingleMeasurement()

        ' No result is read back, and the output stays switched on when the session closes.
        If Not InitiateUpx("localhost") Then Exit Sub
        UPVCommand("Output On")
        UPVCommand("INIT:CONT OFF")
        CloseUpx()
    End Sub
    ''' <summary>
    ''' Busy-waits while calling DoEvents so the UI keeps handling messages; it ends once TickCount
    ''' has advanced by more than DelayTime milliseconds, so Delay(200) returns after at least 201
    ''' ticks.
    ''' </summary>
    Private Sub Delay(ByVal DelayTime As Long)
        Dim StartTick As Long = System.Environment.TickCount
        Do
            System.Windows.Forms.Application.DoEvents()
        Loop While System.Environment.TickCount - StartTick <= DelayTime
    End Sub

    ''' <summary>
    ''' Arithmetic mean; an empty array gives 0/0, which for Double is Double.NaN rather than an
    ''' exception.
    ''' </summary>
    Private Function Average(ByVal Array() As Double) As Double
        Dim Count As Integer
        Average = 0
        For Count = 0 To Array.Length - 1
            Average = Average + Array(Count)
        Next Count
        Average = Average / Array.Length
    End Function

    ''' <summary>
    ''' Least-squares straight line through the point pairs: Slope and Intercept use the centred
    ''' sums Σxy − N·x̄·ȳ and Σx² − N·x̄², and Deviation is the mean squared vertical residual.
    ''' Example: X = 0,1,2 and Y = 1,3,5 give x̄ = 1, ȳ = 3, sums 13 − 9 = 4 and 5 − 3 = 2, so Slope
    ''' = 2, Intercept = 1, Deviation = 0. YArray must be at least as long as XArray.
    ''' </summary>
    Private Sub Regression(ByVal XArray() As Double, ByVal YArray() As Double, ByRef Slope As Double, ByRef Intercept As Double, ByRef Deviation As Double)
        Dim NumberOfPoints As Integer = XArray.Length
        Dim n As Integer
        Dim SumXX As Double = 0
        Dim AverageX As Double
        Dim AverageY As Double
        Dim SumXY As Double = 0
        Dim SumDev As Double

        AverageX = Average(XArray)
        AverageY = Average(YArray)
        SumDev = 0

        ' An exception inside the Try is swallowed, so the ByRef outputs keep what they held
        ' before; the in/out callers pass fresh array elements, which then stay 0. All-equal X
        ' values make SumXX zero, which gives Infinity or NaN through floating-point division, not
        ' an exception.
        Try
            For n = 0 To NumberOfPoints - 1
                SumXY = SumXY + XArray(n) * YArray(n)
                SumXX = SumXX + XArray(n) * XArray(n)
            Next n
            SumXY = SumXY - NumberOfPoints * AverageX * AverageY
            SumXX = SumXX - NumberOfPoints * AverageX * AverageX
            Slope = SumXY / SumXX
            Intercept = AverageY - Slope * AverageX

            For n = 0 To NumberOfPoints - 1
                ' Each term expands (dy − Slope·dx)², with dx and dy the distances from the means,
                ' so the sum is the residual sum of squares of the fitted line.
                SumDev = SumDev + Slope * Slope * (XArray(n) - AverageX) * (XArray(n) - AverageX) - 2 * Slope * (XArray(n) - AverageX) * (YArray(n) - AverageY) + (YArray(n) - AverageY) * (YArray(n) - AverageY)
            Next n
            Deviation = SumDev / NumberOfPoints
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies the first Length elements into a new array; when the source is empty or shorter than
    ''' Length, the result is never assigned and the function returns Nothing.
    ''' </summary>
    Private Function SubArray(ByVal OriginalArray() As Double, ByVal Length As Integer) As Double()
        Dim Index As Integer
        If OriginalArray.Length > 0 And Length <= OriginalArray.Length Then
            Dim Result(Length - 1) As Double
            For Index = 0 To Length - 1
                Result(Index) = OriginalArray(Index)
            Next Index
            SubArray = Result
        End If
    End Function

    ''' <summary>
    ''' Copies Length elements starting at StartIndex, e.g. a 41-element array with StartIndex 20
    ''' and Length 10 yields elements 20 to 29; the test StartIndex + Length &lt;= source length
    ''' keeps the last index read in range, and on failure the function returns Nothing.
    ''' </summary>
    Private Function SubArray(ByVal OriginalArray() As Double, ByVal StartIndex As Integer, ByVal Length As Integer) As Double()
        Dim Index As Integer
        If OriginalArray.Length > 0 And StartIndex + Length <= OriginalArray.Length Then
            Dim Result(Length - 1) As Double
            For Index = 0 To Length - 1
                Result(Index) = OriginalArray(StartIndex + Index)
            Next Index
            SubArray = Result
        End If
    End Function


    '#######################################################################################

    Public Function DecoderCal(ByVal SetupFile As String) As Double
        ' Measures the decoder output with the loaded setup: ten SENS:DATA2 readings fill a ring
        ' buffer, then single readings replace the oldest until the spread of the ten is below 0.2
        ' or 10 s have passed since the first reading. The buffer mean plus 3 is converted from dB
        ' with 10^(x/20).
        Dim Values(9) As Double
        Dim Value As Double
        Dim n, m As Integer
        Dim Answer As String
        Dim Stable As Boolean = False
        Dim StartTime As Integer

        Dim MaxValue As Double
        Dim MinValue As Double

        ' Preset to the failure value so that an Exit Try after a failed connection, or an
        ' exception, returns NaN.
        DecoderCal = NaN

        Try
            DecoderCal = NaN

            With MeasureBox
                .InfoText = "decoder output voltage"
                .Show()
            End With
            System.Windows.Forms.Application.DoEvents()

            ' Exit Try jumps to the CloseUpx and form-hiding code after the block.
            If Not InitiateUpx("localhost") Then Exit Try

            UPVCommand("*CLS")

            'Load tone setup
            UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")

            ' The 10 s limit counts from before the initial ten readings, so slow readings shorten
            ' the time left for settling.
            StartTime = System.Environment.TickCount
            For n = 0 To 9
                UPVCommand("INIT:CONT OFF;*WAI")
                Answer = UPVQuery("SENS:DATA2?")
                Values(n) = Val(Answer)
            Next n

            ' After the For loop n is 10, so the first pass writes slot 11 − 10 = 1; slots then
            ' follow 2 to 9, 0, 1 and so on, and the buffer holds the latest ten readings.
            Do
                n = n + 1
                If n > 9 Then n = n - 10
                UPVCommand("INIT:CONT OFF;*WAI")
                Answer = UPVQuery("SENS:DATA2?")
                Values(n) = Val(Answer)

                ' The seeds ±1000 assume every reading lies inside that range; any real reading
                ' replaces them on the first comparison.
                MaxValue = -1000
                MinValue = 1000
                Value = 0
                For m = 0 To 9
                    If Values(m) > MaxValue Then MaxValue = Values(m)
                    If Values(m) < MinValue Then MinValue = Values(m)
                    Value = Value + Values(m)
                Next m
                Value = Value / 10
                ' Stable when max − min < 0.2: readings from −3.1 to −2.95 span 0.15 and pass,
                ' readings from −3.1 to −2.9 span 0.2 and do not.
                Stable = (MaxValue - MinValue < 0.2)
            Loop While System.Environment.TickCount <= StartTime + 10000 And Stable = False

            ' UPVError includes errors from any earlier call since the last ResetUPVErrorInfo.
            ' Example: a stable mean of −3 gives 10^((3 − 3)/20) = 1, a mean of 17 gives 10^1 =
            ' 10.
            If Stable = True And UPVError = False Then
                'Decoder output value is calibrated value
                DecoderCal = 10 ^ ((3 + Value) / 20)
            Else
                DecoderCal = NaN
                MessageBox.Show("Decoder output voltage instable." & vbCrLf & _
                    "Check connections and re-try!", "Decoder Calibration", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        Catch ex As Exception
            ' Output Off is sent only from this Catch; the normal path leaves the output as the
            ' setup file set it.
            UPVCommand("Output Off")
        End Try
        'Finished, so close tx
        CloseUpx()

        With MeasureBox
            .Hide()
        End With
        System.Windows.Forms.Application.DoEvents()
    End Function

    '#######################################################################################

    Public Function EncoderCal(ByVal SetupFile As String, ByVal DecoderCalValue As Double) As Double
        ' Finds the source level that makes the loopback reading match the decoder value: the
        ' target mean is 20·log10(DecoderCalValue) − 13, and an outer loop moves StartGain by the
        ' remaining error until that error is under 0.2 or the readings fail to settle. Each outer
        ' pass refills a ten-reading buffer at the new level, then slides it as DecoderCal does,
        ' with a fresh 10 s limit.
        Dim Values(9) As Double
        Dim Value As Double
        Dim StartGain, DeltaGain As Double

        Dim n As Integer
        Dim m As Integer
        Dim Answer As String
        Dim Stable As Boolean = False
        Dim StartTime As Integer

        Dim MaxValue As Double
        Dim MinValue As Double

        Dim SignalLevel(9) As Double

        Dim LoopFinished As Boolean

        EncoderCal = NaN
        ' Starting source level in dBV for the search.
        StartGain = -40
        LoopFinished = True
        Try
            EncoderCal = NaN

            With MeasureBox
                .InfoText = "encoder input sensitivity"
                .Show()
            End With
            System.Windows.Forms.Application.DoEvents()

            If Not InitiateUpx("localhost") Then Exit Try

            UPVCommand("*CLS")
            'Load tone setup
            UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")

            UPVCommand("INPut:CHANnel CH1A")

            UPVCommand("Output On")

            UPVCommand("INIT:CONT OFF;*WAI")
            Answer = UPVQuery("SENS:DATA2?")
            ' One probe reading before any level is set; only slot 1 is written here, and the
            ' buffers are refilled later.
            SignalLevel(1) = Val(Answer)
            Answer = UPVQuery("SENS:DATA?")
            Values(1) = Val(Answer)

            ' A probe reading of 2 or more falls to the outer Else, which returns NaN without a
            ' message box.
            If SignalLevel(1) < 2 Then
                UPVCommand("SOUR:VOLT " & StartGain.ToString & " DBV")
                Delay(200)
                UPVCommand("INIT:CONT OFF;*WAI")
                Answer = UPVQuery("SENS:DATA2?")
                ' With the source at −40 dBV, a reading of −80 or below counts as no signal.
                If Val(Answer) > -80 Then
                    Do
                        UPVCommand("SOUR:VOLT " & StartGain.ToString & " DBV")

                        ' Setting LoopFinished True makes the next inner pass refill all ten
                        ' slots, so readings taken at the previous level never enter the spread
                        ' check.
                        LoopFinished = True
                        StartTime = System.Environment.TickCount
                        Do
                            If LoopFinished = True Then
                                For n = 0 To 9
                                    UPVCommand("INIT:CONT OFF;*WAI")
                                    Answer = UPVQuery("SENS:DATA2?")
                                    SignalLevel(n) = Val(Answer)
                                    Answer = UPVQuery("SENS:DATA?")
                                    Values(n) = Val(Answer)
                                Next n
                                LoopFinished = False
                            End If
                            ' As in DecoderCal, n leaves the For loop at 10 and the first slid
                            ' slot is 1; only SignalLevel is updated while sliding, Values keeps
                            ' the DATA readings from the refill.
                            n = n + 1
                            If n > 9 Then n = n - 10

                            UPVCommand("INIT:CONT OFF;*WAI")
                            Answer = UPVQuery("SENS:DATA2?")
                            SignalLevel(n) = Val(Answer)

                            MaxValue = -1000
                            MinValue = 1000
                            Value = 0
                            For m = 0 To 9
                                If SignalLevel(m) > MaxValue Then MaxValue = SignalLevel(m)
                                If SignalLevel(m) < MinValue Then MinValue = SignalLevel(m)
                                Value = Value + SignalLevel(m)
                            Next m
                            Value = Value / 10
                            Stable = (MaxValue - MinValue < 0.2)
                        Loop While System.Environment.TickCount <= StartTime + 10000 And Stable = False
                        ' Example: DecoderCalValue 1 gives a target of −13; a mean of −15 gives
                        ' DeltaGain = 2, so StartGain moves from −40 to −38 for the next pass.
                        DeltaGain = 20 * Math.Log10(DecoderCalValue) - 13 - Value
                        StartGain = StartGain + DeltaGain
                    Loop Until Math.Abs(DeltaGain) < 0.2 Or Stable = False

                    ' StartGain already includes the last DeltaGain, so the result uses the
                    ' corrected level, e.g. StartGain −13 gives 10^((−13 + 13)/20) = 1; an outer
                    ' loop that ended because readings did not settle gives NaN.
                    If Stable = True Then
                        'Encoder loopback sensitivity is calibrated value
                        EncoderCal = 10 ^ ((StartGain + 13) / 20)
                    Else
                        EncoderCal = NaN
                        MessageBox.Show("Encoder loopback voltage instable." & vbCrLf & _
                            "Check connections and re-try!", "Encoder Calibration", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    EncoderCal = NaN
                    MessageBox.Show("No signal." & vbCrLf & _
                    "Check connections and re-try!", "Encoder Calibration", _
                               MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If
            Else
                EncoderCal = NaN

            End If

            ' On the normal path the output is switched off here, before CloseUpx.
            UPVCommand("Output Off")
        Catch ex As Exception
            EncoderCal = NaN
            UPVCommand("Output Off")

        End Try

        'Finished, so close tx
        CloseUpx()

        With MeasureBox
            .Hide()
        End With
        System.Windows.Forms.Application.DoEvents()

    End Function

    '#######################################################################################

    Public Function MobileOutputCal(ByVal SetupFile As String, ByVal EncoderCalValue As Double) As Double

        ' Measures the absolute peak of the mobile output over an 8.3 s interval while the
        ' generator plays at a total level 3 dB above the encoder calibration voltage, and returns
        ' the reading through Val without any dB conversion.
        Dim Answer As String
        Dim DblValue As Double

        MobileOutputCal = NaN
        Try
            With MeasureBox
                .InfoText = "mobile peak output voltage"
                .Show()
            End With
            System.Windows.Forms.Application.DoEvents()

            If Not InitiateUpx("localhost") Then Exit Try

            UPVCommand("*CLS")
            'Load tone setup
            UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
            UPVCommand("INPut:CHANnel CH1")
            UPVCommand("SENSe:FUNCtion PEAK")
            UPVCommand("SENSe:FUNCtion:MMODe PABSolute")
            UPVCommand("SENSe:VOLTage:INTVtime:MODE VALue")
            UPVCommand("SENSe:VOLTage:INTVtime 8.3 S")
            UPVCommand("SOURce:PLAY:SCALepktofs ON")
            ' Example: EncoderCalValue 1 gives 3 dBV, sent as "3.0"; 0.5 gives −6.0206 + 3 =
            ' −3.0206, sent as "-3.021" by the "0.0##" format.
            DblValue = 20 * Math.Log10(EncoderCalValue) + 3
            UPVCommand("SOURce:VOLTage:TOTal " & DblValue.ToString("0.0##") & " DBV")

            UPVCommand("Output On")
            UPVCommand("INIT:CONT RST;*WAI")

            Answer = UPVQuery("SENS:DATA?")
            MobileOutputCal = Val(Answer)
            UPVCommand("Output Off")
        Catch ex As Exception
            UPVCommand("Output Off")
        End Try

        'Finished, so close tx
        CloseUpx()

        With MeasureBox
            .Hide()
        End With
        System.Windows.Forms.Application.DoEvents()
    End Function

    '#######################################################################################

    Public Function MobileInputCal(ByVal SetupFile As String, ByVal DecoderCalValue As Double, _
                ByVal FilterFile As String) As Double

        ' Searches the source level at which the mean of ten SENS:DATA2 readings comes within 1 of
        ' TargetValue = 20·log10(DecoderCalValue) − 13, e.g. −13 for DecoderCalValue 1. The search
        ' starts at −60 dBV, or at −40 dBV when a filter file is given.
        Dim n As Integer
        Dim Answer As String
        Dim Value As Double
        Dim DeltaValue As Double
        ' Counts passes only; it caps the search at ten level settings.
        Dim SameValues As Byte

        Dim StartGain As Double
        StartGain = -60
        SameValues = 0
        Dim TargetValue As Double = 20 * Math.Log10(DecoderCalValue) - 10 - 3

        MobileInputCal = NaN
        Try
            MobileInputCal = NaN

            With MeasureBox
                .InfoText = "mobile input sensitivity"
                .Show()
            End With
            System.Windows.Forms.Application.DoEvents()

            ' Returns at once after hiding the form, so Output Off and CloseUpx after the block do
            ' not run on this path.
            If Not InitiateUpx("localhost") Then MeasureBox.Hide() : Return NaN

            UPVCommand("*CLS")
            'Load tone setup
            UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")

            ' A non-empty filter file is loaded into user filter 9 and applied to the generator,
            ' and the search then starts 20 dB higher.
            If FilterFile <> String.Empty Then
                UPVCommand("SENSe:UFILter9 FILE")
                UPVCommand("SENSe:UFILter9:FNAMe '" & FilterFile & "'")
                UPVCommand("SOURce:FILTer UFIL9")
                StartGain = -40
            End If
            UPVCommand("Output On")

            Do
                UPVCommand("SOURce:VOLTage " & StartGain.ToString & " DBV")

                'Get average
                Value = 0
                For n = 1 To 10
                    UPVCommand("Init:Cont OFF;*WAI")
                    Answer = UPVQuery("SENS:DATA2?")
                    Value = Value + Val(Answer)
                Next n
                Value = Value / 10

                DeltaValue = Value - TargetValue
                ' A reading more than 20 below target raises the level by a fixed 20 dB; otherwise
                ' the level moves by the full error, e.g. at −60 dBV a mean of −30 against a
                ' target of −13 gives an error of −17 and a next level of −43 dBV.
                If Math.Abs(DeltaValue) < 20 Or DeltaValue > 0 Then
                    StartGain = StartGain - DeltaValue
                Else
                    StartGain = StartGain + 20
                End If
                'Protect against infinite loop
                SameValues = SameValues + 1
                'gain value 1 acceptable, since SA reading is only +-0.5 dB, and mobile input level
                ' is calibrated with idle or speech
            Loop Until Math.Abs(DeltaValue) < 1 Or SameValues = 10 Or StartGain > 20

            ' The loop also ends after ten passes or once StartGain exceeds 20, but only an error
            ' under 1 counts as success. Continuing the example, if −43 dBV then reads −13, the
            ' result is 10^((3 − 43 + 10)/20) = 10^(−1.5) ≈ 0.0316, using the level already
            ' corrected by the last error.
            If Math.Abs(DeltaValue) < 1 Then
                'Add 10 dB because target value is used instead of actual SA value
                MobileInputCal = 10 ^ ((3 + StartGain + 10) / 20)
            Else
                MobileInputCal = NaN

                MessageBox.Show("Uplink input level not adjustable." & _
                    vbCrLf & "Check connections and re-try!", "Mobile Input Calibration", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        Catch ex As Exception
            MobileInputCal = NaN
        End Try
        ' Runs on the success, failure and exception paths; only the early return above skips it.
        UPVCommand("Output Off")  'Mute the output

        'Finished, so close tx
        CloseUpx()

        With MeasureBox
            .Hide()
        End With
        System.Windows.Forms.Application.DoEvents()

    End Function

    '#######################################################################################

    Public Function MobileInputSpeechCal(ByVal SetupFile As String, ByVal DecoderCalValue As Double, _
                                        ByVal FilterFile As String, ByVal ReducedLevel As Boolean) As Double
        ' Adjusts the generator voltage until the rms of the played signal, read from SENS:DATA2
        ' in volts, lies within ±10 % of voltage_offset. A coarse phase raises the voltage in 20
        ' dB steps until the reading is within 10 dB of the target, two probes 5 dB either side of
        ' the predicted level measure the local response, and a fine phase of at most six passes
        ' corrects the level with steps scaled by those probes.
        Dim in_Level As Double 'in dBV
        Dim Gain As Double
        Dim Answer As String
        Dim Value As Double
        Dim LastValue As Double
        Dim LastGain As Double

        Dim SameValues As Byte

        Dim Low_Level As Double
        Dim High_Level As Double
        Dim High_Level_Probe As Double
        Dim voltage_offset As Double

        MobileInputSpeechCal = NaN
        Gain = 0.01
        SameValues = 0

        'The input level is the input level for idle tone
        voltage_offset = DecoderCalValue / (10 ^ (19.14 / 20) * 10 ^ 0.1915)

        Try
            ' The reduced-level divisor uses the exponent 1.457 instead of 19.14/20 = 0.957; the
            ' extra 0.5 divides by 10^0.5, so the target is 10 dB lower, and the result at the end
            ' is multiplied by the same 10 dB.
            If ReducedLevel = True Then voltage_offset = DecoderCalValue / (10 ^ 1.457 * 10 ^ 0.1915)
            ' in_Level is the target in dB re 1 V; all later comparisons use these dB units.
            in_Level = 20 * Math.Log10(voltage_offset)

            With MeasureBox
                .InfoText = "signal rms"
                .Show()
            End With
            System.Windows.Forms.Application.DoEvents()

            ' Same early return as in MobileInputCal: the restart, output-off and close steps
            ' after the block are skipped.
            If Not InitiateUpx("localhost") Then MeasureBox.Hide() : Return NaN

            UPVCommand("*CLS")
            'Load tone setup
            UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")

            If FilterFile <> String.Empty Then
                UPVCommand("SENSe:UFILter9 FILE")
                UPVCommand("SENSe:UFILter9:FNAMe '" & FilterFile & "'")
                UPVCommand("SOURce:FILTer UFIL9")
                Gain = 0.1
            End If
            ' High_Level_Probe tracks the dB value of the voltage currently set: −40 for 0.01 V,
            ' −20 for 0.1 V.
            High_Level_Probe = 20 * Math.Log10(Gain)
            UPVCommand("SENSe:VOLTage:RANGe2:VALue " & DecoderCalValue)
            UPVCommand("SENSe:FUNCtion RMS")
            UPVCommand("SENSe:FUNCtion:APERture:MODE VAL")
            UPVCommand("SENSe:VOLTage:APERture 8.30850028992 S")
            UPVCommand("SOURce:PLAY:MODE TOS")
            UPVCommand("SOURce:PLAY:RESTart OFF")

            UPVCommand("SOURce:VOLTage " & Gain.ToString & " V")

            UPVCommand("Output On")

            ' Sent with UPV.Write instead of UPVCommand, so no error-queue check runs between
            ' starting the measurement and the query.
            UPV.Write("INIT:CONT RST;*WAI")
            Answer = UPVQuery("Sens:Data2?")
            Value = Val(Answer)
            LastValue = 20 * Math.Log10(Value)
            ' Example: with a target of −30 dB, 0.01 V reading −60 dB is 30 dB off, so the voltage
            ' rises to 0.1 V; a reading of −40 dB is then 10 dB off, which no longer exceeds 10
            ' and ends the loop with High_Level_Probe at −20.
            Do While Math.Abs(in_Level - LastValue) > 10
                ' Holds the previous reading in dB, not a gain, for the response check below.
                LastGain = LastValue
                Gain = 10 * Gain
                High_Level = 20 * Math.Log10(Gain)
                UPVCommand("SOURce:VOLTage " & Gain.ToString & " V")
                UPV.Write("INIT:CONT RST;*WAI")
                Answer = UPVQuery("Sens:Data2?")
                Value = Val(Answer)
                LastValue = 20 * Math.Log10(Value)
                ' Each step raises the voltage by 20 dB, so a reading that moves less than 2 dB
                ' means the input does not follow; this path repeats the cleanup itself because
                ' the Return skips the code after the Try.
                If Math.Abs(LastValue - LastGain) < 2 Then
                    MobileInputSpeechCal = NaN
                    UPVCommand("SOURce:PLAY:RESTart Auto")
                    UPVCommand("Output Off")
                    CloseUpx()
                    With MeasureBox
                        .Hide()
                    End With
                    System.Windows.Forms.Application.DoEvents()
                    MessageBox.Show("No reaction to change of input voltage." & vbCrLf & _
                        "Check connections and re-try!", _
                                "Mobile Input Speech Calibration", MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                    Return MobileInputSpeechCal
                End If
                High_Level_Probe = High_Level
            Loop
            ' The prediction assumes the reading tracks the voltage dB for dB: continuing the
            ' example, −20 + (−30) − (−40) = −10 dB, about 0.316 V, with probes at −5 and −15 dB.
            High_Level = High_Level_Probe + in_Level - LastValue + 5
            Low_Level = High_Level_Probe + in_Level - LastValue - 5
            Gain = 10 ^ (High_Level / 20)

            ' Voltages of 10 V or more are not set; Value then keeps the previous reading, and
            ' voltageH or voltageL is computed from that older reading.
            If Gain < 10 Then
                UPVCommand("SOURce:VOLTage " & Gain.ToString & " V")
                UPV.Write("INIT:CONT RST;*WAI")
                Answer = UPVQuery("Sens:Data2?")
                Value = Val(Answer)
            End If
            Dim voltageH As Double = 20 * Math.Log10(Value)

            Gain = 10 ^ (Low_Level / 20)
            If Gain < 10 Then
                UPVCommand("SOURce:VOLTage " & Gain.ToString & " V")
                UPV.Write("INIT:CONT RST;*WAI")
                Answer = UPVQuery("Sens:Data2?")
                Value = Val(Answer)
            End If
            Dim voltageL As Double = 20 * Math.Log10(Value)
            ' The fine phase starts again from the predicted level, not from a probe.
            High_Level = High_Level_Probe + in_Level - LastValue
            High_Level_Probe = High_Level
            Do
                SameValues = SameValues + 1
                Gain = 10 ^ (High_Level / 20)
                If Gain < 10 Then
                    UPVCommand("SOURce:VOLTage " & Gain.ToString & " V")
                    UPV.Write("INIT:CONT RST;*WAI")
                    Answer = UPVQuery("Sens:Data2?")
                    Value = Val(Answer)
                End If
                LastValue = 20 * Math.Log10(Value)
                ' The step scales the 5 dB probe spacing by how far the reading is off: if
                ' voltageH lies 4.8 dB above target and the reading 1.2 dB above, the level drops
                ' 5·1.2/4.8 = 1.25 dB.
                If LastValue > in_Level Then
                    High_Level = High_Level_Probe - 5 * (LastValue - in_Level) / (voltageH - in_Level)
                Else
                    High_Level = High_Level_Probe + 5 * (in_Level - LastValue) / (in_Level - voltageL)
                End If
                High_Level_Probe = High_Level
            Loop Until Value / voltage_offset > 0.9 And Value / voltage_offset < 1.1 Or SameValues > 5 Or Gain >= 10

            ' And binds tighter than Or in the loop condition, so the loop ends when the ratio is
            ' inside 0.9 to 1.1, after six passes, or when Gain reaches 10 V; Gain still holds the
            ' voltage of the last reading, because the new High_Level is converted to Gain only on
            ' the next pass.
            If SameValues > 5 Then
                With MeasureBox
                    .Hide()
                End With
                MessageBox.Show("Mobile input voltage not adjustable." & vbCrLf & _
                                    "Check connections, disable AGC and re-try!", "Mobile Input Speech Calibration", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ElseIf Gain >= 10 Then
                With MeasureBox
                    .Hide()
                End With
                MessageBox.Show("Mobile input sensitivity too low." & vbCrLf & _
                                    "Check connections, and re-try!", "Mobile Input Speech Calibration", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' Since voltage_offset·10^(19.14/20)·10^0.1915 equals DecoderCalValue at the
                ' normal level, the result equals 0.0301·Gain·DecoderCalValue/voltage_offset.
                MobileInputSpeechCal = Gain * 10 ^ (19.14 / 20) * 10 ^ 0.1915 * 0.0301
                If ReducedLevel = True Then
                    MobileInputSpeechCal = MobileInputSpeechCal * 10 ^ (10 / 20)
                End If

            End If

        Catch ex As Exception
            MobileInputSpeechCal = NaN
        End Try
        ' Playback restart returns to Auto and the output is muted on every path except the two
        ' early returns.
        UPVCommand("SOURce:PLAY:RESTart Auto")
        UPVCommand("Output Off")  'Mute the output

        'Finished, so close tx
        CloseUpx()

        With MeasureBox
            .Hide()
        End With
        System.Windows.Forms.Application.DoEvents()

    End Function

    '#######################################################################################

    Public Function InOutCal(ByVal SetupFile As String, ByVal Output As Byte, ByVal Input As Byte, _
        ByVal GenFilterFile As String, ByVal AnFilterFile As String) As ValuePair
        ' Sweeps the source from −70 to +10 dBV in 2 dB steps, 41 points measured from the top
        ' down, and fits two lines to the readings: the best ten-point window at the low end gives
        ' the ascending line, the best window ending at +6 dBV gives the saturation line. A and B
        ' come from the two intercepts and the ascending slope.
        Dim Answer As String
        Dim Slopes(40) As Double
        Dim IOArray(40) As Double
        Dim OutArray(40) As Double
        Dim SaturationSlopes(40) As Double
        Dim Intercepts(40) As Double
        Dim Deviations(40) As Double
        Dim SaturationDeviations(40) As Double
        Dim SaturationIntercepts(40) As Double
        Dim m, m2, n21 As Byte

        Dim MinDeviation As Double = 1000

        Dim Valid As Boolean = False


        Try
            ' Leaves before the form is shown and the output switched on, so nothing needs
            ' undoing; the colons keep all three statements inside the single-line If.
            If Not InitiateUpx("localhost") Then InOutCal.AValue = NaN : InOutCal.BValue = NaN : Exit Function
            With MeasureBox
                .Show()
            End With
            System.Windows.Forms.Application.DoEvents()

            UPVCommand("*CLS")

            'Load setup
            UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")

            'Set output and input channel
            UPVCommand("OUTPut:CHANnel CH" & Output.ToString)
            UPVCommand("INPut:CHANnel CH" & Input.ToString)

            ' A generator filter file goes into user filter 9, an analyzer filter file into user
            ' filter 8; an empty name leaves the setup file's filter in place.
            If GenFilterFile <> String.Empty Then
                UPVCommand("SENSe:UFILter9 FILE")
                UPVCommand("SENSe:UFILter9:FNAMe '" & GenFilterFile & "'")
                UPVCommand("SOURce:FILTer UFIL9")
            End If

            If AnFilterFile <> String.Empty Then
                UPVCommand("SENSe:UFILter8 FILE")
                UPVCommand("SENSe:UFILter8:FNAMe '" & AnFilterFile & "'")
                UPVCommand("INPut:FILTer UFIL8")
            End If
            UPVCommand("Output On")
            For n21 = 0 To 40
                ' Index 40 − n21 stores levels in ascending order: n21 = 0 puts +10 dBV in slot 40
                ' and n21 = 40 puts −70 dBV in slot 0, so slot i holds −70 + 2·i.
                OutArray(40 - n21) = 10 - 2 * n21
                MeasureBox.InfoText = "output level at " & OutArray(40 - n21).ToString & " dBV"
                System.Windows.Forms.Application.DoEvents()
                UPVCommand("SOURce:VOLTage " & OutArray(40 - n21).ToString & " DBV")
                UPVCommand("INIT:CONT OFF;*WAI")
                ' The query number follows the input channel, e.g. Input 2 reads SENS:DATA2?.
                Answer = UPVQuery("SENS:DATA" & Input.ToString & "?")
                IOArray(40 - n21) = Val(Answer)
            Next n21
            ' The fields take these same array objects, so callers can read the full curve even if
            ' the fit later fails.
            _IOCurveXValues = OutArray
            _IOCurveYValues = IOArray
            'Ascending branch
            MeasureBox.InfoText = "calculating ascending line"
            System.Windows.Forms.Application.DoEvents()

            ' Window starts 0 to 20 cover −70..−52 dBV up to −30..−12 dBV; the smallest mean
            ' squared residual picks m, and a tie keeps the earlier window because the test is
            ' strict.
            For n21 = 0 To 20

                Regression(SubArray(OutArray, n21, 10), _
                    SubArray(IOArray, n21, 10), _
                    Slopes(n21), _
                    Intercepts(n21), _
                    Deviations(n21))

                If Deviations(n21) < MinDeviation Then
                    MinDeviation = Deviations(n21)
                    m = n21
                End If
            Next n21

            'Saturation branch
            MeasureBox.InfoText = "calculating saturation line"
            System.Windows.Forms.Application.DoEvents()

            MinDeviation = 100
            ' Window length n21 from 4 to 20 starts at 40 − n21 − 1, so each window ends at slot
            ' 38 (+6 dBV): length 4 spans 0..6 dBV, length 20 spans −32..+6 dBV, and +8 and +10
            ' dBV never enter this fit.
            For n21 = 4 To 20
                Regression(SubArray(OutArray, 40 - n21 - 1, n21), _
                    SubArray(IOArray, 40 - n21 - 1, n21), _
                    SaturationSlopes(n21), _
                    SaturationIntercepts(n21), _
                    SaturationDeviations(n21))

                If SaturationDeviations(n21) < MinDeviation Then
                    MinDeviation = SaturationDeviations(n21)
                    m2 = n21
                End If
            Next n21

            ' Valid is True only when the chosen ascending slope lies strictly between 0.8 and
            ' 1.2; only then are A and B computed.
            Valid = Slopes(m) > 0.8 And Slopes(m) < 1.2
            ' A is 10^(x/20) for x = (3 + SaturationIntercept − Intercept)/Slope, the level where
            ' the ascending line reaches 3 above the saturation intercept, and B converts that
            ' intercept plus 3. Example: Intercept 0, Slope 1, SaturationIntercept −3 give A = 1
            ' and B = 1.
            If Valid Then

                'Value pair A,B
                InOutCal.AValue = 10 ^ ((3 + SaturationIntercepts(m2) - Intercepts(m)) / Slopes(m) / 20)
                InOutCal.BValue = 10 ^ ((3 + SaturationIntercepts(m2)) / 20)
            Else
                MessageBox.Show("No signal." & vbCrLf & _
                                "Check connections and re-try!", "In/Out Calibration", _
                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                InOutCal.AValue = NaN
                InOutCal.BValue = NaN
            End If
        Catch ex As Exception
            InOutCal.AValue = NaN
            InOutCal.BValue = NaN
            UPVCommand("Output Off")
        End Try
        ' Sent after the Try on every path except the early exit.
        UPVCommand("Output Off")
        CloseUpx()
        With MeasureBox
            .Hide()
        End With
        System.Windows.Forms.Application.DoEvents()
    End Function
    Public Function InOutSpeechCal(ByVal SetupFile As String, ByVal Output As Byte, _
    ByVal Input As Byte, ByVal GenFilterFile As String, ByVal AnFilterFile As String) As ValuePair
        ' Same two-line fit as InOutCal, on a 31-point sweep from −50 to +10 dBV with a wave file
        ' played once and rms readings over a fixed aperture; ref_level is added to every reading
        ' before fitting.
        Dim Answer As String
        Dim IOArray(30) As Double
        Dim SaturationDeviations(30) As Double
        Dim OutArray(30) As Double
        Dim Deviations(30) As Double
        Dim SaturationSlopes(30) As Double
        Dim Slopes(30) As Double
        Dim Intercepts(30) As Double
        Dim SaturationIntercepts(30) As Double
        Dim m, m2, n21 As Byte
        Dim MinDeviation As Double = 1000
        Dim Valid As Boolean = False
        Const ref_level As Double = 24.7

        Try
            If Not InitiateUpx("localhost") Then InOutSpeechCal.AValue = NaN : InOutSpeechCal.BValue = NaN : Exit Function
            With MeasureBox
                .Show()
            End With
            System.Windows.Forms.Application.DoEvents()

            UPVCommand("*CLS")

            'Load setup
            UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")

            'Set output and input channel
            UPVCommand("OUTPut:CHANnel CH" & Output.ToString)
            UPVCommand("INPut:CHANnel CH" & Input.ToString)

            UPVCommand("SENSe:VOLTage:RANGe2:VALue 3V")
            UPVCommand("SENSe:FUNCtion RMS")
            UPVCommand("SENSe:FUNCtion:APERture:MODE VAL")
            UPVCommand("SENSe:VOLTage:APERture 8.30850028992 S")
            UPVCommand("SENSe:UNIT" & Input.ToString & " DBV")

            If GenFilterFile <> String.Empty Then
                UPVCommand("SENSe:UFILter9 FILE")
                UPVCommand("SENSe:UFILter9:FNAMe '" & GenFilterFile & "'")
                UPVCommand("SOURce:FILTer UFIL9")
            End If

            If AnFilterFile <> String.Empty Then
                UPVCommand("SENSe:UFILter8 FILE")
                UPVCommand("SENSe:UFILter8:FNAMe '" & AnFilterFile & "'")
                UPVCommand("INPut:FILTer UFIL8")
            End If
            UPVCommand("SOURce:FUNCtion PLAY")
            UPVCommand("OUTPut:BANDwidth:MODE AUTO")
            UPVCommand("SOURce:PLAY:SCALepktofs ON")
            UPVCommand("MMEMory:LOAD:ARBitrary 'C:/UPV/Config/ref/PesqRef.wav'")
            UPVCommand("SOURce:PLAY:MODE TOS")
            UPVCommand("SOURce:PLAY:RESTart OFF")
            UPVCommand("Output On")
            For n21 = 0 To 30
                ' Slot i holds −50 + 2·i dBV, from −50 in slot 0 to +10 in slot 30.
                OutArray(30 - n21) = 10 - 2 * n21
                MeasureBox.InfoText = "output level at " & OutArray(30 - n21).ToString & " dBV"
                System.Windows.Forms.Application.DoEvents()
                UPVCommand("SOURce:VOLTage " & OutArray(30 - n21).ToString & " DBV")
                UPV.Write("INIT:CONT RST;*WAI")
                ' This reading is taken from SENS:DATA2 whatever Input is.
                Answer = UPVQuery("Sens:Data2?")
                IOArray(30 - n21) = Val(Answer) + ref_level
            Next n21
            _IOCurveXValues = OutArray
            _IOCurveYValues = IOArray
            'Ascending branch
            MeasureBox.InfoText = "calculating ascending line"
            System.Windows.Forms.Application.DoEvents()
            ' Window starts 0 to 15 give ten-point windows from −50..−32 up to −20..−2 dBV.
            For n21 = 0 To 15

                Regression(SubArray(OutArray, n21, 10), _
                    SubArray(IOArray, n21, 10), _
                    Slopes(n21), _
                    Intercepts(n21), _
                    Deviations(n21))

                If Deviations(n21) < MinDeviation Then
                    MinDeviation = Deviations(n21)
                    m = n21
                End If
            Next n21


            'Saturation branch
            MeasureBox.InfoText = "calculating saturation line"
            System.Windows.Forms.Application.DoEvents()

            MinDeviation = 100
            ' Windows end at slot 28 (+6 dBV): length 4 starts at slot 25 (0 dBV), length 20 at
            ' slot 9 (−32 dBV).
            For n21 = 4 To 20
                Regression(SubArray(OutArray, 30 - n21 - 1, n21), _
                    SubArray(IOArray, 30 - n21 - 1, n21), _
                    SaturationSlopes(n21), _
                    SaturationIntercepts(n21), _
                    SaturationDeviations(n21))

                If SaturationDeviations(n21) < MinDeviation Then
                    MinDeviation = SaturationDeviations(n21)
                    m2 = n21
                End If
            Next n21


            Valid = Slopes(m) > 0.8 And Slopes(m) < 1.2
            ' A and B use the InOutCal formulas, on readings already shifted by ref_level.
            If Valid Then

                'Value pair A,B
                InOutSpeechCal.AValue = 10 ^ ((3 + SaturationIntercepts(m2) - Intercepts(m)) / Slopes(m) / 20)
                InOutSpeechCal.BValue = 10 ^ ((3 + SaturationIntercepts(m2)) / 20)
            Else
                MessageBox.Show("No signal." & vbCrLf & _
                                "Check connections and re-try!", "In/Out Calibration", _
                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                InOutSpeechCal.AValue = NaN
                InOutSpeechCal.BValue = NaN
            End If
        Catch ex As Exception
            InOutSpeechCal.AValue = NaN
            InOutSpeechCal.BValue = NaN
            UPVCommand("Output Off")
        End Try
        UPVCommand("Output Off")
        CloseUpx()

        With MeasureBox
            .Hide()
        End With
        System.Windows.Forms.Application.DoEvents()

    End Function
    Public Function InOutSpeechCal2(ByVal SetupFile As String, ByVal Output As Byte, _
    ByVal Input As Byte) As ValuePair
        ' Sweeps −60 to +20 dBV in 41 steps, fits the ascending line as InOutCal does, then finds
        ' the 1 dB compression point where the measured curve falls 1 below that line; A and B
        ' convert the source and measured levels at that point.
        Dim Answer As String
        Dim IOArray(40) As Double
        Dim OutArray(40) As Double
        Dim Deviations(40) As Double
        Dim Slopes(40) As Double
        Dim Intercepts(40) As Double
        Dim m, n21 As Byte
        Dim MinDeviation As Double = 1000
        Dim Valid As Boolean = False
        Try
            If Not InitiateUpx("localhost") Then InOutSpeechCal2.AValue = NaN : InOutSpeechCal2.BValue = NaN : Exit Function
            With MeasureBox
                .Show()
            End With
            System.Windows.Forms.Application.DoEvents()

            UPVCommand("*CLS")

            'Load setup
            UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")

            'Set output and input channel
            UPVCommand("OUTPut:CHANnel CH" & Output.ToString)
            UPVCommand("INPut:CHANnel CH" & Input.ToString)

            UPVCommand("Output On")

            UPVCommand("SENSe:VOLTage:RANGe2:VALue 3V")
            UPVCommand("SENSe:FUNCtion RMS")
            UPVCommand("SENSe:FUNCtion:APERture:MODE VAL")
            UPVCommand("SENSe:VOLTage:APERture 8.30850028992 S")
            UPVCommand("SENSe:UNIT" & Input.ToString & " DBV")
            UPVCommand("SOURce:PLAY:MODE TOS")
            UPVCommand("SOURce:PLAY:RESTart OFF")
            UPVCommand("Output On")
            For n21 = 0 To 40
                ' Slot i holds −60 + 2·i dBV.
                OutArray(40 - n21) = 20 - 2 * n21
                MeasureBox.InfoText = "output level at " & OutArray(40 - n21).ToString & " dBV"
                System.Windows.Forms.Application.DoEvents()
                UPVCommand("SOURce:VOLTage " & OutArray(40 - n21).ToString & " DBV")
                UPV.Write("INIT:CONT RST;*WAI")
                Answer = UPVQuery("SENS:DATA" & Input.ToString & "?")
                IOArray(40 - n21) = Val(Answer)
            Next n21
            _IOCurveXValues = OutArray
            _IOCurveYValues = IOArray
            'Ascending branch
            MeasureBox.InfoText = "calculating ascending line"
            System.Windows.Forms.Application.DoEvents()
            ' Window starts 0 to 20 give ten-point windows from −60..−42 up to −20..−2 dBV.
            For n21 = 0 To 20

                Regression(SubArray(OutArray, n21, 10), _
                    SubArray(IOArray, n21, 10), _
                    Slopes(n21), _
                    Intercepts(n21), _
                    Deviations(n21))

                If Deviations(n21) < MinDeviation Then
                    MinDeviation = Deviations(n21)
                    m = n21
                End If
            Next n21

            Dim tmp_av As Double
            Dim tmp_gain As Double

            'Calculate 1 dB compression point
            MeasureBox.InfoText = "Calculating 1 dB compression point"
            System.Windows.Forms.Application.DoEvents()
            ' n21 is incremented before the first test, so the search starts at slot 11 (−38 dBV);
            ' OrElse stops before IOArray(41) would be read when no point drops 1 below the line.
            n21 = 10
            Do
                n21 = n21 + 1
            Loop Until n21 > 40 OrElse IOArray(n21) < Intercepts(m) + Slopes(m) * OutArray(n21) - 1
            ' Valid is True only when the fitted slope lies between 0.8 and 1.2 and a
            ' compression point was found inside the sweep. Otherwise both values become the
            ' failure constant.
            Valid = Slopes(m) > 0.8 And Slopes(m) < 1.2 And n21 < 41
            If Valid Then
                'calculates gain at n21 output level
                tmp_gain = (IOArray(n21) - IOArray(n21 - 1)) / (OutArray(n21) - OutArray(n21 - 1))
                'calculates output level at 1 dB compression point
                tmp_av = (IOArray(n21) - tmp_gain * OutArray(n21) - Intercepts(m) + 1) / (Slopes(m) - tmp_gain)
                'calculates input level at 1 dB compression point
                tmp_gain = Intercepts(m) - 1 + Slopes(m) * tmp_av

                ' Example with Intercept 0 and Slope 1: readings 7.5 at 8 dBV and 8.5 at 10 dBV
                ' give a local gain of 0.5, a crossing at (8.5 − 5 + 1)/(1 − 0.5) = 9 dBV and a
                ' level of −1 + 9 = 8, so A = 10^((9 − 12)/20) ≈ 0.708 and B = 10^(28/20) ≈ 25.1;
                ' tmp_gain holds the gain first and the level afterwards.
                InOutSpeechCal2.AValue = 10 ^ ((tmp_av - 12) / 20)
                InOutSpeechCal2.BValue = 10 ^ ((tmp_gain + 20) / 20)
            Else
                MessageBox.Show("No signal." & vbCrLf & _
                                "Check connections and re-try!", "In/Out Calibration", _
                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                InOutSpeechCal2.AValue = NaN
                InOutSpeechCal2.BValue = NaN
            End If
        Catch ex As Exception
            InOutSpeechCal2.AValue = NaN
            InOutSpeechCal2.BValue = NaN
            UPVCommand("Output Off")
        End Try
        UPVCommand("Output Off")
        ' Playback restart returns to Auto on every path except the early exit.
        UPVCommand("SOURce:PLAY:RESTart Auto")
        CloseUpx()

        With MeasureBox
            .Hide()
        End With
        System.Windows.Forms.Application.DoEvents()

    End Function


    '#######################################################################################

    Public Sub LoadSetup(ByVal Output As Byte, ByVal Input As Byte, ByVal OutCal As Double, ByVal InCal As Double, ByVal SetupFile As String, ByVal SignalFile As String, ByVal Gain As Double, _
                    ByVal GenFiltFile As String, ByVal AnFiltFile As String, ByVal ScaleToFS As Boolean)

        ' Prepares the instrument without running a measurement: it loads the setup and optional
        ' wave file, sets channels, a source level of 20·log10(OutCal) + Gain dBV, an input range
        ' of 0.71·InCal on the Input channel, optional filters and peak-to-full-scale scaling.
        ' Example: OutCal 1 and Gain −6 send "-6.0" DBV, and InCal 2 sends a range of 1.42.
        Try
            'to check the existence of the file
            If System.IO.File.Exists(SetupFile) Then
                InitiateUpx("localhost")

                UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")

                If SignalFile <> "" Then

                    'to check the existence of the file
                    If System.IO.File.Exists(SignalFile) Then
                        UPVCommand("MMEMory:LOAD:ARBitrary '" & SignalFile & "'")
                    Else
                        MessageBox.Show("Specified wave file does not exist." & _
                            vbCrLf & "Open existing wave file and re-try!", "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                UPVCommand("OUTPut:CHANnel CH" & Output.ToString)
                UPVCommand("INPut:CHANnel CH" & Input.ToString)

                Dim DblValue As Double

                DblValue = 20 * Math.Log10(OutCal) + Gain
                UPVCommand("SOURce:VOLTage:TOTal " & DblValue.ToString("0.0##") & " DBV")
                UPVCommand("SENSe:VOLTage:RANGe" & Input.ToString & ":VALue " & (0.71 * InCal).ToString)

                If GenFiltFile <> String.Empty Then
                    UPVCommand("SENSe:UFILter9 FILE")
                    UPVCommand("SENSe:UFILter9:FNAMe '" & GenFiltFile & "'")
                    UPVCommand("SOURce:FILTer UFIL9")
                End If

                If AnFiltFile <> String.Empty Then
                    UPVCommand("SENSe:UFILter8 FILE")
                    UPVCommand("SENSe:UFILter8:FNAMe '" & AnFiltFile & "'")
                    UPVCommand("INPut:FILTer UFIL8")
                End If

                If ScaleToFS = True Then
                    UPVCommand("SOURce:PLAY:SCALepktofs ON")
                Else
                    UPVCommand("SOURce:PLAY:SCALepktofs OFF")
                End If

            Else
                MessageBox.Show("Specified setup file does not exist." & _
                vbCrLf & "Open existing setup file and re-try!", "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            MessageBox.Show("Error while loading setup.", "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'Finished, so close tx
        CloseUpx()

    End Sub

    '#######################################################################################

    Public Sub ResetUPVErrorInfo()
        ' Besides the constructor, the only place that clears the error state; DecoderCal's
        ' UPVError check sees every error recorded since the last call here.
        _UPVError = False
        _UPVErrorMessage = String.Empty
    End Sub

    '#######################################################################################

#Region "Public Properties"

    ''' <summary>
    ''' Returns the stored array object itself, so changes made through it alter the stored curve.
    ''' </summary>
    Public ReadOnly Property IOCurveXValues() As Double()
        Get
            Return _IOCurveXValues
        End Get
    End Property

    Public ReadOnly Property IOCurveYValues() As Double()
        Get
            Return _IOCurveYValues
        End Get
    End Property

    ''' <summary>
    ''' True once any command or query has reported an error since the last ResetUPVErrorInfo.
    ''' </summary>
    Public ReadOnly Property UPVError() As Boolean
        Get
            Return _UPVError
        End Get
    End Property

    Public ReadOnly Property UPVErrorMessage() As String
        Get
            Return _UPVErrorMessage
        End Get
    End Property

#End Region

    '#######################################################################################

#Region "Structures"

    ''' <summary>
    ''' Result of the in/out calibrations; on every failure path both members hold the NaN constant.
    ''' </summary>
    Public Structure ValuePair
        Dim AValue As Double
        Dim BValue As Double
    End Structure

#End Region

End Class
