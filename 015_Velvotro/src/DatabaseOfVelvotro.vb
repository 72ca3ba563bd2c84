' Keeps a database node's session with its storage location: logging in, loading its cached lookup
' data and project list, logging out, unregistering, and reporting which commands its menu can
' offer. Connect fetches the user record, upgrades a local database, marks the node connected and
' adds a reference on the location; Disconnect undoes these steps in reverse and drops every cache
' through p_ClearRegisters. p_ReadStaticData fills the language, registry, property-type and
' entity-type collections and then the project list, so it needs a live connection. Most unknown
' commands are passed on to the wrapped mEntity, which is created in the constructor.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Threading.Thread
Imports NodeLib
Imports System.Runtime.InteropServices

Partial Public Class Database
    Inherits IEntityBase
    Implements NodeLib.INode, IEntity
#Region "Code of Database Level"

    ''' <summary>
    ''' Returns True on success and throws on failure, so it never returns False. A live session is
    ''' closed first, so calling Connect twice switches users instead of holding two references on
    ''' the location.
    ''' </summary>
    Public Function Connect(ByVal strUserLogOn As String, ByVal strPassword As String) As Boolean

        Try
            If Connected Then Disconnect()

            Desktop.x_ProcessStart("Tilslutter...", True, 0)

            UserLogon = strUserLogOn
            UserPassword = strPassword
            ' The reader returns the user row for these credentials, and its fields are copied
            ' into the shared state below.
            Dim reader As DataTableReader = Entity_Location.Connect(Me.DatabaseGUID, strUserLogOn, strPassword)
            ' Appending an empty string coerces each field to a String before it is stored.
            m.UserGUID = reader.Item("UserGUID") & ""
            UserStamp = reader.Item("UserGuarantyStamp") & ""
            UserFullname = reader.Item("UserFullname") & ""
            m.UserSecurityLevel = CInt(reader.Item("UserSecurityLevel"))
            reader.Close()

            WriteLog("Logging into database " & UserFullname)

            ' Only a local database is checked for an upgrade; a remote location is left as it is.
            If Not Entity_Location.IsRemote Then
                'make sure database is upgraded to the latest version:
                WriteLog("not remote ")
                Dim version As Integer = Entity_Location.GetDatabaseVersion(Me)
                WriteLog("version " & version.ToString())
                Me.UpgradeDatabase(version)
            End If

            Dim refTempEntity As IEntity = Me

            ' Connected is set before the DATABASE row is read back, and Connect = Connected below
            ' therefore yields True.
            m.Connected = True

            mEntity.PreviewMode = True

            'Set myself to be connected with DB:
            Dim rdr As DataTableReader = CType(Entity_Location.ReadEntity(Me, "DATABASE", Nothing, False), DataTableReader)
            ' The reader is advanced to its first row before x_InitFromRecordset consumes it.
            rdr.Read()
            refTempEntity.BaseEntity.x_InitFromRecordset(rdr)

            'Increment Database refcount so that location can't disconnect:
            Entity_Location.x_AddRef()

            ' The location's reference count added here is released again in Disconnect, so the
            ' two calls must stay paired.
            Connect = Connected


            RaiseEvent OnConnection(True)

            Desktop.x_ProcessEnd(True)

            LastLogin = strUserLogOn

            Exit Function

        Catch e As Exception

            ' On any failure the node is marked disconnected and redrawn, the progress display is
            ' closed as failed, and the error is rethrown wrapped in a new exception.
            Call ERR_ENDPROCESS(e, "Database::Connect")

            m.Connected = False
            Desktop.RedrawItem_Renamed(Me, True, True, True, True, True, "")

            Desktop.x_ProcessEnd(False)
            Throw (New Exception("Kunne ikke logge på database", e))
        End Try


    End Function

    ''' <summary>
    ''' Returns True when the database ends up disconnected and False when the desktop cancels the
    ''' request. The password is cleared in every case, even when nothing was connected.
    ''' </summary>
    Public Function Disconnect() As Boolean
        If Connected Then

            Dim Cancel As Boolean

            'Forespørgsel til desktop vedr. fortsættelse
            Call Desktop.x_RequestDisconnect(Me, Cancel)

            If Not Cancel Then

                MACRO_CLEARQUERIES(m.QueryObjects)

                Dim refEntity As IEntity

                For Each refEntity In mProjects
                    ' The desktop is told about each project only while the clipboard holds data.
                    If Not Desktop.ClipboardData.IsEmpty Then Call Desktop.x_ProjectDisconnected(refEntity)
                    refEntity.PreviewMode = False
                    refEntity.Reset_Renamed()                  'clearing data not needed anymore... - event
                Next

                ' The flag is written again until its getter reports False, so the loop ends only
                ' once preview mode is really off.
                While mEntity.PreviewMode
                    'if project is restarted...
                    mEntity.PreviewMode = False
                End While

                p_ResetDatabase()

                'Redusere låse reference:
                Entity_Location.x_Release()

                'Databasen ikke connected, derfor listes de øvrige databaser:
                m.Connected = False

                ' With no location, the My Computer node is redrawn instead of this node.
                If m.mLocation Is Nothing Then
                    Desktop.RedrawItem_Renamed(Desktop.MyComputer(), False, False, False, False, True, "")
                Else
                    Desktop.RedrawItem_Renamed(Me, True, True, True, True, True, "")
                End If
            Else
                Desktop.RedrawItem_Renamed(Me, False, False, False, True, False, "")
            End If
        End If

        UserPassword = ""
        Disconnect = Not Connected

    End Function

    ''' <summary>
    ''' Each assertion guards a condition with the same error code before the database is removed
    ''' from the registry, from its location's Databases collection and from the tree. A
    ''' DatabaseDeleted event is then raised.
    ''' </summary>
    Public Function Unregister() As Boolean
        MACRO_ASSERT((Len(Entity_Location.Address) > 0), modVelvotroMACROS.enmErrorCodes.errDatabaseRegister, "Database::UnRegister")
        MACRO_ASSERT(Connected, modVelvotroMACROS.enmErrorCodes.errDatabaseRegister, "Database::UnRegister")
        MACRO_ASSERT(Len(DatabaseGUID) = 0, modVelvotroMACROS.enmErrorCodes.errDatabaseRegister, "Database::UnRegister")

        Dim reg As New KernelData.RegistryServices

        reg.UnregisterDatabase(Desktop.Settings.ApplicationName, DatabaseGUID)

        Entity_Location.Databases.x_Remove(Entity_Key)
        Desktop.RedrawItem_Renamed(Entity_Location, True, True, True, True, True, "")
        mEventManager.Raise(Of DatabaseDeleted)(New DatabaseDeleted(Me))
        Unregister = True
    End Function

    Public Function AddLanguage(ByVal refLanguage As Velvotro.Language) As Boolean
        ' Both language methods only make sure the static data has been loaded.
        If m.mLanguages Is Nothing Then p_ReadStaticData()
    End Function


    Public Function DeleteLanguage(ByVal refLanguage As Velvotro.Language) As Boolean
        If m.mLanguages Is Nothing Then p_ReadStaticData()
    End Function


    ''' <summary>
    ''' Declared without a return type, it returns Nothing. The whole static data set is reloaded
    ''' afterwards, including projects, so the cached nodes match the store.
    ''' </summary>
    Public Function CreateRegistryNode(ByVal NodeKey As String, ByVal Parent As String, ByVal NodeText As String)
        Entity_Location.CreateRegistryNode(Me, NodeKey, Parent, NodeText)
        p_ReadStaticData()

    End Function


    ''' <summary>
    ''' Passes on the location's result and then reloads all static data whatever that result was.
    ''' </summary>
    Public Function DeleteRegNode(ByVal node As Velvotro.RegistryNode) As Boolean
        DeleteRegNode = Entity_Location.DeleteRegistryNode(Me, node.Key)
        p_ReadStaticData()
    End Function


    ''' <summary>
    ''' Adds one to the database's own count of project references; x_Release subtracts one. Both
    ''' return False.
    ''' </summary>
    Friend Function x_AddRef(ByVal refProject As Project) As Boolean
        m.RefCount = m.RefCount + 1
    End Function


    Friend Function x_Release() As Boolean
        m.RefCount = m.RefCount - 1
    End Function


    ''' <summary>
    ''' Does nothing while disconnected. The steps run in a fixed order because the register-tree
    ''' pass looks up NodeKey, TypeKey and ValueKey in RegistryNodes, which must already be filled.
    ''' Progress runs 10, 20, 50, 70, 90 and 95 percent.
    ''' </summary>
    Private Sub p_ReadStaticData()

        If Connected Then

            Dim reader As DataTableReader

            Desktop.x_ProcessMessage(My.Resources.RES_READING_STATIC, Enums.enmMessageType.msgStatus, Nothing)
            Desktop.x_ProcessPercent(10)
            reader = Entity_Location.ReadStaticData(Me, KernelData.DatabaseServices.enmStaticStructType.structLanguages)
            m.mLanguages = New Languages
            Call m.mLanguages.x_PopulateFromRecordset(reader, Me)
            m.DefaultLanguage = Nothing
            ' Reloading the languages invalidates any selected language, so the default and
            ' current language are cleared.
            Me.CurrentLanguage = Nothing

            Desktop.x_ProcessMessage(My.Resources.RES_READING_REGISTER, Enums.enmMessageType.msgStatus, Nothing)
            Desktop.x_ProcessPercent(20)
            reader = Entity_Location.ReadStaticData(Me, KernelData.DatabaseServices.enmStaticStructType.structRegistryNodes)
            m.RegistryNodes_Renamed = New RegistryNodes
            Call m.RegistryNodes_Renamed.x_PopulateFromRecordset(reader, Me)

            Desktop.x_ProcessMessage(My.Resources.RES_READING_PROPERTYTYPES, Enums.enmMessageType.msgStatus, Nothing)
            Desktop.x_ProcessPercent(50)
            reader = Entity_Location.ReadStaticData(Me, KernelData.DatabaseServices.enmStaticStructType.structPropertyTypes)
            m.mPropertyTypes = New PropertyTypes
            Call m.mPropertyTypes.x_PopulateFromRecordset(reader, Me)

            Desktop.x_ProcessMessage(My.Resources.RES_READING_PROPERTIES, Enums.enmMessageType.msgStatus, Nothing)
            Desktop.x_ProcessPercent(70)
            reader = Entity_Location.ReadStaticData(Me, KernelData.DatabaseServices.enmStaticStructType.structEntityTypes)
            m.mEntityTypes = New EntityTypes
            Call m.mEntityTypes.x_PopulateFromRecordset(reader, Me)

            Desktop.x_ProcessMessage(My.Resources.RES_READING_REGISTERINFO, Enums.enmMessageType.msgStatus, Nothing)
            Desktop.x_ProcessPercent(90)
            reader = Entity_Location.ReadStaticData(Me, KernelData.DatabaseServices.enmStaticStructType.structRegTreeInfo)
            While reader.Read
                ' Each info row attaches a type node, a value node and extra data to its owning
                ' node, all looked up by key.
                Call m.RegistryNodes_Renamed(reader.Item("NodeKey")).x_AddInfo(m.RegistryNodes_Renamed(reader.Item("TypeKey")), m.RegistryNodes_Renamed(reader.Item("ValueKey")), reader.Item("InfoExtraData"))
            End While
            reader.Close()

            Desktop.x_ProcessMessage("Indlæser projekter", Enums.enmMessageType.msgStatus, Nothing)
            Desktop.x_ProcessPercent(95)

            ' The project list is reloaded last, with the static data already in place.
            p_ReadProjects(False)
        End If

    End Sub

    ''' <summary>
    ''' Returns a fresh collection of every project from the location without touching mProjects or
    ''' checking Connected.
    ''' </summary>
    Public Function p_ReadAllProjects() As Entities
        'Project

        Dim reader As DataTableReader = Entity_Location.ReadAllProjects(Me)

        p_ReadAllProjects = New Entities(Desktop, mEventManager)
        p_ReadAllProjects.x_PopulateFromRecordset(reader, Me, Nothing, False)
    End Function

    ''' <summary>
    ''' Only while connected, mProjects is replaced with the location's project set and reordered by
    ''' x_SortProjects.
    ''' </summary>
    Friend Function p_ReadProjects(Optional ByVal notConnectedReadAllowed As Boolean = False) As Entities
        'Project
        Dim reader As DataTableReader

        If Connected Then
            reader = Entity_Location.ReadProjects(Me)

            mProjects = New Entities(Desktop, mEventManager)
            CType(mProjects, Entities).x_PopulateFromRecordset(reader, Me, Nothing, False)

            x_SortProjects()
        End If


    End Function

    ''' <summary>
    ''' Stable partition: product bank projects go first, and each group keeps its original order.
    ''' For example, A (normal), B (bank) and C (normal) become B, A, C. It relies on mProjects
    ''' being set, which p_ReadProjects ensures before calling it.
    ''' </summary>
    Friend Sub x_SortProjects()

        Dim p As Project

        Dim allProductBankProjects As _Entities = New Entities(Desktop, mEventManager)
        Dim allNonProductBankProjects As _Entities = New Entities(Desktop, mEventManager)

        For Each p In mProjects
            If p.IsProductBank Then
                allProductBankProjects.Add(p)
            Else
                allNonProductBankProjects.Add(p)
            End If
        Next

        mProjects = New Entities(Desktop, mEventManager)

        For Each p In allProductBankProjects
            mProjects.Add(p)
        Next

        For Each p In allNonProductBankProjects
            mProjects.Add(p)
        Next


    End Sub

#Region " Event Handlers "

    ''' <summary>
    ''' The wrapped entity must exist before Connect or Disconnect touch mEntity.PreviewMode, so
    ''' Class_Initialize_Renamed runs at the end of construction.
    ''' </summary>
    Public Sub New(ByVal desktop As IDesktop, ByVal version As ApplicationVersion, ByVal registryService As KernelData.IRegistryServices, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        mMyKey = Utility.Key.GetKey
        mDesktop = desktop
        Me.mApplicationVersion = version
        mRegistryService = registryService

        Me.Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        ' Marks the wrapped entity as an ET_DATABASE entity.
        mEntity.x_Init(True, "ET_DATABASE", "", False)
    End Sub

#End Region

#Region "(Private) Methods"

    ''' <summary>
    ''' Used by Disconnect after the projects have been reset. It leaves the node disconnected with
    ''' every cache emptied.
    ''' </summary>
    Private Sub p_ResetDatabase()
        m.Connected = False
        p_ClearRegisters()

    End Sub

    ''' <summary>
    ''' A Nothing collection is what makes AddLanguage and DeleteLanguage reload the static data.
    ''' </summary>
    Private Sub p_ClearRegisters()
        m.Users_Renamed = Nothing
        mProjects = Nothing
        m.DefaultLanguage = Nothing
        m.RegistryNodes_Renamed = Nothing
        m.mPropertyTypes = Nothing
        m.mLanguages = Nothing
        m.mEntityTypes = Nothing
        CurrentLanguage = Nothing
    End Sub

