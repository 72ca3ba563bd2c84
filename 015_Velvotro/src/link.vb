' Places an entity (the child) in a tree under a root entity, either directly in one of the root's
' role collections or beneath another Link, and stores where it sits: role type, sort order,
' parent link and GUIDs. Most IEntity members forward to the child, while edit mode, preview mode
' and child acceptance defer to the root, so a link can stand in the tree wherever an entity is
' expected. Construction takes two steps: x_InitStep1 sets identity and position, then x_InitStep2
' sets the parent link and saved state and calls x_EnsureAddedToParent. That call inserts the link
' into the parent collection, registers it with the child's base entity and marks the root's links
' dirty. Moves and deletes undo those registrations, renumber the parent collection and ask the
' root's desktop to redraw when events are enabled.
Imports NodeLib

' *** קישורים בין ישויות ***
<System.Runtime.InteropServices.ProgId("Link_NET.Link")>
Partial Public Class Link
    Implements IEntity, INode

    ''' <summary>
    ''' All per-link state lives in this one structure held in field m, so p_DestroyReferences can
    ''' clear the object references while flags such as IsDeleted stay readable afterwards.
    ''' </summary>
    Private Structure udtLink2
        Public LinkGUID As String
        Public ParentLink As Link
        Public Child As IEntity
        Public Root As IEntity
        Public RoleType As String
        Public SortOrder As Integer
        Public IsDeleted As Boolean
        Public IsSaved As Boolean
        Public IsDirty As Boolean
        Public IsAddedToParent As Boolean
        ''' <summary>
        ''' Only consulted by the ParentLinkGUID property when ParentLink is Nothing; x_InitStep2
        ''' resets it to "".
        ''' </summary>
        Public ParentLinkGUID As String
        ''' <summary>
        ''' Created empty in the constructor; CreateLinkWrapper replaces it with the child entity's
        ''' "ALL" collection, so that wrapper shares its children with the entity.
        ''' </summary>
        Public ChildLinks As Links
        Public Initialized As Boolean
        Public Expanded As Boolean
        Public DisplaysOpenInNewPanel As Boolean
        ''' <summary>
        ''' Set True by the constructor and False only by CreateLinkWrapper; x_VariantData writes a
        ''' parent GUID only when the parent link is persistent.
        ''' </summary>
        Public Persistent As Boolean ' Virtual links are non persistent
    End Structure

    Private m As udtLink2
    ''' <summary>
    ''' Passed on to the ChildLinks collection and to links created by AddChild and CreateChild, so
    ''' a subtree shares one event manager.
    ''' </summary>
    Private mEventManager As EventManager
    Protected mMarkedForRevision As Boolean

    '============================================
    '=== IENTITY::RULESET
    '============================================

    Public ReadOnly Property HasRevisions() As Boolean Implements IEntity.HasRevisions
        Get
            ' Links never report revisions; the result is fixed at False.
            Dim result As Boolean = False

            Return result
        End Get
    End Property

    ''' <summary>
    ''' The assigned value is discarded.
    ''' </summary>
    Protected WriteOnly Property SetRevisionStatus() As String Implements IEntity.SetRevisionStatus
        Set(ByVal value As String)
        End Set
    End Property

    '============================================
    '=== AUTOTEXT
    '============================================

    Public ReadOnly Property AutoTextOptions() As INodes
        Get
            ' Menu order is fixed: the NIL entry first, then DESC_CONTENT, then two building-part
            ' entries only when the root is a Work; a Document root gets no extra entries.
            Dim result As INodes
            Dim mnuData As New NodeLib.Nodes()
            Dim nodTemp As NodeLib.Node

            ' Null option:
            nodTemp = New NodeLib.Node()
            nodTemp.Init("NIL", "(ingen autotekst)", 0, "NIL", Nothing)
            mnuData.Add(nodTemp)

            ' DataBase is reached through m.Root, so this property needs the link initialised with
            ' a root.
            Dim registry As RegistryNodes = DataBase.RegistryNodes
            mnuData.Add(registry("DESC_CONTENT"))
            If TypeOf RootEntity Is Work Then
                mnuData.Add(registry("DESC_BUILDINGPART"))
                mnuData.Add(registry("DESC_BP_LIST"))
            ElseIf TypeOf RootEntity Is Document Then
            End If
            registry = Nothing
            result = mnuData

            Return result
        End Get
    End Property

    '====================================
    '=== IENTITY INTERFACE METHODS
    '====================================

    Private Property IEntity_AttachedToWorkDescription() As Boolean Implements IEntity.AttachedToWorkDescription
        Get
            ' Fixed at False and its setter discards the value, as does
            ' AttachedWorkDescriptionName with "".
            Dim result As Boolean = False

            Return result
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Private Property IEntity_AttachedWorkDescriptionName() As String Implements IEntity.AttachedWorkDescriptionName
        Get
            Dim result As String = ""

            Return result
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ' 4 - ENTITY PROPERTIES

    Public ReadOnly Property AddedToParent() As Boolean
        Get
            ' True once x_EnsureAddedToParent has inserted the link, or from the start when
            ' x_InitStep2 receives fIsSaved True.
            Return m.IsAddedToParent
        End Get
    End Property

    Public Property Expanded() As Boolean
        Get
            Return m.Expanded
        End Get
        Set(ByVal value As Boolean)
            m.Expanded = value
        End Set
    End Property

    ''' <summary>
    ''' Resolves the collection this link sits in: a top-level link lives in the root's role
    ''' collection named by RoleType, a nested link in its parent link's ChildLinks. It returns
    ''' Nothing without a root, for example after p_DestroyReferences.
    ''' </summary>
    Private ReadOnly Property ParentLinks() As Links
        Get
            If (m.Root Is Nothing) Then
                Return Nothing
            ElseIf (m.ParentLink Is Nothing) Then
                Return m.Root(m.RoleType)
            Else
                Return m.ParentLink.ChildLinks
            End If
        End Get
    End Property

    Public Property SortOrder() As Integer
        Get
            Return m.SortOrder
        End Get
        Set(ByVal value As Integer)
            ' Only a real change marks the link dirty; setting 3 when the order is already 3
            ' leaves IsDirty untouched.
            If m.SortOrder <> value Then
                m.SortOrder = value
                m.IsDirty = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Key and LinkGUID return the same value; Key is what x_Remove uses to take the link out of
    ''' its parent collection.
    ''' </summary>
    Public ReadOnly Property Key() As String
        Get
            Return m.LinkGUID
        End Get
    End Property

    Public ReadOnly Property LinkGUID() As String
        Get
            Return m.LinkGUID
        End Get
    End Property

    Public ReadOnly Property ParentLinkGUID() As String
        Get
            ' With a parent object attached its GUID wins; otherwise the stored value is returned,
            ' which is "" after x_InitStep2.
            If m.ParentLink Is Nothing Then
                Return m.ParentLinkGUID
            Else
                Return m.ParentLink.LinkGUID
            End If
        End Get
    End Property

    Public ReadOnly Property ParentLink() As Link
        Get
            Return m.ParentLink
        End Get
    End Property

    ''' <summary>
    ''' DataBase, Project and Folder read through the root, whereas the IEntity versions below read
    ''' through the child; the two differ when a child component has its own root.
    ''' </summary>
    Public ReadOnly Property DataBase() As Database
        Get
            Return m.Root.DataBase
        End Get
    End Property

    Public ReadOnly Property Project() As Project
        Get
            Return m.Root.Project
        End Get
    End Property

    Public ReadOnly Property Folder() As Project
        Get
            Return m.Root.Folder
        End Get
    End Property

    Public ReadOnly Property RootEntity() As IEntity
        Get
            Return m.Root
        End Get
    End Property

    Public ReadOnly Property ChildEntity() As IEntity
        Get
            Return m.Child
        End Get
    End Property

    Public ReadOnly Property RoleType() As String
        Get
            MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::RoleType")
            Return m.RoleType
        End Get
    End Property

    Public ReadOnly Property IsDirty() As Boolean
        Get
            MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::IsDirty")
            ' A link counts as dirty when flagged, never saved, or deleted, so a new unsaved link
            ' reports dirty even with m.IsDirty False.
            Return m.IsDirty Or Not m.IsSaved Or m.IsDeleted
        End Get
    End Property

    Public ReadOnly Property IsSaved() As Boolean
        Get
            Return m.IsSaved
        End Get
    End Property

    Public ReadOnly Property IsDeleted() As Boolean
        Get
            MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::IsDeleted")
            Return m.IsDeleted
        End Get
    End Property

    Public ReadOnly Property IsBuildingPartLink() As Boolean
        Get
            Dim result As Boolean
            ' The AndAlso chain short-circuits, so the cast to RegistryNode only runs after the
            ' value is known to be a non-null RegistryNode; the result is True only for the key
            ' DESC_BUILDINGPART.
            If (Me IsNot Nothing) AndAlso (ChildEntity IsNot Nothing) _
                AndAlso ChildEntity.Properties("PROP_USERDESCRIPTIONTYPE") _
                AndAlso ChildEntity.Properties.Item("PROP_USERDESCRIPTIONTYPE").Value IsNot Nothing _
                AndAlso TypeOf ChildEntity.Properties.Item("PROP_USERDESCRIPTIONTYPE").Value Is RegistryNode _
                AndAlso CType(ChildEntity.Properties.Item("PROP_USERDESCRIPTIONTYPE").Value, RegistryNode).Key = "DESC_BUILDINGPART" Then
                result = True
            Else
                result = False
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ChildLinks() As Links
        Get
            Return m.ChildLinks
        End Get
    End Property

    ''' <summary>
    ''' Walks up the parent links until one whose child's exact runtime type (GetType Is, not a
    ''' subclass test) equals allowedParent; reaching a top-level link returns the root. Example: C
    ''' under B under A, B's child a Work: C(GetType(Work)) returns B's child.
    ''' </summary>
    Default Public ReadOnly Property RootParent(ByVal allowedParent As System.Type) As IEntity
        Get
            If m.ParentLink IsNot Nothing AndAlso m.ParentLink.ChildEntity.GetType() Is allowedParent Then
                Return m.ParentLink.ChildEntity
            ElseIf m.ParentLink Is Nothing Then
                Return m.Root
            Else
                Return m.ParentLink(allowedParent)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The root for a top-level link, else the parent link; this is the item the desktop is asked
    ''' to redraw after inserts, moves and deletes.
    ''' </summary>
    Public ReadOnly Property Parent() As INode
        Get
            If (m.ParentLink Is Nothing) Then
                Return m.Root
            Else
                Return m.ParentLink
            End If
        End Get
    End Property

    ''' <summary>
    ''' One-shot flag: QueryFunctionality reads it for action 51 and clears it, so it must be set
    ''' again before each query.
    ''' </summary>
    Public Property DisplaysOpenInNewPanelContextMenuItem() As Boolean
        Get
            Return m.DisplaysOpenInNewPanel
        End Get
        Set(ByVal value As Boolean)
            m.DisplaysOpenInNewPanel = value
        End Set
    End Property

    ' Send default action, as it depends on child entity
    Private ReadOnly Property INode_DefaultAction() As Integer Implements INode.DefaultAction
        Get
            Return MACRO_INODE(m.Child).DefaultAction
        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements INode.Key
        Get
            Return Key
        End Get
    End Property

    Private ReadOnly Property INode_SecondaryKey() As String Implements INode.SecondaryKey
        Get
            ' The project comes through the root, not the child.
            Return Me.Project.ProjectGUID
        End Get
    End Property

    ''' <summary>
    ''' The role argument is ignored; all child links are returned.
    ''' </summary>
    Private ReadOnly Property INode_Item(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
            Return m.ChildLinks
        End Get
    End Property

    ' 3 - ENTITY SYSTEM DATA
    '=== STATIC CHAPTER LINKS
    Private ReadOnly Property IEntity_StaticChapters() As Links Implements IEntity.StaticChapters
        Get
            Return m.Child.StaticChapters
        End Get
    End Property

    Private ReadOnly Property IEntity_HasExternalReference() As Boolean Implements IEntity.HasExternalReference
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property IEntity_ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Return m.Child.ChangedBy
        End Get
    End Property

    Private ReadOnly Property IEntity_ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Return m.Child.ChangedDate
        End Get
    End Property

    '=== ROLES
    Private ReadOnly Property IEntity_Roles(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            ' The role key is passed to the child entity's default indexer, so roles are those of
            ' the child, not of this link.
            Return m.Child(strRoleKey)
        End Get
    End Property

    Private ReadOnly Property IEntity_CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Return m.Child.CreatedBy
        End Get
    End Property

    Private ReadOnly Property IEntity_CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Return m.Child.CreatedDate
        End Get
    End Property

    Private ReadOnly Property IEntity_DataBase() As Database Implements IEntity.DataBase
        Get
            Return m.Child.DataBase
        End Get
    End Property

    '=== DESKTOP
    Private ReadOnly Property IEntity_Desktop() As Desktop Implements IEntity.Desktop
        Get
            Return m.Child.Desktop
        End Get
    End Property

    '=== EDIT MODE
    Private Property IEntity_EditMode() As Boolean Implements IEntity.EditMode
        Get
            ' A root child keeps its own edit mode; any other child follows the root's edit mode.
            Dim result As Boolean

            If m.Child.IsRoot Then
                result = m.Child.EditMode
            Else
                result = m.Root.EditMode
            End If

            Return result
        End Get
        Set(ByVal value As Boolean)
            ' For a non-root child, only leaving edit mode on a link that was never added to its
            ' parent has an effect, and that effect is deletion; setting True is ignored.
            If m.Child.IsRoot Then
                m.Child.EditMode = value
            ElseIf Not value AndAlso Not m.IsAddedToParent Then
                ' We are trying to close a read-only hence to delete the link and its child
                Delete()
            End If
        End Set
    End Property

    Private ReadOnly Property IEntity_EntityDescription() As String Implements IEntity.EntityDescription
        Get
            Return m.Child.EntityDescription
        End Get
    End Property

    Private ReadOnly Property IEntity_EntityGUID() As String Implements IEntity.EntityGUID
        Get
            Return m.Child.EntityGUID
        End Get
    End Property

    Private Property IEntity_EntityName() As String Implements IEntity.EntityName
        Get
            Return m.Child.EntityName
        End Get
        Set(ByVal value As String)
            ' Renaming through a link is refused; the name must be changed on the child entity.
            Throw New Exception()
        End Set
    End Property

    Private ReadOnly Property IEntity_EntityType() As EntityType Implements IEntity.EntityType
        Get
            Return m.Child.EntityType
        End Get
    End Property

    Private ReadOnly Property IEntity_GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            Return m.Child.GuarantyStamp
        End Get
    End Property

    Private ReadOnly Property IEntity_IsDirty() As Boolean Implements IEntity.IsDirty
        Get
            Return m.Child.IsDirty
        End Get
    End Property

    Private ReadOnly Property IEntity_IsNew() As Boolean Implements IEntity.IsNew
        Get
            Return m.Child.IsNew
        End Get
    End Property

    Private Property IEntity_AutoNumbered() As Boolean Implements IEntity.AutoNumbered
        Get
            Return m.Child.AutoNumbered
        End Get
        Set(ByVal value As Boolean)
            m.Child.AutoNumbered = value
        End Set
    End Property

    Private ReadOnly Property IEntity_IsRoot() As Boolean Implements IEntity.IsRoot
        Get
            Return m.Child.IsRoot
        End Get
    End Property

    Private ReadOnly Property IEntity_Key() As String Implements IEntity.Key
        Get
            Return m.Child.Key
        End Get
    End Property

    '=== LOCATION
    Private ReadOnly Property IEntity_Location() As Location Implements IEntity.Location
        Get
            Return m.Child.Location
        End Get
    End Property

    '=== PREVIEWMODE
    Private Property IEntity_PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            ' Preview mode belongs to the root, so setting it through any link changes it for the
            ' whole tree.
            Return m.Root.PreviewMode
        End Get
        Set(ByVal value As Boolean)
            m.Root.PreviewMode = value
        End Set
    End Property

    Private ReadOnly Property IEntity_Project() As Project Implements IEntity.Project
        Get
            Return m.Child.Project
        End Get
    End Property

    Private ReadOnly Property IEntity_Folder() As Project Implements IEntity.Folder
        Get
            Return m.Child.Folder
        End Get
    End Property

    Private ReadOnly Property IEntity_Properties() As Properties Implements IEntity.Properties
        Get
            ' Returns an empty collection instead of Nothing when no child is set, for example
            ' after p_DestroyReferences.
            If m.Child Is Nothing Then
                Return New Properties()
            Else
                Return m.Child.Properties
            End If
        End Get
    End Property

    Private Property IEntity_StatusType() As RegistryNode Implements IEntity.StatusType
        Get
            Return m.Child.StatusType
        End Get
        Set(ByVal value As RegistryNode)
            m.Child.StatusType = value
        End Set
    End Property

    Private WriteOnly Property IEntity_SetStatusTypeRaw() As RegistryNode Implements IEntity.SetStatusTypeRaw
        Set(ByVal value As RegistryNode)
            m.Child.SetStatusTypeRaw = value
        End Set
    End Property

    '=== PROPERTIES
    Private Function IEntity_GetPropertyText(ByVal PropertyTagCode As String, Optional ByVal ErrorText As String = "") As String Implements IEntity.GetPropertyText
        Return m.Child.GetPropertyText(PropertyTagCode, ErrorText)
    End Function

    Protected Function Entity_GetPrintOptions() As NodeLib.Nodes Implements IEntity.GetPrintOptions
        Dim result As NodeLib.Nodes = Nothing
        ' Without a child the result stays Nothing.
        If m.Child Is Nothing Then
        Else
            result = m.Child.GetPrintOptions()
        End If
        Return result
    End Function

    Protected Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object Implements IEntity.PrintEntity
        Return m.Child.PrintEntity(refEntityDocument, dwPrintOptions, revisionId)
    End Function

    Public Function CanMoveUp() As Boolean
        MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::CanMoveUp")

        ' Sort orders start at 1, so only positions above 1 can move up.
        Return (m.SortOrder > 1)
    End Function

    Public Function CanMoveDown() As Boolean
        MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::CanMoveDown")

        ' Example: with 3 siblings, sort order 3 cannot move down; without a parent collection the
        ' answer is False.
        Return ((ParentLinks IsNot Nothing) AndAlso (m.SortOrder < ParentLinks.Count))
    End Function

    Public Function CanMoveToParent() As Boolean
        ' Needs a grandparent link, the target used by the parameterless MoveToParent; a top-level
        ' link, or one directly under a top-level link, cannot move up a level.
        Return ((m.ParentLink IsNot Nothing) AndAlso (m.ParentLink.ParentLink IsNot Nothing))
    End Function

    ' Move this link down in the links list
    Public Function MoveDown() As Boolean
        MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::MoveDown")

        If CanMoveDown() Then
            ' The link and the root's links are marked dirty only when the collection reports that
            ' the swap happened, so the next save writes the new order.
            If ParentLinks.x_MoveDown(Me) Then
                m.IsDirty = True
                m.Root.BaseEntity().x_SetLinksDirty()
            End If
        End If

        Return False
    End Function

    ' Move this link up the links list
    Public Function MoveUp() As Boolean
        MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::MoveUp")

        If CanMoveUp() Then
            ' Same pattern as MoveDown, moving one position toward sort order 1.
            If ParentLinks.x_MoveUp(Me) Then
                m.IsDirty = True
                m.Root.BaseEntity().x_SetLinksDirty()
            End If
        End If

        Return False
    End Function

    Public Function MoveToParent() As Boolean
        MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::MoveToParent()")

        Dim result As Boolean
        If CanMoveToParent() Then
            ' Example: in A > B > C, moving C targets A, making C a sibling of B.
            result = MoveToParent(m.ParentLink.ParentLink)
        Else
            result = False
        End If
        Return result
    End Function

    Public Function MoveToParent(ByVal targetLink As Link) As Boolean
        MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::MoveToParent(ByVal link As Velvotro.Link)")

        If Not (CanMoveToParent(targetLink)) Then
            Return False
        End If

        ' Detaching only applies to a link that is in a collection; when the old parent's child is
        ' a work description, the link is also deleted from that entity's roles.
        If m.IsAddedToParent Then
            If (ParentLink IsNot Nothing) Then
                If ParentLink.ChildEntity.BaseEntity().EntityType.Key = "ET_WORKDESCR" Then
                    ParentLink.ChildEntity.BaseEntity().x_Roles.DeleteLink(Me)
                End If
            End If

            ' REMOVE LINK ON THIS LEVEL:
            ParentLinks.x_Remove(Key)
            ' Renumbers the remaining siblings so their sort orders close the gap left by this
            ' link.
            ParentLinks.FixSortOrder()
        End If

        ' The old parent is redrawn here, before m.ParentLink changes and Parent starts returning
        ' the new one.
        If m.IsAddedToParent And m.Root.BaseEntity().x_EventsEnabled Then
            m.Root.Desktop.RedrawItem_Renamed(Parent, False, False, False, False, True, RoleType)
        End If

        ' ********************************************************
        ' *** OVERFØR LINK TIL NY FORÆLDRE
        m.ParentLink = targetLink

        ' Nothing makes the link top-level, placed in the root's role collection with an empty
        ' parent GUID.
        If targetLink Is Nothing Then
            m.ParentLinkGUID = ""
        Else
            m.ParentLinkGUID = targetLink.LinkGUID
        End If

        ' Clearing the flag makes x_EnsureAddedToParent insert the link again; sort order 0 is a
        ' placeholder until FixSortOrder renumbers the new collection.
        m.IsAddedToParent = False
        m.SortOrder = 0

        ' Unregistering first keeps the child's registration single, since x_EnsureAddedToParent
        ' registers the link again.
        m.Child.BaseEntity().x_UnRegisterLink(Me)

        ' EnsureAddedToParent:
        m.IsSaved = False
        ' With IsSaved False, re-insertion marks the root's links dirty and IsDirty reports True
        ' until the next save accepts the link.
        x_EnsureAddedToParent()

        If ParentLinks IsNot Nothing Then
            ParentLinks.FixSortOrder()
        End If

        ' Second redraw, now for the new parent.
        If m.IsAddedToParent And m.Root.BaseEntity().x_EventsEnabled Then
            m.Root.Desktop.RedrawItem_Renamed(Parent, False, False, False, False, True, RoleType)
        End If

        Return True
    End Function

    Public Sub Delete()
        MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::Delete")

        ' Repeated calls return here, so a link is never recorded or removed twice.
        If m.IsDeleted Then
            Return
        End If

        ' slet subniveauer
        For Each entity As Link In ChildLinks
            ' Children are deleted depth-first before this link is flagged, so each sub-link
            ' records and unregisters itself.
            entity.Delete()
        Next

        m.IsDeleted = True

        ' Only links already in storage are handed to the root for deletion there; unsaved links
        ' simply disappear.
        If m.IsSaved Then
            m.Root.BaseEntity().x_AddDeletedLink(Me)
        End If

        If m.IsAddedToParent Then
            ' Taken out of its collection by key, the remaining siblings are renumbered and the
            ' root's links marked dirty.
            ParentLinks.x_Remove(Key)
            ParentLinks.FixSortOrder()

            m.Root.BaseEntity().x_SetLinksDirty()
        End If

        ' The child entity is told this link no longer refers to it.
        m.Child.BaseEntity().x_UnRegisterLink(Me)

        ' Reset the entity:
        ' This is to ensure that any event of entity changed will be reported
        m.Child.Reset_Renamed()

        ' Parent and RoleType still need m.Root and m.ParentLink here, which is why this redraw
        ' comes before references are destroyed.
        If m.IsAddedToParent Then
            If m.Root.BaseEntity().x_EventsEnabled Then
                m.Root.Desktop.RedrawItem_Renamed(Parent, False, False, False, False, True, RoleType)
            End If
        End If

        ' ========================================
        ' DESTROY REFERENCES

        p_DestroyReferences()
    End Sub

    ''' <summary>
    ''' Builds a non-persistent link around an existing child entity: it is inserted through the
    ''' normal two steps, then marked clean and non-persistent, and takes over the child's "ALL"
    ''' links as its own children.
    ''' </summary>
    Public Shared Function CreateLinkWrapper(ByVal refRootEntity As IEntity, ByVal refChildEntity As IEntity, ByVal strParentLinkGUID As String, ByVal strRoleType As String, ByVal dwSortOrder As Integer, ByVal refParentLink As Link, ByVal fIsSaved As Boolean) As Link
        Dim newLink As New Link(EventManager.DefaultInstance)

        ' The parent GUID passed here is overwritten with "" by x_InitStep2.
        newLink.x_InitStep1(MACRO_CREATEGUID(), refRootEntity, refChildEntity, strParentLinkGUID, strRoleType, dwSortOrder)

        newLink.x_InitStep2(refParentLink, fIsSaved)

        newLink.m.IsDirty = False
        newLink.m.Persistent = False

        ' Important locate here, as the parent links are fixed at this point:
        newLink.m.ChildLinks = refChildEntity("ALL")

        ' Each sub-link is re-parented to the wrapper, so Parent, ParentLinks and RootParent walk
        ' through it and x_VariantData writes DBNull as their parent GUID.
        For Each sublink As Link In refChildEntity("ALL")
            sublink.m.ParentLink = newLink
        Next

        Return newLink
    End Function

    ''' <summary>
    ''' Sets identity and position only; nothing is inserted or registered until x_InitStep2, which
    ''' must follow.
    ''' </summary>
    Friend Sub x_InitStep1(ByVal strLinkGUID As String, ByVal refRootEntity As IEntity,
            ByVal refChildEntity As IEntity, ByVal strParentLinkGUID As String,
            ByVal strRoleType As String, ByVal dwSortOrder As Integer)
        ' Root entity may differ from parent's root entity in case of child component

        m.LinkGUID = strLinkGUID
        m.Root = refRootEntity
        m.Child = refChildEntity
        m.ParentLinkGUID = strParentLinkGUID
        m.RoleType = strRoleType
        m.SortOrder = dwSortOrder
        m.Initialized = True
        m.DisplaysOpenInNewPanel = False
    End Sub

    ''' <summary>
    ''' fIsSaved True means the link came from storage and already sits in its collection, so
    ''' x_EnsureAddedToParent returns at once; False inserts it and dirties the root.
    ''' </summary>
    Friend Sub x_InitStep2(ByVal refParentLink As Link, ByVal fIsSaved As Boolean)
        m.ParentLinkGUID = ""
        m.IsSaved = fIsSaved
        m.IsAddedToParent = fIsSaved ' Added to parent if it has been saved

        m.ParentLink = refParentLink

        ' Alert: refParentLink must be defined before this section
        x_EnsureAddedToParent()
    End Sub

    ''' <summary>
    ''' Returns True only when it actually inserted the link, False when it was already added.
    ''' </summary>
    Friend Function x_EnsureAddedToParent() As Boolean
        If m.IsAddedToParent Then
            Return False
        End If

        ' A top-level link goes through the root's roles, a nested one is appended to the parent
        ' link's ChildLinks with an empty key.
        If m.ParentLink Is Nothing Then
            m.Root.BaseEntity().x_Roles.AddLink(Me)
        Else
            m.ParentLink.ChildLinks.x_Add(Me, "")
        End If

        If Not (m.Child.BaseEntity().x_RegisterLink(Me)) Then
            ' A failed registration only breaks into an attached debugger; insertion continues.
            Debugger.Break()
        End If

        ' Only links not yet saved make the root's links dirty.
        If Not m.IsSaved Then
            m.Root.BaseEntity().x_SetLinksDirty()
        End If

        m.IsAddedToParent = True

        ' The redraw runs after the flag is set, so the drawn tree already contains this link.
        If m.Root.BaseEntity().x_EventsEnabled Then
            m.Root.Desktop.RedrawItem_Renamed(Parent, False, False, False, False, True, RoleType)
        End If

        Return True
    End Function

    ''' <summary>
    ''' False accepts the current state after a save: saved and clean. True notifies the root only
    ''' when IsDirty changes from False to True; an unsaved link already reports dirty, so it
    ''' triggers no second notification.
    ''' </summary>
    Friend Sub x_SetDirty(Optional ByVal NewVal As Boolean = True)
        MACRO_ASSERT(Not m.Initialized, enmErrorCodes.errInvalidEntityType, "Link::x_SetDirty")

        If NewVal = False Then
            ' turn off, accept
            m.IsSaved = True
            m.IsDirty = False
        Else
            ' turn on
            Dim bTemp As Boolean = IsDirty
            m.IsDirty = True

            If bTemp <> IsDirty Then
                m.Root.BaseEntity().x_SetLinksDirty()
            End If
        End If
    End Sub

    ' saves this link in the DATA variant
    Friend Function x_VariantData(ByRef dwByteCount As Integer) As Object
        ' Seven slots with index 0 unused; 1 to 6 hold link GUID, parent link GUID or DBNull, root
        ' GUID, child GUID, role type and sort order.
        Dim varVariant(6) As Object
        Dim i As Integer

        varVariant(1) = m.LinkGUID

        ' A parent GUID is written only for a persistent parent; children of a wrapper are stored
        ' as if top-level.
        If Not (m.ParentLink Is Nothing) AndAlso m.ParentLink.Persistent Then
            varVariant(2) = m.ParentLink.LinkGUID
        Else
            varVariant(2) = System.DBNull.Value
        End If

        varVariant(3) = m.Root.EntityGUID
        varVariant(4) = m.Child.EntityGUID
        varVariant(5) = m.RoleType

        varVariant(6) = m.SortOrder

        For i = 1 To 6
            ' Each non-null slot adds its ASCII byte count to dwByteCount, which accumulates
            ' across calls rather than being reset; a role of "ABCDE" adds 5.
            If Not IsDBNull(varVariant(i)) Then
                dwByteCount += System.Text.Encoding.ASCII.GetByteCount(varVariant(i))
            End If
        Next

        ' The caller receives a copy of the array.
        Return Microsoft.VisualBasic.Compatibility.VB6.CopyArray(varVariant)
    End Function

    Private Sub Class_Initialize_Renamed()
        ' Relies on mEventManager being set first, which the constructor does before calling here.
        m.ChildLinks = New Links(mEventManager)
    End Sub

    Public Sub New(ByVal refEventManager As EventManager)
        mEventManager = refEventManager
        ' Links are persistent by default; only CreateLinkWrapper turns this off.
        m.Persistent = True

        Class_Initialize_Renamed()
    End Sub

    Private Function IEntity_Clone(ByRef DestProject As Project) As Clone Implements IEntity.Clone
        Debugger.Break()
        Dim result As Clone = Nothing

        Return result
    End Function

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality
        ' The link decides actions 28, 16 (for non-root children), 49 and 51 itself, mostly from
        ' the root's edit mode; other codes go to the child. Where no branch assigns result, the
        ' enum's default value is returned.
        Dim result As NodeLib.Enums.enmButtonStatus
        Select Case dwActionCode
            Case 58
                If m.Child.MarkedForRevision Then
                    result = NodeLib.Enums.enmButtonStatus.bsEnabled
                End If
            Case 28
                If m.Root.EditMode Then
                    result = NodeLib.Enums.enmButtonStatus.bsEnabled
                Else
                    result = NodeLib.Enums.enmButtonStatus.bsDisabled
                End If
            Case 16
                ' A non-root child follows the root's edit mode; a root child answers for itself.
                If Not m.Child.IsRoot Then
                    If m.Root.EditMode Then
                        result = NodeLib.Enums.enmButtonStatus.bsEnabled
                    Else
                        result = NodeLib.Enums.enmButtonStatus.bsDisabled
                    End If
                Else
                    result = MACRO_INODE(m.Child).QueryFunctionality(dwActionCode)
                End If
            Case 27
            Case 49
                result = NodeLib.Enums.enmButtonStatus.bsEnabled
            Case 51
                If m.DisplaysOpenInNewPanel Then
                    result = NodeLib.Enums.enmButtonStatus.bsEnabled
                Else
                    result = NodeLib.Enums.enmButtonStatus.bsHidden
                End If
                ' The flag is consumed by this query, so the option shows at most once per
                ' setting.
                m.DisplaysOpenInNewPanel = False
            Case Else
                result = MACRO_INODE(m.Child).QueryFunctionality(dwActionCode)
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Wraps the given entity in a new link beneath this one, with the same root and role, appended
    ''' at sort order Count + 1; x_InitStep2 with False inserts it and dirties the root.
    ''' </summary>
    Private Function IEntity_AddChild(ByVal refItem As INode) As Link Implements IEntity.AddChild
        Dim refEntity As IEntity = CType(refItem, IEntity)
        Dim newLink As New Link(mEventManager)
        With newLink
            .x_InitStep1(MACRO_CREATEGUID(), m.Root, refEntity, LinkGUID, m.RoleType, m.ChildLinks.Count + 1)
            .x_InitStep2(Me, False)
        End With
        refEntity = newLink
        Return newLink
    End Function

    Protected Function Entity_AcceptChild(ByVal refItem As INode) As Boolean Implements IEntity.AcceptChild
        ' Whether a child is accepted is decided by the root, not by this link's child.
        Return m.Root.AcceptChild(refItem)
    End Function

    Private Function IEntity_BaseEntity() As Entity Implements IEntity.BaseEntity
        Return m.Child.BaseEntity()
    End Function

    Protected Function Entity_CreateChild(ByVal strRole As String, Optional ByVal refRootEntity As IEntity = Nothing) As Link Implements IEntity.CreateChild
        Dim result As Link = Nothing
        ' Creates a child only for this link's own role and only when the root accepts that role.
        ' The new entity is named from its type's registry node name plus a suffix; refRootEntity,
        ' when given, replaces this link's root.
        If strRole = m.RoleType AndAlso MACRO_ACCEPTROLE(m.Root, RoleType) Then
            Dim newEntity As IEntity = MACRO_CREATEROLEENTITY(DataBase, Me.Project, RoleType, mEventManager)
            newEntity.Properties.Item("PROP_NAME").Value = newEntity.EntityType.RegistryNode.NodeName & " (ny)"
            Dim newLink As New Link(mEventManager)
            With newLink
                .x_InitStep1(MACRO_CREATEGUID(), CType(IIf(refRootEntity Is Nothing, m.Root, refRootEntity), IEntity), newEntity, LinkGUID, RoleType, m.ChildLinks.Count + 1)
                .x_InitStep2(Me, False)
            End With
            newEntity = newLink
            result = newLink
        End If
        Return result
    End Function

    Protected Function Entity_Delete() As Object Implements IEntity.Delete
        Delete()
        Return Nothing
    End Function

    Private Function IEntity_Duplicate() As IEntity Implements IEntity.Duplicate
        Return m.Child.Duplicate()
    End Function

    Private Function IEntity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = Nothing, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity Implements IEntity.MakeRevision
        ' The child is revised with an empty name, the minimum date and no segment keys, whatever
        ' arguments were passed.
        Return m.Child.MakeRevision("", Date.MinValue, Nothing)
    End Function

    ''' <summary>
    ''' The tag is split at its first underscore: the prefix picks the object, the rest is looked up
    ''' there. Example: "parent_name" becomes PARENT and NAME and goes to the parent link, or to the
    ''' root at top level. A tag without an underscore goes to the child, while "PROP_NAME" splits
    ''' into the unknown prefix PROP.
    ''' </summary>
    Private Function IEntity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Dim result As Object = Nothing
        strTagKey = UCase(Trim(strTagKey))
        Dim refEntity As IEntity
        Dim strObject, strTag As String
        Dim pos As Integer = InStr(strTagKey, "_")
        If pos > 0 Then
            strObject = Left(strTagKey, pos - 1)
            strTag = Mid(strTagKey, pos + 1)
            refEntity = Nothing
            Select Case strObject
                Case "DATABASE", "DB"
                    refEntity = DataBase
                Case "PROJECT", "PRJ"
                    refEntity = Me.Project
                Case "ROOT", "DOCUMENT", "DOC"
                    refEntity = m.Root
                Case "PARENT"
                    If m.ParentLink Is Nothing Then
                        refEntity = m.Root
                    Else
                        refEntity = m.ParentLink
                    End If
                Case "CHILD", "CHAPTER", "CURRENT", "SECTION"
                    refEntity = m.Child
                Case Else
                    result = "#Objekt <" & strObject & "> ukendt#"
            End Select
            If refEntity IsNot Nothing Then
                result = refEntity.LookupText(strTag)
            End If
        Else
            result = m.Child.LookupText(strTagKey)
        End If
        Return result
    End Function

    Private Function IEntity_Node() As NodeLib.Node Implements IEntity.Node
        Return m.Child.Node()
    End Function

    Private Sub IEntity_Reset_Renamed() Implements IEntity.Reset_Renamed
        Reset_Renamed()
    End Sub

    ''' <summary>
    ''' After this, calls that go through m.Root, m.Child or ChildLinks no longer reach them, while
    ''' the flags in m stay readable.
    ''' </summary>
    Private Sub p_DestroyReferences()
        m.Root = Nothing
        m.Child = Nothing
        m.ParentLink = Nothing
        m.ChildLinks = Nothing
    End Sub

    ''' <summary>
    ''' The Boolean is returned boxed as Object; x_VariantData reads it on the parent link.
    ''' </summary>
    Public ReadOnly Property Persistent() As Object
        Get
            Return m.Persistent
        End Get
    End Property

    ''' <summary>
    ''' The link's own flag, separate from the child's MarkedForRevision that QueryFunctionality
    ''' reads.
    ''' </summary>
    Public Property MarkedForRevision() As Boolean Implements IEntity.MarkedForRevision
        Get
            Return mMarkedForRevision
        End Get
        Set(ByVal value As Boolean)
            mMarkedForRevision = value
        End Set
    End Property
End Class
