' Copy collects root entities into the clipboard, and Paste clones them into a destination
' project. Copy resets the clipboard and keeps only root entities that are neither Project nor
' Database. These come from either a node's subnodes or a single entity, and Copy records the
' project they came from. Paste turns off redraw events and pauses the index committer. It then
' reports progress for each root and passes the root to p_CloneCopy. p_CloneCopy clones linked
' roots recursively first, gives the clone a name that does not clash, saves it and records it in
' CopiedRoots. Paste and p_CloneCopy share CopiedRoots, which p_CloneCopy checks to skip entities
' that were already copied.
Imports System.Runtime.InteropServices

<ProgId("EntityClipboard_NET.EntityClipboard")> _
Partial Public Class EntityClipboard
  ''' <summary>
  ''' Every Entities collection this class creates is given this event manager.
  ''' </summary>
  Private mEventManager As EventManager

  Public Property DontAsk() As Boolean
    Get
      Return m.DontAsk
    End Get
    Set(ByVal Value As Boolean)
      m.DontAsk = Value
    End Set
  End Property

  Public Property AlwaysOverwrite() As Boolean
    Get
      Return m.AlwaysOverwrite
    End Get
    Set(ByVal Value As Boolean)
      m.AlwaysOverwrite = Value
    End Set
  End Property

  Public ReadOnly Property Count() As Integer
    Get
      ' If Copy has never run, the property returns the Integer default of 0.
      If Not (m.RootEntities Is Nothing) Then
        Count = m.RootEntities.Count
      End If
    End Get
  End Property

  Public ReadOnly Property RootsCopiedCount() As Integer
    Get
      If Not (m.CopiedRoots Is Nothing) Then
        RootsCopiedCount = m.CopiedRoots.Count
      End If
    End Get
  End Property

  ' The copies the last Paste made: linked roots first, the pasted entity's own copy last.
  Public ReadOnly Property CopiedRoots() As _Entities
    Get
      CopiedRoots = m.CopiedRoots
    End Get
  End Property


  Public ReadOnly Property OriginProject() As Project
    Get
      OriginProject = m.Project_Renamed
    End Get
  End Property

  Public ReadOnly Property IsEmpty() As Boolean
    Get
      If m.RootEntities Is Nothing Then
        Return True
      Else
        Return (m.RootEntities.Count = 0)
      End If
    End Get
  End Property

  Public Function Copy(ByVal refItem As NodeLib.INode) As Boolean
    Dim objChild As NodeLib.INode
    Dim refEntity As IEntity

    ' The old contents and origin are discarded before the input is checked, which is how Clear
    ' empties the clipboard. For Nothing, however, x_ClipboardChanged is not raised.
    m.RootEntities = New Entities(Desktop.DefaultInstance, mEventManager)
    m.Project_Renamed = Nothing
    If Not refItem Is Nothing Then
      If TypeOf refItem Is NodeLib.INodes Then
        For Each objChild In refItem.SubNodes
          If TypeOf objChild Is IEntity Then
            Select Case True
              ' This Case is empty, so Project and Database children are skipped.
              Case TypeOf objChild Is Project Or TypeOf objChild Is Database
              Case Else
                refEntity = objChild
                If refEntity.IsRoot Then
                  m.RootEntities.Add(refEntity)
                  ' When several roots are collected, the origin is the project of the last one
                  ' added.
                  m.Project_Renamed = refEntity.Project
                End If
            End Select
          End If
        Next
      ElseIf TypeOf refItem Is IEntity Then
        refEntity = refItem
        Select Case True
          Case TypeOf refEntity Is Project Or TypeOf refEntity Is Database
          Case Else
            If refEntity.IsRoot Then
              m.Project_Renamed = refEntity.Project
              m.RootEntities.Add(refEntity)
            End If
        End Select
      End If

      Desktop.DefaultInstance.x_ClipboardChanged()
    End If

    ' The result is True only if at least one root entity was collected.
    Return (Not (m.Project_Renamed Is Nothing))
  End Function

  Public Function Paste(ByVal refDestProject As Project, Optional ByVal DontAsk As Boolean = False, Optional ByVal AlwaysOverwrite As Boolean = False) As NodeLib.Node
    Dim intPercent As Integer
    Dim booRedrawEvents As Boolean
    Dim refEntity As IEntity
    Dim x As Integer
    Dim objDestDesktop As Desktop

    objDestDesktop = refDestProject.Desktop
    ' Each Paste starts a fresh CopiedRoots, and p_CloneCopy uses it to skip duplicates.
    m.CopiedRoots = New Entities(objDestDesktop, mEventManager)
    m.AlwaysOverwrite = AlwaysOverwrite
    m.DontAsk = DontAsk
    ' The previous redraw setting is saved here and restored in the outer Finally.
    booRedrawEvents = objDestDesktop.EnableRedrawEvents(False)
    Try

      ' If the clipboard is empty or the project has no write access, nothing is cloned, but the
      ' project is still redrawn and the process ended.
      If Not Me.IsEmpty And refDestProject.WriteAccess Then ' Tjek også om project ikke er read only!

        objDestDesktop.x_ProcessStart("Starter kopiering...", True, 0)
        Indexing.IndexFileStorageCommitter.Instance.StopProcess()
        Try

        For Each refEntity In m.RootEntities
          x = (x + 1)
          ' Integer division gives the progress steps: with 3 roots it reports 33, 66 and then
          ' 100.
          intPercent = ((x * 100) \ m.RootEntities.Count)
          objDestDesktop.x_ProcessPercent(CShort(intPercent))

          p_CloneCopy(refEntity, True, refDestProject)
        Next

        Finally
          ' This runs in a Finally, so the committer restarts even if a clone throws.
          Indexing.IndexFileStorageCommitter.Instance.StartProcess()
        End Try
      End If

      objDestDesktop.RedrawItem_Renamed(refDestProject, False, False, False, False, True, "")
    Finally
      objDestDesktop.EnableRedrawEvents(booRedrawEvents)

      objDestDesktop.x_ProcessEnd(True)
    End Try
  End Function

  Private Function p_CloneCopy(ByVal refEntity As IEntity, ByVal fCheckOverwrite As Boolean, ByRef refDestProject As Project)

    Dim objRes As Object
    Dim booDBSave As Boolean
    Dim oChild As IEntity
    Dim oClone As Clone
    Dim oEntity As IEntity
    Dim strName As String
    Dim objRegNode As RegistryNode

    ' Skip om entitet allerede er kopieret.
    If Not m.CopiedRoots.Contains(refEntity.Key) Then
      If refDestProject Is refEntity.Project Then
        'entity er i samme project
      Else
        ' If the destination already holds this GUID, the clone is made from a duplicate and the
        ' original is reset.
        objRes = refDestProject.EntityExists(refEntity.EntityGUID)
        If Not (IsDBNull(objRes)) Then
          oEntity = refEntity
          refEntity = refEntity.Duplicate
          oEntity.Reset_Renamed()
        End If
      End If

      ' The flag is set only around Clone, so the clone is initialised with blob data.
      refEntity.BaseEntity.x_InitWithBlobData = True
      oClone = refEntity.Clone(refDestProject)
      refEntity.BaseEntity.x_InitWithBlobData = False
      If oClone.LinkedRootEntities.Count > 0 Then
        'clone linkede root entities
        For Each oChild In oClone.LinkedRootEntities
          ' Linked roots are saved and added to CopiedRoots before the entity that links them.
          p_CloneCopy(oChild, False, refDestProject)
        Next
      End If

      strName = oClone.ClonedEntity.EntityName

      ' For example, if "Plan" and "Plan (kopi)" both exist, the name becomes "Plan (kopi)
      ' (kopi)".
      Do While refDestProject.EntityExists(oClone.ClonedEntity.EntityType.Key, strName)
        strName = strName & " (kopi)"
      Loop
      oClone.ClonedEntity.Properties.item("PROP_NAME").x_SetValue(strName)

      refEntity.Desktop.x_ProcessMessage("Gemmer " & oClone.ClonedEntity.EntityName, Enums.enmMessageType.mtProgress, Nothing)
      If booDBSave Then oClone.ClonedEntity.BaseEntity.x_FullSave()

      ' If a work entity's enterprise registry node is missing in the destination database, it is
      ' created there with the source node's key, parent key and name.
      If oClone.ClonedEntity.EntityType.Key = "ET_WORK" Then
        If oClone.ClonedEntity.Properties("PROP_ENTERPRISE") Then
          If Not oClone.ClonedEntity.Properties.item("PROP_ENTERPRISE").Value Is Nothing Then
            If refDestProject.DataBase.RegistryNodes.Contains(CType(oClone.ClonedEntity.Properties.item("PROP_ENTERPRISE").Value, RegistryNode).Key) = False Then
              objRegNode = refEntity.DataBase.RegistryNodes.Item(CType(oClone.ClonedEntity.Properties.item("PROP_ENTERPRISE").Value, RegistryNode).Key)
              refDestProject.DataBase.CreateRegistryNode(objRegNode.Key, objRegNode.ParentNode.Key, objRegNode.NodeName)
            End If
          End If
        End If
      End If
      Using New Utility.NodeTimer
        oClone.ClonedEntity.Save()
      End Using


      ' The clone is added after its linked roots, so it appears last among them.
      m.CopiedRoots.Add(oClone.ClonedEntity)
      oClone.ClonedEntity.Reset_Renamed()
    End If
  End Function
  Function Clear()
    ' Copying Nothing empties the clipboard and clears the origin project.
    Copy(Nothing)
  End Function
  Sub New(ByVal eventManager As EventManager)
    mEventManager = eventManager
  End Sub
End Class
