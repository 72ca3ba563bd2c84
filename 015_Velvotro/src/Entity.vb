Imports NodeLib

''' <summary>
''' The property and child container behind every entity wrapper. A wrapper creates it with
''' New Entity(mEventManager), calls x_Init with its entity type, and forwards the IEntity
''' members to it. The entity answers for itself as IEntity and INode; the wrapper that owns it is
''' found through the QueryTopObjectReference event.
''' </summary>
<System.Runtime.InteropServices.ProgId("Entity_NET.Entity")> _
Public Class Entity
    Implements IEntity, INode

    Public Event QueryTopObjectReference(ByRef refTopEntity As IEntity)
    Public Event PropertyChanged(ByVal refProperty As Property_Renamed)
    Public Event AddItem(ByRef refItem As Object, ByVal EntityType As String, ByRef fCancel As Boolean, ByRef fEntityChanged As Boolean)
    Public Event ChildRoleChanged(ByVal strRole As String)

    Private Structure udtEntity
        Dim EntityGUID As String
        Dim EntityTypeKey As String
        Dim SubTypeProperty As String
        Dim IsRoot As Boolean
        Dim IsNew As Boolean
        Dim IsDirty As Boolean
        Dim LinksDirty As Boolean
        Dim EditMode As Boolean
        Dim PreviewMode As Boolean
        Dim EventsDisabled As Integer
        Dim InitWithBlobData As Boolean
        Dim PropertiesRead As Boolean
        Dim AutoNumbered As Boolean
        Dim AttachedToWorkDescription As Boolean
        Dim AttachedWorkDescriptionName As String
        Dim MarkedForRevision As Boolean
        Dim StatusType As RegistryNode
        Dim StatusTypeKey As String
        Dim CreatedBy As String
        Dim CreatedDate As String
        Dim ChangedBy As String
        Dim ChangedDate As String
        Dim GuarantyStamp As String
        Dim Name As String
        Dim DataBase As Database
        Dim Project As Project
        Dim Properties As Properties
        Dim Roles As Roles
        Dim DeletedLinks As Links
        Dim ParentLinks As Collection
        Dim SavedValues As Collection
        Dim SavedStatusTypeKey As String
        Dim SavedName As String
    End Structure
    Private m As udtEntity
    Private mEventManager As EventManager

    Public Sub New(ByVal eventManager As EventManager)
        mEventManager = eventManager
        m.EntityGUID = MACRO_CREATEGUID()
        m.IsNew = True
        m.Properties = New Properties
        m.Roles = New Roles(eventManager)
        m.DeletedLinks = New Links(eventManager)
        m.ParentLinks = New Collection
        m.AttachedWorkDescriptionName = ""
        m.StatusTypeKey = "STATUS_DRAFT"
    End Sub

