Imports System.Timers
Imports System.Threading

Public Class Alarm
    Private mCallback As System.Func(Of Object)
    Private mHourOfDay As Integer
    Private mTimer As System.Timers.Timer

    Public Sub New(ByVal hourOfDay As Integer, ByVal callback As System.Func(Of Object))
        mHourOfDay = hourOfDay
        mCallback = callback
        ' Interval is 60*60*1000 = 3,600,000 ms, so the hour is checked once per elapsed hour,
        ' starting one hour after construction.
        mTimer = New System.Timers.Timer((60 * 60) * 1000)
        AddHandler mTimer.Elapsed, AddressOf Notification
        mTimer.Enabled = True
        mTimer.Start()
    End Sub

    Private Sub Notification()
        ' Only the hour is compared, so a tick at any minute of that hour runs the callback; its
        ' return value is discarded.
        If Date.Now.Hour = mHourOfDay Then
            mCallback.Invoke()
        End If
    End Sub

End Class
