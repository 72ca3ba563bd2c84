' Builds a revision of an entity. Initialize creates a new entity in the destination project,
' copies the source's properties onto it, stamps the revision name, date and previous-revision
' GUID, and increments the source's revision counter. p_CloneLinks then walks the source's link
' tree recursively, copying each child through Clone, or as a bare entity that keeps the GUID and
' name when the child is a root. FindPreviousChapters supplies a substitution map, so chapters not
' flagged as segments are taken from the latest revision, and SetRevisionProperties stamps only
' the flagged children. When copying into another project, the roots it meets are gathered in
' LinkedRootEntities.
Partial Public Class Revision

#Region "Members..."
  ''' <summary>
  ''' Passed to every Entities, Link and Clone created here, so the whole cloned tree uses one event
  ''' manager.
  ''' </summary>
  Private mEventManager As EventManager
#End Region

#Region "Private code..."

  ''' <summary>
  ''' Within one project, each call returns a fresh GUID from MACRO_CREATEGUID. When the destination
  ''' is another project, the copy reuses the source entity's GUID.
  ''' </summary>
  Private Function p_CalculateGUID() As String
    If Me.SameProject Then
      p_CalculateGUID = MACRO_CREATEGUID()
    Else
      p_CalculateGUID = m.Entity_Renamed.EntityGUID
    End If
  End Function

#End Region

