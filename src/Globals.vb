Imports System.IO.Ports

''' <summary>
''' Holds module-wide shared state for serial communication: a single SerialPort, a 16-byte buffer,
''' received text, a stopwatch and flags.
''' </summary>
Module Globals

    ''' <summary>
    ''' WithEvents lets event handlers subscribe to this port's events with Handles clauses.
    ''' </summary>
    Public WithEvents _port As New SerialPort

    Public Delegate Sub Capt_Data(ByVal Stamp_data As String)

    ''' <summary>
    ''' Upper bound 15 gives 16 bytes, indices 0 through 15.
    ''' </summary>
    Public sData() As Byte = New Byte(15) {}

    Public in_data As String

    Public idx As Short

    Public chk As String

    Public RX As Boolean
    Public Tim As New Stopwatch
    Public bytestosend As Short
    Public ascii_true As Boolean = True

End Module
