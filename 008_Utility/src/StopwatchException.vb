''' <summary>
''' Application exception with a fixed message, always reporting that QueryPerformanceCounter
''' returned zero.
''' </summary>
Public Class StopwatchException
    Inherits ApplicationException

    Public Overrides ReadOnly Property Message() As String
        Get
            Return "Stopwatch: QueryPerformanceCounter[Kernel32] returned 0"
        End Get
    End Property
End Class