#Region "Initialisation"

    ''' <summary>
    ''' Sets the entity type. strSubTypeProperty names the property whose value gives the
    ''' entity its sub type (e.g. PROP_SFBCLASS for building parts).
    ''' </summary>
    Friend Sub x_Init(ByVal fIsRoot As Boolean, ByVal strEntityType As String, Optional ByVal strSubTypeProperty As String = "", Optional ByVal fVirtual As Boolean = False)
        m.IsRoot = fIsRoot
        m.EntityTypeKey = strEntityType
        m.SubTypeProperty = strSubTypeProperty
    End Sub

    Friend Sub Init(ByVal fIsRoot As Boolean, ByVal strEntityType As String, Optional ByVal strSubTypeProperty As String = "", Optional ByVal fVirtual As Boolean = False)
        x_Init(fIsRoot, strEntityType, strSubTypeProperty, fVirtual)
    End Sub

    Friend Sub x_SetContainer(ByVal refDatabase As Database, ByVal refProject As Project)
        m.DataBase = refDatabase
        m.Project = refProject
    End Sub

    Friend Sub x_SetEntityGUID(ByVal strGUID As String)
        m.EntityGUID = strGUID
    End Sub

    Friend Sub x_SetName(ByVal strName As String)
        m.Name = strName
    End Sub

    Friend ReadOnly Property x_EntityTypeKey() As String
        Get
            Return m.EntityTypeKey
        End Get
    End Property

    Friend ReadOnly Property x_Roles() As Roles
        Get
            p_EnsureRoles()
            Return m.Roles
        End Get
    End Property

    Friend Property x_InitWithBlobData() As Boolean
        Get
            Return m.InitWithBlobData
        End Get
        Set(ByVal Value As Boolean)
            m.InitWithBlobData = Value
        End Set
    End Property

    Public ReadOnly Property PropertiesRead() As Boolean
        Get
            Return m.PropertiesRead
        End Get
    End Property

    ''' <summary>
    ''' Gives the wrapper that owns this entity, or the entity itself when no wrapper answers.
    ''' </summary>
    Private Function p_Top() As IEntity
        Dim refTop As IEntity = Nothing
        RaiseEvent QueryTopObjectReference(refTop)
        If refTop Is Nothing Then refTop = Me
        Return refTop
    End Function

    ''' <summary>
    ''' Creates one property per property type of the entity type, once the database is connected.
    ''' Every entity also holds a name and a description, which the listings join on.
    ''' </summary>
    Private Sub p_EnsureProperties()
        If m.PropertiesRead Or m.DataBase Is Nothing Then Exit Sub
        If Not m.DataBase.Connected Then Exit Sub
        Dim refType As EntityType = m.DataBase.EntityTypes.Item(m.EntityTypeKey)
        If refType Is Nothing Then Exit Sub
        m.PropertiesRead = True
        x_DisableEvents()
        For Each refPropertyType As PropertyType In refType.PropertyTypes
            If Not m.Properties(refPropertyType.Key) Then
                m.Properties.x_Add(refPropertyType.x_CreateProperty(Me, m.DataBase))
            End If
        Next
        For Each strTag As String In New String() {"PROP_NAME", "PROP_DESCRIPTION"}
            If Not m.Properties(strTag) Then m.Properties.x_Add(m.DataBase.PropertyTypes.item(strTag).x_CreateProperty(Me, m.DataBase))
        Next
        x_EnableEvents()
        If m.IsNew AndAlso m.StatusType Is Nothing Then
            m.StatusType = m.DataBase.RegistryNodes.Item(m.StatusTypeKey)
        End If
    End Sub

    Private Sub p_EnsureRoles()
        If m.Roles.RoleCount > 0 Or m.DataBase Is Nothing Then Exit Sub
        If Not m.DataBase.Connected Then Exit Sub
        Dim refTypeNode As RegistryNode = m.DataBase.RegistryNodes.Item(m.EntityTypeKey)
        If refTypeNode Is Nothing Then Exit Sub
        Dim refRoles As RegistryNodes = refTypeNode.Values("NROL_CHILDROLES")
        If refRoles Is Nothing Then Exit Sub
        For Each refRole As RegistryNode In refRoles
            m.Roles.AddChildRole(refRole.Key)
        Next
        ' A new entity has nothing stored, so its roles start out empty rather than unread.
        If m.IsNew Then m.Roles.FullyInitialized = True
    End Sub

    Private Shared Function p_Column(ByVal oRs As System.Data.IDataRecord, ByVal strName As String) As Object
        For i As Integer = 0 To oRs.FieldCount - 1
            If String.Compare(oRs.GetName(i), strName, True) = 0 Then Return oRs.GetValue(i)
        Next
        Return DBNull.Value
    End Function

    Private Sub p_ReadHeader(ByVal oRs As System.Data.IDataRecord)
        If Not IsDBNull(p_Column(oRs, "EntityGUID")) Then m.EntityGUID = CStr(p_Column(oRs, "EntityGUID"))
        If Not IsDBNull(p_Column(oRs, "StatusType")) Then
            m.StatusTypeKey = CStr(p_Column(oRs, "StatusType"))
            m.StatusType = Nothing
        End If
        m.CreatedBy = p_Column(oRs, "CreatedByUser") & ""
        m.CreatedDate = p_Column(oRs, "CreatedDate") & ""
        m.ChangedBy = p_Column(oRs, "ChangedByUser") & ""
        m.ChangedDate = p_Column(oRs, "ChangedDate") & ""
        m.GuarantyStamp = p_Column(oRs, "GuarantyStamp") & ""
        m.IsNew = False
        m.IsDirty = False
    End Sub

    ''' <summary>
    ''' Reads the entity from the current row on: one row per stored property, all rows of this
    ''' entity in a run. Returns whether the reader stands on a row of another entity.
    ''' </summary>
    Friend Function x_InitFromRecordset(ByVal oRs As System.Data.DataTableReader) As Boolean
        Dim fMore As Boolean = True
        Dim vGUID As Object = p_Column(oRs, "EntityGUID")

        x_DisableEvents()
        p_ReadHeader(oRs)
        p_EnsureProperties()
        m.PropertiesRead = True
        Do
            Dim strTag As String = p_Column(oRs, "PropertyTagCode") & ""
            If Len(strTag) > 0 AndAlso p_LanguageMatches(strTag, p_Column(oRs, "LanguageCode") & "") Then
                Dim refProperty As Property_Renamed = Nothing
                If m.Properties(strTag) Then
                    refProperty = m.Properties.item(strTag)
                ElseIf Not m.DataBase Is Nothing AndAlso m.DataBase.PropertyTypes.Contains(strTag) Then
                    refProperty = m.DataBase.PropertyTypes.item(strTag).x_CreateProperty(Me, m.DataBase)
                    m.Properties.x_Add(refProperty)
                End If
                If Not refProperty Is Nothing Then
                    refProperty.x_AddValueFromRecordset(oRs, m.InitWithBlobData)
                    refProperty.x_SetDirty(False)
                End If
            End If
            fMore = oRs.Read()
        Loop While fMore AndAlso (IsDBNull(vGUID) OrElse CStr(p_Column(oRs, "EntityGUID")) = CStr(vGUID))
        If m.Properties("PROP_NAME") Then m.Name = m.Properties.item("PROP_NAME").ValueText
        m.IsDirty = False
        p_KeepSavedValues()
        x_EnableEvents()
        Return fMore
    End Function

    ''' <summary>
    ''' Reads one search-result row: the entity header and its name only.
    ''' </summary>
    Friend Sub x_InitFromRecordset2(ByVal oRs As System.Data.DataTableReader)
        p_ReadHeader(oRs)
        Dim vName As Object = p_Column(oRs, "ValueText")
        If IsDBNull(vName) Then vName = p_Column(oRs, "EntityName")
        m.Name = vName & ""
    End Sub

    ''' <summary>
    ''' Language-bound properties are kept only in the database's current language.
    ''' </summary>
    Private Function p_LanguageMatches(ByVal strTag As String, ByVal strLanguageCode As String) As Boolean
        If Len(strLanguageCode) = 0 Or m.DataBase Is Nothing Then Return True
        If Not m.DataBase.PropertyTypes.Contains(strTag) Then Return True
        If m.DataBase.PropertyTypes.item(strTag).LanguageFree Then Return True
        If m.DataBase.CurrentLanguage Is Nothing Then Return True
        Return String.Compare(m.DataBase.CurrentLanguage.LanguageCode, strLanguageCode, True) = 0
    End Function

    Friend Sub InitFromIndexDocData(ByVal indexData As IndexDocData, ByVal fPreview As Boolean)
        m.EntityGUID = indexData.EntityGUID
        m.Name = indexData.RootEntityName
        m.CreatedBy = indexData.RootCreatedBy
        m.CreatedDate = indexData.RootCreatedDate
        m.ChangedBy = indexData.RootChangedBy
        m.ChangedDate = indexData.RootChangedDate
        m.StatusTypeKey = indexData.RootStatusType
        m.IsNew = False
        m.PreviewMode = fPreview
    End Sub

#End Region

#Region "Events and dirty state"

    Public Sub x_DisableEvents()
        m.EventsDisabled += 1
    End Sub

    Public Sub x_EnableEvents()
        If m.EventsDisabled > 0 Then m.EventsDisabled -= 1
    End Sub

    Friend ReadOnly Property x_EventsEnabled() As Boolean
        Get
            Return m.EventsDisabled = 0
        End Get
    End Property

    Friend Sub x_PropertyChanged(ByVal refProperty As Property_Renamed)
        If refProperty.Key = "PROP_NAME" Then m.Name = refProperty.ValueText
        If x_EventsEnabled Then RaiseEvent PropertyChanged(refProperty)
    End Sub

    Friend Sub x_SetDirty(ByVal NewVal As Boolean, ByVal dtChanged As Date)
        Dim fWasDirty As Boolean = IsDirty
        m.IsDirty = NewVal
        If dtChanged <> Date.MinValue Then m.ChangedDate = CStr(dtChanged)
        If NewVal And Not m.IsRoot Then
            For Each refLink As Link In m.ParentLinks
                If Not refLink.RootEntity Is Nothing Then refLink.RootEntity.BaseEntity.x_SetLinksDirty()
            Next
        End If
        ' A root that becomes dirty has its toolbars redrawn, so their Gem is enabled.
        If NewVal And m.IsRoot And Not fWasDirty And x_EventsEnabled Then Desktop.RedrawItem_Renamed(p_Top(), False, False, False, True, False, "")
    End Sub

    ''' <summary>
    ''' A changed link or child makes the entity dirty, and through it the root it hangs under:
    ''' a chapter of a work description makes the building part (or detail) dirty.
    ''' </summary>
    Friend Sub x_SetLinksDirty()
        x_SetDirty(True, Date.MinValue)
        m.LinksDirty = True
    End Sub

    Friend Function x_RegisterLink(ByVal refLink As Link) As Boolean
        If m.ParentLinks.Contains(refLink.Key) Then Return False
        m.ParentLinks.Add(refLink, refLink.Key)
        Return True
    End Function

    Friend Sub x_UnRegisterLink(ByVal refLink As Link)
        If m.ParentLinks.Contains(refLink.Key) Then m.ParentLinks.Remove(refLink.Key)
    End Sub

    Friend Sub x_AddDeletedLink(ByVal refLink As Link)
        If Not m.DeletedLinks.Contains(refLink.Key) Then m.DeletedLinks.x_Add(refLink, "")
        m.LinksDirty = True
    End Sub

    ''' <summary>
    ''' The entity the first link that holds this entity hangs under: the root of its tree (the
    ''' document of a chapter, also of a subchapter), for a work description's chapters the entity
    ''' that holds the description, as the windows and the revision marks know it.
    ''' </summary>
    Public Function GetParent() As IEntity
        For Each refLink As Link In m.ParentLinks
            If TypeOf refLink.RootEntity Is WorkDescr Then Return refLink.RootEntity.BaseEntity.GetParent
            Return refLink.RootEntity
        Next
        Return Nothing
    End Function

