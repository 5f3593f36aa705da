''' <summary>
''' The analyzer's output and input channels by what they connect to: the generator side of the
''' test bench on channel 1 and the tester's speech codec connector on channel 2.
''' </summary>
Public Enum SignalSources As Byte
    Generator = 1
    CMUP532 = 2
End Enum
