''' <summary>
''' Keeps an ordered, keyed group of entities and presents it through the same entity and node
''' interfaces as a single entity, so a selection of several items can be handled as one. Add stores
''' each member under its node key and tracks a shared type key that turns into "MIXED" once two
''' kinds meet; removal recomputes it through p_CheckMixed. Bulk actions such as Delete, Save,
''' Reset_Renamed, EditMode and the StatusType setter walk the members in collection order and
''' forward the call. Queries such as QueryFunctionality, StatusType and EntityType return a value
''' only when every member agrees. The x_PopulateFromRecordset methods fill the group from a
''' DataTableReader and close it when done, and calls that only make sense for one entity raise an
''' error.
''' </summary>
<System.Runtime.InteropServices.ProgId("Entities_NET.Entities")> _
Public Class Entities
    Inherits IEntityBase
    Implements IEntity, NodeLib.INode, NodeLib.INodes, _Entities, IEnumerable

    '  Jan-04
    '   - Started introducing "INode" syntax
    Private mMyKey As String = Utility.Key.GetKey

    ''' <summary>
    ''' Created in the constructor and 1-based like every VB Collection. Each member is stored under
    ''' its INode key, so adding a second entity with the same key makes Collection.Add raise.
    ''' </summary>
    Private mCol As Collection
    ''' <summary>
    ''' Holds "" while the group is empty, the single type key shared by all members, or "MIXED".
    ''' </summary>
    Private mEntityType As String

    ''' <summary>
    ''' Builds a new group in the same order, cloning each member into DestEntity's project and
    ''' adding each clone through Add so type tracking applies.
    ''' </summary>
    Friend Function x_Clone(DestEntity As IEntity) As _Entities
        Dim oEntity As IEntity
        Dim oEntities As _Entities

        oEntities = New Entities(Desktop, mEventManager)
        For Each oEntity In Me
            oEntities.Add(CType(oEntity.Clone(DestEntity.Project), IEntity))
        Next
        Return oEntities
    End Function

    ''' <summary>
    ''' Once the type is "MIXED", Add leaves it alone; only a removal recomputes it. Example: adding
    ''' a Link to an empty group gives "LINK", and then adding a non-link entity gives "MIXED".
    ''' </summary>
    Public Sub Add(ByVal refEntity As IEntity) Implements _Entities.Add
        If mEntityType = "" Then
            mEntityType = p_TypeKey(refEntity)
        ElseIf mEntityType <> "MIXED" AndAlso p_TypeKey(refEntity) <> mEntityType Then
            mEntityType = "MIXED"
        End If
        mCol.Add(refEntity, CType(refEntity, NodeLib.INode).Key)

    End Sub

    ''' <summary>
    ''' Returns a new group on each call, holding only the Project members whose ProjectUser
    ''' security level is one of the three accepted credentials. Members that are not projects are
    ''' skipped.
    ''' </summary>
    Public ReadOnly Property WriteAccessProjects() As _Entities Implements _Entities.WriteAccessProjects
        Get
            Dim oProject As Project
            Dim oEntities As _Entities = New Entities(Desktop, mEventManager)
            Dim oEntity As IEntity

            For Each oEntity In Me
                If TypeOf oEntity Is Project Then
                    ' can write or administrate
                    oProject = CType(oEntity, Project)
                    With oProject
                        If .ProjectUser.SecurityLevel = KernelData.Enums.enmAccessCredentials.CanAdministrate _
                            Or .ProjectUser.SecurityLevel = KernelData.Enums.enmAccessCredentials.CanWrite _
                            Or .ProjectUser.SecurityLevel = KernelData.Enums.enmAccessCredentials.NoExclusiveAccess _
                            Then
                            oEntities.Add(oEntity)
                        End If
                    End With

                End If
            Next
            Return oEntities
        End Get
    End Property


    ''' <summary>
    ''' vKey is passed straight to Collection.Remove, so it can be a member's key or its 1-based
    ''' position.
    ''' </summary>
    Friend Sub x_Remove(ByRef vKey As Object)
        mCol.Remove(vKey)
        ' Removing the only member of a different kind can make the group uniform again, so the
        ' type is recomputed from scratch rather than patched.
        p_CheckMixed()
    End Sub
    ''' <summary>
    ''' Recomputes the type of every member the same way as Add. An empty group gives "".
    ''' </summary>
    Private Sub p_CheckMixed()
        Dim oEntity As IEntity
        mEntityType = ""
        ' The first member is the reference. The loop also compares that member with itself, which
        ' always matches, and it stops at the first member that differs.
        If Count > 0 Then mEntityType = p_TypeKey(Me.Item(1))

        For Each oEntity In Me
            If p_TypeKey(oEntity) <> mEntityType Then
                mEntityType = "MIXED"
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Links are classed as "LINK" whatever their base entity is; every other entity uses the type
    ''' key of its base entity.
    ''' </summary>
    Private Function p_TypeKey(ByVal refEntity As IEntity) As String
        If TypeOf refEntity Is Link Then Return "LINK"
        Return refEntity.BaseEntity.x_EntityTypeKey
    End Function
    ''' <summary>
    ''' Every For Each over Me in this class goes through this enumerator, so all bulk operations
    ''' follow the collection's order.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator


        GetEnumerator = mCol.GetEnumerator

    End Function

    ''' <summary>
    ''' Each member goes through Add, so type tracking and the duplicate-key rule apply exactly as
    ''' they do for single adds.
    ''' </summary>
    Public Sub AddEntities(ByVal refEntities As _Entities) Implements _Entities.AddEntities
        Dim oEntity As IEntity
        For Each oEntity In refEntities
            Add(oEntity)
        Next
    End Sub


    'Added Feb 23 2001:
    Friend Sub x_Clear()
        ' The items are dropped and the type is reset.
        mCol = New Collection
        mEntityType = ""
    End Sub

    Private Sub Class_Initialize_Renamed()
        ' Must run before any Add, Count or enumeration, because each of them dereferences mCol.
        mCol = New Collection

    End Sub
    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        mCol = Nothing
    End Sub


    ''' <summary>
    ''' Operations that only make sense for one entity raise the same error code, with a source
    ''' string that names the member.
    ''' </summary>
    Private Function Entity_AcceptChild(ByVal refItem As NodeLib.INode) As Boolean Implements IEntity.AcceptChild
        Err.Raise(-2147219499, "Entities::Entity::AcceptChild", "Acceptchild, not allowed with Entities collection")
    End Function
    Private Function Entity_AddChild(ByVal refItem As NodeLib.INode) As Link Implements IEntity.AddChild
        Err.Raise(-2147219499, "Entities::Entity::AddChild", "AddChild, not allowed with Entities collection")
    End Function
    Protected Overrides Function Entity_BaseEntity() As Entity
    End Function

    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        Err.Raise(-2147219499, "Entities::Entity::Clone", "Clone, not allowed with Entities collection")
    End Function

    Private Function Entity_CreateChild(ByVal RoleType As String, Optional ByVal rootEntity As IEntity = Nothing) As Link Implements IEntity.CreateChild
        Err.Raise(-2147219499, "Entities::Entity::CreateChild", "Createchild, not allowed with Entities collection")
    End Function

    ''' <summary>
    ''' Forwards Delete to each member without the progress display or redraw handling that the
    ''' public Delete uses.
    ''' </summary>
    Protected Overrides Function Entity_Delete() As Object
        Dim oEntity As IEntity
        For Each oEntity In Me
            oEntity.Delete()
        Next

    End Function
    Protected Overrides Function Entity_Duplicate() As IEntity
        Err.Raise(-2147219499, "Entities::Entity::Duplicate", "Duplicate, not allowed with Entities collection")
    End Function
    Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional revisionDate As Date = #12:00:00 AM#, Optional refSegmentEntityKeys As System.Collections.Generic.ICollection(Of String) = Nothing) As IEntity
        'The Entities collection is not an Entity object!
        Err.Raise(-2147219499, "Entities::Entity::Duplicate", "Duplicate, not allowed with Entities collection")
    End Function

    ''' <summary>
    ''' Uses the first member's print options; an empty group returns Nothing.
    ''' </summary>
    Private Function IEntity_GetPrintOptions() As NodeLib.Nodes Implements IEntity.GetPrintOptions
        ' Return printoptions from first item
        If Count > 0 Then
            IEntity_GetPrintOptions = Me.Item(1).GetPrintOptions
        End If
    End Function
    Protected Overrides Function Entity_GetPropertyText(ByVal PropertyTagCode As String, Optional ByVal ErrorText As String = "") As String
        Err.Raise(-2147219499, "Entities::Entity::GetPropertyText", "GetPropertyText, not allowed with Entities collection")
    End Function
    Private Function Entity_GetStaticChapter(ByVal refRegistryNode As RegistryNode) As Link
        Stop
    End Function

    Private Function Entity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Stop
    End Function

    Private Function Entity_Node() As NodeLib.Node Implements IEntity.Node
        Stop
    End Function

    Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
    End Function
    Public Sub Reset_Renamed() Implements IEntity.Reset_Renamed
        Dim oEntity As IEntity

        ' The collection may already have been released; in that case there is nothing to reset.
        If mCol Is Nothing Then Exit Sub
        ' A member with unsaved changes (one open in its window) keeps them.
        For Each oEntity In Me
            If Not oEntity.IsDirty Then oEntity.Reset_Renamed()
        Next
    End Sub
    ''' <summary>
    ''' Each member saves itself; the group returns True only when every member saves successfully.
    ''' </summary>
    Protected Overrides Function Entity_Save() As Boolean
        Dim oEntity As IEntity
        ' Let each item decide
        Entity_Save = True
        For Each oEntity In Me
            ' The loop does not stop at a failure, so every member still gets its save attempt
            ' even after an earlier one returns False.
            If Not oEntity.BaseEntity.Save() Then Entity_Save = False
        Next

    End Function

    ''' <summary>
    ''' Deletes every member while showing progress on the first member's desktop, with redraw
    ''' events switched off for the whole loop.
    ''' </summary>
    Public Function Delete() As Object Implements _Entities.Delete
        Dim oProject As Project
        Dim oEntity As IEntity
        Dim oEntities As _Entities
        Dim dblCount As Integer
        Dim dblRecNumber As Integer
        Dim Desk As Desktop
        Dim fRedraw As Boolean

        Try
            oEntities = New Entities(Desktop, mEventManager)
            If Count > 0 Then

                Desk = Item(1).Desktop
                oProject = Item(1).Project
                ' The flag returned here is passed back to EnableRedrawEvents after the loop and
                ' in the error handler.
                fRedraw = Desk.EnableRedrawEvents(False)
                Desk.x_ProcessStart(My.Resources.ResourceManager.GetString("str" & 128), _
                       True, 0)

                dblCount = Me.Count


                For Each oEntity In Me
                    dblRecNumber = dblRecNumber + 1
                    Desk.x_ProcessMessage(My.Resources.ResourceManager.GetString("str" & 128) & " " & _
                            oEntity.EntityName, Enums.enmMessageType.MESSAGE_STATUS, Nothing)
                    ' CShort rounds the percentage. With three members the reported values are 33,
                    ' 67 and 100.
                    Desk.x_ProcessPercent(CShort((dblRecNumber / dblCount) * 100))

                    oEntity.Delete()
                Next
                Desk.x_ProcessEnd(True)

                Desk.EnableRedrawEvents(fRedraw)
            End If

        Catch ex As Exception
            ' On any exception, redraw is set back from the saved flag and the error goes to
            ' ERR_ENDPROCESS, so it is not rethrown to the caller.
            Desk.EnableRedrawEvents(fRedraw)
            ERR_ENDPROCESS(ex, "Entities::Delete")
        End Try
    End Function

    Private Function Entity_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        Dim enmStatusOriginal As Integer
        Dim oEntity As NodeLib.INode

        If dwActionCode = 44 Or _
            dwActionCode = 25 Or _
            dwActionCode = 8 Or _
            dwActionCode = 9 Then
            ' This is NOT just "show these", it's 
            ' that this option is active for one entry is active
            ' for each entry. This is to avoid problems with MIXED entity types
            ' and the like.
            Exit Function
        End If
        If Count > 0 Then
            ' The first member's status is the reference. If any member reports a different
            ' status, the function exits and returns the default value 0. Example: statuses A, A
            ' give A, while A, B give 0. An empty group also gives 0.
            enmStatusOriginal = MACRO_INODE(Me.Item(1)).QueryFunctionality(dwActionCode)
            ' A group of one member needs no comparison.
            If Count > 1 Then
                For Each oEntity In Me
                    If oEntity.QueryFunctionality(dwActionCode) <> enmStatusOriginal Then
                        Exit Function
                    End If
                Next
            End If
            Entity_QueryFunctionality = enmStatusOriginal
        End If
    End Function

    ''' <summary>
    ''' Compares the members' RegistryNode objects by reference with IsNot, so two distinct objects
    ''' with equal content count as different. A mismatch or an empty group returns Nothing.
    ''' </summary>
    Protected Overrides Property Entity_StatusType() As RegistryNode
        Get
            Dim oEntity As IEntity
            Dim oCurType As RegistryNode

            Dim fFirst As Boolean = True
            For Each oEntity In Me
                If fFirst Then
                    oCurType = oEntity.StatusType
                    fFirst = False
                ElseIf oCurType IsNot oEntity.StatusType Then
                    Exit Property
                End If

            Next
            Entity_StatusType = oCurType
        End Get
        Set(ByVal Value As RegistryNode)
            Dim lngCount As Integer
            Dim lngRecNumber As Integer
            Dim fRedraw As Boolean
            Dim Desk As Desktop
            Dim oEntity As IEntity
            Dim oProject As Project
            Dim oEntities As _Entities

            Try
                ' Like Delete, reports progress through the first member's desktop and switches
                ' redraw off while every member receives the new status.
                oEntities = New Entities(Desktop, mEventManager)
                If Count > 0 Then
                    Desk = Item(1).Desktop
                    oProject = Item(1).Project

                    fRedraw = Desk.EnableRedrawEvents(False)
                    Desk.x_ProcessStart("Ændrer status", True, 0)

                    lngCount = Me.Count


                    For Each oEntity In Me
                        lngRecNumber = lngRecNumber + 1
                        Desk.x_ProcessMessage(oEntity.EntityName & " -> " & Value.NodeName, Enums.enmMessageType.MESSAGE_INFORMATION, Nothing)

                        Desk.x_ProcessPercent(CShort((lngRecNumber / lngCount) * 100))

                        ' Each member handles its own status change; the group only loops and
                        ' reports progress.
                        oEntity.StatusType = Value
                    Next
                    Desk.x_ProcessEnd(True)

                    Desk.EnableRedrawEvents(fRedraw)
                    ' Only the first member's project is redrawn, once, after all members have
                    ' changed.
                    Desk.RedrawItem_Renamed(oProject, False, False, False, False, True, "")
                End If
            Catch ex As Exception
                Desk.EnableRedrawEvents(fRedraw)
                ERR_ENDPROCESS(ex, "Entities::StatusType")
            End Try
        End Set
    End Property

    Private ReadOnly Property Entity_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
        End Get
    End Property

    Private ReadOnly Property INode_Description() As String
        Get

        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements NodeLib.INode.Key
        Get
            ' The suffix comes from the key generated when the instance was created, so the node
            ' key stays the same for the life of this group.
            Return "ENTITIES" & mMyKey
        End Get
    End Property

    Private ReadOnly Property Entity_SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            ' no secondary key
            Return ""
        End Get
    End Property

    Private ReadOnly Property INode_Name(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            ' The group's display name comes from a resource string, whether or not a long name is
            ' asked for.
            Return My.Resources.ResourceManager.GetString("str" & 127)
        End Get
    End Property

    Private ReadOnly Property INode_Parent() As NodeLib.INode
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property INode_ReadOnly() As Boolean
        Get
            Return False
        End Get
    End Property

    Private ReadOnly Property INode_Children(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            ' The group is its own child list, so node consumers see the members as its sub-nodes
            ' whatever role is passed.
            INode_Children = Me
        End Get
    End Property

    Private Sub INode_Refresh()
    End Sub

    Private Function INodes_Exists(ByVal refItem As NodeLib.INode) As Boolean Implements NodeLib.INodes.Exists
    End Function

    Public ReadOnly Property EntityType() As String Implements _Entities.EntityType
        Get
            ' Returns "", a single type key, or "MIXED", as maintained by Add and p_CheckMixed.
            Return mEntityType
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements _Entities.Count
        Get
            Return mCol.Count
        End Get
    End Property

    Private ReadOnly Property INodes_Count() As Integer Implements NodeLib.INodes.Count
        Get
            Return Count
        End Get
    End Property

    Default Public ReadOnly Property item(ByVal vKey As Object) As IEntity Implements _Entities.item
        Get
            ' Try key - otherwise GUID
            Dim oEnt As IEntity
            ' An Integer is taken as a 1-based position, and an existing key is looked up
            ' directly. Any other value falls through to the GUID scan.
            If mCol.Contains(vKey) Or TypeOf vKey Is Integer Then
                item = CType(mCol.Item(vKey), IEntity)
            Else
                ' Guid match - VERY SLOW
                For Each oEnt In mCol
                    ' Members are compared by EntityGUID, and the first match in collection order
                    ' is returned. Example: item(2) gives the second member, and item(g) gives the
                    ' member whose GUID is g when g is not a key.
                    If oEnt.EntityGUID = vKey Then
                        item = oEnt
                        Exit Property
                    End If
                Next

                ' No member matched by GUID, so the Collection lookup runs again and raises its
                ' usual error for an unknown key.
                item = CType(mCol.Item(vKey), IEntity)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Matches members by their base entity's key rather than their own key, returns the first
    ''' match, and returns Nothing when none match.
    ''' </summary>
    Public ReadOnly Property BaseItem(ByVal vKey As Object) As IEntity Implements _Entities.BaseItem
        Get
            ' Tests if BaseEntity matches the submitted key
            Dim oEnt As IEntity
            For Each oEnt In Me
                If oEnt.BaseEntity.Key = vKey Then
                    BaseItem = oEnt
                    Exit Property
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Filters on EntityType.Key, not on the p_TypeKey value used for type tracking. The result is
    ''' a new group built through Add.
    ''' </summary>
    Public ReadOnly Property FilterEntities(ByVal strEntityType As String) As _Entities Implements _Entities.FilterEntities
        Get
            Dim oEntity As IEntity
            Dim oEntities As _Entities

            oEntities = New Entities(Desktop, mEventManager)
            For Each oEntity In Me
                If oEntity.EntityType.Key = strEntityType Then
                    oEntities.Add(oEntity)
                End If
            Next
            FilterEntities = oEntities
        End Get
    End Property

    ''' <summary>
    ''' Checks Collection keys only; the GUID fallback used by item is not applied here.
    ''' </summary>
    Public ReadOnly Property Contains(ByVal vKey As Object) As Boolean Implements NodeLib.INodes.Contains
        Get
            Contains = mCol.Contains(vKey)
        End Get
    End Property

    Private ReadOnly Property Entities_Contains(ByVal vKey As Object) As Boolean Implements _Entities.Contains
        Get
            Entities_Contains = mCol.Contains(vKey)
        End Get
    End Property

    ''' <summary>
    ''' Matches when a member's Key contains vKey as a substring, scanning positions 1 to Count and
    ''' returning the first hit, or Nothing if there is none. Example: a key "ABC-123" matches vKey
    ''' "123". Items that are not IEntity are skipped.
    ''' </summary>
    Public ReadOnly Property GetGuidMatch(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.GetGuidMatch
        Get
            Dim i As Integer
            For i = 1 To mCol.Count
                If TypeOf mCol.Item(i) Is IEntity AndAlso CType(mCol.Item(i), IEntity).Key.Contains(vKey) Then
                    Return mCol.Item(i)
                End If
            Next
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property Entities_GetGuidMatch(ByVal vKey As Object) As NodeLib.INode Implements _Entities.GetGuidMatch
        Get
            Entities_GetGuidMatch = GetGuidMatch(vKey)
        End Get
    End Property

    Private ReadOnly Property INodes_Item(ByVal vKey As Object) As NodeLib.INode Implements NodeLib.INodes.Item
        Get
            ' Routes through item, so the same position, key and GUID lookup rules apply.
            INodes_Item = CType(Me.Item(vKey), NodeLib.INode)
        End Get
    End Property

    ''' <summary>
    ''' firstEntityName is escaped into the pattern, so regex characters in it match themselves.
    ''' Matching ignores case only because both sides are lowercased. Every match is removed
    ''' and reinserted at position 1.
    ''' </summary>
    Public Sub ReOrderEntities(ByVal firstEntityName As String)
        ' Move all entities matching reg exp "EntityName" to the front of the list

        Dim re As New Text.RegularExpressions.Regex(".*" & Text.RegularExpressions.Regex.Escape(firstEntityName.ToLower) & ".*") ' Ignorecase possible
        Dim oEntity As IEntity

        ' With fewer than two members, no reordering is possible.
        If mCol.Count < 2 Then Return

        For Each oEntity In mCol
            If re.IsMatch(oEntity.EntityName.ToLower) Then
                Me.mCol.Remove(oEntity.Key)
                ' Inserting before position 1 puts the matched entity first under its original
                ' key.
                Me.mCol.Add(oEntity, oEntity.Key, 1)
            End If
        Next

    End Sub

    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            HasRevisions = False
        End Get
    End Property

    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(ByVal value As String)

        End Set
    End Property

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

    ''' <summary>
    ''' The audit properties report the fixed text "n/a" for the group.
    ''' </summary>
    Private ReadOnly Property IEntity_ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Return "n/a"
        End Get
    End Property

    Private ReadOnly Property IEntity_ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Return "n/a"
        End Get
    End Property

    Private ReadOnly Property IEntity_Children(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Err.Raise(-2147219499, "Entities::Entity::Children", "Children, not allowed with Entities collection")
        End Get
    End Property

    Private ReadOnly Property IEntity_CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Return "n/a"
        End Get
    End Property

    Private ReadOnly Property IEntity_CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Return "n/a"
        End Get
    End Property

    ''' <summary>
    ''' Uses the first member's database; an empty group returns Nothing.
    ''' </summary>
    Private ReadOnly Property IEntity_DataBase() As Database Implements IEntity.DataBase
        Get
            If Count > 0 Then
                IEntity_DataBase = Me.Item(1).DataBase
            End If
        End Get
    End Property

    ''' <summary>
    ''' The getter always reports False, while the setter pushes the value to every member.
    ''' </summary>
    Private Property IEntity_EditMode() As Boolean Implements IEntity.EditMode
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            Dim oEntity As IEntity
            For Each oEntity In Me
                oEntity.EditMode = value
            Next
        End Set
    End Property

    Private ReadOnly Property IEntity_EntityDescription() As String Implements IEntity.EntityDescription
        Get
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_EntityGUID() As String
        Get
            ' A constant GUID for the group itself; GUID lookups in item compare against the
            ' members' GUIDs, not this value.
            Return "Entities"
        End Get
    End Property

    Private Property IEntity_EntityName() As String Implements IEntity.EntityName
        Get
            ' The group's name is a fixed caption, and assigning a name throws.
            Return "Valgte enheder"
        End Get
        Set(ByVal value As String)
            Throw New Exception()
        End Set
    End Property

    Private ReadOnly Property IEntity_EntityType() As EntityType Implements IEntity.EntityType
        Get
            Dim oEntity As IEntity
            Dim strKey As String

            ' Returns Nothing when the group is empty or when any member's EntityType.Key differs
            ' from the first member's.
            If Count > 0 Then
                strKey = Me.Item(1).EntityType.Key
                If Count > 1 Then
                    For Each oEntity In Me
                        If oEntity.EntityType.Key <> strKey Then
                            Exit Property
                        End If
                    Next
                End If
                ' The shared key is resolved to an EntityType object through DataBase.EntityTypes.
                IEntity_EntityType = DataBase.EntityTypes(strKey)
            End If
        End Get
    End Property

    Private ReadOnly Property IEntity_GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            Stop
        End Get
    End Property

    Private ReadOnly Property IEntity_IsDirty() As Boolean Implements IEntity.IsDirty
        Get
            Stop
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            Stop
        End Get
    End Property

    Protected Overrides Property Entity_AutoNumbered() As Boolean
        Get
            Stop
        End Get
        Set(ByVal value As Boolean)
            Stop
        End Set
    End Property

    Private ReadOnly Property IEntity_IsRoot() As Boolean Implements IEntity.IsRoot
        Get
            Return False
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_Key() As String
        Get
            Return ""
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_Location() As Location
        Get
            Stop
        End Get
    End Property

    Private Property IEntity_PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Stop
        End Get
        Set(ByVal value As Boolean)
            Stop
        End Set
    End Property

    Protected Overrides ReadOnly Property Entity_Project() As Project
        Get
            If Count > 0 Then
                ' Uses the first member's project; an empty group returns Nothing.
                Entity_Project = Me.Item(1).Project
            End If
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_Properties() As Properties
        Get
            Stop
        End Get
    End Property

    Private ReadOnly Property IEntity_StaticChapters() As Links Implements IEntity.StaticChapters
        Get
            Stop
        End Get
    End Property

    ''' <summary>
    ''' Creates one entity per row from the row's EntityType column, initialises it from the reader
    ''' with its events disabled, and adds it unless its key is already present. A Nothing reader
    ''' returns at once.
    ''' </summary>
    Friend Function x_PopulateFromRecordset(ByVal oRs As System.Data.DataTableReader, Optional ByVal refDatabase As Database = Nothing, Optional ByVal refProject As Project = Nothing, Optional ByVal fInitWithBlobData As Boolean = False) As Object
        Dim lngCount As Integer
        Dim fMore As Boolean
        Dim oEntity As IEntity

        If oRs Is Nothing Then Exit Function

        ' Read is called only once here. After that, x_InitFromRecordset reports whether more rows
        ' remain, so each entity handles moving the reader on.
        fMore = oRs.Read
        Do While fMore
            lngCount = lngCount + 1
            oEntity = MACRO_CREATEENTITY(refDatabase, refProject, CStr(oRs("EntityType")), mEventManager, False, Nothing, Desktop, Nothing)
            oEntity.BaseEntity.x_DisableEvents()
            ' A Project row becomes refProject for every later row, and is initialised with its
            ' sharing and security values. Row order therefore decides which project later
            ' entities are created in.
            If TypeOf oEntity Is Project Then
                refProject = CType(oEntity, Project)
                refProject.x_Initialize(CBool(oRs("InternetShared")), CType(oRs("SecurityLevel"), KernelData.Enums.enmAccessCredentials))
            End If
            ' In the same way, a Database row becomes refDatabase for every entity created after
            ' it.
            If TypeOf oEntity Is Database Then
                refDatabase = CType(oEntity, Database)
            End If
            With oEntity.BaseEntity
                ' The blob flag is on only during this one initialisation and is cleared straight
                ' afterwards.
                .x_InitWithBlobData = fInitWithBlobData
                fMore = .x_InitFromRecordset(oRs)
                .x_InitWithBlobData = False
            End With
            ' A row whose key is already in the group is not added, but its events are still
            ' re-enabled below.
            If Not Contains(oEntity.Key) Then
                Add(oEntity)
            End If
            oEntity.BaseEntity.x_EnableEvents()
        Loop
        ' The reader is closed after the last row, so callers must not reuse it.
        oRs.Close()
    End Function

    ''' <summary>
    ''' Adds one entity per row, skipping any row whose EntityGUID already matches a member or is
    ''' used as a key. Unlike the first version, it does not switch entity events off and it takes
    ''' no blob option.
    ''' </summary>
    Friend Function x_PopulateFromRecordset2(ByVal oRs As System.Data.DataTableReader, Optional ByVal refDatabase As Database = Nothing, Optional ByVal refProject As Project = Nothing) As Object
        Dim oEntity As IEntity
        Dim oExisting As IEntity
        Dim strGuid As String

        If oRs Is Nothing Then Exit Function

        ' Here every row is advanced by this loop, and x_InitFromRecordset2 reads only the current
        ' row.
        Do While oRs.Read
            strGuid = CStr(oRs("EntityGUID"))
            For Each oExisting In mCol
                If strGuid = oExisting.EntityGUID Then
                    ' Continue Do skips to the next row, so an entity already in the group is
                    ' never created a second time.
                    Continue Do
                End If
            Next
            ' Also guards against the GUID being in use as a Collection key.
            If Not mCol.Contains(strGuid) Then
                oEntity = MACRO_CREATEENTITY(refDatabase, refProject, CStr(oRs("EntityType")), mEventManager, False, Nothing, Desktop, Nothing)
                oEntity.BaseEntity.x_InitFromRecordset2(oRs)
                Add(oEntity)
            End If
        Loop
        ' The reader is closed after the last row, so callers must not reuse it.
        oRs.Close()
    End Function
End Class
