Option Explicit On

''' <summary>
''' Delegate used to call functions subscribing to the EventManager
''' </summary>
''' <typeparam name="T">Object for communicating the information for the event to the delegate</typeparam>
''' <param name="eventDataObject">Object for communicating the information for the event to the delegate</param>
Public Delegate Sub eMHandler(Of T)(ByVal eventDataObject As T)

''' <summary>
''' Interface to be implemented by the EventManager
''' </summary>
Public Interface IEventManager
    ''' <summary>
    ''' Added functions using the given delegate to be called when the event is raised
    ''' </summary>
    ''' <typeparam name="T">Object type to handle</typeparam>
    ''' <param name="handler">The delegate to be called from the Event Manager</param>
    ''' <remarks>Sets the allowThrow value to true</remarks>
    Sub Subscribe(Of T)(ByVal handler As eMHandler(Of T))
    ''' <summary>
    ''' Added functions using the given delegate to be called when the event is raised
    ''' </summary>
    ''' <typeparam name="T">Object type to handle</typeparam>
    ''' <param name="handler">The delegate to be called from the Event Manager</param>
    ''' <param name="allowThrow">False issues a warning message when an exception is handled, True allows the exception to be thrown</param>
    Sub Subscribe(Of T)(ByVal handler As eMHandler(Of T), ByVal allowThrow As Boolean)
    ''' <summary>
    ''' Reaising the event makes all the subscribing functions to be called with the given
    ''' </summary>
    ''' <typeparam name="T">Object type to handle</typeparam>
    ''' <param name="eventObject">The object to be handled by the subscribing functions</param>
    Sub Raise(Of T)(ByVal eventObject As T)
End Interface
