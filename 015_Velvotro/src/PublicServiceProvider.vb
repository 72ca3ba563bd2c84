''' <summary>
''' Returns a KernelData.RemotePublicServices proxy for an address. The type is registered with the
''' remoting utility for that address and then instantiated. Ping is called once so that connection
''' failures surface immediately.
''' </summary>
Public Class PublicServiceProvider

    Private mDesktop As Desktop
    Private mEventManager As EventManager

    Public Sub New(ByVal eventManager As EventManager)
        mEventManager = eventManager
    End Sub

    Public Function PublicServices(ByVal address As String) As KernelData.RemotePublicServices
        Dim Data = ConnectToDataLayer(address)
        Dim Tmp As String = Data.Ping()
        Return Data
    End Function

    Private Function ConnectToDataLayer(ByVal address As String) As Object
        Utility.Remoting.DefaultInstance.RegisterType(GetType(KernelData.RemotePublicServices), address)
        Return New KernelData.RemotePublicServices
    End Function

End Class
