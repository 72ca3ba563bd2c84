''' <summary>
''' A high-resolution timer on the performance counter, started when it is created. ElapsedTime
''' gives the seconds since then, as Watch does for the wall clock.
''' </summary>
Public Class Stopwatch
    Private mStart As Long
    Private mName As String

    Public Sub New(ByVal name As String)
        mName = name
        mStart = ReadCounter()
    End Sub

    Public Function ElapsedTime() As Double
        Return (ReadCounter() - mStart) / System.Diagnostics.Stopwatch.Frequency
    End Function

    Private Shared Function ReadCounter() As Long
        Dim counter As Long = System.Diagnostics.Stopwatch.GetTimestamp()
        If counter = 0 Then
            Throw New StopwatchException
        End If
        Return counter
    End Function
End Class