#End Region

#End Region

#Region "Virtual Code"

    Protected Overloads Overrides Function Entity_Delete() As Object
        mEntity.Delete()
    End Function

    ''' <summary>
    ''' Prints through ENTITY_PRINT; revisionId is not passed on.
    ''' </summary>
    Protected Overloads Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        Call ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)
    End Function

    ''' <summary>
    ''' Resets every loaded project before the database's own entity, and skips the projects when
    ''' none are loaded.
    ''' </summary>
    Protected Overloads Overrides Sub Entity_Reset()

        If Projects IsNot Nothing Then
            Dim refEntity As IEntity
            For Each refEntity In Projects
                refEntity.Reset_Renamed()
            Next
        End If

        mEntity.Reset_Renamed()
    End Sub

    ''' <summary>
    ''' After the entity is saved, the cached name is refreshed from PROP_NAME and written as the
    ''' Description option under Databases\ plus the GUID. This keeps the registry listing in step
    ''' with the stored name.
    ''' </summary>
    Protected Overloads Overrides Function Entity_Save() As Boolean
        mEntity.Save()
        m.Name = CStr(Entity_Properties.Item("PROP_NAME").Value)

        Dim reg As New KernelData.RegistryServices
        reg.SaveOption(Desktop.Settings.ApplicationName, "Description", Me.Name, True, "Databases\" & Me.DatabaseGUID, False)

    End Function

    ''' <summary>
    ''' Removes the query only when the key is found.
    ''' </summary>
    Private Sub IQueryObject_DeleteQuery(ByVal strKey As String)
        Dim refQuery As Query = m.QueryObjects.Item(strKey)
        If Not refQuery Is Nothing Then
            Call m.QueryObjects.Remove(strKey)
        End If
    End Sub

    ''' <summary>
    ''' Drops the deleted entity from the results of every open query so no result list keeps a
    ''' stale entry.
    ''' </summary>
    Private Sub IQueryObject_EntityDeleted(ByVal refEntity As Velvotro.IEntity)
        If m.QueryObjects IsNot Nothing Then
            For Each refQuery As Velvotro.Query In m.QueryObjects
                If refQuery.ResultEntities.Item(refEntity.Key) IsNot Nothing Then
                    refQuery.ResultEntities.x_Remove(refEntity.Key)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' menuItem starts at the enum's zero value, so any case whose condition fails, and
    ''' btnCopyDatabase, returns that value. Actions not listed here are answered by the wrapped
    ''' entity.
    ''' </summary>
    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality

        Dim menuItem As NodeLib.Enums.enmButtonStatus

        Select Case dwActionCode

            'Enabled for MultiLanguage
            Case NodeLib.Enums.enmButtonActions.btnNewProject
                ' New Project is hidden when the application version disallows project import.
                ' Otherwise it is enabled only for a connected admin.
                If mApplicationVersion.AllowProjectImport Then
                    If Me.Connected AndAlso Me.CurrentUser.SecurityLevel = User.enmSecurityLevel.Admin Then
                        menuItem = NodeLib.Enums.enmButtonStatus.btnEnabled
                    End If
                Else
                    menuItem = NodeLib.Enums.enmButtonStatus.btnHidden
                End If

            Case NodeLib.Enums.enmButtonActions.btnCommitTransaction
                If Me.Connected AndAlso Me.CurrentUser.SecurityLevel > 0 Then menuItem = NodeLib.Enums.enmButtonStatus.btnEnabled

            Case NodeLib.Enums.enmButtonActions.btnDisconnectDatabase
                ' Enabled only for a local database that is not connected.
                If (Not Me.Connected) And (Not Me.Entity_Location.IsRemote()) Then menuItem = NodeLib.Enums.enmButtonStatus.btnEnabled

            Case NodeLib.Enums.enmButtonActions.btnConnect
                If (Not Me.Connected) Then menuItem = NodeLib.Enums.enmButtonStatus.btnEnabled

            Case NodeLib.Enums.enmButtonActions.btnDisconnect
                If (Me.Connected And Not Me.Entity_Location.IsRemote()) Then menuItem = menuItem Or NodeLib.Enums.enmButtonStatus.btnEnabled

            Case NodeLib.Enums.enmButtonActions.btnEditDatabase
                If (Me.Connected) Then
                    menuItem = menuItem Or NodeLib.Enums.enmButtonStatus.btnEnabled
                End If

            Case NodeLib.Enums.enmButtonActions.btnEditDatabaseInternetShared
                'Make read only
                If (Me.Connected() And ((Not Me.Entity_Location.IsRemote) And (Me.UserSecurityLevel = User.enmSecurityLevel.Admin))) Then
                    ' This pair shows opposite check marks: when InternetShared is False this item
                    ' is enabled and checked, and when it is True the disable item below is the
                    ' checked one.
                    If Me.InternetShared Then
                        menuItem = menuItem Or NodeLib.Enums.enmButtonStatus.btnEnabled
                    Else
                        menuItem = (NodeLib.Enums.enmButtonStatus.btnEnabled Or NodeLib.Enums.enmButtonStatus.btnChecked)
                    End If
                End If

            Case NodeLib.Enums.enmButtonActions.btnDisableEditDatabaseInternetShared
                'Make read only
                If (Me.Connected() And ((Not Me.Entity_Location.IsRemote) And (Me.UserSecurityLevel = User.enmSecurityLevel.Admin))) Then
                    If Not Me.InternetShared Then
                        menuItem = menuItem Or NodeLib.Enums.enmButtonStatus.btnEnabled
                    Else
                        menuItem = menuItem Or NodeLib.Enums.enmButtonStatus.btnEnabled Or NodeLib.Enums.enmButtonStatus.btnChecked
                    End If
                End If

            Case NodeLib.Enums.enmButtonActions.btnDisconnectFromInternet
                If Me.Connected Then
                    menuItem = menuItem Or NodeLib.Enums.enmButtonStatus.btnEnabled
                End If
            Case NodeLib.Enums.enmButtonActions.btnCopyDatabase
                'MultiLingual

            Case NodeLib.Enums.enmButtonActions.btnDeleteProject
                If (Me.Connected And Not Me.Entity_Location.IsRemote() And Me.UserSecurityLevel = User.enmSecurityLevel.Admin) Then
                    menuItem = NodeLib.Enums.enmButtonStatus.btnEnabled
                End If

            Case NodeLib.Enums.enmButtonActions.btnViewEditCustomerBank
                If (Me.Connected And Me.UserSecurityLevel = User.enmSecurityLevel.Admin) Then
                    menuItem = NodeLib.Enums.enmButtonStatus.btnEnabled
                End If

            Case NodeLib.Enums.enmButtonActions.btnTranslationReview

                If (Me.Connected And Me.UserSecurityLevel = User.enmSecurityLevel.Admin) Then
                    menuItem = NodeLib.Enums.enmButtonStatus.btnEnabled
                End If

            Case NodeLib.Enums.enmButtonActions.btnDisplayLanguage

                ' Any security level above zero allows choosing a display language.
                If (Me.Connected And Me.UserSecurityLevel > 0) Then
                    menuItem = NodeLib.Enums.enmButtonStatus.btnEnabled
                End If

            Case NodeLib.Enums.enmButtonActions.btnCacheDocument
                menuItem = NodeLib.Enums.enmButtonStatus.btnHidden

            Case Else
                ' Lets the wrapped entity decide for every action not handled above.
                menuItem = MACRO_INODE(mEntity).QueryFunctionality(dwActionCode)

        End Select


        INode_QueryFunctionality = menuItem
    End Function


    ''' <summary>
    ''' Answers the wrapped entity's request for its top object with this database, which makes the
    ''' database the root of its entity tree.
    ''' </summary>
    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As Velvotro.IEntity)
        refTopEntity = Me
    End Sub

#End Region

End Class
