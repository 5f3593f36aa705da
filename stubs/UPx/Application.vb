' Stand-in for the audio analyzer's remote-control driver. The analyzer is a device and is not
' rebuilt here: this class keeps the instrument's state in memory, across connections, and models
' the audio path that the calibrations measure. Each command and each reply goes to standard error.

Public Interface Application
    Sub InitTCP(ByVal Resource As String)
    Property Timeout() As Integer
    Sub Write(ByVal Command As String)
    Function Read() As String
    Sub Close()
End Interface

Public Class ApplicationClass
    Implements Application

    Private Replies As New Queue(Of String)
    Private Errors As New Queue(Of String)
    Private OutputOn As Boolean
    Private ReadingsInVolts As Boolean
    Private GeneratorDbv As Double
    ' The level of the tester's full-scale decoder tone, the gain from the generator to the
    ' analyzer's input, and the level at which that path clips, all in dBV.
    Private DecoderDbv, GainDb, ClipDbv As Double
    ' False while the analyzer's firmware does not run (UPX_OFFLINE=1) or after Close.
    Private Connected As Boolean

    Public Property Timeout() As Integer Implements Application.Timeout

    Public Sub InitTCP(ByVal Resource As String) Implements Application.InitTCP
        Log("InitTCP " & Resource)
        DecoderDbv = Setting("UPX_DECODER_DBV", -16)
        GainDb = Setting("UPX_GAIN_DB", -6)
        ClipDbv = Setting("UPX_CLIP_DBV", -10)
        Connected = Setting("UPX_OFFLINE", 0) = 0
        If Not Connected Then Throw New IOException("No analyzer answers at " & Resource)
    End Sub

    Public Sub Write(ByVal Command As String) Implements Application.Write
        Log("> " & Command)
        If Not Connected Then Throw New IOException("Not connected")
        For Each Part As String In Command.Split(";"c)
            Execute(Part.Trim())
        Next
    End Sub

    ''' <summary>
    ''' Returns the oldest queued reply, or String.Empty when none waits.
    ''' </summary>
    Public Function Read() As String Implements Application.Read
        If Replies.Count = 0 Then Return String.Empty
        Log("< " & Replies.Peek())
        Return Replies.Dequeue()
    End Function

    Public Sub Close() Implements Application.Close
        Log("Close")
        Connected = False
    End Sub

    Private Sub Execute(ByVal Part As String)
        Dim Space As Integer = Part.IndexOf(" "c)
        Dim Header As String = If(Space < 0, Part, Part.Substring(0, Space))
        Dim Argument As String = If(Space < 0, String.Empty, Part.Substring(Space + 1).Trim())
        Dim Query As Boolean = Header.EndsWith("?")
        Dim Nodes() As String = Header.TrimEnd("?"c).Split(":"c)

        If Matches(Nodes, "*CLS") Then
            Errors.Clear()
        ElseIf Query And Matches(Nodes, "SYSTem", "ERRor") Then
            Replies.Enqueue(If(Errors.Count = 0, "0,""No error""", Errors.Dequeue()))
        ElseIf Matches(Nodes, "MMEMory", "LOAD", "STATe") Then
            OutputOn = False
            ReadingsInVolts = False
            If Not File.Exists(Argument.Trim("'"c)) Then
                Errors.Enqueue("-256,""File name not found;" & Argument & """")
            End If
        ElseIf Matches(Nodes, "OUTPut") Then
            OutputOn = Argument.ToUpperInvariant() = "ON"
        ElseIf Matches(Nodes, "SOURce", "VOLTage") Or Matches(Nodes, "SOURce", "VOLTage", "TOTal") Then
            Dim Words() As String = Argument.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim Level As Double = Double.Parse(Words(0), CultureInfo.InvariantCulture)
            If Words.Length > 1 AndAlso Words(1).ToUpperInvariant() = "DBV" Then
                GeneratorDbv = Level
            Else
                GeneratorDbv = 20 * Math.Log10(Level)
            End If
        ElseIf Matches(Nodes, "SENSe", "FUNCtion") Then
            ReadingsInVolts = True
        ElseIf Matches(Nodes, "SENSe", "UNIT") And Argument.ToUpperInvariant() = "DBV" Then
            ReadingsInVolts = False
        ElseIf Query And Matches(Nodes, "SENSe", "DATA") Then
            Dim Dbv As Double = DecoderDbv
            If OutputOn Then Dbv = Math.Min(GeneratorDbv + GainDb, ClipDbv)
            If ReadingsInVolts Then
                Replies.Enqueue((10 ^ (Dbv / 20)).ToString(CultureInfo.InvariantCulture))
            Else
                Replies.Enqueue(Dbv.ToString(CultureInfo.InvariantCulture))
            End If
        End If
    End Sub

    ''' <summary>
    ''' A node matches a keyword in its short form (the capitals) or its long form, in any letter
    ''' case, with or without a numeric suffix: "Sens", "SENSE" and "sense2" all match "SENSe".
    ''' </summary>
    Private Shared Function Matches(ByVal Nodes() As String, ByVal ParamArray Keywords() As String) As Boolean
        If Nodes.Length <> Keywords.Length Then Return False
        For Index As Integer = 0 To Nodes.Length - 1
            Dim Node As String = Nodes(Index).ToUpperInvariant().TrimEnd("0123456789".ToCharArray())
            Dim ShortForm As String = String.Concat(Keywords(Index).Where(Function(c) Not Char.IsLower(c)))
            If Node <> ShortForm And Node <> Keywords(Index).ToUpperInvariant() Then Return False
        Next
        Return True
    End Function

    Private Shared Function Setting(ByVal Name As String, ByVal DefaultValue As Double) As Double
        Dim Value As String = Environment.GetEnvironmentVariable(Name)
        If String.IsNullOrEmpty(Value) Then Return DefaultValue
        Return Double.Parse(Value, CultureInfo.InvariantCulture)
    End Function

    Private Shared Sub Log(ByVal Text As String)
        Console.Error.WriteLine("UPx " & Text)
    End Sub
End Class
