' Measures the seconds between Start and Done; ElapsedTime gives the live interval until Done
' fixes the end.
Imports System

Public class Watch
  Dim _start As Date = Now
  Dim _end As Date = Now
  Dim _desc As String
  ''' <summary>
  ''' This is the gap between the two Now readings above, and it is subtracted from every result.
  ''' </summary>
  Dim _overhead As TimeSpan = _end - _start

  Public Sub New()
    Me.New("")
  End Sub

  Public Sub New(ByVal description As String)
    Start(description)
  End Sub


  Public Sub Start(Optional ByVal description As String = "")
    _desc = description
    _end = Nothing
    _start = Now
  End Sub


  Public Function Done() As Double
    _end = Now
    Return ElapsedTime()
  End Function

  Public Function ElapsedTime() As Double
    ' Nothing means the watch is still running, so the current time is used.
    If _end = Nothing Then
      Return (Now - _start - _overhead).TotalSeconds
    Else
      Return (_end - _start - _overhead).TotalSeconds
    End If
  End Function
End Class