#End Region

#Region "IEntity"

    Public ReadOnly Property Properties() As Properties Implements IEntity.Properties
        Get
            ' A stored entity known only by its header (a search or list row) reads its values first.
            If Not m.PropertiesRead AndAlso Not m.IsNew AndAlso Not m.DataBase Is Nothing AndAlso m.DataBase.Connected Then
                Dim oRs As System.Data.DataTableReader = CType(Location.ReadEntity(m.DataBase, m.EntityGUID, m.Project, m.InitWithBlobData), System.Data.DataTableReader)
                If oRs.Read() Then x_InitFromRecordset(oRs)
                oRs.Close()
            End If
            p_EnsureProperties()
            Return m.Properties
        End Get
    End Property

    Public ReadOnly Property Key() As String Implements IEntity.Key, INode.Key
        Get
            Return m.EntityGUID
        End Get
    End Property

    Public ReadOnly Property EntityGUID() As String Implements IEntity.EntityGUID
        Get
            Return m.EntityGUID
        End Get
    End Property

    Public ReadOnly Property EntityType() As EntityType Implements IEntity.EntityType
        Get
            ' A database that is not connected has read no entity types.
            If m.DataBase Is Nothing OrElse m.DataBase.EntityTypes Is Nothing Then Return Nothing
            Return m.DataBase.EntityTypes.Item(m.EntityTypeKey)
        End Get
    End Property

    Public Property EntityName() As String Implements IEntity.EntityName
        Get
            ' The properties of a database that is not connected can't be read; its name is kept.
            If m.PropertiesRead AndAlso m.Properties("PROP_NAME") AndAlso (m.DataBase Is Nothing OrElse m.DataBase.Connected) Then Return m.Properties.item("PROP_NAME").ValueText
            Return m.Name & ""
        End Get
        Set(ByVal Value As String)
            m.Name = Value
            If Properties("PROP_NAME") Then m.Properties.item("PROP_NAME").Value = Value
        End Set
    End Property

    ''' <summary>
    ''' What the lists show under Navn: the entity's name.
    ''' </summary>
    Public ReadOnly Property EntityDescription() As String Implements IEntity.EntityDescription
        Get
            Return EntityName
        End Get
    End Property

    Public ReadOnly Property DataBase() As Database Implements IEntity.DataBase
        Get
            Return m.DataBase
        End Get
    End Property

    Public ReadOnly Property Project() As Project Implements IEntity.Project
        Get
            Return m.Project
        End Get
    End Property

    ''' <summary>
    ''' The project the entity is stored in; the database's own entities have none.
    ''' </summary>
    Public ReadOnly Property Folder() As Project Implements IEntity.Folder
        Get
            Return m.Project
        End Get
    End Property

    Public ReadOnly Property Desktop() As Desktop Implements IEntity.Desktop
        Get
            Return Velvotro.Desktop.DefaultInstance
        End Get
    End Property

    Public ReadOnly Property Location() As Location Implements IEntity.Location
        Get
            If m.DataBase Is Nothing Then Return Nothing
            Return CType(m.DataBase, IEntity).Location
        End Get
    End Property

    Public Property StatusType() As RegistryNode Implements IEntity.StatusType
        Get
            If m.StatusType Is Nothing AndAlso Not m.DataBase Is Nothing AndAlso m.DataBase.Connected Then
                m.StatusType = m.DataBase.RegistryNodes.Item(m.StatusTypeKey)
            End If
            Return m.StatusType
        End Get
        Set(ByVal Value As RegistryNode)
            SetStatusTypeRaw = Value
            x_SetDirty(True, Date.MinValue)
        End Set
    End Property

    Public WriteOnly Property SetStatusTypeRaw() As RegistryNode Implements IEntity.SetStatusTypeRaw
        Set(ByVal Value As RegistryNode)
            m.StatusType = Value
            If Not Value Is Nothing Then m.StatusTypeKey = Value.Key
        End Set
    End Property

    Public WriteOnly Property SetRevisionStatus() As String Implements IEntity.SetRevisionStatus
        Set(ByVal Value As String)
            If Properties("PROP_REVISION_STATUS") Then m.Properties.item("PROP_REVISION_STATUS").Value = Value
        End Set
    End Property

    Public ReadOnly Property CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Return m.CreatedBy & ""
        End Get
    End Property

    Public ReadOnly Property CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Return m.CreatedDate & ""
        End Get
    End Property

    Public ReadOnly Property ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Return m.ChangedBy & ""
        End Get
    End Property

    Public ReadOnly Property ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Return m.ChangedDate & ""
        End Get
    End Property

    Public ReadOnly Property GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            Return m.GuarantyStamp & ""
        End Get
    End Property

    Public Property EditMode() As Boolean Implements IEntity.EditMode
        Get
            Return m.EditMode
        End Get
        Set(ByVal Value As Boolean)
            m.EditMode = Value
        End Set
    End Property

    Public Property PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Return m.PreviewMode
        End Get
        Set(ByVal Value As Boolean)
            m.PreviewMode = Value
        End Set
    End Property

    Public ReadOnly Property IsRoot() As Boolean Implements IEntity.IsRoot
        Get
            Return m.IsRoot
        End Get
    End Property

    Public ReadOnly Property IsNew() As Boolean Implements IEntity.IsNew
        Get
            Return m.IsNew
        End Get
    End Property

    ''' <summary>
    ''' Dirty when a property changed, or a link or a child below it changed.
    ''' </summary>
    Public ReadOnly Property IsDirty() As Boolean Implements IEntity.IsDirty
        Get
            Return m.IsDirty Or m.LinksDirty
        End Get
    End Property

    Public Property AutoNumbered() As Boolean Implements IEntity.AutoNumbered
        Get
            If Properties("PROP_AUTONUMBERED") Then Return Val(m.Properties.item("PROP_AUTONUMBERED").ValueText) <> 0
            Return m.AutoNumbered
        End Get
        Set(ByVal Value As Boolean)
            m.AutoNumbered = Value
            If Properties("PROP_AUTONUMBERED") Then m.Properties.item("PROP_AUTONUMBERED").Value = IIf(Value, 1, 0)
        End Set
    End Property

    Public Property MarkedForRevision() As Boolean Implements IEntity.MarkedForRevision
        Get
            Return m.MarkedForRevision
        End Get
        Set(ByVal Value As Boolean)
            m.MarkedForRevision = Value
        End Set
    End Property

    Public ReadOnly Property HasRevisions() As Boolean Implements IEntity.HasRevisions
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property HasExternalReference() As Boolean Implements IEntity.HasExternalReference
        Get
            If Not Properties("PROP_EXTERNALREFERENCE") Then Return False
            Return Len(m.Properties.item("PROP_EXTERNALREFERENCE").ValueText) > 0
        End Get
    End Property

    Public Property AttachedToWorkDescription() As Boolean Implements IEntity.AttachedToWorkDescription
        Get
            Return m.AttachedToWorkDescription
        End Get
        Set(ByVal Value As Boolean)
            m.AttachedToWorkDescription = Value
        End Set
    End Property

    Public Property AttachedWorkDescriptionName() As String Implements IEntity.AttachedWorkDescriptionName
        Get
            Return m.AttachedWorkDescriptionName
        End Get
        Set(ByVal Value As String)
            m.AttachedWorkDescriptionName = Value
        End Set
    End Property

    ''' <summary>
    ''' The links of one role ("" or "ALL" for every role), read from the database on first use.
    ''' </summary>
    Public ReadOnly Property Children(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            p_EnsureRoles()
            If Len(strRoleKey) = 0 Or UCase(strRoleKey) = "ALL" Then
                If Not m.Roles.FullyInitialized Then p_ReadChildren(m.Roles.UninitializedRoles)
                Return m.Roles.AllLinks
            End If
            If Not m.Roles.RoleExists(strRoleKey) Then m.Roles.AddChildRole(strRoleKey)
            If Not m.Roles.RoleInitialized(strRoleKey) Then p_ReadChildren("'" & strRoleKey & "'")
            Return m.Roles.Roles_Renamed(strRoleKey)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal strRoleKey As String) As Links Implements IEntity.Item
        Get
            Return p_Top().Children(strRoleKey)
        End Get
    End Property

    Public ReadOnly Property StaticChapters() As Links Implements IEntity.StaticChapters
        Get
            Return Children("RL_STATICCHAPTER")
        End Get
    End Property

    ''' <summary>
    ''' Reads the child entities and links of the listed roles (a quoted, comma-separated list) and
    ''' hangs the links under their parents.
    ''' </summary>
    Private Sub p_ReadChildren(ByVal strRoleKeys As String)
        Dim refTop As IEntity = p_Top()
        Dim colChildren As New Collection
        Dim colLinks As New Collection
        Dim strRole As String

        If Not m.IsNew AndAlso Len(strRoleKeys) > 0 AndAlso Not Location Is Nothing Then
            x_DisableEvents()
            Dim oRs As System.Data.DataTableReader = Location.ReadChildEntities(refTop, strRoleKeys, m.InitWithBlobData)
            If Not oRs Is Nothing Then
                Dim fMore As Boolean = oRs.Read()
                Do While fMore
                    Dim refChild As IEntity = MACRO_CREATEENTITY(m.DataBase, m.Project, CStr(oRs("EntityType")), mEventManager, False, Nothing, Desktop, Nothing)
                    refChild.BaseEntity.x_DisableEvents()
                    refChild.BaseEntity.x_InitWithBlobData = m.InitWithBlobData
                    Dim strGUID As String = CStr(oRs("EntityGUID"))
                    fMore = refChild.BaseEntity.x_InitFromRecordset(oRs)
                    refChild.BaseEntity.x_InitWithBlobData = False
                    refChild.BaseEntity.x_EnableEvents()
                    If Not colChildren.Contains(strGUID) Then colChildren.Add(refChild, strGUID)
                Loop
                oRs.Close()
            End If

            Dim oLinks As System.Data.Common.DbDataReader = Location.ReadChildLinks(refTop, strRoleKeys)
            If Not oLinks Is Nothing Then
                Do While oLinks.Read()
                    Dim strChildGUID As String = CStr(oLinks("ChildEntityGUID"))
                    If colChildren.Contains(strChildGUID) Then
                        Dim refLink As New Link(mEventManager)
                        refLink.x_InitStep1(CStr(oLinks("LinkGUID")), refTop, colChildren(strChildGUID), oLinks("ParentLinkGUID") & "", CStr(oLinks("RoleType")), CInt(oLinks("SortOrder")))
                        colLinks.Add(New Object() {refLink, oLinks("ParentLinkGUID") & ""}, refLink.Key)
                    End If
                Loop
                oLinks.Close()
            End If

            ' Links are hung in SortOrder, each under its parent link when it has one.
            For Each vEntry As Object In colLinks
                Dim refLink As Link = vEntry(0)
                Dim strParent As String = vEntry(1)
                Dim refParentLink As Link = Nothing
                If Len(strParent) > 0 AndAlso colLinks.Contains(strParent) Then refParentLink = colLinks(strParent)(0)
                refLink.x_InitStep2(refParentLink, True)
                If refParentLink Is Nothing Then
                    m.Roles.AddLink(refLink)
                Else
                    refParentLink.ChildLinks.x_Add(refLink, "")
                End If
                refLink.ChildEntity.BaseEntity.x_RegisterLink(refLink)
            Next
            x_EnableEvents()
        End If

        For Each strRole In Split(Replace(strRoleKeys, "'", ""), ",")
            If Len(Trim(strRole)) > 0 Then m.Roles.RoleInitialized(Trim(strRole)) = True
        Next
    End Sub

    ''' <summary>
    ''' Creates a new child entity for the role and links it under this entity.
    ''' </summary>
    Public Function CreateChild(ByVal strRole As String, Optional ByVal rootEntity As IEntity = Nothing) As Link Implements IEntity.CreateChild
        Dim refTop As IEntity = p_Top()
        If Not MACRO_ACCEPTROLE(refTop, strRole) Then Return Nothing
        Dim refChild As IEntity = MACRO_CREATEROLEENTITY(m.DataBase, m.Project, strRole, mEventManager)
        If refChild Is Nothing Then Return Nothing
        If refChild.Properties("PROP_NAME") Then refChild.Properties.Item("PROP_NAME").Value = refChild.EntityType.RegistryNode.NodeName & " (ny)"
        ' Reading the role first makes sure stored links come before the new one.
        Dim refLinks As Links = Children(strRole)
        Dim refLink As New Link(mEventManager)
        refLink.x_InitStep1(MACRO_CREATEGUID(), IIf(rootEntity Is Nothing, refTop, rootEntity), refChild, "", strRole, refLinks.Count + 1)
        refLink.x_InitStep2(Nothing, False)
        If x_EventsEnabled Then RaiseEvent ChildRoleChanged(strRole)
        Return refLink
    End Function

    ''' <summary>
    ''' Links an existing entity (or the entity behind a link) under this entity, in the first
    ''' role this entity accepts it in. The wrapper may cancel through AddItem.
    ''' </summary>
    Public Function AddChild(ByVal refItem As INode) As Link Implements IEntity.AddChild
        Dim refTop As IEntity = p_Top()
        Dim refChild As IEntity = CType(refItem, IEntity)
        If TypeOf refItem Is Link Then refChild = CType(refItem, Link).ChildEntity
        Dim fCancel As Boolean, fChanged As Boolean
        Dim vItem As Object = refChild
        RaiseEvent AddItem(vItem, refChild.EntityType.Key, fCancel, fChanged)
        If fCancel Then Return Nothing
        For Each refRole As RegistryNode In m.DataBase.RegistryNodes.Item(refChild.EntityType.Key).Values("NROL_ROLEENTITIES")
            If MACRO_ACCEPTROLE(refTop, refRole.Key) Then
                Dim refLinks As Links = Children(refRole.Key)
                Dim refLink As New Link(mEventManager)
                refLink.x_InitStep1(MACRO_CREATEGUID(), refTop, refChild, "", refRole.Key, refLinks.Count + 1)
                refLink.x_InitStep2(Nothing, False)
                If x_EventsEnabled Then RaiseEvent ChildRoleChanged(refRole.Key)
                Return refLink
            End If
        Next
        Return Nothing
    End Function

    Public Function AcceptChild(ByVal refItem As INode) As Boolean Implements IEntity.AcceptChild
        If Not TypeOf refItem Is IEntity Then Return False
        Return MACRO_ACCEPTCHILDENTITY(p_Top(), CType(refItem, IEntity))
    End Function

    ''' <summary>
    ''' Reads a tag for document texts: a property tag (PROP_ may be left out) or one of the
    ''' entity's own fields.
    ''' </summary>
    Public Function LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        strTagKey = UCase(Trim(strTagKey))
        Select Case strTagKey
            Case "NAME" : Return EntityName
            Case "GUID", "ENTITYGUID" : Return m.EntityGUID
            Case "CREATEDBY" : Return CreatedBy
            Case "CREATEDDATE" : Return CreatedDate
            Case "CHANGEDBY" : Return ChangedBy
            Case "CHANGEDDATE" : Return ChangedDate
            Case "GUARANTYSTAMP" : Return GuarantyStamp
        End Select
        If Properties(strTagKey) Then Return m.Properties.item(strTagKey).ValueText
        If Properties("PROP_" & strTagKey) Then Return m.Properties.item("PROP_" & strTagKey).ValueText
        Return "#Felt <" & strTagKey & "> ukendt#"
    End Function

    Public Function GetPropertyText(ByVal PropertyTagCode As String, Optional ByVal ErrorText As String = "") As String Implements IEntity.GetPropertyText
        If Properties(PropertyTagCode) Then Return m.Properties.item(PropertyTagCode).ValueText
        Return ErrorText
    End Function

    Public Function Node() As Node Implements IEntity.Node
        Dim refNode As New Node
        refNode.Init(m.EntityGUID, EntityName, 0, p_Top(), MACRO_PROJECTGUID(m.Project))
        Return refNode
    End Function

    Public Function GetPrintOptions() As Nodes Implements IEntity.GetPrintOptions
        Return New Nodes
    End Function

    Public Function PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object Implements IEntity.PrintEntity
        Return Nothing
    End Function

    ''' <summary>
    ''' Undoes the changes since the entity was last read or saved: its property values and status
    ''' come back, and its links are dropped so they are read again on next use. A new entity has
    ''' nothing read or saved and keeps its values.
    ''' </summary>
    Public Sub Reset_Renamed() Implements IEntity.Reset_Renamed
        If m.IsNew Then Exit Sub
        If Not m.SavedValues Is Nothing Then
            For Each vSaved As Object In m.SavedValues
                If m.Properties(vSaved(0)) Then m.Properties.item(vSaved(0)).x_RestoreValue(vSaved(1))
            Next
            m.StatusTypeKey = m.SavedStatusTypeKey
            m.StatusType = Nothing
            m.Name = m.SavedName
        End If
        m.Roles.Reset_Renamed()
        m.DeletedLinks.x_Clear()
        m.LinksDirty = False
        m.IsDirty = False
    End Sub

    ''' <summary>
    ''' Keeps the values as read or saved, for Reset_Renamed.
    ''' </summary>
    Private Sub p_KeepSavedValues()
        m.SavedValues = New Collection
        For Each refProperty As Property_Renamed In m.Properties
            m.SavedValues.Add(New Object() {refProperty.Key, refProperty.x_RawValue})
        Next
        m.SavedStatusTypeKey = m.StatusTypeKey
        m.SavedName = m.Name
    End Sub

    Public Function BaseEntity() As Entity Implements IEntity.BaseEntity
        Return Me
    End Function

#End Region

#Region "Save, delete, clone"

    ''' <summary>
    ''' A child is saved with its root. A root is sent to the data layer as one package (see
    ''' x_BuildPackage) and then marked clean.
    ''' </summary>
    Public Function Save() As Boolean Implements IEntity.Save
        If Not m.IsRoot Then
            For Each refLink As Link In m.ParentLinks
                If Not refLink.RootEntity Is Nothing Then Return refLink.RootEntity.Save()
            Next
            Return False
        End If
        Return p_Save(False)
    End Function

    Friend Function x_FullSave() As Boolean
        Return p_Save(True)
    End Function

    Private Function p_Save(ByVal fFullSave As Boolean) As Boolean
        Dim refTop As IEntity = p_Top()
        Dim dwBytes As Integer
        Dim vData As Object = x_BuildPackage(dwBytes, fFullSave)
        Dim refProject As Project = m.Project
        ' A folder is saved in the project it lies in (m.Project); only a project is its own.
        If TypeOf refTop Is Project AndAlso Not TypeOf refTop Is Folder Then refProject = CType(refTop, Project)
        ' The root's own data goes with the package, so the data layer indexes the saved texts under it.
        Dim rootDocData As New IndexDocData(MACRO_PROJECTGUID(refProject), m.EntityGUID, m.EntityTypeKey, vData(1)(3), EntityName, EntityDescription, CreatedBy, CreatedDate, ChangedBy, ChangedDate, GuarantyStamp, m.EntityTypeKey, m.EntityGUID, "", If(refProject Is Nothing, "", refProject.ProjectName))
        Dim dtChanged As Date = m.DataBase.x_SaveRootEntity(refProject, vData, fFullSave, rootDocData)
        x_AcceptSaved(dtChanged)
        ' The lists showing the entity draw its name anew.
        If Not Desktop Is Nothing Then Desktop.RedrawItem_Renamed(refTop, False, True, True, True, False, "")
        Return True
    End Function

    ''' <summary>
    ''' The package the data layer's SaveRootEntity takes, 1-based like the property and link
    ''' records: (1) header: EntityGUID, EntityType, StatusType, IsNew, EntityName;
    ''' (2) Properties.x_BuildVariantArray (DBNull when none); (3) the link records of this
    ''' entity's links (Links.x_BuildVariantArray, DBNull when none); (4) GUIDs of deleted links;
    ''' (5) the packages of the changed child entities (DBNull when none).
    ''' </summary>
    Friend Function x_BuildPackage(ByRef dwByteCount As Integer, Optional ByVal fAll As Boolean = False) As Object
        Dim vPackage(5) As Object
        Dim vHeader(5) As Object
        vHeader(1) = m.EntityGUID
        vHeader(2) = m.EntityTypeKey
        vHeader(3) = IIf(StatusType Is Nothing, m.StatusTypeKey, MACRO_NODEKEY(StatusType))
        vHeader(4) = m.IsNew
        vHeader(5) = EntityName
        vPackage(1) = vHeader
        vPackage(2) = Properties.x_BuildVariantArray(dwByteCount)

        Dim refLinks As New Links(mEventManager)
        Dim colChildren As New Collection
        For Each refLink As Link In p_AllLoadedLinks()
            If fAll Or refLink.IsDirty Then refLinks.x_Add(refLink, "")
            Dim refChild As IEntity = refLink.ChildEntity
            If Not refChild.IsRoot AndAlso (fAll Or refChild.IsDirty Or refChild.IsNew) AndAlso Not colChildren.Contains(refChild.EntityGUID) Then
                colChildren.Add(refChild.BaseEntity.x_BuildPackage(dwByteCount, fAll), refChild.EntityGUID)
            End If
        Next
        vPackage(3) = refLinks.x_BuildVariantArray(dwByteCount)
        vPackage(4) = m.DeletedLinks.x_BuildDeletedVariantArray(dwByteCount, mEventManager)
        If colChildren.Count = 0 Then
            vPackage(5) = DBNull.Value
        Else
            Dim vChildren(colChildren.Count) As Object
            For i As Integer = 1 To colChildren.Count
                vChildren(i) = colChildren(i)
            Next
            vPackage(5) = vChildren
        End If
        Return vPackage
    End Function

    Private Function p_AllLoadedLinks() As Links
        Dim refAll As New Links(mEventManager)
        For Each refLink As Link In m.Roles.AllLinks
            p_AddTree(refAll, refLink)
        Next
        Return refAll
    End Function

    Private Sub p_AddTree(ByVal refAll As Links, ByVal refLink As Link)
        refAll.x_Add(refLink, "")
        For Each refSub As Link In refLink.ChildLinks
            p_AddTree(refAll, refSub)
        Next
    End Sub

    Friend Sub x_AcceptSaved(ByVal dtChanged As Date)
        For Each refProperty As Property_Renamed In m.Properties
            refProperty.x_SetDirty(False)
        Next
        For Each refLink As Link In p_AllLoadedLinks()
            refLink.x_SetDirty(False)
            If Not refLink.ChildEntity.IsRoot Then refLink.ChildEntity.BaseEntity.x_AcceptSaved(dtChanged)
        Next
        m.DeletedLinks.x_Clear()
        If m.IsNew Then m.CreatedDate = CStr(dtChanged)
        m.IsNew = False
        m.IsDirty = False
        m.LinksDirty = False
        m.ChangedDate = CStr(dtChanged)
        p_KeepSavedValues()
    End Sub

    ''' <summary>
    ''' Deletes the entity in storage (a second delete of a deleted entity removes it for good)
    ''' and the links that hold it.
    ''' </summary>
    Public Function Delete() As Object Implements IEntity.Delete
        Dim refTop As IEntity = p_Top()
        Dim fResult As Boolean = True
        Dim fInTrash As Boolean = (m.StatusTypeKey = "STATUS_DELETED")
        If Not m.IsNew AndAlso Not Location Is Nothing Then fResult = Location.DeleteEntity(refTop)
        ' The first delete puts a root in the trash (its status), the second removes it from the lists.
        If fResult AndAlso m.IsRoot AndAlso Not m.IsNew AndAlso Not m.Project Is Nothing AndAlso Not TypeOf refTop Is Project Then
            If fInTrash Then
                CType(m.Project, _IQueryObject).EntityDeleted(refTop)
            Else
                SetStatusTypeRaw = m.DataBase.RegistryNodes("STATUS_DELETED")
                If Not Desktop Is Nothing Then Desktop.RedrawItem_Renamed(refTop, False, True, True, True, False, "")
            End If
        End If
        Dim colLinks As New Collection
        For Each refLink As Link In m.ParentLinks
            colLinks.Add(refLink)
        Next
        For Each refLink As Link In colLinks
            refLink.Delete()
        Next
        If Not Desktop Is Nothing Then Desktop.x_EntityDeleted(refTop)
        Return fResult
    End Function

    Public Function Clone(ByRef DestProject As Project) As Clone Implements IEntity.Clone
        Dim refClone As New Clone(mEventManager)
        refClone.Initialize(p_Top(), DestProject, False)
        Return refClone
    End Function

    Public Function Duplicate() As IEntity Implements IEntity.Duplicate
        Dim refClone As Clone = p_Top().Clone(m.Project)
        Return refClone.ClonedEntity
    End Function

    Public Function MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = Nothing, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity Implements IEntity.MakeRevision
        Dim refRevision As New Revision(mEventManager)
        refRevision.Initialize(p_Top(), m.Project, revisionName, revisionDate, refSegmentEntityKeys)
        ' The revision is stored at once, in the revision status: the revision list reads it from
        ' the database, the project's lists (drafts and finished ones) leave it out.
        refRevision.ClonedEntity.SetStatusTypeRaw = m.DataBase.RegistryNodes("STATUS_REVISION")
        refRevision.ClonedEntity.Save()
        Return refRevision.ClonedEntity
    End Function

