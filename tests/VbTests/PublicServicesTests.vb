Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports Xunit
Imports Velvotro
Imports RemotePublicServer

''' <summary>
''' A remote location at the remote public services stand-in, reached through the client's
''' PublicServiceProvider: what Offentlig shares on this computer is seen there.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class PublicServicesTests
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>Whether the remote location lists the fixture's database.</summary>
    Private Function RemoteShared(ByVal address As String) As Boolean
        Return f.Desktop.BrowseLocation(address).Databases.Contains(f.Database.DatabaseGUID)
    End Function

    ''' <summary>The project names the remote location lists for the fixture's database, logged on as its administrator.</summary>
    Private Function RemoteProjects(ByVal address As String) As String
        Dim remote As Database = f.Desktop.BrowseLocation(address).Databases.Item(f.Database.DatabaseGUID)
        remote.Connect(VelvotroDatabase.Admin, VelvotroDatabase.Password)
        Dim names As New List(Of String)
        For Each e As IEntity In remote.Projects
            names.Add(e.EntityName)
        Next
        remote.Disconnect()
        Return String.Join("|", names)
    End Function

    <Fact>
    Public Sub ps_SharedDatabaseAndProjectAreSeenAtTheRemoteLocationUntilUnshared()
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim address As String = "tcp://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        ' The server runs in a domain of its own: in this one the client's registration would send its own activations back to itself.
        Dim domain As AppDomain = AppDomain.CreateDomain("RemotePublicServer", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Using server As RemotePublicServerHost = CType(domain.CreateInstanceAndUnwrap(GetType(RemotePublicServerHost).Assembly.FullName, GetType(RemotePublicServerHost).FullName, False, 0, Nothing, New Object() {address}, Nothing, Nothing), RemotePublicServerHost)
            Dim p As Project = f.NewProject(0, "ps offentlig")
            Assert.False(f.Database.InternetShared)
            f.Database.InternetShared = True
            Try
                Assert.True(f.Database.InternetShared)
                ' Mono keeps registry writes in memory for a few seconds; the server reads its files.
                Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Velvotro\Databases\" & f.Database.DatabaseGUID)
                    key.Flush()
                End Using
                Assert.True(RemoteShared(address))
                p.InternetShared = True
                Assert.Contains("ps offentlig", RemoteProjects(address))
                p.InternetShared = False
                Assert.DoesNotContain("ps offentlig", RemoteProjects(address))
            Finally
                f.Database.InternetShared = False
            End Try
            Assert.False(f.Database.InternetShared)
            Assert.False(RemoteShared(address))
        End Using
    End Sub

    ''' <summary>A domain added in Indstillinger is among those frmDomainShare offers.</summary>
    <Fact>
    Public Sub ps_AddedDomainIsOffered()
        Dim settings As Settings = f.Desktop.Settings
        Dim domain As String = f.Desktop.CreateURL("ps" & f.Name & ".example").FullAddress
        settings.DomainAdd(domain)
        Try
            Assert.True(settings.Domains.Contains(domain))
        Finally
            settings.DomainDelete(domain)
        End Try
        Assert.False(settings.Domains.Contains(domain))
    End Sub
End Class