#Region "Public code..."

  ''' <summary>
  ''' Must run before ClonedEntity, DestProject or LinkedRootEntities are read, because it sets what
  ''' they return. When refSegmentEntityKeys is Nothing, no chapter substitution and no per-child
  ''' revision stamping take place.
  ''' </summary>
  Public Function Initialize(ByVal refEntity As IEntity, ByVal refDestProject As Project, ByVal revisionName As String, _
    ByVal revisionDate As Date, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing)
    Dim mstrGUID As String

    Dim mobjCloned As Entity
    Dim objProp As Property_Renamed
    Dim strName As String

    ' Recreated on every call, so roots gathered by an earlier Initialize on this instance are
    ' dropped.
    m.LinkedRootEntities = New Entities(Velvotro.Desktop.DefaultInstance, mEventManager)
    ' The source must be stored before p_CalculateGUID runs, because SameProject compares its
    ' project with the destination.
    m.Entity_Renamed = refEntity

    m.DestProject = refDestProject

    '-----------------------------------------------------------------------
    '--  Initialization the clone entity

    mstrGUID = p_CalculateGUID()

    m.ClonedEntity = MACRO_CREATEENTITY(DestProject.DataBase, DestProject, refEntity.EntityType.Key, mEventManager, _
      False, Nothing, refEntity.Desktop, Nothing)

    mobjCloned = Me.ClonedEntity.BaseEntity

    ' Events stay off on the copy while its GUID, properties and links are written, and are turned
    ' back on only after p_CloneLinks returns.
    mobjCloned.x_DisableEvents()
    mobjCloned.x_SetEntityGUID(p_CalculateGUID)

    strName = refEntity.EntityName
    ' Only roots produce a desktop message: an OK-type message within one project, a warning when
    ' copying into another.
    If refEntity.IsRoot Then
      If Me.SameProject Then
        strName = refEntity.EntityName
        mobjCloned.Desktop.x_ProcessMessage("Opretter " & strName, Enums.enmMessageType.enmOK, Nothing)
      Else
        strName = refEntity.EntityName
        mobjCloned.Desktop.x_ProcessMessage("Kopierer " & strName, Enums.enmMessageType.enmWarning, Nothing)
      End If
    End If

    ' Properties(key) used as a Boolean tests whether the property exists. A missing or DBNull
    ' PROP_REVISION_NO is normalised to 0 so the increment below has a number.
    If refEntity.Properties("PROP_REVISION_NO") Then
      If IsDBNull(refEntity.Properties.Item("PROP_REVISION_NO").Value) Then
        refEntity.Properties.Item("PROP_REVISION_NO").x_SetValue(0)
      End If
    Else
      objProp = New Property_Renamed
      objProp.x_Init("PROP_REVISION_NO", 0, refEntity, Nothing, Nothing, "")
      refEntity.Properties.x_Add(objProp)
      refEntity.Properties.Item("PROP_REVISION_NO").x_SetValue(0)
    End If
    ' Adds one per revision, e.g. DBNull becomes 0 and then 1, and 3 becomes 4. This happens
    ' before the property copy step.
    refEntity.Properties.Item("PROP_REVISION_NO").x_SetValue(refEntity.Properties.Item("PROP_REVISION_NO").Value + 1)

    ' Kloner alle Properties.
    MACRO_COPYPROPERTIES(mobjCloned.Properties, refEntity.Properties, refEntity.Desktop.Settings.IncludeAutoCad)

    mobjCloned.x_SetName(strName)

    'revision name
    If mobjCloned.Properties("PROP_REVISIONNO") Then
      ' PROP_REVISIONNO holds the caller's revision name, separate from the numeric
      ' PROP_REVISION_NO counter. FindPreviousChapters needs it to be non-empty to recognise
      ' revised chapters.
      mobjCloned.Properties.Item("PROP_REVISIONNO").x_SetValue(revisionName)
    Else
      objProp = New Property_Renamed
      objProp.x_Init("PROP_REVISIONNO", revisionName, refEntity, Nothing, Nothing, "")
      mobjCloned.Properties.x_Add(objProp)
    End If

    mobjCloned.Properties.Item("PROP_NAME").x_SetValue((strName))

    ' The new revision starts with an empty description.
    mobjCloned.Properties.Item("PROP_DESCRIPTION").x_SetValue(DBNull.Value)

    If mobjCloned.Properties("PROP_PREVIOUSREVISION") Then
      mobjCloned.Properties.Item("PROP_PREVIOUSREVISION").x_SetValue(refEntity.EntityGUID)
    Else
      objProp = New Property_Renamed
      objProp.x_Init("PROP_PREVIOUSREVISION", refEntity.EntityGUID, refEntity, Nothing, Nothing, "")
      mobjCloned.Properties.x_Add(objProp)
    End If

    'setting revision datetime, but only if date is given as input to the function
    If New Date <> revisionDate Then
      ' A revisionDate equal to New Date means that no date was given, so any copied
      ' PROP_REVISIONDATE is left unchanged.
      If Not mobjCloned.Properties("PROP_REVISIONDATE") Then
        objProp = New Property_Renamed
        objProp.x_Init("PROP_REVISIONDATE", revisionDate, refEntity, Nothing, Nothing, "")
        mobjCloned.Properties.x_Add(objProp)
      Else
        mobjCloned.Properties.Item("PROP_REVISIONDATE").x_SetValue(revisionDate)
      End If
    End If

    ' FindPreviousChapters is evaluated before any link is cloned. Passing the entity rather than
    ' a link selects the entity branch in p_CloneLinks.
    Call p_CloneLinks(refEntity, Me.ClonedEntity, revisionName, revisionDate, refSegmentEntityKeys, _
      FindPreviousChapters(refEntity, refSegmentEntityKeys))

    mobjCloned.x_EnableEvents()

    mobjCloned = Nothing
  End Function

  ''' <summary>
  ''' Called by p_CloneLinks for each cloned child. It does nothing unless refSegmentEntityKeys
  ''' contains refEntity.Key. In that case it bumps the source's PROP_REVISION_NO the way Initialize
  ''' does, and sets PROP_REVISIONNO and PROP_PREVIOUSREVISION on the clone.
  ''' </summary>
  Public Sub SetRevisionProperties(ByVal refEntity As IEntity, ByVal clonedEntity As IEntity, ByVal revisionName As String, ByVal revisionDate As Date, ByVal refSegmentEntityKeys As ICollection(Of String))
    'setting ONLY revision properties
    If Not refSegmentEntityKeys Is Nothing AndAlso refSegmentEntityKeys.Contains(refEntity.Key) Then
      Dim objProp As Property_Renamed

      If refEntity.Properties("PROP_REVISION_NO") Then
        If IsDBNull(refEntity.Properties.Item("PROP_REVISION_NO").Value) Then
          refEntity.Properties.Item("PROP_REVISION_NO").x_SetValue(0)
        End If
      Else
        objProp = New Property_Renamed
        objProp.x_Init("PROP_REVISION_NO", 0, refEntity, Nothing, Nothing, "")
        refEntity.Properties.x_Add(objProp)
        refEntity.Properties.Item("PROP_REVISION_NO").x_SetValue(0)
      End If

      refEntity.Properties.Item("PROP_REVISION_NO").x_SetValue(refEntity.Properties.Item("PROP_REVISION_NO").Value + 1)

      If clonedEntity.BaseEntity.Properties("PROP_REVISIONNO") Then
        clonedEntity.BaseEntity.Properties.Item("PROP_REVISIONNO").x_SetValue(revisionName)
      Else
        objProp = New Property_Renamed
        objProp.x_Init("PROP_REVISIONNO", revisionName, refEntity, Nothing, Nothing, "")
        clonedEntity.BaseEntity.Properties.x_Add(objProp)
      End If

      If clonedEntity.BaseEntity.Properties("PROP_PREVIOUSREVISION") Then
        clonedEntity.BaseEntity.Properties.Item("PROP_PREVIOUSREVISION").x_SetValue(refEntity.EntityGUID)
      Else
        objProp = New Property_Renamed
        objProp.x_Init("PROP_PREVIOUSREVISION", refEntity.EntityGUID, refEntity, Nothing, Nothing, "")
        clonedEntity.BaseEntity.Properties.x_Add(objProp)
      End If

      'setting revision datetime
      If Not clonedEntity.BaseEntity.Properties("PROP_REVISIONDATE") Then
        objProp = New Property_Renamed
        objProp.x_Init("PROP_REVISIONDATE", revisionDate, refEntity, Nothing, Nothing, "")
        clonedEntity.BaseEntity.Properties.x_Add(objProp)
      Else
        ' Unlike Initialize, an existing date is replaced only when it is DBNull, and the date is
        ' written even when it is the default Date.
        If IsDBNull(clonedEntity.BaseEntity.Properties.Item("PROP_REVISIONDATE").Value) Then
          clonedEntity.BaseEntity.Properties.Item("PROP_REVISIONDATE").x_SetValue(revisionDate)
        End If
      End If
    End If
  End Sub

  Public ReadOnly Property DestProject() As Project
    Get
      DestProject = m.DestProject
    End Get
  End Property

  Public ReadOnly Property SameProject() As Boolean
    Get
      ' Uses reference comparison, so two distinct Project objects count as different projects.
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

  Public ReadOnly Property LinkedRootEntities() As Velvotro._Entities
    Get
      LinkedRootEntities = m.LinkedRootEntities
    End Get
  End Property

