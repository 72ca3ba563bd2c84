''' <summary>
''' Holds process-wide globals and the shared data-layer services. Each g...Services property calls
''' Main before returning its field, so whichever property is read first creates all four services
''' and the objects they need, and later reads return the same instances. WriteLog does no file
''' output itself; it raises mLogEvent for whatever handlers are attached.
''' </summary>
Public Module modVelvotro
    Public APP_PATH As String
    Public gApplicationVersion As ApplicationVersion

    Public Event mLogEvent(ByVal message As String)

    ''' <summary>
    ''' Filled only by Main and read through the matching g properties.
    ''' </summary>
    Private mRegistryServices As KernelData.RegistryServices
    Private mEntityServices As KernelData.EntityServices
    Private mDatabaseServices As KernelData.DatabaseServices
    Private mXMLServices As KernelData.XMLServices

    Public ReadOnly Property gRegistryServices() As KernelData.RegistryServices
        Get
            ' Running Main on every read costs only the Nothing checks once the services exist,
            ' and removes any need to call Main at startup first.
            Main()
            Return mRegistryServices
        End Get
    End Property

    Public ReadOnly Property gEntityServices() As KernelData.EntityServices
        Get
            Main()
            Return mEntityServices
        End Get
    End Property

    Public ReadOnly Property gDatabaseServices() As KernelData.DatabaseServices
        Get
            Main()
            Return mDatabaseServices
        End Get
    End Property

    Public ReadOnly Property gXMLServices() As KernelData.XMLServices
        Get
            Main()
            Return mXMLServices
        End Get
    End Property

    ''' <summary>
    ''' Creates only the services that are still Nothing, so repeated calls keep the existing
    ''' instances. EntityServices is bound to EventManager.DefaultInstance, which is made here
    ''' first, as is the registry reader that the data layer finds its databases through.
    ''' </summary>
    Public Sub Main()
        If (EventManager.DefaultInstance Is Nothing) Then EventManager.DefaultInstance = New EventManager
        If (KernelData.modRegistryServices.DatabaseInfoInstance Is Nothing) Then KernelData.modRegistryServices.DatabaseInfoInstance = New KernelData.modRegistryServices.DatabaseInfoImpl
        If (mRegistryServices Is Nothing) Then mRegistryServices = New KernelData.RegistryServices
        If (mDatabaseServices Is Nothing) Then mDatabaseServices = New KernelData.DatabaseServices
        If (mEntityServices Is Nothing) Then mEntityServices = New KernelData.EntityServices(EventManager.DefaultInstance)
        If (mXMLServices Is Nothing) Then mXMLServices = New KernelData.XMLServices
    End Sub

    Public Sub WriteLog(ByRef sLogText As String, Optional ByRef bOverwrite As Boolean = False)
        ' With no handler attached to mLogEvent, the text goes nowhere; bOverwrite does not affect
        ' this call.
        RaiseEvent mLogEvent(sLogText)
    End Sub

    Private Declare Function GetTempPathA Lib "kernel32" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer

End Module
