' Deep-copies an entity into a destination project: it makes a new entity of the same type with a
' fresh GUID, copies the source's properties, and rebuilds its link tree. Initialize drives the
' whole copy, and p_CloneLinks then walks the child links recursively. Non-root children are
' copied by nested Clone instances that share this instance's event manager. Root children are not
' copied; each is referenced by a new entity object carrying the original GUID and name. Across
' projects, the roots referenced are collected in LinkedRootEntities and merged upward from nested
' clones, and results are read through the properties once Initialize has run.
Imports NodeLib
Imports System.Runtime.InteropServices

<ProgId("Clone_NET.Clone")> Partial Public Class Clone

    ''' <summary>
    ''' Call once after New. It replaces the LinkedRootEntities made by the constructor, so any
    ''' roots gathered before are dropped. It records the source and destination in m before
    ''' anything else, because SameProject and the link cloning read them.
    ''' </summary>
    Public Function Initialize(ByVal refEntity As IEntity, ByVal refDestProject As Project, ByVal revisionClone As Boolean)
        With m
            .LinkedRootEntities = New Entities(Velvotro.Desktop.DefaultInstance, mEventManager)
            .Entity_Renamed = refEntity
            .DestProject = refDestProject

            Dim strNewEntityName As String
            Dim strNewEntityGUID As String = MACRO_CREATEGUID()


            ' The copy is built in the destination project's database using the source's entity
            ' type key. Its GUID is replaced just below, so the copy never shares the source's
            ' identity.
            .ClonedEntity = MACRO_CREATEENTITY(refDestProject.DataBase, refDestProject, refEntity.EntityType.Key, mEventManager, False, Nothing, Desktop.DefaultInstance, Nothing)

            Dim objBaseEntity As Entity = .ClonedEntity.BaseEntity
            ' Every write to the copy happens between this call and x_EnableEvents near the end,
            ' and that includes the link cloning.
            objBaseEntity.x_DisableEvents()

            objBaseEntity.x_SetEntityGUID(MACRO_CREATEGUID())

            strNewEntityName = refEntity.EntityName

            ' Properties are copied from the source into the new entity, with the source desktop's
            ' IncludeAutoCad setting passed along to the copy.
            MACRO_COPYPROPERTIES(objBaseEntity.Properties, refEntity.Properties, refEntity.Desktop.Settings.IncludeAutoCad)

            objBaseEntity.x_SetName(strNewEntityName)


            ' The name is written both to the entity and to its PROP_NAME property, and the
            ' description is set to DBNull. The copy therefore keeps the name but not the
            ' description.
            objBaseEntity.Properties.Item("PROP_NAME").x_SetValue(strNewEntityName)
            objBaseEntity.Properties.Item("PROP_DESCRIPTION").x_SetValue(DBNull.Value)

            ' Only for the keys ET_WORK, ET_DOCUMENT and ET_BUILDINGPART are the two revision
            ' flags set to 0 and PROP_REVISION_NO removed, so the copy starts unrevised. Each step
            ' runs only when its indexed Properties value converts to True.
            If .ClonedEntity.EntityType.Key = "ET_WORK" Or .ClonedEntity.EntityType.Key = "ET_DOCUMENT" Or .ClonedEntity.EntityType.Key = "ET_BUILDINGPART" Then
                If objBaseEntity.Properties("PROP_PARTIALLYREVIDED") Then : objBaseEntity.Properties.Item("PROP_PARTIALLYREVIDED").Value = 0 : End If
                If objBaseEntity.Properties("PROP_GLOBALLYREVIDED") Then : objBaseEntity.Properties.Item("PROP_GLOBALLYREVIDED").Value = 0 : End If
                If objBaseEntity.Properties("PROP_REVISION_NO") Then : objBaseEntity.Properties.x_Remove("PROP_REVISION_NO") : End If
            End If

            ' Only a revision clone takes a clone of the source's status type; otherwise the
            ' status given when the entity was created stays.
            If revisionClone Then
                .ClonedEntity.SetStatusTypeRaw = refEntity.StatusType.Clone(Nothing)
            End If
            ' Links are cloned while events are still off. This call may create nested Clone
            ' instances for non-root children.
            p_CloneLinks(refEntity, .ClonedEntity, revisionClone)

            objBaseEntity.x_EnableEvents()

            objBaseEntity = Nothing
        End With

    End Function
    ''' <summary>
    ''' This and the properties below read m, so they must be used after Initialize, which sets
    ''' DestProject, the source entity and the cloned entity.
    ''' </summary>
    Public ReadOnly Property DestProject() As Project
        Get
            DestProject = m.DestProject
        End Get
    End Property
    Public ReadOnly Property SameProject() As Boolean
        Get
            ' A reference comparison: only the very same project object, not merely equal data,
            ' selects the same-project branch in p_CloneLinks.
            SameProject = m.Entity_Renamed.Project Is m.DestProject
        End Get
    End Property
    Public ReadOnly Property DestDatabase() As Database
        Get
            DestDatabase = m.DestProject.DataBase
        End Get
    End Property
    Public ReadOnly Property ClonedEntity() As IEntity

        Get
            ClonedEntity = m.ClonedEntity
        End Get
    End Property
    Public ReadOnly Property LinkedRootEntities() As _Entities
        Get
            LinkedRootEntities = m.LinkedRootEntities
        End Get
    End Property

    ''' <summary>
    ''' Runs in two modes chosen by the argument types. Given two Links, as in the recursive call,
    ''' it walks the source link's ChildLinks and gives new links the cloned link's GUID as their
    ''' parent link. Given entities, as in the call from Initialize, it walks Children("ALL") with
    ''' an empty parent link GUID, and objClonedLink stays Nothing.
    ''' </summary>
    Private Function p_CloneLinks(ByVal refParent As IEntity, ByVal refClonedParent As IEntity, ByVal revisionClone As Boolean) As Integer
        Dim objClone As Clone
        Dim objEntity As IEntity
        Dim objLink As Link
        Dim objClonedLink As Link
        Dim objChildLink As Link
        Dim objChildEntity As IEntity
        Dim strLinkGUID As String
        Dim strEntityGUID As String
        Dim objLinks As Links
        Dim objBaseEntity As Entity
        Dim objHoldParentLink As Link = Nothing

        If TypeOf refParent Is Link AndAlso TypeOf refClonedParent Is Link Then
            objHoldParentLink = CType(refParent, Link)
            objClonedLink = CType(refClonedParent, Link)

            strLinkGUID = objClonedLink.LinkGUID

            objLinks = objHoldParentLink.ChildLinks
        Else
            objHoldParentLink = Nothing
            ' x_InitWithBlobData is True only around the Children fetch and is reset right after
            ' it.
            refParent.BaseEntity.x_InitWithBlobData = True
            objLinks = refParent.Children("ALL")
            refParent.BaseEntity.x_InitWithBlobData = False
            strLinkGUID = ""
        End If

        If Not objLinks Is Nothing Then
            For Each objChildLink In objLinks

                ' A child link whose role type has no registry node in the destination database is
                ' skipped, together with everything below it.
                If Not m.DestProject.DataBase.RegistryNodes.Item(objChildLink.RoleType) Is Nothing Then
                    objLink = New Link(mEventManager)
                    With objLink
                        ' In the same project a root child gets a new entity object with the
                        ' original GUID and name, so the link points at the existing root; a
                        ' non-root child gets its own deep copy through a nested Clone.
                        If Me.SameProject Then
                            ' Becomes the new link's own GUID in x_InitStep1, fresh for every
                            ' link.
                            strEntityGUID = MACRO_CREATEGUID()
                            If objChildLink.ChildEntity.IsRoot Then
                                objEntity = MACRO_CREATEENTITY( _
                                    m.DestProject.DataBase, _
                                    m.DestProject, _
                                    objChildLink.ChildEntity.EntityType.Key, _
                                    mEventManager, _
                                    False, _
                                    Nothing, _
                                    Velvotro.Desktop.DefaultInstance, _
                                    Nothing)
                                objBaseEntity = objEntity.BaseEntity()
                                objBaseEntity.x_SetEntityGUID(objChildLink.ChildEntity.EntityGUID)
                                objBaseEntity.x_SetName(objChildLink.ChildEntity.EntityName)
                                objBaseEntity = Nothing
                            Else
                                objClone = New Clone(mEventManager)
                                objClone.Initialize(objChildLink.ChildEntity, m.DestProject, revisionClone)
                                objEntity = objClone.ClonedEntity
                            End If
                        Else
                            strEntityGUID = MACRO_CREATEGUID()

                            ' Across projects, a static chapter whose chapter node key is missing
                            ' from the destination registry is reported as critical information.
                            ' It is then skipped with all its links by the jump to ContinueFor.
                            If TypeOf objChildLink.ChildEntity Is StaticChapter Then
                                Dim strKey As String
                                Dim objChapterNode As INode

                                objChapterNode = objChildLink.ChildEntity.Properties.Item("PROP_CHAPTERNODEREF").Value
                                If Not (objChapterNode Is Nothing) Then
                                    strKey = objChapterNode.Key
                                    If Not Me.DestDatabase.RegistryNodes.Contains(strKey) Then
                                        Me.DestDatabase.Desktop.x_ProcessMessage("Beskrivelses type '" & objChapterNode.Name(False) & "' fjernet.", Enums.enmMessageType.cMsgCriticalInformation, Nothing)
                                        GoTo ContinueFor
                                    End If
                                End If
                            End If

                            If objChildLink.ChildEntity.IsRoot Then
                                objEntity = MACRO_CREATEENTITY( _
                                    m.DestProject.DataBase, _
                                    m.DestProject, _
                                    objChildLink.ChildEntity.EntityType.Key, _
                                    mEventManager, _
                                    False, _
                                    Nothing, _
                                    Velvotro.Desktop.DefaultInstance, _
                                    Nothing)
                                objBaseEntity = objEntity.BaseEntity()
                                objBaseEntity.x_SetEntityGUID(objChildLink.ChildEntity.EntityGUID)
                                objBaseEntity.x_SetName(objChildLink.ChildEntity.EntityName)
                                objBaseEntity = Nothing
                                ' Each referenced root is recorded once, checked by its
                                ' EntityGUID, so callers can see which roots the copy points to in
                                ' the other project.
                                If Not m.LinkedRootEntities.Contains(objChildLink.ChildEntity.EntityGUID) Then
                                    m.LinkedRootEntities.Add(objChildLink.ChildEntity)
                                End If
                            Else
                                objClone = New Clone(mEventManager)
                                objClone.Initialize(objChildLink.ChildEntity, m.DestProject, revisionClone)
                                objEntity = objClone.ClonedEntity
                                ' Roots gathered by the nested clone are merged upward, checked by
                                ' Key, so the top Clone also lists roots referenced below non-root
                                ' children.
                                If objClone.LinkedRootEntities.Count > 0 Then
                                    For Each objClonedEntity As IEntity In objClone.LinkedRootEntities
                                        If m.LinkedRootEntities.Item(objClonedEntity.Key) Is Nothing Then
                                            m.LinkedRootEntities.Add(objClonedEntity)
                                        End If
                                    Next
                                End If
                            End If

                        End If

                        ' SortOrder is set here and passed again to x_InitStep1, which keeps the
                        ' source's order among siblings.
                        .SortOrder = objChildLink.SortOrder

                        ' Every new link at every depth gets m.ClonedEntity, the top copy, as its
                        ' parent entity. Its parent link GUID is empty at the top level and is the
                        ' cloned link's GUID below it.
                        .x_InitStep1(strEntityGUID, m.ClonedEntity, objEntity, strLinkGUID, objChildLink.RoleType, objChildLink.SortOrder)
                        .x_InitStep2(objClonedLink, False)
                        ' Both init steps must run before the link is attached to its parent.
                        .x_EnsureAddedToParent()

                        ' Recurses in link mode with the source link and the new link, so the
                        ' source's child links are rebuilt under the new one. For example, across
                        ' projects, source A with link L1 to non-root B, and under L1 a link L2 to
                        ' root R, gives L1' to a copy B'. It then gives L2' under L1' to a new
                        ' object with R's GUID, and R is added to LinkedRootEntities.
                        p_CloneLinks(objChildLink, objLink, revisionClone)

                    End With
                End If
' Target of the skip for removed chapter types; it falls straight through to Next.
ContinueFor:
            Next
        End If
    End Function

    ''' <summary>
    ''' Passed to every entity, link and nested Clone this instance creates, so they all share one
    ''' manager.
    ''' </summary>
    Private mEventManager As EventManager

    ''' <summary>
    ''' Gives LinkedRootEntities a value from construction, so the property is not Nothing before
    ''' Initialize.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        m.LinkedRootEntities = New Entities(Velvotro.Desktop.DefaultInstance, mEventManager)
    End Sub
    Public Sub New(ByVal eventManager As EventManager)
        mEventManager = eventManager
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Drops the four references held in m; after it, the properties that read m have nothing to
    ''' return.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        With m
            .ClonedEntity = Nothing
            .LinkedRootEntities = Nothing
            .DestProject = Nothing
            .Entity_Renamed = Nothing
        End With
    End Sub

End Class
