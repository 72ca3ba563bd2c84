Imports System.Windows.Forms
Imports Xunit
Imports Velvotro

''' <summary>
''' What a user meets around an entity's trash, status, chapters and revisions: undelete and the
''' list's status marks are stored, building parts and details hold chapters of their own, a
''' revision stays off the project's lists, and a chapter's marks belong to the entity whose
''' window registers them.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class EntityListRevisionTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>A deleted entity offers undelete; the client's undelete, answered OK, is stored.</summary>
    <Fact>
    Public Sub el_DeletedEntityIsUndeletedAndStored()
        Dim p As Project = f.NewProject(0, "el skraldespand")
        Dim e As IEntity = p.CreateRootEntity("ET_CONTACT")
        e.EntityName = "el kontakt"
        Assert.True(e.Save())
        e.Delete()
        Assert.Equal(NodeLib.Enums.enmButtonStatus.bsEnabled, CType(e, NodeLib.INode).QueryFunctionality(Velvotro.Enums.enmVelvotroFunctions.lfUndelete))
        Dim pressOk As New Timer With {.Interval = 100}
        AddHandler pressOk.Tick, Sub()
                                     Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = "MessageBoxForm" AndAlso x.Visible)
                                     If box IsNot Nothing Then
                                         pressOk.Stop()
                                         box.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                     End If
                                 End Sub
        Try
            pressOk.Start()
            Client.GetType("ObvaFen.modVelvotro").GetMethod("GlobalAction").Invoke(Nothing, New Object() {e, CInt(Velvotro.Enums.enmVelvotroFunctions.LFID_UNDELETE)})
        Finally
            pressOk.Dispose()
        End Try
        f.Reconnect()
        Assert.Equal(1, VelvotroDatabase.Find(f.FindProject("el skraldespand"), "el kontakt").Count)
    End Sub

    ''' <summary>Emptying the trash (a second delete) takes a building part and its links out of the database.</summary>
    <Fact>
    Public Sub el_SecondDeleteRemovesTheEntity()
        Dim p As Project = f.NewProject(0, "el tøm")
        Dim e As IEntity = p.CreateRootEntity("ET_BUILDINGPART")
        e.EntityName = "el bygningsdel"
        Assert.True(e.Save())
        e.Delete()
        e.Delete()
        Assert.Equal(0L, CLng(f.ReadForEntity("SELECT COUNT(*) FROM ChildLinks WHERE RootEntityGUID=@guid", e.EntityGUID)))
    End Sub

    ''' <summary>The building part's and the detail's "Drift og vedligehold" page adds chapters to the entity itself.</summary>
    <Fact>
    Public Sub el_BuildingPartsAndDetailsHoldChaptersOfTheirOwn()
        Dim p As Project = f.NewProject(0, "el kapitler")
        Assert.NotNull(p.CreateRootEntity("ET_BUILDINGPART").CreateChild("RL_CHAPTER"))
        Assert.NotNull(p.CreateRootEntity("ET_DETAIL").CreateChild("RL_CHAPTER"))
    End Sub

    ''' <summary>A revision is stored in the revision status, which the project's lists leave out.</summary>
    <Fact>
    Public Sub el_RevisionStaysOffTheProjectList()
        Dim p As Project = f.NewProject(0, "el revision")
        Dim e As IEntity = p.CreateRootEntity("ET_DOCUMENT")
        e.EntityName = "el dokument"
        Assert.True(e.Save())
        Assert.Equal("STATUS_REVISION", e.MakeRevision("A", Date.Today).StatusType.Key)
        Assert.Equal(1, VelvotroDatabase.Find(p, "el dokument").Count)
    End Sub

    ''' <summary>A revision made from a dated revision takes the date given for it.</summary>
    <Fact>
    Public Sub el_RevisionOfADatedRevisionTakesTheNewDate()
        Dim e As IEntity = f.NewProject(0, "el revisionsdato").CreateRootEntity("ET_DOCUMENT")
        e.EntityName = "el dateret"
        Assert.True(e.Save())
        Dim first As IEntity = e.MakeRevision("A", #3/1/2024#)
        Assert.Equal(#4/1/2024#, first.MakeRevision("B", #4/1/2024#).Properties.Item("PROP_REVISIONDATE").Value)
    End Sub

    ''' <summary>Reordering a list by a name with a bracket in it moves the entity of that name to the front.</summary>
    <Fact>
    Public Sub el_ReorderByANameWithABracket()
        Dim p As Project = f.NewProject(0, "el rækkefølge")
        Dim list As New Entities(f.Desktop, Nothing)
        For Each name In {"el væg", "el dør (indv."}
            Dim e As IEntity = p.CreateRootEntity("ET_ROOM")
            e.EntityName = name
            list.Add(e)
        Next
        list.ReOrderEntities("dør (indv.")
        Assert.Equal("el dør (indv.", list.item(1).EntityName)
    End Sub

    ''' <summary>
    ''' A chapter's marks for revision are kept under the entity its window was opened for: the
    ''' building part for a chapter of its work description, the document also for a subchapter.
    ''' </summary>
    <Fact>
    Public Sub el_ChapterParentIsTheEntityOfItsWindow()
        Dim p As Project = f.NewProject(0, "el markering")
        Dim part As IEntity = p.CreateRootEntity("ET_BUILDINGPART")
        Dim chapter As Link = part.Children("RL_WORKDESCR").Item(1).ChildEntity.CreateChild("RL_CHAPTER")
        Assert.Same(part, chapter.ChildEntity.BaseEntity.GetParent)
        Dim doc As IEntity = p.CreateRootEntity("ET_DOCUMENT")
        Dim subChapter As Link = CType(doc.CreateChild("RL_DOCCHAPTER"), IEntity).CreateChild("RL_DOCCHAPTER")
        Assert.Same(doc, subChapter.ChildEntity.BaseEntity.GetParent)
    End Sub

    ''' <summary>Markér som færdigbehandlet is stored at once.</summary>
    <Fact>
    Public Sub el_StatusMarkFromTheListPopupIsStored()
        Dim p As Project = f.NewProject(0, "ue status")
        Dim e As IEntity = p.CreateRootEntity("ET_ROOM")
        e.EntityName = "ue rum"
        Assert.True(e.Save())
        Client.GetType("ObvaFen.modVelvotro").GetMethod("GlobalAction").Invoke(Nothing, New Object() {e, CInt(Velvotro.Enums.enmVelvotroFunctions.LFID_STATUS)})
        f.Reconnect()
        Assert.Equal("STATUS_OK", VelvotroDatabase.Find(f.FindProject("ue status"), "ue rum").Item(1).StatusType.Key)
    End Sub

    ''' <summary>
    ''' Markér som færdigbehandlet, samt underpunkter is stored at once for the building part and
    ''' the chapter of its work description.
    ''' </summary>
    <Fact>
    Public Sub el_BranchStatusMarkFromTheListPopupIsStored()
        Dim part As IEntity = f.NewProject(0, "el gren").CreateRootEntity("ET_BUILDINGPART")
        part.EntityName = "el del"
        part.Children("RL_WORKDESCR").Item(1).ChildEntity.CreateChild("RL_CHAPTER")
        Assert.True(part.Save())
        Client.GetType("ObvaFen.modVelvotro").GetMethod("GlobalAction").Invoke(Nothing, New Object() {part, CInt(Velvotro.Enums.enmVelvotroFunctions.LFID_BRANCHSTATUS)})
        f.Reconnect()
        part = VelvotroDatabase.Find(f.FindProject("el gren"), "el del").Item(1)
        Assert.Equal("STATUS_OK", part.StatusType.Key)
        Assert.Equal("STATUS_OK", part.Children("RL_WORKDESCR").Item(1).ChildEntity.Children("RL_CHAPTER").Item(1).ChildEntity.StatusType.Key)
    End Sub
End Class
