Imports System.Data.Common
Imports System.IO
Imports Xunit
Imports ZennoLio
Imports KernelData

''' <summary>
''' A database of its own on the local MariaDB, made from the schema that ships with Velvotro,
''' registered for the user through the data layer, with an administrator saved in it; dropped
''' and unregistered afterwards.
''' </summary>
Public Class KernelDataDatabase
    Implements IDisposable

    ''' <summary>
    ''' App is the application key that every registry and data-layer call in both classes passes
    ''' along with DatabaseGUID, so registration, connections and lookups all resolve to the same
    ''' entry.
    ''' </summary>
    Public Const App As String = "Velvotro"
    ''' <summary>
    ''' Logon and Password are the credentials of the administrator the constructor saves;
    ''' SaveRootEntity calls pass them, and WrongPasswordSavesNothing shows that a different
    ''' password makes the save throw.
    ''' </summary>
    Public Const Logon As String = "kdadmin"
    Public Const Password As String = "kdpass"
    ''' <summary>
    ''' Each fixture instance gets a fresh braced, upper-case GUID, so each run registers its own
    ''' entry and Dispose unregisters only that one.
    ''' </summary>
    Public ReadOnly DatabaseGUID As String = "{" & Guid.NewGuid().ToString().ToUpper() & "}"
    ''' <summary>
    ''' Twelve hex characters of an "N"-format GUID (no braces or dashes) keep the name a plain
    ''' identifier, because it is concatenated unquoted into CREATE and DROP DATABASE; "kd_test_"
    ''' plus 12 characters gives a 20-character name.
    ''' </summary>
    Public ReadOnly DatabaseName As String = "kd_test_" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Public ReadOnly AdminGUID As String = "{" & Guid.NewGuid().ToString().ToUpper() & "}"

    ''' <summary>
    ''' The steps run in a fixed order: shared instances first, then the database is created and
    ''' filled, then registered. SaveUser comes last because it finds the database only through the
    ''' registry entry by DatabaseGUID.
    ''' </summary>
    Public Sub New()
        ' What Velvotro's Main joins at start.
        If EventManager.DefaultInstance Is Nothing Then EventManager.DefaultInstance = New EventManager
        ' Each shared instance is set only while it is still Nothing, so an instance that already
        ' exists in the process is kept. KernelDataTests reads EventManager.DefaultInstance in a
        ' field initializer, which runs after this fixture is built.
        If modRegistryServices.DatabaseInfoInstance Is Nothing Then modRegistryServices.DatabaseInfoInstance = New modRegistryServices.DatabaseInfoImpl

        ' The empty database name connects to the server itself, because the database to be
        ' created does not exist yet.
        Using server As DbConnection = GetConnection("", "", "", "127.0.0.1", "", False, "velvotro", "velvotro", -1, "MYSQL")
            ExecuteSQL(server, "CREATE DATABASE " & DatabaseName, False)
        End Using
        ' This second connection goes to the new database, so the schema statements create their
        ' tables inside it.
        Using conn As DbConnection = GetConnection("", "", "", "127.0.0.1", DatabaseName, False, "velvotro", "velvotro", -1, "MYSQL")
            ' Run as Database.x_Create runs it for MySQL: split at ";", lines joined, types replaced.
            Dim script As String = File.ReadAllText(SchemaPath()).Replace(vbCr, "").Replace(vbLf, "")
            ' Splitting at ';' yields one piece per statement plus whitespace-only remainders,
            ' such as the text after the last ';'. The Trim check skips those remainders.
            For Each statement As String In script.Split(";"c)
                ' The script's image and ntext column types are mapped to longblob and longtext by
                ' plain substring replacement over the whole statement.
                If statement.Trim().Length > 0 Then ExecuteSQL(conn, statement.Replace("image", "longblob").Replace("ntext", "longtext"), False)
            Next
        End Using
        ' Registers the new database under DatabaseGUID with its server and database name, so
        ' later calls that pass only App and DatabaseGUID reach it.
        Call New RegistryServices().RegisterDatabase(App, DatabaseGUID, "KernelData tests", "", "127.0.0.1", DatabaseName, "velvotro", "velvotro", False, "MYSQL")
        ' Saves the administrator whose Logon and Password the entity saves use; its full name is
        ' what SavedEntityReadsBackWithItsChildLink expects ReadEntity to report as CreatedByUser.
        Call New DatabaseServices().SaveUser(App, DatabaseGUID, "", "", AdminGUID, Logon, Password, "Database administrator", False, "", 2)
    End Sub

    ''' <summary>
    ''' Walks up from the test assembly's folder until one of its ancestors holds the schema script
    ''' at the fixed relative path. If none does, folder.Parent eventually becomes Nothing and the
    ''' loop throws on FullName.
    ''' </summary>
    Private Shared Function SchemaPath() As String
        Dim folder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(folder.FullName, "015_Velvotro", "src", "Resources", "createSQL7.sql"))
            folder = folder.Parent
        Loop
        Return Path.Combine(folder.FullName, "015_Velvotro", "src", "Resources", "createSQL7.sql")
    End Function

    ''' <summary>
    ''' The drop goes through a server-level connection, and IF EXISTS keeps it from failing when
    ''' the database is already gone; the registry entry is removed afterwards.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Using server As DbConnection = GetConnection("", "", "", "127.0.0.1", "", False, "velvotro", "velvotro", -1, "MYSQL")
            ExecuteSQL(server, "DROP DATABASE IF EXISTS " & DatabaseName, False)
        End Using
        Call New RegistryServices().UnregisterDatabase(App, DatabaseGUID)
    End Sub
End Class

''' <summary>
''' With IClassFixture, xunit builds one KernelDataDatabase for all tests in this class and disposes
''' it after the last one. The tests therefore share one database, and each uses new project GUIDs
''' to keep its rows apart.
''' </summary>
Public Class KernelDataTests
    Implements IClassFixture(Of KernelDataDatabase)

    Private ReadOnly mDb As KernelDataDatabase
    ''' <summary>
    ''' This field is built for each test instance and reads EventManager.DefaultInstance, which the
    ''' fixture constructor has already set.
    ''' </summary>
    Private ReadOnly mEntities As New EntityServices(EventManager.DefaultInstance)

    Public Sub New(db As KernelDataDatabase)
        mDb = db
    End Sub

    ' Save packages are 1-based, as Velvotro builds them.
    Private Shared Function Package(guid As String, type As String, props As Object, links As Object, children As Object) As Object
        ' Slot 0 is unused padding. Slot 1 holds the header (GUID, entity type, status), slot 2
        ' the properties, slot 3 the links, slot 4 DBNull and slot 5 the child packages.
        Return New Object() {Nothing, New Object() {Nothing, guid, type, "STATUS_OK"}, props, links, DBNull.Value, children}
    End Function

    Private Shared Function Prop(tag As String, fieldType As String, value As Object, text As Object) As Object
        ' Slot 0 is padding. The tag goes at 1, the field type at 3, the value at 4 and its text
        ' form at 5; slots 2 and 6 are DBNull.
        Return New Object() {Nothing, tag, DBNull.Value, fieldType, value, text, DBNull.Value}
    End Function

    ''' <summary>
    ''' Uses the same braced upper-case format as the fixture's GUIDs, which is the form the tests
    ''' compare against returned EntityGUID values.
    ''' </summary>
    Private Shared Function NewGuid() As String
        Return "{" & Guid.NewGuid().ToString().ToUpper() & "}"
    End Function

    ''' <summary>A new project, then a work in it with a chapter below it; returns the work's GUID.</summary>
    Private Function SaveWork(projectGUID As String, name As String, Optional extra1 As String = "Ekstra") As String
        ' The first save creates the project at root level: "DATABASE" stands where the second
        ' save passes the project GUID, and no flags or index data are given.
        mEntities.SaveRootEntity(KernelDataDatabase.App, mDb.DatabaseGUID, KernelDataDatabase.Logon, KernelDataDatabase.Password, "DK", "DATABASE",
            Package(projectGUID, "ET_PROJECT", New Object() {Nothing, Prop("PROP_NAME", "FT_TEXT", "Projekt", "Projekt")}, DBNull.Value, DBNull.Value), False)
        Dim workGUID = NewGuid(), chapterGUID = NewGuid()
        ' The chapter carries its text as FT_TEXTBLOB; the test reads it back through
        ' ReadTextStream rather than ReadEntity.
        Dim chapter = Package(chapterGUID, "ET_CHAPTER", New Object() {Nothing, Prop("PROP_CHAPTERTEXT", "FT_TEXTBLOB", "<p>Tekst</p>", "1")}, DBNull.Value, DBNull.Value)
        ' The revision number is stored with value 7 as FT_LONG and text "007". ReadEntity returns
        ' the long, while the detail search in DetailedSearchesTakeAListOfEntityTypes matches the
        ' text "007".
        Dim work = Package(workGUID, "ET_WORK",
            New Object() {Nothing, Prop("PROP_NAME", "FT_TEXT", name, name), Prop("PROP_DESCRIPTION", "FT_TEXT", "Beskrivelse", "Beskrivelse"), Prop("PROP_SFBREVISIONNO", "FT_LONG", 7, "007"), Prop("PROP_EXTRA1", "FT_TEXT", extra1, extra1)},
            New Object() {Nothing, New Object() {Nothing, NewGuid(), DBNull.Value, workGUID, chapterGUID, "RL_DOCCHAPTER", 1}},
            New Object() {Nothing, chapter})
        ' The index data names the project, the work's GUID, type and name, and "Projekt" as the
        ' project name that the first save gave.
        Dim root As New IndexDocData(projectGUID, workGUID, "ET_WORK", "STATUS_OK", name, "", "", "", "", "", "", "ET_WORK", workGUID, "", "Projekt")
        ' The second save passes the project GUID as the parent and carries the work, its chapter
        ' child and the RL_DOCCHAPTER link in one package.
        mEntities.SaveRootEntity(KernelDataDatabase.App, mDb.DatabaseGUID, KernelDataDatabase.Logon, KernelDataDatabase.Password, "DK", projectGUID, work, True, False, root)
        Return workGUID
    End Function

    ''' <summary>
    ''' Searches the project's ET_WORK entities by text. Finding "Tagdækning" with "dækning" shows
    ''' that the name matches on part of the string.
    ''' </summary>
    Private Function SearchByName(projectGUID As String, name As String) As DbDataReader
        Return mEntities.SearchEntities3(KernelDataDatabase.App, mDb.DatabaseGUID, projectGUID, KernelDataDatabase.Logon, KernelDataDatabase.Password,
                                         name, "", "DK", "ET_WORK", DBNull.Value, "", 1, 0, 0)
    End Function

    <Fact>
    Public Sub RegisteredDatabaseOpensByGuid()
        ' Opening by App and DatabaseGUID works only through the registry entry, and the name
        ' check shows that the entry points at the fixture's database.
        Using conn As DbConnection = GetConnection(KernelDataDatabase.App, mDb.DatabaseGUID)
            Assert.Equal(ConnectionState.Open, conn.State)
            Assert.Equal(mDb.DatabaseName, conn.Database)
        End Using
    End Sub

    <Fact>
    Public Sub SavedUserReadsBackAndUpdates()
        Dim services As New DatabaseServices
        Dim userGUID = NewGuid()
        services.SaveUser(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", userGUID, "kduser", "pw", "Første navn", False, "", 1)
        ' The same userGUID is saved a second time with a new name and password; found = 1 checks
        ' that the user was updated, not added again.
        services.SaveUser(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", userGUID, "kduser", "pw2", "Andet navn", False, "", 1)
        Dim found = 0
        Using users = services.ReadUsers(KernelDataDatabase.App, mDb.DatabaseGUID, "", "")
            While users.Read()
                ' Other users in the shared database, such as the administrator or kdnostamp, are
                ' passed over by matching the GUID.
                If users("UserGUID") = userGUID Then
                    found += 1
                    Assert.Equal("Andet navn", users("UserFullname"))
                    Assert.Equal("pw2", users("UserPassword"))
                End If
            End While
        End Using
        Assert.Equal(1, found)
    End Sub

    <Fact>
    Public Sub SavedEntityReadsBackWithItsChildLink()
        Dim projectGUID = NewGuid()
        Dim workGUID = SaveWork(projectGUID, "Murværk")

        Dim values As New Dictionary(Of String, Object)
        Using rows = mEntities.ReadEntity(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", workGUID, projectGUID)
            While rows.Read()
                ' Every row names the administrator as creator, because SaveWork saves with the
                ' administrator's logon.
                Assert.Equal("Database administrator", rows("CreatedByUser"))
                ' Each row is one property. Long-valued properties are read from ValueLong and all
                ' others from ValueText, so the dictionary maps each tag to its value, for example
                ' PROP_SFBREVISIONNO to 7.
                values(rows("PropertyTagCode")) = If(IsDBNull(rows("ValueLong")), rows("ValueText"), rows("ValueLong"))
            End While
        End Using
        Assert.Equal("Murværk", values("PROP_NAME"))
        Assert.Equal(7, CInt(values("PROP_SFBREVISIONNO")))

        Dim chapterGUID As String
        Using links = mEntities.ReadChildLinks(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", projectGUID, workGUID, "RL_DOCCHAPTER")
            Assert.True(links.Read())
            chapterGUID = links("ChildEntityGUID")
            ' The second Read returning False shows that the work has exactly one RL_DOCCHAPTER
            ' link.
            Assert.False(links.Read())
        End Using
        Assert.Equal("<p>Tekst</p>", mEntities.ReadTextStream(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", projectGUID, chapterGUID, "PROP_CHAPTERTEXT", "DK"))
    End Sub

    <Fact>
    Public Sub WrongPasswordSavesNothing()
        Dim projectGUID = NewGuid()
        ' This is the same project package as SaveWork's first save, but with a wrong password.
        Assert.ThrowsAny(Of Exception)(Sub() mEntities.SaveRootEntity(KernelDataDatabase.App, mDb.DatabaseGUID, KernelDataDatabase.Logon, "forkert", "DK", "DATABASE",
            Package(projectGUID, "ET_PROJECT", New Object() {Nothing, Prop("PROP_NAME", "FT_TEXT", "Projekt", "Projekt")}, DBNull.Value, DBNull.Value), False))
        ' CheckEntityExists returns DBNull for an entity it does not find; here that shows the
        ' project row was not written.
        Assert.True(IsDBNull(mEntities.CheckEntityExists(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", "DATABASE", projectGUID)))
    End Sub

    <Fact>
    Public Sub SaveFailingInTheDatabaseThrowsAndKeepsNothing()
        Dim projectGUID = NewGuid()
        ' A project must already exist, so that the failing save runs inside it rather than
        ' failing for lack of a parent.
        SaveWork(projectGUID, "Første")
        ' A description longer than its column (2000 characters) fails in the database after the entity row is written.
        Dim workGUID = NewGuid(), description = New String("x"c, 2001)
        ' The description is one character over the column length stated above.
        Assert.ThrowsAny(Of Exception)(Sub() mEntities.SaveRootEntity(KernelDataDatabase.App, mDb.DatabaseGUID, KernelDataDatabase.Logon, KernelDataDatabase.Password, "DK", projectGUID,
            Package(workGUID, "ET_WORK", New Object() {Nothing, Prop("PROP_NAME", "FT_TEXT", "Lang", "Lang"), Prop("PROP_DESCRIPTION", "FT_TEXT", description, description)}, DBNull.Value, DBNull.Value), True, False,
            New IndexDocData(projectGUID, workGUID, "ET_WORK", "STATUS_OK", "Lang", "", "", "", "", "", "", "ET_WORK", workGUID, "", "Projekt")))
        ' DBNull shows that the entity row written before the failure was not kept.
        Assert.True(IsDBNull(mEntities.CheckEntityExists(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", projectGUID, workGUID)))
    End Sub

    <Fact>
    Public Sub SearchFindsTheEntityByNameUntilItIsDeleted()
        mEntities.CreateRegistryNode(KernelDataDatabase.App, mDb.DatabaseGUID, "ET_WORK", "REG_PROJECTENTITIES", "Arbejde", False)
        Dim projectGUID = NewGuid()
        Dim workGUID = SaveWork(projectGUID, "Tagdækning")

        Using found = SearchByName(projectGUID, "dækning")
            Assert.True(found.Read())
            Assert.Equal(workGUID, found("EntityGUID"))
            Assert.Equal("Beskrivelse", found("EntityDescription"))
        End Using

        ' Once DeleteEntity has run, the same substring search returns no rows.
        mEntities.DeleteEntity(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", projectGUID, workGUID)
        Using found = SearchByName(projectGUID, "dækning")
            Assert.False(found.Read())
        End Using
    End Sub

    <Fact>
    Public Sub SearchFindsTheEntityByAPropertyValue()
        ' The property type row Velvotro's database upgrade adds.
        Using conn As DbConnection = GetConnection(KernelDataDatabase.App, mDb.DatabaseGUID)
            ' The property type row must be in place before the value search; the search matches
            ' PROP_EXTRA1 only once this row exists.
            ExecuteSQL(conn, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_EXTRA1',202)", False)
        End Using
        Dim projectGUID = NewGuid()
        Dim workGUID = SaveWork(projectGUID, "Facade", "Sag-4711")
        ' As Velvotro's Query passes Properties.GetCompareData: 1-based, each (field type, tag, comparison, value).
        Dim search = Function(value As String) mEntities.SearchEntities3(KernelDataDatabase.App, mDb.DatabaseGUID, projectGUID, KernelDataDatabase.Logon, KernelDataDatabase.Password, "", "", "DK", "ET_WORK",
            New Object() {Nothing, New Object() {Nothing, "FT_TEXT", "PROP_EXTRA1", "CP_EQUAL", value}}, "PROP_NAME", 1, 0, 0, False, "", Nothing, False)

        Using found = search("Sag-4711")
            Assert.True(found.Read())
            Assert.Equal(workGUID, found("EntityGUID"))
            ' Exactly one row is returned, because only this work holds "Sag-4711".
            Assert.False(found.Read())
        End Using
        Using found = search("Sag-0000")
            Assert.False(found.Read())
        End Using
    End Sub

    <Fact>
    Public Sub DetailSearchReturnsOnlyTheEntitiesMatchingEveryCriterion()
        Using conn As DbConnection = GetConnection(KernelDataDatabase.App, mDb.DatabaseGUID)
            ' Both tags used by the criteria are registered for ET_WORK first.
            ExecuteSQL(conn, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_NAME',1), ('ET_WORK','PROP_DESCRIPTION',2)", False)
        End Using
        Dim projectGUID = NewGuid()
        Dim wallGUID = SaveWork(projectGUID, "Mur")
        SaveWork(projectGUID, "Tag")
        ' The window's PROP_EXTRA1 is set to the same text as every work's description, so a
        ' search that matched any text field could pick it up as well.
        SaveWork(projectGUID, "Vindue", "Beskrivelse")
        ' Two criteria, 1-based as Velvotro's Properties.GetCompareData builds them: the wall meets both, the roof and the window
        ' only the second (the window's other text holds the searched description as well).
        Dim criteria = New Object() {Nothing, New Object() {Nothing, "FT_TEXT", "PROP_NAME", "CP_EQUAL", "Mur"}, New Object() {Nothing, "FT_TEXT", "PROP_DESCRIPTION", "CP_EQUAL", "Beskrivelse"}}

        ' Only the wall comes back, so the two criteria are combined so that each must hold.
        Using found = mEntities.SearchDetails(KernelDataDatabase.App, mDb.DatabaseGUID, projectGUID, "", "", "", "DK", "ET_WORK", "", criteria, "", 1, 0, 0)
            Assert.True(found.Read())
            Assert.Equal(wallGUID, found("EntityGUID"))
            Assert.False(found.Read())
        End Using
    End Sub

    <Fact>
    Public Sub DetailedSearchesTakeAListOfEntityTypes()
        Using conn As DbConnection = GetConnection(KernelDataDatabase.App, mDb.DatabaseGUID)
            ExecuteSQL(conn, "INSERT INTO EntityPropertyTypes (EntityType, PropertyTagCode, EPSortOrder) VALUES ('ET_WORK','PROP_SFBREVISIONNO',3)", False)
        End Using
        Dim projectGUID = NewGuid()
        Dim workGUID = SaveWork(projectGUID, "Gulv")
        Dim criteria = New Object() {Nothing, New Object() {Nothing, "FT_TEXT", "PROP_SFBREVISIONNO", "CP_EQUAL", "007"}}

        ' SearchDetails takes the type list comma-separated and unquoted, while SearchEntities3
        ' below takes each type in single quotes.
        Using found = mEntities.SearchDetails(KernelDataDatabase.App, mDb.DatabaseGUID, projectGUID, "", "", "", "DK", "ET_WORK,ET_DETAIL", "", criteria, "", 1, 0, 0)
            Assert.True(found.Read())
            Assert.Equal(workGUID, found("EntityGUID"))
        End Using
        Using found = mEntities.SearchEntities3(KernelDataDatabase.App, mDb.DatabaseGUID, projectGUID, KernelDataDatabase.Logon, KernelDataDatabase.Password, "", "", "DK", "'ET_WORK','ET_DETAIL'",
                                                criteria, "PROP_NAME", 1, 0, 0, False, "", Nothing, False)
            Assert.True(found.Read())
            Assert.Equal(workGUID, found("EntityGUID"))
        End Using
    End Sub

    <Fact>
    Public Sub TenderListWithoutAStatusRuns()
        Dim projectGUID = NewGuid()
        SaveWork(projectGUID, "Udbud")
        ' The call runs with empty status strings and zero counts, and the work saved into this
        ' project is not listed.
        Using found = mEntities.SearchTenderList(KernelDataDatabase.App, mDb.DatabaseGUID, projectGUID, "", "", "", "", "DK", "", "", "", 0, 0, 0)
            Assert.False(found.Read())
        End Using
    End Sub

    <Fact>
    Public Sub HardDeleteRemovesTheEntityAndReportsIt()
        Dim projectGUID = NewGuid()
        Dim workGUID = SaveWork(projectGUID, "Fundament")
        ' DeleteEntityHard returns True when it removes the entity.
        Assert.True(mEntities.DeleteEntityHard(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", projectGUID, workGUID))
        Assert.True(IsDBNull(mEntities.CheckEntityExists(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", projectGUID, workGUID)))
    End Sub

    <Fact>
    Public Sub UserWithoutStampSavesInAProject()
        Dim services As New DatabaseServices
        Dim userGUID = NewGuid()
        services.SaveUser(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", userGUID, "kdnostamp", "pw", "Uden stempel", False, "", 2)
        Dim projectGUID = NewGuid()
        SaveWork(projectGUID, "Stempel")
        Using conn As DbConnection = GetConnection(KernelDataDatabase.App, mDb.DatabaseGUID)
            ' Clearing the stamp and adding a ProjectUsers row with security level 4 gives a
            ' project member without a stamp.
            ExecuteSQL(conn, "UPDATE Users SET UserGuarantyStamp = NULL WHERE UserGUID = '" & userGUID & "'", False)
            ExecuteSQL(conn, "INSERT INTO ProjectUsers (ProjectGUID, UserGUID, SecurityLevel) VALUES ('" & projectGUID & "','" & userGUID & "', 4)", False)
        End Using
        Dim workGUID = NewGuid()
        ' Saves with the new user's logon instead of the administrator's.
        mEntities.SaveRootEntity(KernelDataDatabase.App, mDb.DatabaseGUID, "kdnostamp", "pw", "DK", projectGUID,
            Package(workGUID, "ET_WORK", New Object() {Nothing, Prop("PROP_NAME", "FT_TEXT", "Ny", "Ny")}, DBNull.Value, DBNull.Value), True, False,
            New IndexDocData(projectGUID, workGUID, "ET_WORK", "STATUS_OK", "Ny", "", "", "", "", "", "", "ET_WORK", workGUID, "", "Projekt"))
        ' A non-DBNull result means the save went through for the user without a stamp.
        Assert.False(IsDBNull(mEntities.CheckEntityExists(KernelDataDatabase.App, mDb.DatabaseGUID, "", "", projectGUID, workGUID)))
    End Sub
End Class