#End Region

#Region "Private code..."

  'Clone the links given
  'Att.: Godt nok burde 'Clone.vb' kunne anvendes...
  'Men hvis f.eks. templates skal med...
  Private Function p_CloneLinks(ByVal refParent As IEntity, ByVal refClonedParent As IEntity, ByVal revisionName As String, _
    ByVal revisionDate As Date, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing, _
    Optional ByVal refSubstitutions As IDictionary(Of String, Link) = Nothing) As Integer

    ' refParent is either the top source entity or a source Link, and refClonedParent is its
    ' matching copy. Each child link whose role type has a registry node in the destination gets a
    ' new Link pointing to a copied child, and the call then descends into that link. Skipped
    ' links lose their whole subtree.
    Dim objClone As Clone
    Dim objCloneEntity As IEntity

    Dim objLink As Link
    Dim objClonedLink As Link
    Dim objClonedParentLink As Link
    Dim objTmpLink As Link = Nothing
    Dim objLinks As Links
    Dim objRegistryNode As NodeLib.INode
    Dim strLinkGUID As String
    Dim strClonedLinkGUID As String

    ' In the link branch, the children come from ChildLinks, and the cloned parent link's GUID is
    ' passed on to the new links.
    If TypeOf refParent Is Velvotro.Link Then
      objTmpLink = refParent
      objClonedParentLink = refClonedParent

      ' Find Links i alle roller.
      strClonedLinkGUID = objClonedParentLink.LinkGUID
      objLinks = objTmpLink.ChildLinks

    Else
      objTmpLink = Nothing

      ' Find Links i alle roller.
      refParent.BaseEntity.x_InitWithBlobData = True 'use data in blobs
      ' The blob flag is set only around the ALL lookup that reads every role.
      objLinks = refParent("ALL")
      refParent.BaseEntity.x_InitWithBlobData = False 'No melting data

      ' Brug aldrig link GUID, der skal nyt link GUID ved clone.
      strClonedLinkGUID = ""
    End If

    If Not objLinks Is Nothing Then
      For Each objLink In objLinks
        ' A substituted link from the latest revision replaces the current one, and the rest of
        ' the loop, including recursion, works on the substitute.
        If Not refSubstitutions Is Nothing AndAlso refSubstitutions.ContainsKey(objLink.ChildEntity.Key) Then
          objLink = refSubstitutions.Item(objLink.ChildEntity.Key)
        End If

        'if registry node exists
        If Not Me.DestProject.DataBase.RegistryNodes.Item(objLink.RoleType) Is Nothing Then
          objClonedLink = New Link(mEventManager)

          With objClonedLink

            ' ved clone, er kun ét projekt at arbejde med
            If Me.SameProject() Then
              ' Skal ikke anvende roots, aldrig
              strLinkGUID = MACRO_CREATEGUID()

              ' Roots are never deep-cloned: a bare entity of the same type gets the root's GUID
              ' and name.
              If objLink.ChildEntity.IsRoot Then
                objCloneEntity = MACRO_CREATEENTITY(Me.DestProject.DataBase, Me.DestProject, objLink.ChildEntity.EntityType.Key, mEventManager, False, Nothing, objLink.ChildEntity.Desktop, Nothing)

                With objCloneEntity.BaseEntity
                  .x_SetEntityGUID(objLink.ChildEntity.EntityGUID)
                  ' rename entity
                  .x_SetName(objLink.ChildEntity.EntityName)
                End With
              Else
                objClone = New Clone(mEventManager)
                objClone.Initialize(objLink.ChildEntity, Me.DestProject, True)
                objCloneEntity = objClone.ClonedEntity

              End If

            Else
              ' Across projects the link keeps its source GUID, whereas within one project every
              ' cloned link gets a new one.
              strLinkGUID = objLink.LinkGUID

              ' A static chapter whose PROP_CHAPTERNODEREF node is absent from the destination
              ' registry raises an error message and jumps to NextLink, skipping the link and its
              ' subtree.
              If TypeOf objLink.ChildEntity Is StaticChapter Then
                objRegistryNode = objLink.ChildEntity.Properties.Item("PROP_CHAPTERNODEREF").Value
                If Me.DestDatabase.RegistryNodes.Item(objRegistryNode.Key) Is Nothing Then
                  Me.DestDatabase.Desktop.x_ProcessMessage("Beskrivelses type '" & objRegistryNode.Name(False) & "' fjernet.", Enums.enmMessageType.enmError, Nothing)
                  GoTo NextLink
                End If
              End If

              If objLink.ChildEntity.IsRoot Then

                ' clone roots uden brug af clone.
                objCloneEntity = MACRO_CREATEENTITY(Me.DestProject.DataBase, Me.DestProject, objLink.ChildEntity.EntityType.Key, mEventManager, False, Nothing, objLink.ChildEntity.Desktop, Nothing)

                With objCloneEntity.BaseEntity
                  .x_SetEntityGUID(objLink.ChildEntity.EntityGUID)
                  ' rename entity
                  .x_SetName(objLink.ChildEntity.EntityName)
                End With

                ' Tilføj til list af linkedroots, så 'SynchronizeComparedProjects' bruger denne liste.
                If Me.LinkedRootEntities.Item(objLink.ChildEntity.EntityGUID) Is Nothing Then
                  ' A root is added only when Item finds no entry for its GUID, so each root
                  ' appears once.
                  Me.LinkedRootEntities.Add(objLink.ChildEntity)
                End If

              Else

                ' Nødvendigt med clone for at undgå cirkulære referencer fra en root af samme type.
                objClone = New Clone(mEventManager)
                objClone.Initialize(objLink.ChildEntity, Me.DestProject, True)
                objCloneEntity = objClone.ClonedEntity

                ' Roots found inside the Clone's own tree are merged here too, so the list covers
                ' roots at every depth.
                If objClone.LinkedRootEntities.Count > 0 Then

                  Dim obj As IEntity
                  For Each obj In objClone.LinkedRootEntities
                    ' Tilføj til list af linkedroots, så 'SynchronizeComparedProjects' bruger denne liste.
                    If Me.LinkedRootEntities.Item(obj.Key) Is Nothing Then
                      Me.LinkedRootEntities.Add(obj)
                    End If
                  Next obj

                End If

              End If
            End If

            .SortOrder = objLink.SortOrder
            ' Me.ClonedEntity, the top-level copy, is passed at every depth. objClonedParentLink
            ' stays Nothing for first-level links.
            .x_InitStep1(strLinkGUID, Me.ClonedEntity, objCloneEntity, strClonedLinkGUID, objLink.RoleType, objLink.SortOrder)
            .x_InitStep2(objClonedParentLink, False)
            .x_EnsureAddedToParent()

            'set first entity linke revision props
            SetRevisionProperties(objLink.ChildEntity, objClonedLink.ChildEntity, revisionName, revisionDate, refSegmentEntityKeys)

            ' The next level receives a Link and so takes the ChildLinks branch. Substitutions and
            ' segment keys are passed down unchanged.
            Call p_CloneLinks(objLink, objClonedLink, revisionName, revisionDate, refSegmentEntityKeys, refSubstitutions)

          End With
        End If

