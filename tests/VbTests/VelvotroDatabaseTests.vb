Imports System.Collections
Imports Microsoft.Win32
Imports Xunit
Imports Velvotro

''' <summary>
''' One database of its own on the local MariaDB, made through My Computer as the client makes it,
''' by a client of this build's version (1.0.0), so Connect runs every upgrade step; dropped and
''' unregistered afterwards.
''' </summary>
Public Class VelvotroDatabase
    Implements IDisposable

    ''' <summary>
    ''' Reconnect signs on again with this logon and password, so a test that has signed on as
    ''' another user can get the administrator session back by calling it.
    ''' </summary>
    Public Const Admin As String = "vdadmin"
    ''' <summary>
    ''' The same value is passed as both password arguments of CreateServerDatabase.
    ''' </summary>
    Public Const Password As String = "vdpass"
    ''' <summary>
    ''' Twelve hex characters of a fresh GUID keep each run's database apart; tests that need a
    ''' second database append "_e" or "_u", so Drop can still reach it by name.
    ''' </summary>
    Public ReadOnly Name As String = "vd_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
    ''' <summary>
    ''' Set once in New and shared by every test class of the collection, so data one test writes is
    ''' still there for the next; tests use distinct project and entity names so FindProject and
    ''' Find pick their own.
    ''' </summary>
    Public ReadOnly Desktop As Desktop
    Public ReadOnly Database As Database

    ''' <summary>
    ''' xUnit builds this fixture once, before the first test of the "VelvotroDatabase" collection,
    ''' and disposes it after the last.
    ''' </summary>
    Public Sub New()
        Desktop = StartDesktop()
        ' Creates the database on the server, registers it under the current user's key and in
        ' MyComputer.Databases, and leaves it connected as Admin, as the tests that follow assert.
        Database = Desktop.MyComputer.CreateServerDatabase("127.0.0.1", Admin, Password, Password, Name, "velvotro", "velvotro", "MYSQL")
    End Sub

    ''' <summary>The desktop as the client's MainStart makes it: its version set, then Desktop.DefaultInstance.</summary>
    Public Shared Function StartDesktop() As Desktop
        ' Set on every call, before DefaultInstance is read, so whichever test first reaches the
        ' desktop sees this version.
        modVelvotro.gApplicationVersion = New ApplicationVersion(1, 0, 0, True)
        Return Desktop.DefaultInstance
    End Function

    ''' <summary>Connects anew, so what is read comes from the database.</summary>
    Public Sub Reconnect()
        ' Disconnect comes first so Connect opens a new session instead of reusing the one that
        ' may belong to another user.
        Database.Disconnect()
        Database.Connect(Admin, Password)
    End Sub

    ''' <summary>A new project of the given type, named and saved.</summary>
    Public Function NewProject(ByVal type As Integer, ByVal projectName As String) As Project
        ' The save is asserted here, so a failing save stops the calling test at creation and not
        ' at a later lookup.
        Dim p As Project = Database.CreateProject(type)
        CType(p, IEntity).EntityName = projectName
        Assert.True(CType(p, IEntity).Save())
        Return p
    End Function

    ''' <summary>The project of that name, as the database lists it.</summary>
    Public Function FindProject(ByVal projectName As String) As Project
        ' A linear scan with the first exact name match winning and Nothing when none matches,
        ' which is why names must be unique across the shared database.
        For Each e As IEntity In Database.Projects
            If e.EntityName = projectName Then Return CType(e, Project)
        Next
        Return Nothing
    End Function

    ''' <summary>The project's root entities of that name, found as the project panel searches.</summary>
    Public Shared Function Find(ByVal p As Project, ByVal entityName As String) As Entities
        ' Searches only the eight root types listed, skips deleted entities under the default
        ' status filter, and returns a one-based, paged result, fifty to a page as the query test
        ' shows.
        Dim q As Query = p.QueryObject("MAIN")
        q.Initialize(False, True, New Object() {"ET_BUILDINGPART", "ET_DETAIL", "ET_DOCUMENT", "ET_WORK", "ET_ROOM", "ET_CONTACT", "ET_COMPANY", "ET_FILE"}, False)
        q.SearchName = entityName
        q.Search()
        Return q.ResultEntities
    End Function

    ''' <summary>What the query reads first from this database, its @guid the given entity's.</summary>
    Public Function ReadForEntity(ByVal sql As String, ByVal entityGuid As String) As Object
        ' A connection of its own, apart from Database's session, so the value comes straight from
        ' the tables; sql must use the @guid parameter, and ExecuteScalar gives the first column
        ' of the first row, or Nothing when no row matches.
        Using conn As Data.Common.DbConnection = modVelvotroMACROS.MACRO_GETCONNECTION(, "127.0.0.1", Name, , "velvotro", "velvotro", "MYSQL")
            conn.Open()
            Dim read As Data.Common.DbCommand = conn.CreateCommand()
            read.CommandText = sql
            Dim guid As Data.Common.DbParameter = read.CreateParameter()
            guid.ParameterName = "@guid"
            guid.Value = entityGuid
            read.Parameters.Add(guid)
            Return read.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Drops the fixture's database and removes its registry key once the whole collection has run.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Drop(Name, Database)
    End Sub

    ''' <summary>
    ''' An empty database name connects to the server without selecting a database, and IF EXISTS
    ''' makes a repeated or needless drop harmless; the registry key is removed only when registered
    ''' is given.
    ''' </summary>
    Public Shared Sub Drop(ByVal databaseName As String, Optional ByVal registered As Database = Nothing)
        Using conn As Data.Common.DbConnection = modVelvotroMACROS.MACRO_GETCONNECTION(, "127.0.0.1", "", , "velvotro", "velvotro", "MYSQL")
            conn.Open()
            modVelvotroMACROS.MACRO_EXECUTESQL(conn, "DROP DATABASE IF EXISTS " & databaseName)
        End Using
        ' With False, DeleteSubKeyTree does not throw when the key is already gone.
        If registered IsNot Nothing Then Registry.CurrentUser.DeleteSubKeyTree("Software\Velvotro\Databases\" & registered.DatabaseGUID, False)
    End Sub
End Class

''' <summary>
''' This name ties every &lt;Collection("VelvotroDatabase")&gt; class to the single shared
''' VelvotroDatabase instance.
''' </summary>
<CollectionDefinition("VelvotroDatabase")>
Public Class VelvotroDatabaseCollection
    Implements ICollectionFixture(Of VelvotroDatabase)
End Class

''' <summary>Creating, registering, connecting and upgrading a database.</summary>
<Collection("VelvotroDatabase")>
Public Class VelvotroDatabaseTests
    ''' <summary>
    ''' The fixture that xUnit passes to the constructor is the same instance in every class of the
    ''' collection.
    ''' </summary>
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub vd_CreateServerDatabaseMakesBaseDatabase()
        Assert.True(f.Database.Connected)
        ' The full name given to the administrator that creation makes; the Guest user is made
        ' too, and IsNew False below shows it is stored.
        Assert.Equal("Database administrator", f.Database.UserFullname)
        Assert.Equal(f.Name, CType(f.Database, IEntity).EntityName)
        Assert.False(f.Database.GetUser("Guest").IsNew)
    End Sub

    <Fact>
    Public Sub vd_ConnectUpgradesToNewestAndRefusesWrongPassword()
        ' OpenSubKey returns Nothing when the key is missing, and the GetValue calls would then
        ' throw, failing the test.
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Velvotro\Databases\" & f.Database.DatabaseGUID)
            Assert.Equal("MYSQL", key.GetValue("DatabaseType"))
            Assert.Equal("127.0.0.1", key.GetValue("ServerName"))
        End Using
        Assert.True(f.Desktop.MyComputer.Databases.Contains(f.Database.DatabaseGUID))
        Dim props As Properties = CType(f.Database, IEntity).Properties
        ' The three stored version parts joined with dots must read "3.6.30", so Connect has run
        ' the upgrade steps from what a 1.0.0 client creates.
        Assert.Equal("3.6.30", props.Item("PROP_VER_MAJOR").Value & "." & props.Item("PROP_VER_MINOR").Value & "." & props.Item("PROP_VER_REVISION").Value)
        Assert.NotNull(f.Database.RegistryNodes.Item("ET_REPORT"))
        ' After the failed logon the session state is not relied on: Reconnect signs on as Admin
        ' again before Connected is checked.
        Assert.ThrowsAny(Of Exception)(Sub() f.Database.Connect(VelvotroDatabase.Admin, "wrong"))
        f.Reconnect()
        Assert.True(f.Database.Connected)
    End Sub

    <Fact>
    Public Sub vd_CreateProjectAndProductBankListAfterReconnecting()
        ' Type 0 gives a PT_PROJECT and type 1 a PT_PRODUCTBANK, as the asserts after reconnecting
        ' show.
        f.NewProject(0, "vd projekt")
        f.NewProject(1, "vd produktbank")
        f.Reconnect()
        ' PROP_PROJECTYPE holds a RegistryNode whose Key names the project type.
        Assert.Equal("PT_PROJECT", CType(CType(f.FindProject("vd projekt"), IEntity).Properties.Item("PROP_PROJECTYPE").Value, RegistryNode).Key)
        Assert.Equal("PT_PRODUCTBANK", CType(CType(f.FindProject("vd produktbank"), IEntity).Properties.Item("PROP_PROJECTYPE").Value, RegistryNode).Key)
    End Sub

    <Fact>
    Public Sub vd_CreatingUnderTheNameOfAnExistingDatabaseKeepsIt()
        Dim name As String = f.Name & "_e"
        Dim db As Database = Nothing
        Try
            ' The first creation must succeed; the second, with the same name and another admin,
            ' must throw.
            db = f.Desktop.MyComputer.CreateServerDatabase("127.0.0.1", "admin", "pw", "pw", name, "velvotro", "velvotro", "MYSQL")
            Assert.ThrowsAny(Of Exception)(Sub() f.Desktop.MyComputer.CreateServerDatabase("127.0.0.1", "admin2", "pw", "pw", name, "velvotro", "velvotro", "MYSQL"))
            Using conn As Data.Common.DbConnection = modVelvotroMACROS.MACRO_GETCONNECTION(, "127.0.0.1", name, , "velvotro", "velvotro", "MYSQL")
                conn.Open()
                Dim read As Data.Common.DbCommand = conn.CreateCommand()
                ' Two rows, the first admin and Guest; three would mean the refused creation still
                ' added admin2.
                read.CommandText = "SELECT COUNT(*) FROM Users"
                Assert.Equal(2, CInt(read.ExecuteScalar()))
            End Using
        Finally
            ' db stays Nothing if the first creation threw, and Drop then only drops by name.
            VelvotroDatabase.Drop(name, db)
        End Try
    End Sub
End Class

''' <summary>Entities of a project: made, saved, read back, and built into trees.</summary>
<Collection("VelvotroDatabase")>
Public Class VelvotroEntityTests
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub vd_RootEntitiesKeepTheirPropertiesAfterReconnecting()
        Dim p As Project = f.NewProject(0, "vd entiteter")
        ' The type key doubles as the assert message, so a failed save names its type.
        For Each entityType As String In New String() {"ET_BUILDINGPART", "ET_DETAIL", "ET_DOCUMENT", "ET_CONTACT", "ET_COMPANY", "ET_ROOM", "ET_FILE", "ET_WORK"}
            Dim e As IEntity = p.CreateRootEntity(entityType)
            e.EntityName = "vd " & entityType
            Assert.True(e.Save(), entityType)
        Next
        Dim bp As IEntity = VelvotroDatabase.Find(p, "vd ET_BUILDINGPART").Item(1)
        bp.Properties.Item("PROP_PRODUCENT").Value = "Producent A/S"
        ' Text, a decimal and a date, each checked after reconnecting so each kind of value is
        ' shown to make the round trip.
        bp.Properties.Item("PROP_UNITPRICE").Value = 12.5
        bp.Properties.Item("PROP_REVISIONDATE").Value = New Date(2024, 3, 1)
        Assert.True(bp.Save())

        f.Reconnect()
        p = f.FindProject("vd entiteter")
        ' The building part is left out here because its properties are checked on their own
        ' below.
        For Each entityType As String In New String() {"ET_DETAIL", "ET_DOCUMENT", "ET_CONTACT", "ET_COMPANY", "ET_ROOM", "ET_FILE", "ET_WORK"}
            Assert.Equal(entityType, VelvotroDatabase.Find(p, "vd " & entityType).Item(1).EntityType.Key)
        Next
        bp = VelvotroDatabase.Find(p, "vd ET_BUILDINGPART").Item(1)
        Assert.Equal("Producent A/S", bp.Properties.Item("PROP_PRODUCENT").Value)
        ' CDbl and CDate compare the values even if the stored Value comes back as another type.
        Assert.Equal(12.5, CDbl(bp.Properties.Item("PROP_UNITPRICE").Value))
        Assert.Equal(New Date(2024, 3, 1), CDate(bp.Properties.Item("PROP_REVISIONDATE").Value))
    End Sub

    <Fact>
    Public Sub vd_LinksKeepTheirOrderThroughMoves()
        Dim p As Project = f.NewProject(0, "vd træ")
        Dim doc As IEntity = p.CreateRootEntity("ET_DOCUMENT")
        doc.EntityName = "vd dokument"
        Dim a As Link = doc.CreateChild("RL_DOCCHAPTER")
        Dim b As Link = doc.CreateChild("RL_DOCCHAPTER")
        Dim c As Link = CType(b, IEntity).CreateChild("RL_DOCCHAPTER")
        Dim d As Link = CType(b, IEntity).CreateChild("RL_DOCCHAPTER")
        a.ChildEntity.EntityName = "A" : b.ChildEntity.EntityName = "B" : c.ChildEntity.EntityName = "C" : d.ChildEntity.EntityName = "D"
        ' Starting with top A, B and under B C, D: MoveUp makes B's children D, C; MoveDown makes
        ' the top B, A; moving C to Nothing puts it at the top after A, giving "B A C" with only D
        ' under B.
        d.MoveUp()
        a.MoveDown()
        c.MoveToParent(Nothing)
        ' One save of the document stores the whole chapter tree.
        Assert.True(doc.Save())

        f.Reconnect()
        doc = VelvotroDatabase.Find(f.FindProject("vd træ"), "vd dokument").Item(1)
        Dim top As Links = doc.Children("RL_DOCCHAPTER")
        Assert.Equal("B A C", top.Item(1).ChildEntity.EntityName & " " & top.Item(2).ChildEntity.EntityName & " " & top.Item(3).ChildEntity.EntityName)
        Dim under As Links = top.Item(1).ChildLinks
        Assert.Equal(1, under.Count)
        Assert.Equal("D", under.Item(1).ChildEntity.EntityName)
    End Sub
End Class

''' <summary>Copy, cut, paste and duplicate through the desktop's clipboard.</summary>
<Collection("VelvotroDatabase")>
Public Class VelvotroClipboardTests
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub vd_CopyPasteAndDuplicateWithinAndAcrossProjects()
        Dim p1 As Project = f.NewProject(0, "vd kilde")
        Dim p2 As Project = f.NewProject(0, "vd mål")
        Dim bp As IEntity = p1.CreateRootEntity("ET_BUILDINGPART")
        bp.EntityName = "vd kopi"
        bp.Properties.Item("PROP_PRODUCENT").Value = "Producent A/S"
        ' A new building part already has an RL_WORKDESCR link; a chapter is added to its entity
        ' so the copies must carry two levels.
        bp("RL_WORKDESCR").Item(1).ChildEntity.CreateChild("RL_CHAPTER")
        Assert.True(bp.Save())

        Dim clip As EntityClipboard = f.Desktop.ClipboardData
        Assert.True(clip.Copy(bp))
        ' A paste into the same project adds " (kopi)" to the name, so "vd kopi" becomes "vd kopi
        ' (kopi)"; a paste into p2 keeps the name.
        clip.Paste(p1, False, False)
        clip.Paste(p2, False, False)
        ' Duplicate gives an unsaved copy in the same project; renaming it lets Find tell it apart
        ' from the original.
        Dim dup As IEntity = bp.Duplicate()
        dup.EntityName = "vd dublet"
        Assert.True(dup.Save())

        f.Reconnect()
        p1 = f.FindProject("vd kilde")
        p2 = f.FindProject("vd mål")
        Assert.Equal(1, VelvotroDatabase.Find(p1, "vd kopi (kopi)").Count)
        ' Both the cross-project paste and the duplicate must keep the producer and the one
        ' chapter under the work description.
        For Each copy As IEntity In New IEntity() {VelvotroDatabase.Find(p2, "vd kopi").Item(1), VelvotroDatabase.Find(p1, "vd dublet").Item(1)}
            Assert.Equal("Producent A/S", copy.Properties.Item("PROP_PRODUCENT").Value)
            Assert.Equal(1, copy("RL_WORKDESCR").Item(1).ChildEntity.Children("RL_CHAPTER").Count)
        Next
    End Sub
End Class

''' <summary>Deleting, undeleting, status changes, clean-up, registry nodes and unregistering.</summary>
<Collection("VelvotroDatabase")>
Public Class VelvotroDeleteAndStatusTests
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub vd_DeletedEntityIsFoundOnlyAsDeletedUntilUndeleted()
        Dim p As Project = f.NewProject(0, "vd slet")
        Dim doc As IEntity = p.CreateRootEntity("ET_DOCUMENT")
        doc.EntityName = "vd slettes"
        Assert.True(doc.Save())
        doc.Delete()
        ' Once deleted, the document is missing from the ordinary name search.
        Assert.Equal(0, VelvotroDatabase.Find(p, "vd slettes").Count)

        Dim q As Query = p.QueryObject("MAIN")
        ' Restricts the search to STATUS_DELETED, the only way the deleted document is found
        ' again.
        q.StatusTypes = New ArrayList From {f.Database.RegistryNodes("STATUS_DELETED")}
        q.Search()
        doc = q.ResultEntities.Item(1)
        Assert.Equal("STATUS_DELETED", doc.StatusType.Key)
        ' The status passes through STATUS_DRAFT to STATUS_OK; after saving and reconnecting the
        ' ordinary search finds it as STATUS_OK.
        doc.StatusType = f.Database.RegistryNodes("STATUS_DRAFT")
        doc.StatusType = f.Database.RegistryNodes("STATUS_OK")
        Assert.True(doc.Save())
        ' Cleared so the MAIN query is left without a status filter.
        q.StatusTypes = Nothing

        f.Reconnect()
        Assert.Equal("STATUS_OK", VelvotroDatabase.Find(f.FindProject("vd slet"), "vd slettes").Item(1).StatusType.Key)
    End Sub

    <Fact>
    Public Sub vd_SecondDeleteRemovesTheEntityFromTheDeletedList()
        Dim p As Project = f.NewProject(0, "vd slet helt")
        Dim doc As IEntity = p.CreateRootEntity("ET_DOCUMENT")
        doc.EntityName = "vd slettes helt"
        Assert.True(doc.Save())
        doc.Delete()
        Assert.Equal(0, VelvotroDatabase.Find(p, "vd slettes helt").Count)

        Dim q As Query = p.QueryObject("MAIN")
        q.StatusTypes = New ArrayList From {f.Database.RegistryNodes("STATUS_DELETED")}
        q.Search()
        Assert.Equal(1, q.ResultEntities.Count)
        q.ResultEntities.Item(1).Delete()
        ' A second delete drops the entity from the current result at once, with no new Search.
        Assert.Equal(0, q.ResultEntities.Count)
        q.StatusTypes = Nothing
    End Sub

    <Fact>
    Public Sub vd_CleanUpAndDeleteRegNode()
        ' Only a non-negative count is checked, since the shared database holds what other tests
        ' wrote.
        Assert.True(f.Database.CleanUp() >= 0)
        ' Arguments are the key, the parent list and the name; the node is deleted again so the
        ' registry nodes end as they began.
        f.Database.CreateRegistryNode("TMP_VD", "REG_ENTERPRISETYPES", "vd entreprise")
        Assert.True(f.Database.RegistryNodes.Contains("TMP_VD"))
        Assert.True(f.Database.DeleteRegNode(f.Database.RegistryNodes("TMP_VD")))
        Assert.False(f.Database.RegistryNodes.Contains("TMP_VD"))
    End Sub

    <Fact>
    Public Sub vd_UnregisterRemovesTheRegistration()
        Dim name As String = f.Name & "_u"
        Dim db As Database = Nothing
        Try
            db = f.Desktop.MyComputer.CreateServerDatabase("127.0.0.1", "admin", "pw", "pw", name, "velvotro", "velvotro", "MYSQL")
            Assert.True(f.Desktop.MyComputer.Databases.Contains(db.DatabaseGUID))
            ' Disconnected before Unregister.
            db.Disconnect()
            Assert.True(db.Unregister())
            Assert.False(f.Desktop.MyComputer.Databases.Contains(db.DatabaseGUID))
            Assert.Null(Registry.CurrentUser.OpenSubKey("Software\Velvotro\Databases\" & db.DatabaseGUID))
        Finally
            ' Runs even if an assert failed, so the registration never outlives the test; Drop is
            ' then given only the name.
            If db IsNot Nothing Then Registry.CurrentUser.DeleteSubKeyTree("Software\Velvotro\Databases\" & db.DatabaseGUID, False)
            VelvotroDatabase.Drop(name)
        End Try
    End Sub
End Class

''' <summary>Revisions of a document: marking, making and listing them.</summary>
<Collection("VelvotroDatabase")>
Public Class VelvotroRevisionTests
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub vd_MakeRevisionIsListedAsRevisionOfTheEntity()
        Dim p As Project = f.NewProject(0, "vd revision")
        Dim doc As IEntity = p.CreateRootEntity("ET_DOCUMENT")
        doc.EntityName = "vd revideres"
        Dim chapter As Link = doc.CreateChild("RL_DOCCHAPTER")
        Assert.True(doc.Save())

        chapter.ChildEntity.MarkedForRevision = True
        Assert.Equal(NodeLib.Enums.enmButtonStatus.bsEnabled, CType(chapter, NodeLib.INode).QueryFunctionality(58))
        doc.Properties.Item("PROP_GLOBALLYREVIDED").Value = 1
        ' The document is flagged globally revised and revised once; the REVISIONS query below
        ' must list exactly that one revision.
        doc.MakeRevision("Rev A", New Date(2024, 5, 1), Nothing)
        Assert.True(doc.Save())

        Dim q As Query = p.QueryObject("REVISIONS")
        q.Initialize(False, True, New Object() {"ET_DOCUMENT"}, False)
        q.RevisionSearchMode = True
        q.SelectedEntity = doc
        q.Search()
        Assert.Equal(1, q.ResultEntities.Count)
        Dim revision As IEntity = q.ResultEntities.Item(1)
        Assert.Equal("Rev A", revision.Properties.Item("PROP_REVISIONNO").Value)
        ' The revision points back through PROP_PREVIOUSREVISION to the document's GUID and keeps
        ' the chapter made before saving.
        Assert.Equal(doc.EntityGUID, revision.Properties.Item("PROP_PREVIOUSREVISION").Value)
        Assert.Equal(1, revision.Children("RL_DOCCHAPTER").Count)
    End Sub
End Class

''' <summary>Users of the database and of a project, and what a guest may do.</summary>
<Collection("VelvotroDatabase")>
Public Class VelvotroUserTests
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub vd_UserIsSavedGivenProjectRightsAndRemoved()
        Dim u As User = f.Database.GetUser("")
        u.UserLogon = "vdbruger"
        u.Fullname = "VD Bruger"
        ' Level 1 is the level read back after signing on as this user.
        u.ChangeSecurityLevel(1)
        Assert.True(u.CanSave())
        u.Save("kode")
        Dim p As Project = f.NewProject(0, "vd rettigheder")
        ' Selected marks the user for SelectedUsers, which AddProjectUsers takes before the rights
        ' are written.
        u.Selected = True
        p.Users.AddProjectUsers(f.Database.Users.SelectedUsers)
        p.Users.WriteProjectUsersToDatabase()

        ' From here the fixture's Database is the new user's session until Reconnect.
        f.Database.Disconnect()
        f.Database.Connect("vdbruger", "kode")
        Assert.Equal("VD Bruger", f.Database.UserFullname)
        Assert.Equal(1, f.Database.GetUser("vdbruger").SecurityLevel)
        Assert.True(f.FindProject("vd rettigheder").WriteAccess)

        f.Reconnect()
        ' Removed as Admin, then a new session so GetUser reads the stored state: IsNew True means
        ' no such user is stored.
        f.Database.GetUser("vdbruger").Remove()
        f.Reconnect()
        Assert.True(f.Database.GetUser("vdbruger").IsNew)
        Assert.ThrowsAny(Of Exception)(Sub() f.Database.Connect("vdbruger", "kode"))
        ' Leaves the administrator session in place for later tests.
        f.Reconnect()
    End Sub

    <Fact>
    Public Sub vd_GuestReadsButCannotSave()
        Dim p As Project = f.NewProject(0, "vd gæst")
        Dim doc As IEntity = p.CreateRootEntity("ET_DOCUMENT")
        doc.EntityName = "vd læses"
        Assert.True(doc.Save())
        ' Every user's flag is set, so only Guest is selected whatever earlier tests left
        ' selected.
        For Each user As IUser In f.Database.Users
            user.Selected = (user.UserLogon = "Guest")
        Next
        p.Users.AddProjectUsers(f.Database.Users.SelectedUsers)
        p.Users.WriteProjectUsersToDatabase()
        Try
            f.Database.Disconnect()
            f.Database.Connect("Guest", "")
            p = f.FindProject("vd gæst")
            Assert.False(p.WriteAccess)
            Assert.Equal("ET_DOCUMENT", VelvotroDatabase.Find(p, "vd læses").Item(1).EntityType.Key)
            CType(p, IEntity).EntityName = "vd ændret"
            ' Saving as Guest must throw; Finally restores the Admin session even if an assert
            ' fails, and the project found under its old name afterwards shows the rename was not
            ' stored.
            Assert.ThrowsAny(Of Exception)(Function() CType(p, IEntity).Save())
        Finally
            f.Reconnect()
        End Try
        Assert.NotNull(f.FindProject("vd gæst"))
    End Sub
End Class

''' <summary>Searching a project by name, by property, for details and page by page.</summary>
<Collection("VelvotroDatabase")>
Public Class VelvotroQueryTests
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub vd_QueryFindsByNamePropertyAndDetailPageByPage()
        Dim p As Project = f.NewProject(0, "vd søg")
        Dim bp As IEntity = p.CreateRootEntity("ET_BUILDINGPART")
        bp.EntityName = "vd væg"
        bp.Properties.Item("PROP_PRODUCENT").Value = "Søgbar A/S"
        Assert.True(bp.Save())
        Dim detail As IEntity = p.CreateRootEntity("ET_DETAIL")
        detail.EntityName = "vd detalje"
        detail.AddChild(bp)
        Assert.True(detail.Save())
        ' Fifty-one documents named with two digits, so text order matches number order: fifty
        ' fill page one and "vd side 51" is first on page two.
        For i As Integer = 1 To 51
            Dim doc As IEntity = p.CreateRootEntity("ET_DOCUMENT")
            doc.EntityName = "vd side " & i.ToString("00")
            Assert.True(doc.Save())
        Next

        Dim q As Query = p.QueryObject("MAIN")
        q.Initialize(False, True, New Object() {"ET_BUILDINGPART", "ET_DETAIL", "ET_DOCUMENT"}, False)
        ' Matches the 51 documents but not "vd væg" or "vd detalje".
        q.SearchName = "vd side"
        q.Search()
        Assert.Equal(2, q.PageCount)
        Assert.Equal(50, q.ResultEntities.Count)
        q.NextPage()
        Assert.Equal("vd side 51", q.ResultEntities.Item(1).EntityName)

        ' The name is cleared so SearchDetails finds details by the selected building part alone,
        ' here the detail it was added to.
        q.SearchName = ""
        q.SelectedEntity = bp
        q.SearchDetails()
        Assert.Equal("vd detalje", q.ResultEntities.Item(1).EntityName)

        Dim adv As Query = p.QueryObject("ADVANCED")
        adv.Initialize(True, False, New Object() {"ET_BUILDINGPART"}, False)
        adv.SearchProperties.Item("PROP_PRODUCENT").Value = "Søgbar A/S"
        ' CP_EQUAL compares PROP_PRODUCENT exactly; the value is unique to this building part, so
        ' one result.
        adv.SearchProperties.Item("PROP_PRODUCENT").CompareType = f.Database.RegistryNodes("CP_EQUAL")
        adv.Search()
        Assert.Equal(1, adv.ResultEntities.Count)
        Assert.Equal("vd væg", adv.ResultEntities.Item(1).EntityName)
    End Sub
End Class

''' <summary>The desktop as the client makes it: its settings and My Computer.</summary>
<Collection("VelvotroDatabase")>
Public Class VelvotroDesktopTests

    <Fact>
    Public Sub vd_DefaultInstanceReadsSettingsAndListsMyComputer()
        ' No fixture is used, but the collection attribute keeps this test in line with the others
        ' that share the desktop.
        Dim d As Desktop = VelvotroDatabase.StartDesktop()
        Assert.Same(d, Desktop.DefaultInstance)
        Assert.EndsWith("Templates\", d.Settings.TemplatePath)
        Dim myComputer As Location = d.MyComputer
        ' My Computer is also listed among the desktop's locations under its own key.
        Assert.Same(myComputer, d.Locations.Item(myComputer.Key))
        Assert.False(myComputer.IsRemote)
        Assert.Equal("Denne computer", CType(myComputer, NodeLib.INode).Name(False))
    End Sub
End Class
