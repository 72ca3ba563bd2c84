Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Serialization.Formatters
Imports Belikov.GenuineChannels.GenuineTcp

Public Class Remoting
    ''' <summary>
    ''' Registers each full type name at most once, so later New calls on that type are activated
    ''' remotely at url; repeats return early.
    ''' </summary>
    Public Sub RegisterType(ByVal type As Type, ByVal url As String)
        If mRegisteredTypes.ContainsKey(type.FullName) Then
            Exit Sub
        End If
        mRegisteredTypes.Add(type.FullName, Nothing)
        RemotingConfiguration.RegisterActivatedClientType(type, url)
    End Sub

    ''' <summary>
    ''' Builds the single instance on first read, and that constructor registers the channel; it is
    ''' typed Object, so callers cast to Remoting.
    ''' </summary>
    Public Shared ReadOnly Property DefaultInstance() As Object
        Get
            If mInstance Is Nothing Then
                mInstance = New Remoting
            End If
            Return mInstance
        End Get
    End Property

    Private Shared mInstance As Remoting

    ''' <summary>
    ''' Private, so instances come only from DefaultInstance.
    ''' </summary>
    Private Sub New()
        Dim properties As System.Collections.IDictionary = New System.Collections.Hashtable
        ' These properties go to the GenuineTcpChannel constructor together with both formatter
        ' sink providers.
        properties("MaxContentSize") = 160000000
        properties("MaxTotalSize") = 160000000
        properties("InvocationTimeout") = 1000000
        ' The server provider keeps TypeFilterLevel at Low: the server sends this client no objects by reference and no delegates.
        mRegisteredTypes = New Dictionary(Of String, Object)
        Dim serverProvider As New BinaryServerFormatterSinkProvider
        serverProvider.TypeFilterLevel = TypeFilterLevel.Low
        Dim clientProvider As New BinaryClientFormatterSinkProvider
        Dim channel As New GenuineTcpChannel(properties, clientProvider, serverProvider)
        ' False turns off the ensureSecurity option for this channel.
        ChannelServices.RegisterChannel(channel, False)
    End Sub

    ''' <summary>
    ''' Used as a set: keys are full type names and values are always Nothing.
    ''' </summary>
    Private mRegisteredTypes As Dictionary(Of String, Object)
End Class