NextLink:
      Next objLink
    End If
  End Function

  ''' <summary>
  ''' Maps a chapter's child key to a link from the latest revision. It returns an empty map when
  ''' there are no segment keys, no earlier revision or no RL_DOCCHAPTER links. Only unflagged
  ''' chapters are looked up, and the first old chapter with the same name and a non-empty
  ''' PROP_REVISIONNO wins.
  ''' </summary>
  Private Function FindPreviousChapters(ByVal refEntity As IEntity, ByVal segmentEntities As ICollection(Of String)) As IDictionary(Of String, Link)
    Dim lastRevision As IEntity
    Dim links As Links
    Dim result As IDictionary(Of String, Link)
    Dim previouseLink As Link
    Dim refLink As Link

    lastRevision = MACRO_FIND_LAST_REVISION(refEntity)
    result = New Dictionary(Of String, Link)

    If segmentEntities Is Nothing Then
      'nothing has been marked as 'segments'
      Return result
    ElseIf lastRevision Is Nothing Then
      'lastRevision == null means that this is not a revision, simple clone
      Return result
    End If

    links = refEntity("RL_DOCCHAPTER")
    If links Is Nothing Then
      'no chapters in doc
      Return result
    End If

    For Each refLink In links
      'projprefs has the highest prio
      'if not found there, it should be segment flagged, to be taken in account for replacement (None ExactMatch)
      'note that this is very different from merge
      If Not segmentEntities.Contains(refLink.ChildEntity.Key) Then
        For Each previouseLink In lastRevision("RL_DOCCHAPTER")
          'is exact match - no revision has to be made/created in this case - longest option.
          If previouseLink.ChildEntity.EntityName = refLink.ChildEntity.EntityName AndAlso _
          previouseLink.ChildEntity.Properties.Item("PROP_REVISIONNO").ValueText.Length > 0 Then
            ' Example: 'Intro' is unflagged and the latest revision has an 'Intro' whose
            ' PROP_REVISIONNO is 'B'. Its key maps to that old link, which is then linked instead
            ' of the current chapter. Dictionary.Add throws if two links share a child key.
            result.Add(refLink.ChildEntity.Key, previouseLink)
            Exit For
          End If
        Next
      End If
    Next

    Return result
  End Function

#End Region

#Region " Class_Initialize_Renamed "

  Private Sub Class_Initialize_Renamed()
    m.LinkedRootEntities = New Entities(Velvotro.Desktop.DefaultInstance, mEventManager)
  End Sub

  'UPGRADE_NOTE: Class_Initialize was upgraded to Class_Initialize_Renamed.
  Public Sub New(ByVal eventManager As EventManager)
    MyBase.New()
    ' Stored before Class_Initialize_Renamed, so the LinkedRootEntities collection it creates
    ' receives it.
    mEventManager = eventManager
    Class_Initialize_Renamed()
  End Sub

  Private Sub Class_Terminate_Renamed()
    m.ClonedEntity = Nothing
    m.LinkedRootEntities = Nothing
    m.DestProject = Nothing
    m.Entity_Renamed = Nothing
  End Sub

  'UPGRADE_NOTE: Class_Terminate was upgraded to Class_Terminate_Renamed.
  Protected Overrides Sub Finalize()
    Class_Terminate_Renamed()
    MyBase.Finalize()
  End Sub

#End Region

End Class
