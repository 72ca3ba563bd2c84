' Shared base for the Tortalin description entities: it wraps an Entity in mEntity, which each
' subclass creates in Class_Initialize_Renamed with its own type key, and forwards many IEntity,
' INode and _Document members to it. The constructor runs that initializer before hooking
' PropertyChanged, because the handler attaches to the entity the initializer creates. Changes to
' PROP_WORKTYPE, PROP_BTALPREFIX or PROP_BTAL rewrite PROP_NAME from the work type's text, and
' reading EntityName refreshes it the same way. Making a revision or deleting also updates the
' building parts attached to this description, repointing or clearing their work type.
Imports System.Collections.Generic
Imports NodeLib
Imports NodeLib.Enums
Imports NodeLib.Options

Partial Public MustInherit Class TortalinDescription
    Inherits IEntityBase
    Implements _Document, INode, IEntity


    ''' <summary>
    ''' Descriptions report no revisions, although Entity_MakeRevision can still create one.
    ''' </summary>
    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            HasRevisions = False
        End Get
    End Property


    ''' <summary>
    ''' The value is written and the entity saved at once, but only when the If condition on
    ''' mEntity.Properties("PROP_REVISION_STATUS") evaluates true; otherwise the assignment is
    ''' silently dropped.
    ''' </summary>
    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(value As String)
            If mEntity.Properties("PROP_REVISION_STATUS") Then
                mEntity.Properties.Item("PROP_REVISION_STATUS").Value = value
                mEntity.Save()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Always reports not attached; the setter ignores its value, so assignments have no effect.
    ''' </summary>
    Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
        Get
            Entity_AttachedToWorkDescription = False
        End Get
        Set(Value As Boolean)

        End Set
    End Property

    ''' <summary>
    ''' Always returns an empty name; as above, assignments are discarded.
    ''' </summary>
    Protected Overrides Property Entity_AttachedWorkDescriptionName() As String
        Get
            Entity_AttachedWorkDescriptionName = ""
        End Get
        Set(Value As String)

        End Set
    End Property

    Private ReadOnly Property StaticChapters As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
        Get
            Entity_HasExternalReference = False
        End Get
    End Property

    ''' <summary>
    ''' Routed through the public Chapters property, so both return the RL_DOCCHAPTER children.
    ''' </summary>
    Private ReadOnly Property Document_Chapters() As Links Implements _Document.Chapters
        Get
            Return Chapters
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            Entity_IsNew = mEntity.IsNew
        End Get
    End Property

    Private ReadOnly Property GuarantyStamp As String Implements IEntity.GuarantyStamp
        Get
            Return mEntity.GuarantyStamp
        End Get
    End Property

    Private ReadOnly Property ChangedBy As String Implements IEntity.ChangedBy
        Get
            Return mEntity.ChangedBy
        End Get
    End Property

    Private ReadOnly Property ChangedDate As String Implements IEntity.ChangedDate
        Get
            Return mEntity.ChangedDate
        End Get
    End Property

    Private ReadOnly Property CreatedBy As String Implements IEntity.CreatedBy
        Get
            Return mEntity.CreatedBy
        End Get
    End Property

    Private ReadOnly Property CreatedDate As String Implements IEntity.CreatedDate
        Get
            Return mEntity.CreatedDate
        End Get
    End Property

    Private Property EditMode As Boolean Implements IEntity.EditMode
        Get
            EditMode = mEntity.EditMode
        End Get
        Set(value As Boolean)
            mEntity.EditMode = value
        End Set
    End Property

    Private Property PreviewMode As Boolean Implements IEntity.PreviewMode
        Get
            Return mEntity.PreviewMode
        End Get
        Set(value As Boolean)
            mEntity.PreviewMode = value
        End Set
    End Property

    Private ReadOnly Property IsRoot As Boolean Implements IEntity.IsRoot
        Get
            Return mEntity.IsRoot
        End Get
    End Property


    ''' <summary>
    ''' An omitted role key is passed on as an empty string to the entity's Children.
    ''' </summary>
    Private ReadOnly Property Children(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Return mEntity.Children(strRoleKey)
        End Get
    End Property

    Private ReadOnly Property DataBase As Database Implements IEntity.DataBase
        Get
            Return mEntity.DataBase
        End Get
    End Property

    ''' <summary>
    ''' The getter first recomputes PROP_NAME from PROP_WORKTYPE, then returns its text; if
    ''' PROP_NAME's value is Nothing it falls back to the entity type key. The setter discards its
    ''' value, so the name only ever follows the work type.
    ''' </summary>
    Private Property EntityName As String Implements IEntity.EntityName
        Get
            UpdatePropName()
            If Not mEntity.Properties.Item("PROP_NAME").Value Is Nothing Then
                EntityName = mEntity.Properties.Item("PROP_NAME").ValueText
            Else
                EntityName = mEntity.EntityType.Key
            End If
        End Get
        Set(ByVal RHS As String)

        End Set
    End Property

    Private ReadOnly Property EntityType As EntityType Implements IEntity.EntityType
        Get
            Return mEntity.EntityType
        End Get
    End Property

    Private ReadOnly Property IsDirty() As Boolean Implements IEntity.IsDirty
        Get
            IsDirty = mEntity.IsDirty
        End Get
    End Property

    Private ReadOnly Property MACRO_INODE_DefaultAction() As Integer Implements INode.DefaultAction
        Get
            MACRO_INODE_DefaultAction = MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    Private ReadOnly Property MACRO_INODE_Key() As String Implements INode.Key
        Get
            MACRO_INODE_Key = Key
        End Get
    End Property

    ''' <summary>
    ''' Chapters are the wrapped entity's children under the RL_DOCCHAPTER role.
    ''' </summary>
    ReadOnly Property Chapters As Links
        Get
            Return mEntity.Children("RL_DOCCHAPTER")
        End Get
    End Property

    Private ReadOnly Property MACRO_INODE_SubNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
            Return MACRO_INODE(mEntity).SubNodes(strRole)
        End Get
    End Property


    Protected Overloads Overrides Function Entity_GetPrintOptions() As Nodes
        Return mEntity.GetPrintOptions()
    End Function

    ''' <summary>
    ''' Prints the master data section first and the description body second, passing the print
    ''' option flags only to the body; the result is always Nothing.
    ''' </summary>
    Protected Overloads Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional revisionId As String = Nothing) As Object

        PrintStamdata(Me, refEntityDocument)
        PRINT_BIPSDESCRIPTION(Me, refEntityDocument, dwPrintOptions)

        Return Nothing
    End Function

    Private Overloads Function AddChild(ByVal refItem As INode) As Link Implements IEntity.AddChild
        Return mEntity.AddChild(refItem)
    End Function


    Private Function ExportChapters(ByVal strFilename As String) As Boolean Implements _Document.ExportChapters
    End Function


    Private Function ImportChapters(ByVal strFilename As String) As Boolean Implements _Document.ImportChapters

    End Function

    Private Overloads Function Node() As Node Implements IEntity.Node
        Return mEntity.Node
    End Function

    Private Function LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Return mEntity.LookupText(strTagKey)
    End Function


    ''' <summary>
    ''' The description's own revision is made first; then each attached building part is revised,
    ''' item 1 of its RL_WORKDESCR links gets PROP_WORKTYPE pointed at the new description revision,
    ''' and that building part revision is saved. The value returned is the description's revision,
    ''' not any building part's.
    ''' </summary>
    Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = Nothing, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity

        Dim refTempRevision As IEntity = mEntity.MakeRevision(revisionName, Nothing)
        Dim refWorkDescriptions = MACRO_FINDATTACHED_BUILDINGPARTS(Me)
        For Each refentity As IEntity In refWorkDescriptions
            Dim refTempEtittyentity = refentity.MakeRevision(revisionName, Nothing)
            refTempEtittyentity("RL_WORKDESCR")(1).ChildEntity.Properties.Item("PROP_WORKTYPE").Value = refTempRevision
            refTempEtittyentity.Save()
        Next
        Return refTempRevision
    End Function

    Private Sub Reset_Renamed() Implements IEntity.Reset_Renamed
        mEntity.Reset_Renamed()
    End Sub

    ''' <summary>
    ''' Order matters: Class_Initialize_Renamed creates mEntity, so the handler can only be attached
    ''' afterwards, or AddHandler would meet a Nothing reference.
    ''' </summary>
    Sub New(desktop As Desktop, eventManager As EventManager)
        MyBase.New(desktop, eventManager)

        Class_Initialize_Renamed()
        AddHandler mEntity.PropertyChanged, AddressOf PropertyChanged
    End Sub

    ''' <summary>
    ''' Overrides must assign mEntity a new Entity and call x_Init with their type key; this runs
    ''' inside the base constructor, before any subclass constructor body.
    ''' </summary>
    Protected MustOverride Sub Class_Initialize_Renamed()

    Private Sub Class_Terminate_Renamed()
        mEntity = Nothing
    End Sub

    ''' <summary>
    ''' All three keys trigger the same refresh; any other key is ignored.
    ''' </summary>
    Private Sub PropertyChanged(ByVal changedProperty As Property_Renamed)

        Select Case changedProperty.Key

            Case "PROP_WORKTYPE"
                UpdatePropName()

            Case "PROP_BTALPREFIX"
                UpdatePropName()

            Case "PROP_BTAL"
                UpdatePropName()
        End Select
    End Sub

    ''' <summary>
    ''' PROP_NAME copies the work type's display text, so a work type whose ValueText is "A" makes
    ''' EntityName return "A". If this assignment raises PropertyChanged, the PROP_NAME key matches
    ''' no Case, so the refresh does not recurse.
    ''' </summary>
    Sub UpdatePropName()
        mEntity.Properties.Item("PROP_NAME").Value = _
            mEntity.Properties.Item("PROP_WORKTYPE").ValueText
    End Sub


    ''' <summary>
    ''' Before deleting, each attached building part has the PROP_WORKTYPE of item 1 of its
    ''' RL_WORKDESCR links cleared and is saved, so none keeps pointing at this description; then
    ''' the entity is deleted and the project is told its works changed. Nothing is returned.
    ''' </summary>
    Protected Overrides Function Entity_Delete() As Object

        Dim refWorkDescriptions = MACRO_FINDATTACHED_BUILDINGPARTS(Me)
        For Each refentity As IEntity In refWorkDescriptions
            refentity("RL_WORKDESCR")(1).ChildEntity.Properties.Item("PROP_WORKTYPE").Value = Nothing
            refentity.Save()
        Next

        mEntity.Delete()
        mEntity.Project.x_WorksUpdated()
    End Function

    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        Return mEntity.Clone(DestProject)
    End Function

    Protected Overrides Function Entity_Save() As Boolean

        Return mEntity.Save()
    End Function

    ''' <summary>
    ''' Text properties are always enabled for descriptions; every other action code is answered by
    ''' the wrapped entity's own INode implementation.
    ''' </summary>
    Private Function MACRO_INODE_QueryFunctionality(ByVal dwActionCode As Integer) As enmButtonStatus Implements INode.QueryFunctionality

        Select Case dwActionCode

            Case enmActionCode.ACTIONCODE_TEXT_PROPERTIES
                MACRO_INODE_QueryFunctionality = enmButtonStatus.ENABLED

            Case Else
                MACRO_INODE_QueryFunctionality = CType(mEntity, INode).QueryFunctionality(dwActionCode)

        End Select
    End Function


    ''' <summary>
    ''' When the wrapped entity asks for its top object, this wrapper is handed back instead of the
    ''' bare entity.
    ''' </summary>
    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference

        refTopEntity = Me
    End Sub
    ''' <summary>
    ''' Uses the same property test as SetRevisionStatus; DirectCast passes Nothing through but
    ''' throws if the value is not a Node.
    ''' </summary>
    ReadOnly Property AttachedWork As Node
        Get
            If mEntity.Properties("PROP_WORKTYPE") Then
                Return DirectCast(mEntity.Properties.Item("PROP_WORKTYPE").Value, Node)
            Else
                Return Nothing
            End If
        End Get
    End Property
End Class
