Imports Xunit
Imports Velvotro

''' <summary>The searches of the client's project panel, on a query of a project.</summary>
<Collection("VelvotroDatabase")>
Public Class ClientSearchTests
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>
    ''' The full-text search pushes and pops the MAIN query of each project it lists; a query it
    ''' finds not yet set up stays so, and the project panel then sets it up with all its types.
    ''' </summary>
    <Fact>
    Public Sub cs_PopStateLeavesANeverSetUpQueryNotSetUp()
        Dim p As Project = f.NewProject(0, "cs søg")
        Dim q As Query = p.QueryObject("MAIN")
        q.PushState()
        q.Initialize(False, True, Nothing, False)
        q.PopState()
        Assert.False(q.Initialized)
        Assert.Null(q.EntityType)
    End Sub
End Class