#End Region

#Region "INode"

    Public ReadOnly Property SecondaryKey() As String Implements INode.SecondaryKey
        Get
            Return MACRO_PROJECTGUID(m.Project)
        End Get
    End Property

    Public ReadOnly Property Name(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            Return EntityName
        End Get
    End Property

    ''' <summary>
    ''' Properties: a double-click opens the entity's form, as for the desktop and a report.
    ''' </summary>
    Public ReadOnly Property DefaultAction() As Integer Implements INode.DefaultAction
        Get
            Return Enums.enmVelvotroFunctions.lfProperties
        End Get
    End Property

    Public ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
            Return Children(strRole)
        End Get
    End Property

    ''' <summary>
    ''' Answers bsEnabled (with bsChecked for a toggle that is on) for a function the entity offers
    ''' in its present state, and bsNoChange for one it does not: the callers test for exactly
    ''' bsEnabled or for any answer at all. Saving and changing need the user's write access.
    ''' </summary>
    Public Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality
        Dim fWrite As Boolean = p_WriteAccess()
        Dim fDeleted As Boolean = (m.StatusTypeKey = "STATUS_DELETED")
        Dim fOn As Boolean
        Select Case dwActionCode
            Case Enums.enmVelvotroFunctions.lfSave
                fOn = fWrite
            Case Enums.enmVelvotroFunctions.lfOpen, Enums.enmVelvotroFunctions.lfProperties, Enums.enmVelvotroFunctions.lfPrint
                fOn = True
            Case Enums.enmVelvotroFunctions.lfShowPreview
                ' As the toolbar's print (GUI.CanPrint): a project or a database is not printed.
                fOn = Not TypeOf p_Top() Is Project AndAlso Not TypeOf p_Top() Is Database
            Case Enums.enmVelvotroFunctions.lfCopy
                fOn = Not m.IsNew
            Case Enums.enmVelvotroFunctions.lfPaste
                fOn = fWrite AndAlso Not Desktop.ClipboardData.IsEmpty
            Case Enums.enmVelvotroFunctions.lfDelete
                fOn = fWrite AndAlso Not (m.IsNew And m.IsRoot)
            Case Enums.enmVelvotroFunctions.lfDuplicate
                fOn = fWrite AndAlso m.IsRoot AndAlso Not m.IsNew AndAlso Not fDeleted
            Case Enums.enmVelvotroFunctions.lfCopyToTarget
                fOn = m.IsRoot AndAlso Not m.IsNew AndAlso Not fDeleted
            Case Enums.enmVelvotroFunctions.lfUndelete
                fOn = fWrite AndAlso fDeleted
            Case Enums.enmVelvotroFunctions.lfToggleMark, Enums.enmVelvotroFunctions.lfToggleMarks
                fOn = fWrite AndAlso Not m.IsNew AndAlso Not fDeleted
                If fOn AndAlso m.StatusTypeKey = "STATUS_OK" Then Return NodeLib.Enums.enmButtonStatus.bsEnabled Or NodeLib.Enums.enmButtonStatus.bsChecked
            Case Enums.enmVelvotroFunctions.lfToggleMarkAutoNum
                fOn = fWrite AndAlso (m.EntityTypeKey = "ET_CHAPTER" Or m.EntityTypeKey = "ET_STATICCHAPTER")
                If fOn AndAlso AutoNumbered Then Return NodeLib.Enums.enmButtonStatus.bsEnabled Or NodeLib.Enums.enmButtonStatus.bsChecked
            Case Enums.enmVelvotroFunctions.lfDeleteLink
                fOn = m.EditMode
            Case Enums.enmVelvotroFunctions.lfShowRevisions
                ' Revisions are made of the types that carry the revision flags.
                fOn = m.IsRoot AndAlso Not m.IsNew AndAlso Not EntityType Is Nothing AndAlso EntityType.PropertyTypes.Contains("PROP_GLOBALLYREVIDED")
            Case Enums.enmVelvotroFunctions.lfMarkForRevision
                fOn = fWrite AndAlso Not m.IsRoot AndAlso Not p_MarkedForRevision()
            Case Enums.enmVelvotroFunctions.lfUnMarkForRevision
                fOn = fWrite AndAlso Not m.IsRoot AndAlso p_MarkedForRevision()
            Case Enums.enmVelvotroFunctions.lfReviseMarked, Enums.enmVelvotroFunctions.lfReviseDescription
                fOn = Not m.IsRoot AndAlso Not m.IsNew
            Case Enums.enmVelvotroFunctions.lfImportDatabase
                fOn = TypeOf p_Top() Is Database AndAlso m.DataBase.Connected AndAlso m.DataBase.UserSecurityLevel = 2
        End Select
        If fOn Then Return NodeLib.Enums.enmButtonStatus.bsEnabled
        Return NodeLib.Enums.enmButtonStatus.bsNoChange
    End Function

    ''' <summary>
    ''' The mark for revision, which the wrapper keeps (IEntityBase.MarkedForRevision): the child
    ''' of the link that holds this entity.
    ''' </summary>
    Private Function p_MarkedForRevision() As Boolean
        For Each refLink As Link In m.ParentLinks
            Return refLink.ChildEntity.MarkedForRevision
        Next
        Return p_Top().MarkedForRevision
    End Function

    ''' <summary>
    ''' Whether the user may change the entity: the project's write access (a project answers for
    ''' itself; a new one is made by a database user), else, for the database's own entities, a
    ''' connected user of the database.
    ''' </summary>
    Private Function p_WriteAccess() As Boolean
        Dim refTop As IEntity = p_Top()
        Dim refProject As Project = m.Project
        If TypeOf refTop Is Project AndAlso Not TypeOf refTop Is Folder Then refProject = CType(refTop, Project)
        If Not refProject Is Nothing AndAlso Not (m.IsNew And refProject Is refTop) Then Return refProject.WriteAccess
        If m.DataBase Is Nothing OrElse Not m.DataBase.Connected Then Return False
        Return m.DataBase.UserSecurityLevel > 0
    End Function

#End Region

End Class
