' Represents one database, reached through a Location, as an entity and a tree node: storage,
' sharing, saving and user reads are passed to that Location, and entity data is read from and
' written to a wrapped inner entity. InitializeDB or x_Initialize must run first, because almost
' every member reads the location, and a database type is required there. Users, projects, query
' objects, the codes tree and the registry-node, language, property-type and entity-type data are
' loaded lazily on first access and kept in cached fields. Many members check Connected and return
' Nothing, False or zero while disconnected. Register gives a local database a GUID, writes its
' registry keys and adds it to its location.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports NodeLib
Imports Enums
Imports KernelData.Enums
Imports KernelData.KernelData
Imports Utility
Imports Utility.Threading

<System.Runtime.InteropServices.ProgId("Database_NET.Database")> _
Partial Public Class Database
    Inherits IEntityBase
    Implements INode, IEntity

    '
    ' Database class handles security etc.
    '
    ' Internal entities
    Private mProjects As Entities
    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can bind to this connection's events.
    ''' </summary>
    Private WithEvents refConnEvent As System.Data.Common.DbConnection

    ' Project management
    Private mDesktop As Desktop
    ''' <summary>
    ''' Cache for the Codes tree: built on the first connected read and reused after that.
    ''' </summary>
    Private mCodes As Nodes

    Public Event OnConnection(ByVal fConnected As Boolean)


    ''' <summary>
    ''' Shadows the base entity so that the QueryTopObjectReference handler moves with it. The
    ''' synchronized setter detaches the handler from the old entity before it attaches it to the
    ''' new one. Setting the same entity twice therefore leaves one subscription, not two, and a
    ''' replaced entity no longer calls into this class.
    ''' </summary>
    Protected Shadows Property mEntity() As Entity
        Get
            Return MyBase.mEntity
        End Get
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)> _
        Set(ByVal Value As Entity)
            If Not MyBase.mEntity Is Nothing Then
                RemoveHandler MyBase.mEntity.QueryTopObjectReference, AddressOf Me.mEntity_QueryTopObjectReference
            End If
            MyBase.mEntity = Value
            If Not MyBase.mEntity Is Nothing Then
                AddHandler MyBase.mEntity.QueryTopObjectReference, AddressOf Me.mEntity_QueryTopObjectReference
            End If
        End Set
    End Property

    ''' <summary>
    ''' A database has no revisions, so this setter ignores its value and HasRevisions below is
    ''' fixed at False.
    ''' </summary>
    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(ByVal Value As String)
        End Set
    End Property
    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Passes the command to the owning Location together with this database, and returns whatever
    ''' the Location gives back.
    ''' </summary>
    Public Function Command_Renamed(ByVal vCommand) As Object
        Command_Renamed = Entity_Location.DBCommand(Me, vCommand)
    End Function
    ''' <summary>
    ''' Clears the location reference. After this call, members that use Entity_Location.IsRemote
    ''' without a null check, such as ServerName, FileName, DatabaseName and LastLogin, cannot be
    ''' used until a location is set again.
    ''' </summary>
    Friend Sub x_KillLocationRef()
        m.mLocation = Nothing
    End Sub

#Region "Codetable methods"

    ''' <summary>
    ''' vKeys must be an array. Each element is looked up through the RegistryNodes default indexer,
    ''' and the results are added to a new list in array order, from LBound to UBound.
    ''' </summary>
    Public Function BuildRegistryList(ByVal vKeys) As RegistryNodes
        Dim i As Integer

        BuildRegistryList = New RegistryNodes
        For i = LBound(vKeys) To UBound(vKeys)
            BuildRegistryList.x_Add(RegistryNodes(vKeys(i)))
        Next
    End Function
#End Region

    Public Function CleanUp() As Integer
        ' Shrink database and remove orphaned entities and properties
        CleanUp = Entity_Location.CleanUp(Me)
    End Function
    Public Function CreateProject(ByVal ProjectType As enmProjectType) As Project
        '-------------------------------------------------------------------------------------------------------------
        ' procedure that opens a Project file,
        '-------------------------------------------------------------------------------------------------------------
        Dim refProjectEntity As IEntity

        ' Guards project creation on the connection state, using errConnect as the error code.
        MACRO_ASSERT(Connected = False, enmErrorCodes.errConnect, "Database::[IN]CreateProject")

        refProjectEntity = MACRO_CREATEENTITY(Me, Nothing, "ET_PROJECT", mEventManager, False, Nothing, Me.Desktop, Nothing)
        ' Initializes the new project with the location's remote flag and a fixed credential value
        ' before any of its properties are written.
        CType(refProjectEntity, Project).x_Initialize(Entity_Location.IsRemote, CType(4, enmAccessCredentials))
        With refProjectEntity
            ' Events stay off while the properties are filled, so the several assignments below do
            ' not each raise change events. They are switched back on once all values are set.
            .BaseEntity().x_DisableEvents()
            Select Case ProjectType
                Case enmProjectType.Production
                    ' A production project is typed as a product bank. Every other type is typed
                    ' as a plain project and also takes the database's two image properties.
                    .Properties.Item("PROP_PROJECTYPE").Value = RegistryNodes("PT_PRODUCTBANK")
                Case Else
                    .Properties.Item("PROP_PROJECTYPE").Value = RegistryNodes("PT_PROJECT")
                    .Properties.Item("PROP_PNGORG").Value = refProjectEntity.DataBase.Entity_Properties.Item("PROP_PNGORG").Value
                    .Properties.Item("PROP_PNGORGTHUMB").Value = refProjectEntity.DataBase.Entity_Properties.Item("PROP_PNGORGTHUMB").Value
                    .Properties.Item("PROP_NAME").Value = refProjectEntity.DataBase.RegistryNodes("PT_PROJECT").NodeName
            End Select
            ' In both branches PROP_NAME ends up as the display text of the chosen project type,
            ' because it is written here after the Select.
            .Properties.Item("PROP_NAME").Value = .Properties.Item("PROP_PROJECTYPE").ValueText
            .BaseEntity().x_EnableEvents()
        End With
        '
        Return CType(refProjectEntity, Project)
    End Function
    ''' <summary>
    ''' Saves the entity-table part of the root entity through the Location, and returns the Date
    ''' that the Location returns.
    ''' </summary>
    Friend Function x_SaveRootEntity(ByVal refProject As Object, ByRef vData As Object, ByVal FullSave As Boolean, ByVal rootDocData As IndexDocData) As Date
        '-------------------------------------------------------------------------------------------------------------
        ' procedure that save the entity table part of the root entity (excluding the properties)
        '-------------------------------------------------------------------------------------------------------------
        Return Entity_Location.SaveRootEntity(Me, CType(refProject, Project), vData, FullSave, rootDocData)
    End Function
    ''' <summary>
    ''' Returns Nothing while disconnected. When connected, each call builds a new User from the
    ''' cached logon data, with the deleted flag set to False, so two calls never return the same
    ''' instance.
    ''' </summary>
    Public Function CurrentUser() As User
        If Connected Then
            CurrentUser = New User
            CType(CurrentUser, User).x_Init(Me, _
                                      m.UserGUID, _
                                      m.UserLogon, _
                                      m.UserPassword, _
                                      m.UserFullname, _
                                      False, _
                                      m.UserStamp, _
                                      m.UserSecurityLevel)
        End If
    End Function
    ''' <summary>
    ''' Reading Users loads the user list if needed. A name that is not in it gives a new User set
    ''' up through x_SetDatabase for this database and that name, so the result is never Nothing.
    ''' </summary>
    Public Function GetUser(ByVal strUserName As String) As User
        GetUser = Users.Item(strUserName)
        If GetUser Is Nothing Then
            GetUser = New User
            CType(GetUser, User).x_SetDatabase(Me, strUserName)
        End If
    End Function
    Public ReadOnly Property Users() As Users
        Get
            ' The user list is read once and cached. Later changes in storage are not seen until
            ' the cached collection is cleared.
            If m.Users_Renamed Is Nothing Then x_ReadUsers()
            Return m.Users_Renamed
        End Get
    End Property
    ''' <summary>
    ''' A database is never attached to a work description and has no external reference: these
    ''' overrides return constants and ignore writes.
    ''' </summary>
    Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    Protected Overrides Property Entity_AttachedWorkDescriptionName() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
        Get
            Return False
        End Get
    End Property
    Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            Return mEntity.IsNew
        End Get
    End Property
    '
    ' Properties
    '
    Private ReadOnly Property CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Return mEntity.CreatedBy
        End Get
    End Property
    ''' <summary>
    ''' Holds the type given to x_Initialize. It is never empty after a successful initialization.
    ''' </summary>
    Public ReadOnly Property DatabaseType() As String
        Get
            Return m.DatabaseType
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing while disconnected. On the first connected read it builds one node holding
    ''' the languages, the registry sub-nodes, the property types and the entity types, in that
    ''' order. The cache stays in place even after the connection drops.
    ''' </summary>
    Public ReadOnly Property Codes() As INode
        '-------------------------------------------------------------------------------------------------------------
        ' Returns all status codes for the database
        '-------------------------------------------------------------------------------------------------------------
        Get
            If Connected Then
                If mCodes Is Nothing Then
                    mCodes = New Nodes
                    mCodes.Name = "Database koder"
                    mCodes.Add(Languages)
                    mCodes.Add(CType(RegistryNodes, INode).SubNodes())
                    mCodes.Add(PropertyTypes)
                    mCodes.Add(EntityTypes)
                End If
                Codes = mCodes
            End If
        End Get
    End Property
    Public ReadOnly Property Name() As String
        Get
            If Connected Then
                ' While connected, the cached name is refreshed from PROP_NAME. Appending "" turns
                ' a Nothing value into an empty string. When disconnected, the name from
                ' initialization or the last connected read is returned.
                m.Name = mEntity.Properties.Item("PROP_NAME").Value & ""
            End If
            Return m.Name
        End Get
    End Property
    Public ReadOnly Property UserSecurityLevel() As Integer
        Get
            Return m.UserSecurityLevel
        End Get
    End Property
    ''' <summary>
    ''' The getter reads the registry, but the setter compares against the cached flag, so the two
    ''' sources can differ.
    ''' </summary>
    Public Property InternetShared() As Boolean
        Get
            ' A remote database always reports True. A local one reports True when the
            ' machine-wide registry holds a non-empty DatabaseType option under
            ' Databases\<DatabaseGUID>, which sharing writes and unsharing deletes.
            If Not Entity_Location Is Nothing AndAlso Entity_Location.IsRemote Then
                Return True
            Else
                Dim objReg As New KernelData.RegistryServices
                Dim strType As String
                strType = Trim(objReg.ReadOption(Me.Desktop.Settings.ApplicationName, _
                                                 "DatabaseType", _
                                                 False, _
                                                 "Databases\" & DatabaseGUID, ""))
                Return Len(strType) > 0
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Changing the share state first checks the location address, the connection state and
            ' the user security level, each with its own error code.
            MACRO_ASSERT(Len(Entity_Location.Address) > 0, enmErrorCodes.errDatabaseDescriptionRequired, "Database::[IN]InternetShared")
            MACRO_ASSERT(Not Connected, enmErrorCodes.errDatabaseDescriptionRequired, "Database::[IN]InternetShared")
            MACRO_ASSERT(UserSecurityLevel < 2, enmErrorCodes.errMissingCredentials, "Database::[IN]InternetShared")

            ' Only a real change calls the Location, updates the cached flag and redraws the item.
            ' Setting the current value again does nothing.
            If Value <> m.InternetShared Then
                Entity_Location.SetShareStatus(Me, Value)

                m.InternetShared = Value
                Desktop.RedrawItem_Renamed(Me, , , True, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Example: a local database with no file name, DatabaseName "Main" and server "SRV1" gives
    ''' "Database 'Main' på SQL server 'SRV1'". A remote one gives its name followed by the address
    ''' in brackets.
    ''' </summary>
    Public ReadOnly Property Description() As Object
        Get
            ' Description of database
            If Not Entity_Location Is Nothing Then
                If Entity_Location.IsRemote Then Return Name & " [" & Entity_Location.Address & "]"
            End If
            If Len(m.FileName) > 0 Then
                Description = m.FileName
            Else
                Description = "Database '" & m.DatabaseName & "' på SQL server '" & m.ServerName & "'"
            End If
        End Get
    End Property

    ''' <summary>
    ''' ServerName, FileName and DatabaseName all return "N/A" for a remote location, because
    ''' x_Initialize stores these values only for local databases.
    ''' </summary>
    Public ReadOnly Property ServerName() As String
        Get
            If Entity_Location.IsRemote Then
                ServerName = "N/A"
            Else
                ServerName = m.ServerName
            End If
        End Get
    End Property
    Public ReadOnly Property IsFirstRemote() As Boolean
        Get
            ' True only when the location is not the default MyComputer instance and its RefCount
            ' is exactly 1.
            Return (m.mLocation IsNot Velvotro.Desktop.DefaultInstance.MyComputer() AndAlso m.mLocation.RefCount = 1)
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            If Entity_Location.IsRemote Then
                FileName = "N/A"
            Else
                FileName = m.FileName
            End If
        End Get
    End Property
    Public ReadOnly Property DatabaseName() As String
        Get
            If Entity_Location.IsRemote Then
                Return "N/A"
            Else
                Return m.DatabaseName
            End If
        End Get
    End Property
    '
    ' Internal read only properties
    '
    Public ReadOnly Property RegistryNodes() As RegistryNodes
        Get
            ' Reads node entities from Entities_NodeTypes table
            If m.RegistryNodes_Renamed Is Nothing Then p_ReadStaticData()
            Return m.RegistryNodes_Renamed
        End Get
    End Property
    Public ReadOnly Property Languages() As Languages
        Get
            If m.RegistryNodes_Renamed Is Nothing Then p_ReadStaticData()
            Return m.mLanguages
        End Get
    End Property
    ''' <summary>
    ''' Loaded once through p_ReadProjects(False). Each project is switched to preview mode only on
    ''' that first load. If the read leaves the field as Nothing, Nothing is returned and the next
    ''' call tries again.
    ''' </summary>
    Public ReadOnly Property Projects() As Entities
        Get
            ' read collection of projects
            If mProjects Is Nothing Then
                p_ReadProjects(False)
                If Not mProjects Is Nothing Then
                    For Each refProjectEntity As IEntity In mProjects
                        refProjectEntity.PreviewMode = True
                    Next
                End If
            End If
            Projects = CType(mProjects, Entities)
        End Get
    End Property
    '
    ' Administrator functions
    '
    Protected Overrides ReadOnly Property Entity_Properties() As Properties
        Get
            ' Returns Nothing while disconnected, so callers must check the result before they
            ' index it.
            If Connected Then
                Return mEntity.Properties
            End If
        End Get
    End Property
    ''' <summary>
    ''' The four user properties below only read and write cached values. CurrentUser and Register
    ''' use them later.
    ''' </summary>
    Public Property UserLogon() As String
        Get
            Return m.UserLogon
        End Get
        Set(ByVal Value As String)
            m.UserLogon = Value
        End Set
    End Property
    Public Property UserPassword() As String
        Get
            Return m.UserPassword
        End Get
        Set(ByVal Value As String)
            m.UserPassword = Value
        End Set
    End Property
    Public Property UserStamp() As String
        Get
            Return m.UserStamp
        End Get
        Set(ByVal Value As String)
            m.UserStamp = Value
        End Set
    End Property
    Public Property UserFullname() As String
        Get
            Return m.UserFullname
        End Get
        Set(ByVal Value As String)
            m.UserFullname = Value
        End Set
    End Property
    Public ReadOnly Property PropertyTypes() As PropertyTypes
        '-------------------------------------------------------------------------------------------------------------
        ' Returns array with all possible property types in database
        '-------------------------------------------------------------------------------------------------------------
        Get
            If m.RegistryNodes_Renamed Is Nothing Then p_ReadStaticData()
            Return m.mPropertyTypes
        End Get
    End Property
    Public ReadOnly Property EntityTypes() As EntityTypes
        Get
            If m.RegistryNodes_Renamed Is Nothing Then p_ReadStaticData()
            Return m.mEntityTypes
        End Get
    End Property
    ''' <summary>
    ''' An unregistered database has an empty stored GUID, so "DB" plus mMyKey is used instead.
    ''' Registered checks the stored value, not this result, so it still reports False in that case.
    ''' </summary>
    Public ReadOnly Property DatabaseGUID() As String
        Get
            If Len(m.DatabaseGUID) = 0 Then
                Return "DB" & mMyKey
            Else
                Return m.DatabaseGUID
            End If
        End Get
    End Property
    '
    ' Active user functions
    '

    Public Property CurrentLanguage() As Language
        Get
            ' Return current language
            If m.CurrentLanguage Is Nothing Then m.CurrentLanguage = DefaultLanguage
            Return m.CurrentLanguage
        End Get
        Set(ByVal Value As Language)
            ' Nothing and the current language are ignored, so the item is redrawn only when the
            ' language really changes.
            If Not Value Is Nothing AndAlso Value IsNot m.CurrentLanguage Then
                m.CurrentLanguage = Value
                Desktop.RedrawItem_Renamed(Me, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DefaultLanguage() As Language
        Get
            ' The field itself is the For Each control variable, and Exit For stops after one
            ' pass, so the first language in the collection becomes the default. An empty
            ' collection leaves it as Nothing, and the next read tries again.
            If m.DefaultLanguage Is Nothing AndAlso Not [Languages] Is Nothing Then
                For Each m.DefaultLanguage In [Languages]()
                    Exit For
                Next
            End If
            Return m.DefaultLanguage
        End Get
    End Property
    '
    ' This class is a subclass to Location. No reference is stored (excepr the default Mycomputer)
    '
    Public Shadows ReadOnly Property Desktop() As Desktop
        ' Desktop manager for project
        Get
            Return CType(mDesktop, Desktop)
        End Get
    End Property
    Protected Overrides ReadOnly Property Entity_Location() As Location
        Get
            Return m.mLocation
        End Get
    End Property
    Public ReadOnly Property Registered() As Boolean
        Get
            ' Opens database and all config and user files (if missing then they are created)
            Registered = Len(m.DatabaseGUID) > 0
        End Get
    End Property
    Public Property LastLogin() As String
        Get
            ' A remote database always reports "Guest". A local one reads LastLogin under its
            ' GUID's registry key and falls back to "Admin" when the value is empty. The setter
            ' writes only for local databases, so remote logins are never stored.
            If Entity_Location.IsRemote Then Return "Guest"

            ' Reads last user
            Dim strUser As String = mRegistryService.ReadOption(Desktop.Settings.ApplicationName, _
                                                            "LastLogin", , _
                                                            "\Databases\" & DatabaseGUID) & ""
            If Len(strUser) = 0 Then
                strUser = "Admin"
            End If
            Return strUser
        End Get
        Set(ByVal Value As String)
            If Not Entity_Location.IsRemote Then
                mRegistryService.SaveOption(Desktop.Settings.ApplicationName, _
                                            "LastLogin", _
                                            Value, _
                                            , _
                                            "\Databases\" & DatabaseGUID, _
                                            False)
            End If
        End Set
    End Property

    Public ReadOnly Property Connected() As Boolean
        Get
            Return m.Connected
        End Get
    End Property
    '
    ' Interface IEntity
    '
    Friend ReadOnly Property DataBase_IEntity() As Database Implements IEntity.DataBase
        Get
            Return Me
        End Get
    End Property
    Public Property PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Return mEntity.PreviewMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.PreviewMode = Value
        End Set
    End Property
    Private ReadOnly Property Entity() As IEntity
        Get
            Return mEntity
        End Get
    End Property
    Public ReadOnly Property EntityDescription() As String
        Get
            Return CStr(Description)
        End Get
    End Property
    Protected Overrides ReadOnly Property Entity_EntityGUID() As String
        '-------------------------------------------------------------------------------------------------------------
        ' Returns 'DATABASE' (fixed string)
        '-------------------------------------------------------------------------------------------------------------
        Get
            Return "DATABASE"
        End Get
    End Property
    Public Property EntityName() As String Implements IEntity.EntityName
        ' Returns name
        Get
            EntityName = Name
        End Get
        Set(ByVal Value As String)
            ' The name comes from PROP_NAME through Name. Setting it through the IEntity interface
            ' always throws.
            Throw New Exception()
        End Set
    End Property
    Public ReadOnly Property IsDirty() As Boolean Implements IEntity.IsDirty
        Get
            '-------------------------------------------------------------------------------------------------------------
            ' Returns true if some modification is made to the database
            '-------------------------------------------------------------------------------------------------------------
            If Connected Then
                ' Reports False while disconnected. When connected, it takes the dirty flag of the
                ' inner entity.
                Return mEntity.IsDirty
            End If
        End Get
    End Property
    Protected Overrides ReadOnly Property Entity_Key() As String
        '-------------------------------------------------------------------------------------------------------------
        ' Procedure that returns the entity key i.e. DatabaseGUID for database
        '-------------------------------------------------------------------------------------------------------------
        Get
            ' The key follows DatabaseGUID, so it changes from the "DB" fallback to the real GUID
            ' when Register assigns one.
            Entity_Key = DatabaseGUID
        End Get
    End Property
    Public ReadOnly Property Project() As Project Implements IEntity.Project
        Get
            ' A database belongs to no project, so this always returns Nothing. The secondary node
            ' key is therefore always empty, and query objects get Nothing as their parent.
            Return Nothing
        End Get
    End Property
    '
    ' INode - Model management to be used for a tree view control representation of the database.
    '         The database class itself implements the INode interface.
    ' Public Interface: serialization, type of node
    Private ReadOnly Property INode_DefaultAction() As Integer Implements INode.DefaultAction
        Get
            ' Returns the open action only while disconnected. When connected, the property
            ' returns 0.
            If Not Connected Then Return enmNodeAction.enaOpen
        End Get
    End Property
    Private ReadOnly Property INode_Key() As String Implements INode.Key
        '-------------------------------------------------------------------------------------------------------------
        ' Returns a key that has validity in any node in the tree.
        '-------------------------------------------------------------------------------------------------------------
        Get
            If Not Entity_Location Is Nothing Then
                ' The location key is put in front of the entity key, so the same database GUID
                ' under two locations gives two different node keys.
                Return Entity_Location.Key & Entity_Key
            Else
                Return Entity_Key
            End If
        End Get
    End Property
    Private ReadOnly Property INode_SecondaryKey() As String Implements INode.SecondaryKey
        Get
            If Project Is Nothing Then Return ""
            Return Project.ProjectGUID
        End Get
    End Property
    ' INode - Model management to be used for a tree view control representation of the database.
    ' Property (NODENAME) serialization, type of node
    Private ReadOnly Property INode_NodeName(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        '-------------------------------------------------------------------------------------------------------------
        ' Procedure that returns the name of the database
        '-------------------------------------------------------------------------------------------------------------
        Get
            ' Long-name example: a local database "Sales" with no server and file "c:\s.mdb" gives
            ' "Sales [c:\s.mdb]". A remote one gives "Sales@" followed by the location name.
            If UseLongName Then
                If Entity_Location.IsRemote Then
                    Return EntityName & "@" & Entity_Location.LocationName
                ElseIf Len(ServerName) = 0 Then
                    Return EntityName & " [" & FileName & "]"
                Else
                    Return EntityName & " [" & ServerName & "]"
                End If
            Else
                Return EntityName
            End If
        End Get
    End Property
    ' Returns list of database objects
    Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        '-------------------------------------------------------------------------------------------------------------
        ' Returns a list of subnodes with role strRole
        '-------------------------------------------------------------------------------------------------------------
        Get
            ' An empty role and the role "MAIN" both return the projects collection. Every other
            ' role is passed to the inner entity's node.
            If Len(strRole) > 0 Then
                ' Redirect
                If strRole = "MAIN" And strRole <> "ProjectDesktop" And strRole <> "DatabaseDesktop" Then
                    Return Projects
                Else
                    Return MACRO_INODE(mEntity).SubNodes(strRole)
                End If
            Else
                Return Projects
            End If
        End Get
    End Property
    Private ReadOnly Property IQueryObject_QueryObject(ByVal strKey As String) As Query
        '-------------------------------------------------------------------------------------------------------------
        ' Returns a query object within the database
        '-------------------------------------------------------------------------------------------------------------
        Get
            ' Returns Nothing while disconnected. Otherwise it keeps one Query per key: the first
            ' request creates and stores it, and later requests with the same key get the same
            ' instance.
            If Connected Then
                If m.QueryObjects Is Nothing Then m.QueryObjects = New Nodes
                Dim objQuery As Query = CType(m.QueryObjects.Item(strKey), Query)
                If objQuery Is Nothing Then
                    objQuery = New Query(mEventManager)
                    objQuery.x_SetParent(Me.Project)
                    objQuery.x_SetKey(strKey)
                    m.QueryObjects.Add(objQuery)
                End If
                Return objQuery
            End If
        End Get
    End Property
    Private Sub x_ReadUsers()
        '-------------------------------------------------------------------------------------------------------------
        ' read collection of users
        '-------------------------------------------------------------------------------------------------------------
        Dim rsUserEntities As System.Data.Common.DbDataReader
        Dim objUser As User
        Dim fDeleted As Boolean

        ' The collection is replaced before reading, so an error partway through leaves a list
        ' holding only the rows read so far.
        m.Users_Renamed = New Users

        Try
            rsUserEntities = Entity_Location.ReadUsers(Me)
            Do While rsUserEntities.Read
                objUser = New User
                ' A NULL security level becomes "0" and then 0; a value of 3 becomes "03" and then
                ' 3. Appending "" turns a NULL stamp into an empty string.
                fDeleted = rsUserEntities.Item("UserDeleted")
                objUser.x_Init(Me, CStr(rsUserEntities.Item("UserGUID")), CStr(rsUserEntities.Item("UserLogon")), CStr(rsUserEntities.Item("UserPassword")), CStr(rsUserEntities.Item("UserFullname")), fDeleted, CStr(rsUserEntities.Item("UserGuarantyStamp") & ""), CInt("0" & rsUserEntities.Item("UserSecurityLevel")))
                m.Users_Renamed.x_Add(objUser)
            Loop
        Finally
            ' Runs even when ReadUsers throws. In that case the reader variable is still Nothing,
            ' which is why the null check is needed.
            If Not rsUserEntities Is Nothing Then rsUserEntities.Close()
        End Try
    End Sub
    Private Function DatabaseVersion() As String
        ' Joins major, minor and revision with dots. Returns Nothing while disconnected.
        If Connected Then Return mEntity.Properties.Item("PROP_VER_MAJOR").Value & "." & mEntity.Properties.Item("PROP_VER_MINOR").Value & "." & mEntity.Properties.Item("PROP_VER_REVISION").Value
    End Function
    Private Function DatabaseVersionNumber() As Integer
        ' The three version parts are formatted with fixed patterns and joined into one integer,
        ' so versions can be compared as numbers: minor 4 and revision 5 add "04005" after the
        ' major digits. The order holds only while minor stays below 100 and revision below 1000.
        ' A result beyond the Integer range makes CInt throw. Returns -1 while disconnected.
        If Connected Then Return CInt( _
                    VB6.Format(mEntity.Properties.Item("PROP_VER_MAJOR").Value, "100") & _
                    VB6.Format(mEntity.Properties.Item("PROP_VER_MINOR").Value, "00") & _
                    VB6.Format(mEntity.Properties.Item("PROP_VER_REVISION").Value, "000") _
                    )
        Return -1
    End Function
    Private Function CurrentVersionNumber() As Integer
        ' Uses the same patterns on the running application's version, so its result can be
        ' compared directly with DatabaseVersionNumber.
        Return CInt( _
                    VB6.Format(My.Application.Info.Version.Major, "100") & _
                    VB6.Format(My.Application.Info.Version.Minor, "00") & _
                    VB6.Format(My.Application.Info.Version.Revision, "000") _
                    )
    End Function
    ''' <summary>
    ''' A database cannot take children, be cloned, duplicated or revised: each of these members
    ''' raises an error and never returns a value.
    ''' </summary>
    Private Function AcceptChild(ByVal refItem As INode) As Boolean Implements IEntity.AcceptChild
        ' to be overridden
        Err.Raise(-2147219504, "Database::Entity::AcceptChild", "Can't add child to Database")
    End Function
    Private Function AddChild(ByVal refItem As INode) As Link Implements IEntity.AddChild
        Err.Raise(-2147219504, "Database::Entity::AddChild", "Can't add child to Database")
    End Function
    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        Err.Raise(-2147219503, "Database::Entity::AddChild", "Can't clone Database")
    End Function
    Protected Overrides Function Entity_Duplicate() As IEntity
        '-------------------------------------------------------------------------------------------------------------
        ' Duplicates entity (not supported)
        '-------------------------------------------------------------------------------------------------------------
        MACRO_RAISEERROR(enmErrorCodes.errCantDuplicate, "Database::IEntity::Duplicate")
    End Function

    Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = #12:00:00 AM#, Optional refSegmentEntityKeys As Collections.Generic.ICollection(Of String) = Nothing) As IEntity
        '-------------------------------------------------------------------------------------------------------------
        ' Make a revision   (not supported)
        '-------------------------------------------------------------------------------------------------------------
        MACRO_RAISEERROR(enmErrorCodes.errCantDuplicate, "Database::IEntity::Duplicate")
    End Function
    ''' <summary>
    ''' Print options, text lookup and the node are all taken from the inner entity.
    ''' </summary>
    Private Function GetPrintOptions() As Nodes Implements IEntity.GetPrintOptions
        Return mEntity.GetPrintOptions
    End Function
    Private Function IEntity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Return mEntity.LookupText(strTagKey)
    End Function
    Private Function Node() As Node Implements IEntity.Node
        Return mEntity.Node
    End Function
    Friend Function x_Initialize(ByVal refLocation As Location, _
                        Optional ByVal strDatabaseGUID As String = "", _
                        Optional ByVal fInternetShared As Boolean = False, _
                        Optional ByVal strName As String = "", _
                        Optional ByVal strDatabaseType As String = "", _
                        Optional ByVal strFilename As String = "", _
                        Optional ByVal strServerName As String = "", _
                        Optional ByVal strDatabaseName As String = "")
        ' The location is stored first because the rest of the method, and almost every other
        ' member, reads it.
        m.mLocation = refLocation
        strFilename = Trim(strFilename)
        strServerName = Trim(strServerName)
        strDatabaseName = Trim(strDatabaseName)
        strName = Trim(strName)

        ' File, server and database names are stored only for a local location. A remote database
        ' keeps its earlier values, and its getters report "N/A".
        If Not refLocation.IsRemote() Then
            m.DatabaseName = strDatabaseName
            m.ServerName = strServerName
            m.FileName = strFilename
        End If
        m.DatabaseType = strDatabaseType
        ' The type is stored before it is checked. An empty type raises an error, and the name,
        ' GUID, sharing flag and logon below are then left unset.
        If Len(m.DatabaseType) = 0 Then Err.Raise(-2147219501, "Database::x_Initialize", "Database type not set")

        If Len(strName) = 0 Then
            ' An empty or blank name is replaced by the default database name from the resources.
            strName = My.Resources.ResourceManager.GetString("str" & enmRegistryNodes.CON_NODE_DEFAULTDBNAME)
        End If
        m.DatabaseGUID = strDatabaseGUID
        m.InternetShared = fInternetShared
        ' The logon starts as the desktop's default user logon, not as the last login stored in
        ' the registry.
        m.UserLogon = refLocation.Desktop.Settings.DefaultUserLogon
        m.Name = strName
    End Function
    Public Function InitializeDB(ByVal refLocation As Location, _
                        Optional ByVal strDatabaseGUID As String = "", _
                        Optional ByVal fInternetShared As Boolean = False, _
                        Optional ByVal strName As String = "", _
                        Optional ByVal strDatabaseType As String = "", _
                        Optional ByVal strFilename As String = "", _
                        Optional ByVal strServerName As String = "", _
                        Optional ByVal strDatabaseName As String = "")
        ' Public entry point that passes every argument unchanged to x_Initialize.
        x_Initialize(refLocation, strDatabaseGUID, fInternetShared, strName, strDatabaseType, strFilename, strServerName, strDatabaseName)
    End Function
    Public Function DomainShare(ByVal strDomain As String) As Boolean
        ' Going through the property first runs its checks and turns off any existing share. Only
        ' after that is the domain share set, and the cached flag is then set to True directly,
        ' skipping the property setter and its checks. The method always returns True when it
        ' completes.
        Me.InternetShared = False
        ' Update 
        Entity_Location.SetDomainShare(Me, strDomain)

        ' Update internet and suppress all
        m.InternetShared = True
        Desktop.RedrawItem_Renamed(Me, , , True, True)

        DomainShare = True
    End Function
    Public Function Register(ByVal DBUserID As String, ByVal DBPassword As String) As Boolean
        '-------------------------------------------------------------------------------------------------------------
        ' Save configuration to client registry
        '-------------------------------------------------------------------------------------------------------------
        Dim refRegistryService As KernelData.RegistryServices
        ' Runs only for a local database whose current key is not yet in its location's list.
        ' Because And is used, not AndAlso, the list lookup also runs for a remote location.
        ' Otherwise the method returns False.
        If Not Entity_Location.IsRemote And Entity_Location.Databases(Entity_Key) Is Nothing Then
            ' Must be local: validate that database is set
            MACRO_ASSERT(Len(DatabaseType) = 0, enmErrorCodes.errDatabaseDescriptionRequired, "Database::Register")

            refRegistryService = New KernelData.RegistryServices
            ' initialize new database
            m.DatabaseGUID = MACRO_CREATEGUID()
            m.InternetShared = False
            ' install new registry keys
            refRegistryService.RegisterDatabase(Desktop.Settings.ApplicationName, DatabaseGUID, Name, FileName, ServerName, m.DatabaseName, DBUserID, DBPassword, InternetShared, DatabaseType)
            ' Add to databases
            Entity_Location.Databases.x_Add(Me)
            ' Other listeners are told about the registration, and then both the location and the
            ' database are redrawn.
            mEventManager.Raise(New DatabaseRegistered(Me))

            Desktop.RedrawItem_Renamed(Entity_Location, True, True, True, True, True)
            Desktop.RedrawItem_Renamed(Me, , True, True, True)
            Register = True
        End If
    End Function
End Class
