' Represents one place where databases live: either the local machine, when the address is empty,
' or a remote server reached by its address. It routes data requests to the matching back end.
' x_Initialize fixes the mode once. With a non-blank address, calls go to the RemotePublicServices
' object that the provider returns for that address. Otherwise they go to the global entity,
' database or registry services, which take an extra False argument. Most methods take a Database,
' Project, entity or user only to read its GUIDs, logon, password and language and pass them on.
' The location also caches its Databases collection, keeps a reference count reported to the
' desktop, and appears in a node tree through INode.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.Common
Imports NodeLib
Imports Utility
Imports MSXML2
Imports KernelData

''' <summary>
''' Exposed to COM under the ProgId in the attribute. It implements INode so the location can sit in
''' the node tree with its databases as child nodes.
''' </summary>
<System.Runtime.InteropServices.ProgId("Location_NET.Location")> Public Class Location
    Implements NodeLib.INode
    Private mMyKey As String = Utility.Key.GetKey()
    ''' <summary>
    ''' Desktop this location belongs to. x_AddRef and x_Release report the first and last reference
    ''' to it, and several methods read its Settings.ApplicationName.
    ''' </summary>
    Private mDesktop As IDesktop
    ''' <summary>
    ''' Passed to the entity factory when CreateFolderDatabase builds a new database entity.
    ''' </summary>
    Private mApplicationVersion As Velvotro.ApplicationVersion
    ''' <summary>
    ''' Handed to each Databases collection this class creates.
    ''' </summary>
    Private mRegistryService As KernelData.IRegistryServices
    ''' <summary>
    ''' Supplies the remote service object for an address. PublicServices asks it afresh on each
    ''' call rather than keeping the result.
    ''' </summary>
    Private mPublicServiceProvider As PublicServiceProvider
    ''' <summary>
    ''' Used to raise an alert when the server version can't be parsed. It is also passed to each
    ''' Databases collection and new database entity created here.
    ''' </summary>
    Private mEventManager As EventManager

    Public Enum enmProtocol
        protHTTP
        protDCOM
        protCOM_MTSDCOM
    End Enum
    ''' <summary>
    ''' Per-location state, kept in the single field m. UniqueID is an Object so it can hold DBNull
    ''' before initialization and a string or server value afterwards. Databases_Renamed stays
    ''' Nothing until the Databases property first loads it.
    ''' </summary>
    Private Structure udtLocation
        Dim Address As String
        Dim UniqueID As Object
        Dim Databases_Renamed As Databases
        Dim LocationName As String
        Dim RefCount As Integer 'used by addref and release
        Dim IsRemote As Boolean
    End Structure
    Private m As udtLocation
    ''' <summary>
    ''' Shared connection that RunSQL uses only while it is open. Nothing in this class opens,
    ''' closes or assigns it, so whoever sets it must manage its lifetime.
    ''' </summary>
    Public mConnection As DbConnection

    ''' <summary>
    ''' Delete has the same value as stRemoveUser, so Supports treats both alike.
    ''' </summary>
    Public Enum enmSupportTypes
        stRemoveUser
        Delete = stRemoveUser
    End Enum
    ''' <summary>
    ''' DBNull until x_Initialize runs. Afterwards it is an empty string for a local location, or
    ''' the ID the remote server reports.
    ''' </summary>
    Public ReadOnly Property UniqueID() As Object
        Get
            UniqueID = m.UniqueID
        End Get
    End Property
    ''' <summary>
    ''' Default property that takes a database. It opens a connection for that database and reads
    ''' the two leading characters of ServerVersion as the major version.
    ''' </summary>
    Public ReadOnly Default Property IsMsSQl200OAndSmaller(refDatabase As Velvotro.Database, Optional ByVal writeLog As Func(Of String, Object) = Nothing) As Boolean
        Get
            '* 10-09-2010 - to avoid the dreaded indexing time out and keep indexing 2000.
            Dim result As Boolean = False
            'open connection and check installed version
            Using conn As DbConnection = GetConnection(My.Application.Info.AssemblyName, refDatabase.DatabaseGUID, "", "", "", False, "", "", -1, "", False)
                ' The connection string is upper-cased before the search, so "OleDb" in any case
                ' skips the check and leaves the result False; so does a MySQL database, whose
                ' server version is not SQL Server's.
                If Not conn.ConnectionString.ToUpper.Contains("OLEDB") AndAlso UCase$(Trim$(refDatabase.DatabaseType)) <> "MYSQL" Then
                    Try
                        ' Worked example: "08.00.2039" gives "08", which parses to 8, so the
                        ' result is True; "10.50.1600" gives 10, so it is False. A version string
                        ' whose first two characters don't parse as a number lands in the Catch.
                        If Integer.Parse(conn.ServerVersion.Substring(0, 2)) <= 8 Then
                            result = True
                        End If
                    Catch ex As Exception
                        ' The message carries the raw version text so the log shows what couldn't
                        ' be parsed.
                        Dim errorMessage As String = "Unexpected Serverversion string: " & conn.ServerVersion & ". Skipping index."
                        If writeLog IsNot Nothing Then
                            writeLog(errorMessage)
                        End If
                        ' The alert is raised whether or not writeLog was given, so the event
                        ' manager always hears about the failure.
                        Me.mEventManager.Raise(New AlertEvent(errorMessage))
                    End Try

                End If
            End Using
            ' Reached on both the success and failure paths. The Using block has already disposed
            ' the connection by then.
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Set once by x_Initialize from whether the trimmed address was non-empty.
    ''' </summary>
    Public ReadOnly Property IsRemote() As Boolean
        Get

            IsRemote = m.IsRemote
        End Get
    End Property

    ''' <summary>
    ''' Identifies the location in the node tree. It is "LOCAL" for a location with no address,
    ''' otherwise the address itself, so two remote locations with the same address share a key.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            If Len(Address) = 0 Then
                Key = "LOCAL"
            Else
                Key = Address
            End If
        End Get
    End Property

    Public ReadOnly Property Desktop() As IDesktop
        Get

            Desktop = mDesktop
        End Get
    End Property


    ''' <summary>
    ''' Display name. With no stored name it shows a resource text for a location without an
    ''' address, a fixed portal label when UniqueID is "1", or else the bare address. With a stored
    ''' name it shows the same portal label for ID "1", or else the name followed by the address in
    ''' brackets: name "Office" and address "srv01" give "Office (srv01)".
    ''' </summary>
    Public ReadOnly Property LocationName() As String
        Get
            If Len(m.LocationName) = 0 Then
                If Len(Address) = 0 Then
                    LocationName = My.Resources.ResourceManager.GetString("str" & 165)
                ElseIf m.UniqueID = "1" Then
                    LocationName = "BPS Portal"
                Else
                    LocationName = Address
                End If
            ElseIf m.UniqueID = "1" Then
                LocationName = "BPS Portal"
            Else
                LocationName = m.LocationName & " (" & Address & ")"
            End If
        End Get
    End Property

    Public ReadOnly Property Address() As String
        Get
            Address = m.Address
        End Get
    End Property

    ''' <summary>
    ''' Loads the collection on first access through p_ReadLocationDatabases and returns the cached
    ''' one afterwards. p_RebuildDatabases clears this cache briefly to force a fresh read.
    ''' </summary>
    Public ReadOnly Property Databases() As Databases
        Get
            If m.Databases_Renamed Is Nothing Then
                p_ReadLocationDatabases()
            End If
            Databases = m.Databases_Renamed
        End Get
    End Property

    ''' <summary>
    ''' False until x_Initialize replaces the DBNull set by the constructor.
    ''' </summary>
    Public ReadOnly Property Valid() As Boolean
        Get
            Valid = Not IsDBNull(m.UniqueID)
        End Get
    End Property

    ''' <summary>
    ''' The getter assigns nothing, so the tree receives 0.
    ''' </summary>
    Private ReadOnly Property INode_DefaultAction() As Integer Implements INode.DefaultAction
        Get
        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements INode.Key
        Get
            INode_Key = Me.Key
        End Get
    End Property

    ''' <summary>
    ''' Same value as Key, so the node tree sees identical primary and secondary keys.
    ''' </summary>
    Private ReadOnly Property INode_SecondaryKey() As String Implements INode.SecondaryKey
        Get
            INode_SecondaryKey = Key
        End Get
    End Property

    ''' <summary>
    ''' UseLongName is ignored; the tree always gets LocationName.
    ''' </summary>
    Private ReadOnly Property INode_LongName(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            INode_LongName = Me.LocationName
        End Get
    End Property

    ''' <summary>
    ''' The child nodes are the location's databases, and reading them triggers the first load if
    ''' needed. strRole is ignored.
    ''' </summary>
    Private ReadOnly Property INode_Nodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get

            INode_Nodes = Me.Databases
        End Get
    End Property

    ''' <summary>
    ''' Looks the remote service object up by address on each call. It is meaningful only for a
    ''' remote location, since a local one has an empty address.
    ''' </summary>
    Private Function PublicServices() As RemotePublicServices

        PublicServices = mPublicServiceProvider.PublicServices(m.Address)

    End Function

    ''' <summary>
    ''' Sends the request only for a remote location. It passes the project's database credentials
    ''' and the project key from MACRO_PROJECTGUID.
    ''' </summary>
    Public Function CollectData(refProject As Velvotro.Project, ByVal entitiesToCollect() As String) As DbDataReader
        With refProject
            If m.IsRemote Then
                CollectData = PublicServices.CollectData(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(refProject), entitiesToCollect)
            End If
        End With
    End Function

    ''' <summary>
    ''' Checks an entity by type and name. The remote call passes True as its last argument and the
    ''' local call passes False.
    ''' </summary>
    Public Function EntityExists(refProject As Project, strEntityType As String, strEntityName As String) As Boolean
        'entiteten findes måske slet ikke unikt identificeret eller ligger deeper in the tree
        With refProject
            If m.IsRemote Then
                EntityExists = PublicServices.EntityExists(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(refProject), strEntityType, strEntityName, True)
            Else
                EntityExists = gEntityServices.EntityExists(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(refProject), strEntityType, strEntityName, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' GUID-based overload. It is declared without a return type, so it returns whatever the
    ''' service gives, typed as Object.
    ''' </summary>
    Friend Function EntityExists(refProject As Project, ByVal strEntityGUID As String)
        'to check if entity is deleted yet again
        With refProject
            If m.IsRemote Then
                EntityExists = PublicServices.EntityExists(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(refProject), strEntityGUID)
            Else
                EntityExists = gEntityServices.EntityExists(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(refProject), strEntityGUID, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Takes the GUID and credentials from the project's own database and returns a reader from
    ''' whichever back end applies.
    ''' </summary>
    Friend Function GetFileTypeCount(refProject As Project) As DbDataReader
        With refProject.DataBase
            If m.IsRemote Then
                GetFileTypeCount = PublicServices.GetFileTypeCount(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, MACRO_PROJECTGUID(refProject))
            Else
                GetFileTypeCount = gEntityServices.GetFileTypeCount(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, MACRO_PROJECTGUID(refProject), False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Saves the user list in vData for the project. Unlike most calls here it passes .ProjectGUID
    ''' directly instead of the MACRO_PROJECTGUID key.
    ''' </summary>
    Friend Function SaveProjectUsers(refProject As Project, vData As System.Collections.ArrayList) As Boolean
        With refProject
            If m.IsRemote Then
                SaveProjectUsers = PublicServices.SaveProjectUsers(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, vData)
            Else
                SaveProjectUsers = gDatabaseServices.SaveProjectUsers(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, vData, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' The password is passed separately, alongside the user's logon, full name, deleted flag,
    ''' stamp and security level. The database credentials come from the user's own database.
    ''' </summary>
    Friend Function SaveUser(ByVal refUser As Velvotro.IUser, ByVal Password As String) As Boolean
        With refUser
            If m.IsRemote Then
                SaveUser = PublicServices.SaveUser(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .UserGUID, .UserLogon, Password, .Fullname, .Deleted, .UserStamp, .SecurityLevel)
            Else
                SaveUser = gDatabaseServices.SaveUser(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .UserGUID, .UserLogon, Password, .Fullname, .Deleted, .UserStamp, .SecurityLevel, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Reads the users attached to one project, identified by the MACRO_PROJECTGUID key.
    ''' </summary>
    Friend Function ReadProjectUsers(refProject As Project) As DbDataReader
        With refProject
            If m.IsRemote Then
                ReadProjectUsers = PublicServices.ReadProjectUsers(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(refProject))
            Else
                ReadProjectUsers = gDatabaseServices.ReadProjectUsers(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(refProject), False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Reads the users of a whole database; no project key is involved.
    ''' </summary>
    Friend Function ReadUsers(refDatabase As Database) As DbDataReader
        With refDatabase
            If m.IsRemote Then
                ReadUsers = PublicServices.ReadUsers(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword)
            Else
                ReadUsers = gDatabaseServices.ReadUsers(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Only the database GUID, node key, parent and text are sent, with no logon or password,
    ''' unlike most calls here. It has no return type, so the result is an Object.
    ''' </summary>
    Public Function CreateRegistryNode(refDatabase As Database, NodeKey As String, Parent As String, NodeText As String)
        'method work for the remote location 
        If m.IsRemote Then
            CreateRegistryNode = PublicServices.CreateRegistryNode(My.Application.Info.AssemblyName, refDatabase.DatabaseGUID, NodeKey, Parent, NodeText)

        Else
            'otherwise create database node
            CreateRegistryNode = gEntityServices.CreateRegistryNode(My.Application.Info.AssemblyName, refDatabase.DatabaseGUID, NodeKey, Parent, NodeText, False)

        End If
    End Function


    ''' <summary>
    ''' strEntreprise defaults to empty. The database's current language code goes along with the
    ''' entity type in both branches.
    ''' </summary>
    Friend Function GetSFBCount(refProject As Project, ByVal strEntityType As String, Optional ByVal strEntreprise As String = "") As DbDataReader
        With refProject
            If m.IsRemote Then
                GetSFBCount = PublicServices.GetSFBCount(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(refProject), strEntityType, .DataBase.CurrentLanguage.LanguageCode, strEntreprise)
            Else
                GetSFBCount = gEntityServices.GetSFBCount(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(refProject), strEntityType, .DataBase.CurrentLanguage.LanguageCode, strEntreprise, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Local only, run over the shared mConnection while a TransactionScope holds it open, otherwise over a
    ''' connection of its own. For a remote location the result is Nothing.
    ''' </summary>
    Friend Function RunSQL(refDatabase As Database, strSql As String) As DbDataReader
        If Not m.IsRemote Then
            With refDatabase
                ' Falls back to a connection of its own when mConnection was never set or is not
                ' open, so a closed shared connection is never handed to the service.
                If mConnection Is Nothing OrElse mConnection.State <> ConnectionState.Open Then
                    Using refConn As DbConnection = KernelData.modDataLayerFunctions.GetConnection(My.Application.Info.AssemblyName, .DatabaseGUID)
                        RunSQL = gDatabaseServices.RunSQL(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, strSql, False, refConn)
                    End Using
                Else
                    RunSQL = gDatabaseServices.RunSQL(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, strSql, False, mConnection)
                End If
            End With
        End If
    End Function

    ''' <summary>
    ''' Whether the table holds no rows, read through RunSQL.
    ''' </summary>
    Friend Function IsEmpty(refDatabase As Database, strTable As String) As Boolean
        ' The count is read from the first column of the first row. CLng accepts it whether the
        ' provider returns Int32 or Int64, so 0 rows gives True and 12 gives False. strTable is
        ' put into the SQL text unchanged, so it must be a table name in the form the database
        ' expects.
        Using rdr As DbDataReader = RunSQL(refDatabase, "SELECT COUNT(*) FROM " & strTable)
            rdr.Read()
            Return CLng(rdr(0)) = 0
        End Using
    End Function

    Friend Sub UpdateDatabase(refDatabase As Database, strFromVersion As String)
        'Nothing to do for the moment
        Exit Sub
    End Sub

    ''' <summary>
    ''' For a remote location it first sends the SFBCHECK command. When CBool of that reply is False
    ''' it returns 0, which converts to False, without asking for the revision itself.
    ''' </summary>
    Friend Function ExistsSfbRevision(refEntity As IEntity, ByVal strSfbRegistryKey As String, ByVal strSfbRevisionNo As String) As Boolean
        With refEntity.DataBase
            If IsRemote Then
                If CBool(PublicServices.Command_Renamed("SFBCHECK")) Then
                    ExistsSfbRevision = PublicServices.ExistsSfbRevision(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, refEntity.Project.ProjectGUID, refEntity.EntityGUID, strSfbRegistryKey, strSfbRevisionNo)
                Else
                    ExistsSfbRevision = 0
                End If
            Else
                'kun nødvendigt for remoteServices
                ExistsSfbRevision = gEntityServices.ExistsSfbRevision(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, refEntity.Project.ProjectGUID, refEntity.EntityGUID, strSfbRegistryKey, strSfbRevisionNo, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' dwStartValue (100 by default) and the entity's status key go to the service with the
    ''' registry key. The local call takes its False flag before the status key, not at the end.
    ''' </summary>
    Friend Function GetNewSfbRevision(refEntity As IEntity, ByVal strSfbRegistryKey As String, Optional ByVal dwStartValue As Integer = 100) As Integer
        With refEntity.DataBase
            If IsRemote Then
                GetNewSfbRevision = PublicServices.GetNewSfbRevision(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, refEntity.Project.ProjectGUID, strSfbRegistryKey, dwStartValue, refEntity.StatusType.Key)
            Else
                'kun nødvendigt for remoteServices
                GetNewSfbRevision = gEntityServices.GetNewSfbRevision(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, refEntity.Project.ProjectGUID, strSfbRegistryKey, dwStartValue, False, refEntity.StatusType.Key)
            End If
        End With
    End Function

    ''' <summary>
    ''' Normalizes inputs before dispatch. A missing property filter becomes DBNull, an empty
    ''' language key becomes the database's current language, and an empty project GUID becomes the
    ''' literal "DATABASE". The service fills the ByRef dwRecordsCount and dwPagesCount for paging.
    ''' </summary>
    Friend Function SearchDetails(refDatabase As Database, ByVal strProjectGUID As String, ByVal strNameSearch As String, ByVal strLanguageKey As String, ByVal strEntityType As String, ByVal strSelectedEntityGUID As String, ByRef dwRecordsCount As Integer, ByRef dwPagesCount As Integer, Optional ByVal vPropSearch As Object = Nothing, Optional ByVal strSortPropertyTagCode As String = "", Optional ByVal dwCurrPage As Integer = 1, Optional ByVal fDescendingSort As Boolean = False) As DbDataReader

        If IsNothing(vPropSearch) Then
            vPropSearch = DBNull.Value
        End If
        'default to database language
        If strLanguageKey = "" Then
            strLanguageKey = refDatabase.CurrentLanguage.LanguageCode
        End If
        If Len(strProjectGUID) = 0 Then
            strProjectGUID = "DATABASE"
        End If
        With refDatabase
            If m.IsRemote Then
                SearchDetails = PublicServices().SearchDetails(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, .UserLogon, .UserPassword, strNameSearch, strLanguageKey, strEntityType, strSelectedEntityGUID, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort)
            Else
                SearchDetails = gEntityServices.SearchDetails(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, .UserLogon, .UserPassword, strNameSearch, strLanguageKey, strEntityType, strSelectedEntityGUID, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Asks the back end whether a feature is supported by sending its command name through
    ''' Command_Renamed. Only stRemoveUser, or its alias Delete, maps to a command; any other value
    ''' leaves strCommand empty and the answer False. A numeric reply converts to Boolean, so 1
    ''' gives True and 0 gives False. A non-numeric reply keeps the default False, and any error
    ''' jumps to eh, which also returns False.
    ''' </summary>
    Public Function Supports(ByVal SupportType As enmSupportTypes) As Boolean
        Dim strCommand As String
        Dim vResult As Object
        On Error GoTo eh

        Select Case SupportType
            Case enmSupportTypes.stRemoveUser
                strCommand = "REMOVEUSER"
        End Select

        If Len(strCommand) > 0 Then
            vResult = Command_Renamed(strCommand)
            If IsNumeric(vResult) Then
                Supports = vResult
            End If
        Else
            Supports = False
        End If
        Exit Function

eh:
        Supports = False
    End Function

    ''' <summary>
    ''' Appends the database GUID to the command after a pipe, so command "X" for GUID G becomes
    ''' "X|G". The result is an untyped Object.
    ''' </summary>
    Friend Function DBCommand(refDatabase As Database, vCommand As Object)
        With refDatabase
            If m.IsRemote Then
                DBCommand = PublicServices.Command_Renamed(vCommand & "|" & .DatabaseGUID)
            Else
                DBCommand = gDatabaseServices.Command_Renamed(vCommand & "|" & .DatabaseGUID, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Sends the command exactly as given, with no database attached. Supports calls it, while
    ''' ExistsSfbRevision, Connect and p_ReadLocationDatabases call the remote counterpart directly.
    ''' </summary>
    Public Function Command_Renamed(ByVal vCommand As Object)

        If m.IsRemote Then
            Command_Renamed = PublicServices.Command_Renamed(vCommand)
        Else
            Command_Renamed = gDatabaseServices.Command_Renamed(vCommand, False)
        End If
    End Function

    ''' <summary>
    ''' Locally the user is removed through the entity services, not the database services that
    ''' SaveUser and ReadUsers use.
    ''' </summary>
    Friend Function RemoveUser(refUser As IUser) As Boolean
        With refUser.DataBase
            If m.IsRemote Then
                RemoveUser = PublicServices.RemoveUser(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, refUser.UserGUID)
            Else
                RemoveUser = gEntityServices.RemoveUser(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, refUser.UserGUID, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' An empty project GUID becomes "DATABASE", as in SearchDetails, but the language code is used
    ''' as given with no fallback. Counts come back through the ByRef arguments.
    ''' </summary>
    Friend Function SearchFilesByType(refDatabase As Database, strLanguageCode As String, strProjectGUID As String, ByVal strFileExt As String, ByRef dwRecordsCount As Integer, ByRef dwPagesCount As Integer, Optional ByVal dwCurrPage As Integer = 1) As DbDataReader
        If Len(strProjectGUID) = 0 Then
            strProjectGUID = "DATABASE"
        End If

        With refDatabase
            If m.IsRemote Then
                SearchFilesByType = PublicServices.SearchFilesByType(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, strLanguageCode, strProjectGUID, strFileExt, dwRecordsCount, dwPagesCount, dwCurrPage)
            Else
                SearchFilesByType = gEntityServices.SearchFilesByType(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, strLanguageCode, strProjectGUID, strFileExt, dwRecordsCount, dwPagesCount, dwCurrPage, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Passes .ProjectGUID and the database's current language. GetWorkTypes and
    ''' GetWorkAndDocumentTypes below have the same shape and differ only in the service call.
    ''' </summary>
    Friend Function GetWorkAndTenderlistTypes(refProject As Project) As DbDataReader
        With refProject
            If m.IsRemote Then
                GetWorkAndTenderlistTypes = PublicServices.GetWorkAndTenderlistTypes(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, .DataBase.CurrentLanguage.LanguageCode)
            Else
                GetWorkAndTenderlistTypes = gEntityServices.GetWorkAndTenderlistTypes(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, .DataBase.CurrentLanguage.LanguageCode, False)
            End If
        End With
    End Function

    Friend Function GetWorkTypes(refProject As Project) As DbDataReader
        With refProject
            If m.IsRemote Then
                GetWorkTypes = PublicServices.GetWorkTypes(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, .DataBase.CurrentLanguage.LanguageCode)
            Else
                GetWorkTypes = gEntityServices.GetWorkTypes(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, .DataBase.CurrentLanguage.LanguageCode, False)
            End If
        End With
    End Function

    Friend Function GetWorkAndDocumentTypes(refProject As Project) As DbDataReader
        With refProject
            If m.IsRemote Then
                GetWorkAndDocumentTypes = PublicServices.GetWorkAndDocumentTypes(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, .DataBase.CurrentLanguage.LanguageCode)
            Else
                GetWorkAndDocumentTypes = gEntityServices.GetWorkAndDocumentTypes(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, .DataBase.CurrentLanguage.LanguageCode, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' The remote call, made with True as its last argument, yields a table that is wrapped in a
    ''' DataTableReader so both branches return a DbDataReader. Only the remote branch is timed by
    ''' NodeTimer.
    ''' </summary>
    Friend Function GetProjectSubFolder(refProject As Project) As DbDataReader
        With refProject
            If m.IsRemote Then
                Using New NodeTimer
                    GetProjectSubFolder = New System.Data.DataTableReader(PublicServices.GetProjectSubFolder(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, .DataBase.CurrentLanguage.LanguageCode, True))
                End Using
            Else
                GetProjectSubFolder = gEntityServices.GetProjectSubFolder(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, .DataBase.CurrentLanguage.LanguageCode, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Fills the remaining search fields with empty strings and page 0. dwPagesCount is a local
    ''' whose value is dropped, so only dwRecordsCount reaches the caller.
    ''' </summary>
    Friend Function SearchTenderList(refDatabase As Database, ByVal strProjectGUID As String, ByVal strLanguageKey As String, ByRef dwRecordsCount As Integer, Optional ByVal fDescendingSort As Boolean = False, Optional ByVal strStatusType As String = "", Optional ByVal bIncludeScopeAndLocation As Boolean = False) As DbDataReader
        Dim dwError As Integer, dwPagesCount As Integer, strDescription As String

        'default to database language
        If strLanguageKey = "" Then
            strLanguageKey = refDatabase.CurrentLanguage.LanguageCode
        End If

        With refDatabase
            If m.IsRemote Then
                ' Remote errors are held with On Error Resume Next. Their number and text are
                ' saved, error handling is reset, and the error is raised again with this method's
                ' name as source. The next two methods handle remote errors the same way.
                Err.Clear()
                On Error Resume Next
                SearchTenderList = PublicServices.SearchTenderList(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, .UserLogon, .UserPassword, "", "", strLanguageKey, "", "", "", 0, dwRecordsCount, dwPagesCount, fDescendingSort, "", strStatusType, bIncludeScopeAndLocation)
                If Err.Number <> 0 Then
                    dwError = Err.Number
                    strDescription = Err.Description
                    On Error GoTo 0
                    Err.Raise(dwError, "Location::SearchTenderList", strDescription)
                End If
            Else
                ' The local call places its False flag before bIncludeScopeAndLocation rather than
                ' at the end, so its argument order differs from the remote call.
                SearchTenderList = gEntityServices.SearchTenderList(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, .UserLogon, .UserPassword, "", "", strLanguageKey, "", "", "", 0, dwRecordsCount, dwPagesCount, fDescendingSort, "", strStatusType, False, bIncludeScopeAndLocation)
            End If
        End With
    End Function

    ''' <summary>
    ''' Follows SearchTenderList's pattern: the language defaults to the database's, remote errors
    ''' are re-raised with this method's name as source, and the record count returns ByRef.
    ''' </summary>
    Friend Function GetTenderListProperties(refDatabase As Database, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strLanguageKey As String, ByRef dwRecordsCount As Integer, Optional ByVal fDescendingSort As Boolean = False, Optional ByVal strStatusType As String = "") As DbDataReader
        Dim dwError As Integer, strDescription As String

        'default to database language
        If strLanguageKey = "" Then
            strLanguageKey = refDatabase.CurrentLanguage.LanguageCode
        End If

        With refDatabase
            If m.IsRemote Then
                Err.Clear()
                On Error Resume Next
                GetTenderListProperties = PublicServices.GetTenderListProperties(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, strEntityGUID, strLanguageKey, .UserLogon, .UserPassword, "", dwRecordsCount, fDescendingSort)
                If Err.Number <> 0 Then
                    dwError = Err.Number
                    strDescription = Err.Description
                    On Error GoTo 0
                    Err.Raise(dwError, "Location::GetTenderListProperties", strDescription)
                End If
            Else
                GetTenderListProperties = gEntityServices.GetTenderListProperties(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, strEntityGUID, strLanguageKey, .UserLogon, .UserPassword, "", dwRecordsCount, fDescendingSort, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Same structure as GetTenderListProperties, but it calls the scope-and-location variant of
    ''' the service.
    ''' </summary>
    Friend Function GetTenderListPropScopeAndLocation(refDatabase As Database, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strLanguageKey As String, ByRef dwRecordsCount As Integer, Optional ByVal fDescendingSort As Boolean = False, Optional ByVal strStatusType As String = "") As DbDataReader
        Dim dwError As Integer, strDescription As String

        'default to database language
        If strLanguageKey = "" Then
            strLanguageKey = refDatabase.CurrentLanguage.LanguageCode
        End If

        With refDatabase
            If m.IsRemote Then
                Err.Clear()
                On Error Resume Next
                GetTenderListPropScopeAndLocation = PublicServices.GetTenderListPropScopeAndLocation(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, strEntityGUID, strLanguageKey, .UserLogon, .UserPassword, "", dwRecordsCount, fDescendingSort)
                If Err.Number <> 0 Then
                    dwError = Err.Number
                    strDescription = Err.Description
                    On Error GoTo 0
                    Err.Raise(dwError, "Location::GetTenderListPropScopeAndLocation", strDescription)
                End If
            Else
                GetTenderListPropScopeAndLocation = gEntityServices.GetTenderListPropScopeAndLocation(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, strEntityGUID, strLanguageKey, .UserLogon, .UserPassword, "", dwRecordsCount, fDescendingSort, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Passes its arguments to the service unchanged, with no defaults filled in here. The remote
    ''' call adds True as its last argument.
    ''' </summary>
    Friend Function SearchRevisedEntities(refDatabase As Database, ByVal strProjectGUID As String, ByVal strEntityGUID As String, ByVal strNameSearch As String, ByVal strSFBSearch As String, ByVal strWorkSearch As String, ByVal strLanguageKey As String, ByVal strEntityType As String, ByRef dwRecordsCount As Integer, ByRef dwPagesCount As Integer, Optional ByVal vPropSearch As Object = Nothing, Optional ByVal strSortPropertyTagCode As String = "", Optional ByVal dwCurrPage As Integer = 1, Optional ByVal fDescendingSort As Boolean = False, Optional ByVal strStatusType As Collections.ArrayList = Nothing) As DataTableReader
        '* Returns the revised Entities based on the properties for a given EntityType
        With refDatabase
            If m.IsRemote Then
                SearchRevisedEntities = PublicServices.SearchRevisedEntities(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, strEntityGUID, .UserLogon, .UserPassword, strNameSearch, strSFBSearch, strLanguageKey, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort, strWorkSearch, strStatusType, True)
            Else
                SearchRevisedEntities = gEntityServices.SearchRevisedEntities(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, strEntityGUID, .UserLogon, .UserPassword, strNameSearch, strSFBSearch, strLanguageKey, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort, strWorkSearch, strStatusType, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Normalizes inputs the same way as SearchDetails, then searches with paging by name,
    ''' classification, work and properties.
    ''' </summary>
    Friend Function SearchEntities(refDatabase As Database, ByVal strProjectGUID As String, ByVal strNameSearch As String, ByVal strSFBSearch As String, ByVal strWorkSearch As String, ByVal strLanguageKey As String, ByVal strEntityType As String, ByRef dwRecordsCount As Integer, ByRef dwPagesCount As Integer, Optional ByVal vPropSearch As Object = Nothing, Optional ByVal strSortPropertyTagCode As String = "", Optional ByVal dwCurrPage As Integer = 1, Optional ByVal fDescendingSort As Boolean = False, Optional ByVal strStatusType As Collections.ArrayList = Nothing) As DataTableReader
        Dim objRS2 As DataTable
        If IsNothing(vPropSearch) Then
            vPropSearch = DBNull.Value
        End If
        'default to database language
        If strLanguageKey = "" Then
            strLanguageKey = refDatabase.CurrentLanguage.LanguageCode
        End If
        If Len(strProjectGUID) = 0 Then
            strProjectGUID = "DATABASE"
        End If

        With refDatabase
            If m.IsRemote Then
                ' The remote branch tries SearchEntities3 first. On any exception it logs the
                ' error and retries with SearchEntities2, which is not sent the work search or
                ' status list. An exception from that second call is not caught here.
                Try

                    SearchEntities = New DataTableReader(PublicServices.SearchEntities3(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, .UserLogon, .UserPassword, strNameSearch, strSFBSearch, strLanguageKey, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort, strWorkSearch, strStatusType))
                Catch ex As Exception
                    WriteLog("Remote call: " & ex.ToString, False)
                    objRS2 = PublicServices.SearchEntities2(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, .UserLogon, .UserPassword, strNameSearch, strSFBSearch, strLanguageKey, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort, "")
                    SearchEntities = New DataTableReader(objRS2)
                End Try
            Else
                SearchEntities = gEntityServices.SearchEntities3(My.Application.Info.AssemblyName, .DatabaseGUID, strProjectGUID, .UserLogon, .UserPassword, strNameSearch, strSFBSearch, strLanguageKey, strEntityType, vPropSearch, strSortPropertyTagCode, dwCurrPage, dwRecordsCount, dwPagesCount, fDescendingSort, strWorkSearch, strStatusType, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' The two picture flags, strStaticChaptersKey and the current language are passed through
    ''' unchanged, together with the entity's project key and GUID.
    ''' </summary>
    Friend Function GetEntityDocumentData(refEntity As IEntity, ByVal fGetLargePicture As Boolean, ByVal fGetThumbPicture As Boolean, ByVal strStaticChaptersKey As String) As DbDataReader
        With refEntity
            If m.IsRemote Then
                GetEntityDocumentData = PublicServices.GetEntityDocumentData(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Project), .EntityGUID, .DataBase.CurrentLanguage.LanguageCode, fGetLargePicture, fGetThumbPicture, strStaticChaptersKey)
            Else
                GetEntityDocumentData = gEntityServices.GetEntityDocumentData(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Project), .EntityGUID, .DataBase.CurrentLanguage.LanguageCode, fGetLargePicture, fGetThumbPicture, strStaticChaptersKey, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' NodeTimer spans both branches. The project key comes from the entity's Folder rather than
    ''' its Project, and the remote table is wrapped in a DataTableReader.
    ''' </summary>
    Friend Function ReadChildLinks(refEntity As IEntity, ByVal strRoleKeys As String) As System.Data.Common.DbDataReader
        Using New NodeTimer
            With refEntity
                If m.IsRemote Then
                    ReadChildLinks = New System.Data.DataTableReader(PublicServices.ReadChildLinks(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Folder), .EntityGUID, strRoleKeys))
                Else
                    ReadChildLinks = gEntityServices.ReadChildLinks(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Folder), .EntityGUID, strRoleKeys, False)
                End If
            End With
        End Using
    End Function

    ''' <summary>
    ''' fInitWithBlobData selects the second service variant, which also takes the database's
    ''' current language; otherwise the plain variant is called. Remote results are wrapped in
    ''' DataTableReader.
    ''' </summary>
    Friend Function ReadChildEntities(refEntity As IEntity, ByVal strRoleKeys As String, ByVal fInitWithBlobData As Boolean) As DataTableReader
        Using New NodeTimer
            With refEntity
                If m.IsRemote Then
                    If Not fInitWithBlobData Then
                        ReadChildEntities = New System.Data.DataTableReader(PublicServices.ReadChildEntities(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Folder), .EntityGUID, strRoleKeys))
                    Else
                        ReadChildEntities = New DataTableReader(PublicServices.ReadChildEntities2(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Folder), .EntityGUID, .DataBase.CurrentLanguage.LanguageCode, strRoleKeys))
                    End If
                Else
                    If Not fInitWithBlobData Then
                        ReadChildEntities = gEntityServices.ReadChildEntities(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Folder), .EntityGUID, strRoleKeys, False)
                    Else
                        ReadChildEntities = gEntityServices.ReadChildEntities2(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Folder), .EntityGUID, .DataBase.CurrentLanguage.LanguageCode, strRoleKeys, False)
                    End If
                End If
            End With
        End Using
    End Function

    ''' <summary>
    ''' Makes the same choice as ReadChildEntities: with fInitWithBlobData it calls the second
    ''' variant with the current language, otherwise the plain one. The project key comes from
    ''' refProject.
    ''' </summary>
    Friend Function ReadEntity(refDatabase As Database, ByVal strEntityGUID As String, refProject As Project, ByVal fInitWithBlobData As Boolean) As DbDataReader
        Using New NodeTimer
            With refDatabase
                If m.IsRemote Then
                    If Not fInitWithBlobData Then
                        ReadEntity = PublicServices.ReadEntity(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, strEntityGUID, MACRO_PROJECTGUID(refProject))
                    Else
                        ReadEntity = PublicServices.ReadEntity2(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, strEntityGUID, MACRO_PROJECTGUID(refProject), .CurrentLanguage.LanguageCode)
                    End If
                Else
                    If Not fInitWithBlobData Then
                        ReadEntity = gEntityServices.ReadEntity(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, strEntityGUID, MACRO_PROJECTGUID(refProject), False)
                    Else
                        ReadEntity = gEntityServices.ReadEntity2(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, strEntityGUID, MACRO_PROJECTGUID(refProject), .CurrentLanguage.LanguageCode, False)
                    End If

                End If
            End With
        End Using
    End Function

    ''' <summary>
    ''' Always calls the local database services, even for a remote location, and passes no trailing
    ''' flag.
    ''' </summary>
    Friend Sub SetDomainShare(refDatabase As Database, ByVal strDomain As String)
        With refDatabase
            gDatabaseServices.SetDomainShare(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, strDomain)
        End With
    End Sub

    ''' <summary>
    ''' Only a Database or a Project is acted on; any other entity is ignored without error. The
    ''' entity's own GUID identifies what is shared or unshared.
    ''' </summary>
    Friend Sub SetShareStatus(refEntity As IEntity, ByVal fShare As Boolean)
        If TypeOf refEntity Is Database Or TypeOf refEntity Is Project Then
            With refEntity
                If IsRemote Then
                    PublicServices.SetShareStatus(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .EntityGUID, fShare)
                Else
                    gDatabaseServices.SetShareStatus(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .EntityGUID, fShare, False)
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Local only; for a remote location nothing is stored.
    ''' </summary>
    Friend Sub SetDatabaseInfo(ByVal strDatabaseGUID As String, ByVal strPropertyName As String, ByVal vValue As Object)
        If Not m.IsRemote Then
            gRegistryServices.SetDatabaseInfo(My.Application.Info.AssemblyName, strDatabaseGUID, strPropertyName, vValue, False)
        End If
    End Sub

    ''' <summary>
    ''' Local only. It returns the count from CleanUpChildEntities, and for a remote location the
    ''' result stays 0.
    ''' </summary>
    Friend Function CleanUp(refDatabase As Database) As Integer
        If Not m.IsRemote Then
            With refDatabase
                CleanUp = gDatabaseServices.CleanUpChildEntities(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword)
            End With
        End If
    End Function

    ''' <summary>
    ''' Saves vData, which is ByRef so the service may change it, with the current language and
    ''' project key, and returns the Date the service gives. The local call puts its False flag
    ''' before rootDocData.
    ''' </summary>
    Friend Function SaveRootEntity(refDatabase As Database, refProject As Project, ByRef vData As Object, ByVal FullSave As Boolean, ByVal rootDocData As IndexDocData) As Date
        Using New NodeTimer
            With refDatabase
                If m.IsRemote Then
                    SaveRootEntity = PublicServices.SaveRootEntity(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, .CurrentLanguage.LanguageCode, MACRO_PROJECTGUID(refProject), vData, FullSave, rootDocData)
                Else
                    SaveRootEntity = gEntityServices.SaveRootEntity(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, .CurrentLanguage.LanguageCode, MACRO_PROJECTGUID(refProject), vData, FullSave, False, rootDocData)
                End If
            End With
        End Using
    End Function

    ''' <summary>
    ''' Reads one property's binary value, located by project key, entity GUID, property-type key
    ''' and current language. It has no return type, so the result is an Object.
    ''' </summary>
    Friend Function ReadByteStream(refProperty As Velvotro.Property_Renamed)
        With refProperty
            If m.IsRemote Then
                ReadByteStream = PublicServices.ReadByteStream(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Project), .Entity.EntityGUID, .PropertyType.Key, .DataBase.CurrentLanguage.LanguageCode)
            Else
                ReadByteStream = gEntityServices.ReadByteStream(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Project), .Entity.EntityGUID, .PropertyType.Key, .DataBase.CurrentLanguage.LanguageCode, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Remote reads try RemoteCopyHelper's local copy first and download only when it returns
    ''' Nothing. An empty string counts as found and is returned without a download.
    ''' </summary>
    Friend Function ReadTextStream(refProperty As Velvotro.Property_Renamed)
        Dim strStream As String

        With refProperty
            If m.IsRemote Then
                'first try to get text stream locally
                strStream = RemoteCopyHelper.Instance.ReadTextStream(MACRO_PROJECTGUID(.Project), .Entity.EntityGUID, .PropertyType.Key, .DataBase.CurrentLanguage.LanguageCode, False)
                If strStream Is Nothing Then
                    '..if not found then download it from the database over the LAN (or WAN)
                    strStream = PublicServices.ReadTextStream(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Project), .Entity.EntityGUID, .PropertyType.Key, .DataBase.CurrentLanguage.LanguageCode)
                End If
                ReadTextStream = strStream
            Else
                ReadTextStream = gEntityServices.ReadTextStream(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Project), .Entity.EntityGUID, .PropertyType.Key, .DataBase.CurrentLanguage.LanguageCode, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' The local branch comes first here, but both branches pass the same project GUID and
    ''' credentials.
    ''' </summary>
    Friend Function DeleteProject(refProject As Project) As Boolean
        If Not m.IsRemote Then
            With refProject
                DeleteProject = gEntityServices.DeleteProject(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID, False)
            End With
        Else
            With refProject
                DeleteProject = PublicServices.DeleteProject(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, .ProjectGUID)
            End With
        End If
    End Function

    ''' <summary>
    ''' An entity whose status key is already "STATUS_DELETED" goes to DeleteEntityHard; any other
    ''' status goes to the plain DeleteEntity call. Both use the Folder's project key and the entity
    ''' GUID.
    ''' </summary>
    Friend Function DeleteEntity(ByRef refEntity As Velvotro.IEntity) As Boolean
        With refEntity
            If refEntity.StatusType.Key = "STATUS_DELETED" Then
                If m.IsRemote Then
                    DeleteEntity = PublicServices.DeleteEntityHard(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Folder), .EntityGUID)
                Else
                    DeleteEntity = gEntityServices.DeleteEntityHard(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Folder), .EntityGUID, False)
                End If
            Else
                If m.IsRemote Then
                    DeleteEntity = PublicServices.DeleteEntity(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Folder), .EntityGUID)
                Else
                    DeleteEntity = gEntityServices.DeleteEntity(My.Application.Info.AssemblyName, .DataBase.DatabaseGUID, .DataBase.UserLogon, .DataBase.UserPassword, MACRO_PROJECTGUID(.Folder), .EntityGUID, False)
                End If
            End If
        End With
    End Function

    Public Function WriteToRegistry()
    End Function

    Public Function DeleteFromRegistry()

    End Function
    ''' <summary>
    ''' Lists the databases found in a folder through the local database services, using the
    ''' desktop's application name rather than the assembly name, even for a remote location. The
    ''' raw list fills a new collection that p_MatchResult then reconciles with this location's
    ''' databases.
    ''' </summary>
    Public Function GetFolderDatabases(strFolder As String) As Databases
        Dim objRS As DbDataReader
        Dim refDatabases As Databases

        objRS = gDatabaseServices.FindFolderDatabases(Me.Desktop.Settings.ApplicationName, strFolder, "", "")
        refDatabases = New Databases(mRegistryService, mEventManager)
        Call refDatabases.x_PopulateFromRecordset(objRS, Me)

        'match result with existing databases
        'databases that are not current will be returned as uknown objects
        refDatabases = p_MatchResult(refDatabases)

        GetFolderDatabases = refDatabases
    End Function

    ''' <summary>
    ''' Builds a new collection in the same order as its input. An entry with a file name is matched
    ''' case-insensitively on file name against the location's databases; one without is matched on
    ''' server name and database name together. A match is replaced by the existing Database object,
    ''' and an unmatched entry is kept as is. For example, a found "C:\DATA\A.MDB" and a known
    ''' "c:\data\a.mdb" yield the known object. Reading Me.Databases loads the location's list if it
    ''' isn't cached yet.
    ''' </summary>
    Private Function p_MatchResult(ByRef refUnknownDatabases As Databases) As Databases
        Dim refDatabase As Database, refCDatabase As Database
        Dim fFoundDatabase As Boolean
        Dim refDatabases As Databases

        refDatabases = New Databases(mRegistryService, mEventManager)
        For Each refDatabase In refUnknownDatabases
            fFoundDatabase = False
            If Len(refDatabase.FileName) > 0 Then
                'its an access database
                For Each refCDatabase In Me.Databases()
                    If UCase(refDatabase.FileName) = UCase(refCDatabase.FileName) Then
                        'its a current database (not unknown)
                        Call refDatabases.x_Add(refCDatabase)
                        fFoundDatabase = True
                        Exit For
                    End If
                Next refCDatabase
            Else
                For Each refCDatabase In Me.Databases
                    If UCase(refDatabase.ServerName) = UCase(refCDatabase.ServerName) And UCase(refDatabase.DatabaseName) = UCase(refCDatabase.DatabaseName) Then
                        'its a current database (not unknown)
                        Call refDatabases.x_Add(refCDatabase)
                        fFoundDatabase = True
                        Exit For
                    End If
                Next refCDatabase
            End If

            If Not fFoundDatabase Then
                'its a really unknown database
                Call refDatabases.x_Add(refDatabase)
            End If
        Next refDatabase
        p_MatchResult = refDatabases
    End Function
    ''' <summary>
    ''' Same flow as GetFolderDatabases, but for a server. The optional UID and password go to the
    ''' search, and the type defaults to "SQL7".
    ''' </summary>
    Public Function GetServerDatabases(ByVal strServerName As String, Optional ByVal strUID As String = "", Optional ByVal strPWD As String = "", Optional ByVal strDatabaseType As String = "SQL7") As Databases
        Dim objRS As DbDataReader
        Dim refDatabases As Databases

        objRS = gDatabaseServices.FindServerDatabases(Me.Desktop.Settings.ApplicationName, strServerName, strDatabaseType, "", "", strUID, strPWD)
        refDatabases = New Databases(mRegistryService, mEventManager)
        Call refDatabases.x_PopulateFromRecordset(objRS, Me)


        'match result with existing databases
        'databases that are not current will be returned as uknown objects
        refDatabases = p_MatchResult(refDatabases)
        GetServerDatabases = refDatabases
    End Function

    ''' <summary>
    ''' Raises vbObjectError + 2010 for an empty admin logon and vbObjectError + 2011 when the two
    ''' password entries differ. It maps type "LDF" to "JET4", creates a database entity, and has
    ''' its x_Create build the database at strFilename with blank server and database names. The
    ''' tree selection goes to the entity x_Create was called on, while the caller gets x_Create's
    ''' return value.
    ''' </summary>
    Public Function CreateFolderDatabase(ByVal strFilename As String, ByVal strAdminUserLogon As String, ByVal strAdminPassword As String, ByVal strAdminPasswordRepeat As String, Optional ByVal strUID As String = "", Optional ByVal strPWD As String = "", Optional ByVal strDatabaseType As String = "JET4") As Database
        Dim objDB As Database
        Dim db As Database

        If Len(strAdminUserLogon) = 0 Then
            Err.Raise(vbObjectError + 2010, "", "Admin brugernavn må udfyldes")
        ElseIf strAdminPassword <> strAdminPasswordRepeat Then
            Err.Raise(vbObjectError + 2011, "", "Fejl med adgangskode.")
        End If

        If strDatabaseType = "LDF" Then
            strDatabaseType = "JET4"
        End If

        objDB = MACRO_CREATEENTITY(Nothing, Nothing, "ET_DATABASE", mEventManager, False, mApplicationVersion, Me.Desktop, Nothing)
        db = objDB.x_Create(Me, strAdminUserLogon, strAdminPassword, strFilename, "", "", strUID, strPWD, strDatabaseType)

        Call Me.Desktop.x_TreeNodeSelected(objDB)
        CreateFolderDatabase = db
    End Function

    ''' <summary>
    ''' Uses the same checks and error numbers as CreateFolderDatabase. Here the file name is blank,
    ''' the server and database names are given, and the type defaults to "SQL7".
    ''' </summary>
    Public Function CreateServerDatabase(ByVal strServerName As String, ByVal strAdminUserLogon As String, ByVal strAdminPassword As String, ByVal strAdminPasswordRepeat As String, ByVal strDatabaseName As String, Optional ByVal strUID As String = "", Optional ByVal strPWD As String = "", Optional ByVal strDatabaseType As String = "SQL7") As Database
        Dim objDB As Database
        Dim db As Database

        If Len(strAdminUserLogon) = 0 Then
            Err.Raise(vbObjectError + 2010, "", "Admin brugernavn må udfyldes")
        ElseIf strAdminPassword <> strAdminPasswordRepeat Then
            Err.Raise(vbObjectError + 2011, "", "Fejl med adgangskode.")
        End If

        objDB = MACRO_CREATEENTITY(Nothing, Nothing, "ET_DATABASE", mEventManager, False, Nothing, Me.Desktop, Nothing)
        db = objDB.x_Create(Me, strAdminUserLogon, strAdminPassword, "", strServerName, strDatabaseName, strUID, strPWD, strDatabaseType)

        Call Me.Desktop.x_TreeNodeSelected(objDB)
        Return db
    End Function

    ''' <summary>
    ''' Hides the cache, reads Databases so p_ReadLocationDatabases loads a fresh list into the
    ''' field, then puts the old collection back. Each fresh database whose GUID the old collection
    ''' lacks is then added to it. Existing Database objects are kept, and databases missing from
    ''' the fresh list are not removed.
    ''' </summary>
    Private Function p_RebuildDatabases() As Databases
        Dim refDatabase As Database
        Dim refTDatabases As Databases, refDatabases As Databases

        'save current databases
        refTDatabases = m.Databases_Renamed
        m.Databases_Renamed = Nothing
        refDatabases = Me.Databases
        m.Databases_Renamed = refTDatabases

        'build new databases collection
        For Each refDatabase In refDatabases
            If m.Databases_Renamed(refDatabase.DatabaseGUID) Is Nothing Then
                'add new(substitute with analyzed version) database
                Call m.Databases_Renamed.x_Add(refDatabase)
            End If
        Next refDatabase
        p_RebuildDatabases = m.Databases_Renamed
    End Function

    ''' <summary>
    ''' Local only. A trimmed, non-empty description also becomes the stored LocationName. The
    ''' favourite is written under the desktop's application name and the address, even when the
    ''' description is empty.
    ''' </summary>
    Public Function AddToFavorites(Optional ByVal strDescription As String = "")
        If Not m.IsRemote Then
            strDescription = Trim(strDescription)
            If Len(strDescription) > 0 Then
                m.LocationName = strDescription
            End If
            Call gRegistryServices.AddToFavorites(Me.Desktop.Settings.ApplicationName, Address, strDescription)
        End If
    End Function

    ''' <summary>
    ''' Local only; it removes the favourite entry stored under the address.
    ''' </summary>
    Public Function RemoveFromFavorites()
        If Not m.IsRemote Then
            Call gRegistryServices.RemoveFromFavorites(Me.Desktop.Settings.ApplicationName, Address)
        End If
    End Function

    ''' <summary>
    ''' Sets the mode for the object's lifetime from the trimmed address, so an address of only
    ''' spaces makes a local location. A remote location asks the server for its ID, which replaces
    ''' the DBNull set by the constructor; a local one gets an empty ID.
    ''' </summary>
    Friend Sub x_Initialize(ByVal strAddress As String)
        strAddress = Trim(strAddress)
        m.IsRemote = (Len(strAddress) > 0)
        m.Address = strAddress

        If m.IsRemote Then
            m.UniqueID = PublicServices.GetLocationID(My.Application.Info.AssemblyName)
        Else
            m.UniqueID = ""
        End If
    End Sub

    ''' <summary>
    ''' Remote locations throw. Locally the version comes from the database services by GUID alone.
    ''' </summary>
    Friend Function GetDatabaseVersion(ByRef refDatabase As Database)
        If m.IsRemote Then
            Throw New Exception("GetDatabaseVersion(ByRef refDatabase As Velvotro.Database) not implemented for remote databases")

        Else
            GetDatabaseVersion = gDatabaseServices.GetDatabaseVersion(My.Application.Info.AssemblyName, refDatabase.DatabaseGUID)
        End If
    End Function

    ''' <summary>
    ''' dwType selects which static structure is read. Remote tables are wrapped in a
    ''' DataTableReader.
    ''' </summary>
    Friend Function ReadStaticData(refDatabase As Database, dwType As KernelData.DatabaseServices.enmStaticStructType) As DataTableReader
        With refDatabase
            If m.IsRemote Then
                ReadStaticData = New DataTableReader(PublicServices.ReadStaticData(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, dwType))
            Else
                ReadStaticData = gDatabaseServices.ReadStaticData(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, dwType, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Works like ReadStaticData but also passes the database's current language.
    ''' </summary>
    Friend Function ReadStaticDataLanguage(refDatabase As Database, dwType As KernelData.DatabaseServices.enmStaticStructLanguageType) As DataTableReader
        With refDatabase
            If m.IsRemote Then
                ReadStaticDataLanguage = New DataTableReader(PublicServices.ReadStaticDataLanguage(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, dwType, .CurrentLanguage.LanguageCode))
            Else
                ReadStaticDataLanguage = gDatabaseServices.ReadStaticDataLanguage(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, dwType, .CurrentLanguage.LanguageCode, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Timed by NodeTimer; reads the projects using the database credentials.
    ''' </summary>
    Friend Function ReadProjects(refDatabase As Database) As DataTableReader
        Using New NodeTimer
            With refDatabase
                If m.IsRemote Then
                    ReadProjects = New DataTableReader(PublicServices.ReadProjects(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword))
                Else
                    ReadProjects = gDatabaseServices.ReadProjects(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, False)
                End If
            End With
        End Using
    End Function
    ''' <summary>
    ''' Locally it calls ReadAllProjects by GUID alone, without logon or password. Remotely it makes
    ''' the same ReadProjects call as ReadProjects.
    ''' </summary>
    Friend Function ReadAllProjects(refDatabase As Database) As DataTableReader
        Using New NodeTimer
            With refDatabase
                If m.IsRemote Then
                    ReadAllProjects = New DataTableReader(PublicServices.ReadProjects(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword))
                Else
                    ReadAllProjects = gDatabaseServices.ReadAllProjects(My.Application.Info.AssemblyName, .DatabaseGUID, False)
                End If
            End With
        End Using
    End Function
    ''' <summary>
    ''' Remote locations query LOGCONNECTIONS and then call Connect on the server; local ones read
    ''' the user's credentials from the database services. The timer is disposed in Finally, so it
    ''' ends even when a call throws.
    ''' </summary>
    Friend Function Connect(ByVal strDatabaseGUID As String, ByVal strUserLogOn As String, ByVal strPassword As String) As DataTableReader
        Dim objTimer As NodeTimer = New NodeTimer, vvCommand
        Try
            If IsRemote Then
                vvCommand = PublicServices.Command_Renamed("LOGCONNECTIONS")
                If IsNothing(vvCommand) Then
                    Connect = PublicServices.Connect(My.Application.Info.AssemblyName, strDatabaseGUID, strUserLogOn, strPassword)
                Else
                    Connect = PublicServices.Connect(My.Application.Info.AssemblyName, strDatabaseGUID, strUserLogOn, strPassword)
                End If
            Else
                Connect = gDatabaseServices.GetUserCredentials(My.Application.Info.AssemblyName, strDatabaseGUID, strUserLogOn, strPassword, False)
            End If
        Finally
            If objTimer IsNot Nothing Then objTimer.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Remotely it sends USEDOMAINS. When CBool of the reply is True it calls ReadDomainDatabases
    ''' with this address, otherwise ReadDatabases. Locally the list comes from the registry
    ''' services.
    ''' </summary>
    Private Function p_ReadLocationDatabases() As Databases
        Dim objRS As DbDataReader

        If IsRemote Then
            If CBool(PublicServices.Command_Renamed("USEDOMAINS")) Then
                objRS = PublicServices.ReadDomainDatabases(My.Application.Info.AssemblyName, Address)
            Else
                objRS = PublicServices.ReadDatabases(My.Application.Info.AssemblyName)
            End If
        Else
            objRS = gRegistryServices.ReadDatabases(My.Application.Info.AssemblyName, False)
        End If

        ' A new collection replaces the cache on each call, so anything holding the previous
        ' collection keeps the old one.
        m.Databases_Renamed = New Databases(mRegistryService, mEventManager)
        Call m.Databases_Renamed.x_PopulateFromRecordset(objRS, Me)

        p_ReadLocationDatabases = m.Databases_Renamed
    End Function

    Public ReadOnly Property RefCount() As Integer
        Get
            RefCount = m.RefCount
        End Get
    End Property
    ''' <summary>
    ''' The desktop is told only on the step from 0 to 1: two calls raise the count to 1 and then 2,
    ''' with a single Desktop.x_AddRef.
    ''' </summary>
    Friend Sub x_AddRef()
        m.RefCount = m.RefCount + 1
        If m.RefCount = 1 Then
            Desktop.x_AddRef(Me)
        End If
    End Sub
    ''' <summary>
    ''' Calls at 0 are ignored, so the count never goes negative. The desktop is told only when the
    ''' count drops to 0, so after two AddRefs it hears on the second release.
    ''' </summary>
    Friend Sub x_Release()
        If m.RefCount > 0 Then
            m.RefCount = m.RefCount - 1
            If m.RefCount = 0 Then
                Desktop.x_Release(Me)
            End If
        End If
    End Sub
    ''' <summary>
    ''' DBNull marks the location as not yet initialized, which keeps Valid False until
    ''' x_Initialize.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        m.UniqueID = DBNull.Value
    End Sub

    ''' <summary>
    ''' Stores the desktop and injected services. x_Initialize must still be called with the
    ''' address, because IsRemote, the key and every PublicServices lookup depend on it.
    ''' </summary>
    Sub New(desktop As IDesktop, applicationVersion As ApplicationVersion, registryService As KernelData.IRegistryServices, publicServiceProvider As PublicServiceProvider, eventManager As EventManager)
        mDesktop = desktop
        mApplicationVersion = applicationVersion
        mRegistryService = registryService
        mPublicServiceProvider = publicServiceProvider
        mEventManager = eventManager
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Only action code 1 is answered with stTRUE, and only for a local location. Remote locations
    ''' and all other codes get the enum's zero value.
    ''' </summary>
    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality
        Select Case dwActionCode
            Case 1
                'if remote then dont let user delete database
                If Not IsRemote Then
                    INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.stTRUE
                End If
        End Select
    End Function

    ''' <summary>
    ''' Forwards to the XML services with fixed False and empty-string arguments.
    ''' strExchangePartnerID is ByRef here and is passed straight on.
    ''' </summary>
    Public Function BuildElementList(ByVal strXMLfilePath As String, ByVal strXMLelement As String, Optional ByRef strExchangePartnerID As String = "") As MSXML2.IXMLDOMNodeList
        'used for automatic import (automatic linking of documents for tenderlists)

        Return gXMLServices.BuildElementList(strXMLfilePath, strXMLelement, False, "", strExchangePartnerID)
    End Function
    Public Function BuildUnreferencedElementList(ByVal strXMLfilePath As String, ByVal strXMLelement As String, ByVal strReferenceElement As String, Optional ByRef strExchangePartnerID As String = "") As MSXML2.IXMLDOMNodeList
        'used for automatic import (automatic linking of documents for tenderlists). Only include subset  (the ones that are not currently being referenced by tenderlist)
        Return gXMLServices.BuildUnreferencedElementList(strXMLfilePath, strXMLelement, strReferenceElement, False, "", strExchangePartnerID)
    End Function
    ''' <summary>
    ''' A Nothing friendly name is sent as an empty string; any other value, including an empty one,
    ''' is sent unchanged.
    ''' </summary>
    Public Function InsertVelvotroID(ByVal strXMLfilePath As String, ByVal strExtID As String, ByVal strServerName As String, ByVal strDBName As String, ByVal strAccessFileName As String, ByVal strProjectGUID As String, ByVal strProjectName As String, ByVal strEntityGUID As String, Optional ByVal strFriendlyName As String = "") As Boolean
        'used for automatic import (automatic linking of documents for tenderlists). 
        If IsNothing(strFriendlyName) Then
            Return gXMLServices.InsertVelvotroID(strXMLfilePath, strExtID, strServerName, strDBName, strAccessFileName, strProjectGUID, strProjectName, strEntityGUID, "")
        Else
            Return gXMLServices.InsertVelvotroID(strXMLfilePath, strExtID, strServerName, strDBName, strAccessFileName, strProjectGUID, strProjectName, strEntityGUID, strFriendlyName)
        End If

    End Function

    Public Function DeleteVelvotroID(ByVal strXMLfilePath As String, ByVal strExtID As String) As Boolean
        'used for automatic import (automatic linking of documents for tenderlists). 
        Return gXMLServices.DeleteVelvotroID(strXMLfilePath, strExtID)
    End Function

    Public Function ExistsExtID(ByVal strXMLfilePath As String, ByVal strExtID As String) As Boolean

        Return gXMLServices.ExistsExtID(strXMLfilePath, strExtID)
    End Function

    Public Function GetVelvotroID(ByVal strXMLfilePath As String, ByVal strExtID As String) As String
        'used for automatic import (automatic linking of documents for tenderlists). 
        Return gXMLServices.GetVelvotroID(strXMLfilePath, strExtID)
    End Function
    ''' <summary>
    ''' Runs SearchEntities with its defaults: page 1, ascending, no property filter and no status
    ''' list. The record and page counts it fills are locals and are discarded.
    ''' </summary>
    Public Function BuildProjectBuildingParts(refDatabase As Database, ByVal strProjectGUID As String, ByVal strNameSearch As String, ByVal strSFBSearch As String, ByVal strWorkSearch As String, ByVal strLanguageKey As String, ByVal strEntityType As String) As DbDataReader
        'also used for findTenderList
        Dim dwPagesCount As Integer, dwRecordsCount As Integer
        BuildProjectBuildingParts = Me.SearchEntities(refDatabase, strProjectGUID, strNameSearch, strSFBSearch, strWorkSearch, strLanguageKey, strEntityType, dwRecordsCount, dwPagesCount)
    End Function
    Public Function ValidXMLFile(ByVal strXMLfilePath As String) As Boolean
        'return true if document can be opened and read as an valid XMLFile
        Return gXMLServices.ValidXMLFile(strXMLfilePath)
    End Function
    ''' <summary>
    ''' Deletes by node key using the database credentials. DataBase is ByRef but is not reassigned
    ''' here.
    ''' </summary>
    Public Function DeleteRegistryNode(ByRef DataBase As Database, ByVal nodeKey As String) As Boolean
        'Deletes all the registry nodes associated with this table 
        'method work for the remote location 
        With DataBase
            If m.IsRemote Then
                DeleteRegistryNode = PublicServices.DeleteRegistryNode(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, nodeKey)
            Else
                'otherwise delete database nodes
                DeleteRegistryNode = gEntityServices.DeleteRegistryNode(My.Application.Info.AssemblyName, .DatabaseGUID, .UserLogon, .UserPassword, nodeKey, False)
            End If
        End With
    End Function
End Class
