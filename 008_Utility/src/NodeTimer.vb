Public Class NodeTimer
    Implements IDisposable
    Private mClock As Watch
    Private mTimer As Stopwatch
    Private mName As String

    Public Sub New()
        Dim callerStack As New System.Diagnostics.StackFrame(1, True)
        mName = ""
        If callerStack.GetMethod() IsNot Nothing Then
            mName += "Method: " + callerStack.GetMethod().Name.ToString()
        End If
        If Not callerStack.GetFileName() Is Nothing Then
            mName += " file: " + callerStack.GetFileName().ToString()
        End If
        mName += " line: " + callerStack.GetFileLineNumber().ToString()
        mClock = New Watch(mName)
        mTimer = New Stopwatch(mName)
    End Sub

    Public Shared Event mReport(ByVal report As String)
    Dim disposedValue As Boolean = False        ' To detect redundant calls
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            Dim timerVal As Double = mTimer.ElapsedTime()
            Dim clockVal As Double = mClock.ElapsedTime()
            RaiseEvent mReport("Used in " & mName & " cpu: " & timerVal & " time: " & clockVal)
        End If
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
