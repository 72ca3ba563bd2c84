''' <summary>
''' Event manager for raising various application events.
''' </summary>
Public Class EventManager
    Implements IEventManager

    ''' <summary>
    ''' Handlers whose exceptions propagate out of Raise, keyed by the T given at subscription; each
    ''' ArrayList holds eMHandler(Of T) delegates in subscription order.
    ''' </summary>
    Private eventTypeToHandlerMap As Generic.Dictionary(Of Type, ArrayList) = New Generic.Dictionary(Of Type, ArrayList)
    ''' <summary>
    ''' Handlers whose exceptions are caught and reported through LogError instead of stopping the
    ''' dispatch.
    ''' </summary>
    Private mEventTypeToHandlerMapNoThrow As Generic.Dictionary(Of Type, ArrayList) = New Generic.Dictionary(Of Type, ArrayList)
    Public Event LogError(ByVal err As Exception)

    ''' <summary>
    ''' Raises a event that provides information about an generic event.
    ''' </summary>
    ''' <param name="eventObject">Event to raise.</param>
    Public Sub Raise(Of T)(ByVal eventObject As T) Implements IEventManager.Raise
        ' The lookup uses the runtime type of the event object, while Subscribe keys by
        ' GetType(T), so a handler registered for a base type is not found when a derived instance
        ' is raised.
        Dim eventType As Type = eventObject.GetType
        Dim handlerT As eMHandler(Of T)
        ' Guarded handlers run first; when one throws, the failure is logged and the loop goes on
        ' to the next.
        If mEventTypeToHandlerMapNoThrow.ContainsKey(eventType) Then
            For Each handlerT In mEventTypeToHandlerMapNoThrow(eventType)
                Try
                    handlerT.Invoke(eventObject)
                Catch ex As Exception
                    RaiseEvent LogError(ex)
                End Try
            Next
        End If

        ' Throwing handlers run second; the first exception leaves Raise and skips every handler
        ' after it in the list.
        If eventTypeToHandlerMap.ContainsKey(eventType) Then
            For Each handlerT In eventTypeToHandlerMap(eventType)
                handlerT.Invoke(eventObject)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Subscribe to an event
    ''' </summary>
    ''' <typeparam name="T">The event type to subscribe to</typeparam>
    ''' <param name="handler">The handler to handle the event.</param>
    Public Sub Subscribe(Of T)(ByVal handler As eMHandler(Of T)) Implements IEventManager.Subscribe
        ' Don't re-add
        If eventTypeToHandlerMap.ContainsKey(GetType(T)) Then
            ' Delegate equality compares target and method, so subscribing the same method on the
            ' same object again is ignored.
            If Not eventTypeToHandlerMap(GetType(T)).Contains(handler) Then
                eventTypeToHandlerMap(GetType(T)).Add(handler)
            End If
        Else
            Dim handlerList As ArrayList = New ArrayList
            handlerList.Add(handler)
            eventTypeToHandlerMap.Add(GetType(T), handlerList)
        End If

    End Sub

    ''' <summary>
    ''' The one-argument overload behaves like allowThrow = True, and False sends the handler to the
    ''' guarded map instead. Each map removes duplicates on its own, so a handler subscribed both
    ''' ways runs twice per Raise.
    ''' </summary>
    Public Sub Subscribe(Of T)(ByVal handler As eMHandler(Of T), ByVal allowThrow As Boolean) Implements IEventManager.Subscribe
        If allowThrow Then
            ' Don't re-add
            If eventTypeToHandlerMap.ContainsKey(GetType(T)) Then
                If Not eventTypeToHandlerMap(GetType(T)).Contains(handler) Then
                    eventTypeToHandlerMap(GetType(T)).Add(handler)
                End If
            Else
                Dim handlerList As ArrayList = New ArrayList
                handlerList.Add(handler)
                eventTypeToHandlerMap.Add(GetType(T), handlerList)
            End If
        Else
            ' Don't re-add
            If mEventTypeToHandlerMapNoThrow.ContainsKey(GetType(T)) Then
                If Not mEventTypeToHandlerMapNoThrow(GetType(T)).Contains(handler) Then
                    mEventTypeToHandlerMapNoThrow(GetType(T)).Add(handler)
                End If
            Else
                Dim handlerList As ArrayList = New ArrayList
                handlerList.Add(handler)
                mEventTypeToHandlerMapNoThrow.Add(GetType(T), handlerList)
            End If
        End If

    End Sub

    Private Shared WithEvents mInstance As IEventManager
    ''' <summary>
    ''' Shared by every caller; it returns Nothing until a caller assigns an instance, and this
    ''' class never assigns one itself.
    ''' </summary>
    Public Shared Property DefaultInstance() As IEventManager
        Get
            Return mInstance
        End Get
        Set(ByVal value As IEventManager)
            mInstance = value
        End Set
    End Property

End Class
