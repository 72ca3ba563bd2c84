Imports Xunit
Imports ZennoLio

''' <summary>
''' Checks how EventManager dispatches by event type: a raised event reaches only handlers
''' subscribed for that type. A handler subscribed with False as the second argument may throw; its
''' exception then goes to LogError instead of out of Raise, and the handlers after it still run.
''' </summary>
Public Class EventManagerTests
    <Fact>
    Public Sub RaisedEventReachesItsSubscriberOnly()
        Dim manager As New EventManager
        Dim received As EntityCreatedEvent = Nothing
        Dim deleted As Integer = 0
        manager.Subscribe(Of EntityCreatedEvent)(Sub(e) received = e)
        manager.Subscribe(Of EntityDeletedEvent)(Sub(e) deleted += 1)
        Dim sent As New EntityCreatedEvent(Nothing, "db", "tekst")
        manager.Raise(sent)
        Assert.Same(sent, received)
        ' Deliveries are counted rather than captured, so any delivery of the created event to the
        ' deleted-event handler would show as a nonzero count.
        Assert.Equal(0, deleted)
    End Sub

    <Fact>
    Public Sub NoThrowHandlerReportsItsErrorAndTheOthersStillRun()
        Dim manager As New EventManager
        Dim logged As Exception = Nothing
        Dim ran As Boolean = False
        AddHandler manager.LogError, Sub(err) logged = err
        manager.Subscribe(Of EntityCreatedEvent)(Sub(e) Throw New InvalidOperationException("x"), False)
        manager.Subscribe(Of EntityCreatedEvent)(Sub(e) ran = True)
        manager.Raise(New EntityCreatedEvent(Nothing, "db", ""))
        Assert.IsType(Of InvalidOperationException)(logged)
        Assert.True(ran)
    End Sub
End Class
