' Presents a room as an entity by wrapping a generic Entity, created and initialised as type
' ET_ROOM once the base constructor has run. Nearly all IEntity and INode members, including
' DefaultAction and IsDirty, pass straight to mEntity. Revisions are hidden, there is no
' work-description attachment and no external reference. Printing adds one room-specific option:
' GetPrintOptions appends a node to the entity's own list, and Entity_PrintEntity chooses between
' generic entity printing and a document print driven by the DESC_ROOM registry node. The
' QueryTopObjectReference handler makes the entity report this wrapper as its top object.
Imports System.Runtime.InteropServices
Imports NodeLib.Enums
Imports NodeLib
Imports Utility.Strings
Imports System.Xml.Linq
Imports Velvotro.DocumentParser
Imports System.ComponentModel


<ProgId("Room_NET.Room")> _
Public Class Room
    Inherits IEntityBase
    Implements NodeLib.INode, IEntity

#Region " Member variables "
#End Region 'Member variables

#Region " Events "
#End Region

#Region " Properties "
    'HACK: Nødvendig for at skjule revisioner...
    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            ' Always False, so the wrapped entity's revisions are never reported.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Sets the status only if the entity defines PROP_REVISION_STATUS, and does not save.
    ''' Persisting it is left to a later Entity_Save.
    ''' </summary>
    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(ByVal value As String)
            'HACK: Sletter revision-status for fagobjekt...
            If mEntity.Properties.Contains("PROP_REVISION_STATUS") Then
                mEntity.Properties.Item("PROP_REVISION_STATUS").Value = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Always False, and assigned values are discarded.
    ''' </summary>
    Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Always "", and assigned values are discarded.
    ''' </summary>
    Protected Overrides Property Entity_AttachedWorkDescriptionName() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Private ReadOnly Property IEntity_StaticChapters() As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read from mEntity on each call, so it changes as soon as the wrapped entity has been saved.
    ''' </summary>
    Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            Return mEntity.IsNew
        End Get
    End Property

    ''' <summary>
    ''' Forwarded both ways, so setting edit or preview mode here changes the shared entity.
    ''' </summary>
    Private Property IEntity_EditMode() As Boolean Implements IEntity.EditMode
        Get
            Return mEntity.EditMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.EditMode = Value
        End Set
    End Property

    Private Property IEntity_PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Return mEntity.PreviewMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.PreviewMode = Value
        End Set
    End Property

    Private ReadOnly Property IEntity_IsRoot() As Boolean Implements IEntity.IsRoot
        Get
            Return mEntity.IsRoot
        End Get
    End Property

    Private ReadOnly Property IEntity_Children(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Return mEntity.Children(strRoleKey)
        End Get
    End Property

    Private ReadOnly Property IEntity_EntityDescription() As String Implements IEntity.EntityDescription
        Get
            ' Taken from mEntity, whereas Report takes its description from the base class.
            Return mEntity.EntityDescription
        End Get
    End Property

    Private ReadOnly Property IEntity_DataBase() As Velvotro.Database Implements IEntity.DataBase
        Get
            Return mEntity.DataBase
        End Get
    End Property

    Private ReadOnly Property IEntity_IsDirty() As Boolean Implements IEntity.IsDirty
        Get
            ' Dirty state is tracked only by mEntity; the wrapper adds no change tracking of its
            ' own.
            Return mEntity.IsDirty
        End Get
    End Property


    Private ReadOnly Property INode_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            ' Unlike Report, the double-click action is not fixed here but comes from
            ' MACRO_INODE(mEntity).
            Return MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements NodeLib.INode.Key
        Get
            Return Key
        End Get
    End Property

    Private ReadOnly Property INode_Nodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return MACRO_INODE(mEntity).SubNodes(strRole)
        End Get
    End Property

#End Region 'Properties

#Region " Methods "
    Private Function IEntity_GetPrintOptions() As NodeLib.Nodes Implements IEntity.GetPrintOptions
        ' Starts from the wrapped entity's own print options and appends one node, so the room's
        ' list is the entity's list plus OPT1, "Rumbeskrivelsen".
        Dim refNodes As NodeLib.Nodes = mEntity.GetPrintOptions

        Dim refNode As NodeLib.Node = New NodeLib.Node
        refNode.Init("OPT1", "Rumbeskrivelsen", 1, "PRINTOPTION", Nothing)
        refNodes.Add(refNode)

        Return refNodes

    End Function

    Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        Select Case dwPrintOptions
            ' Option 0 uses the generic ENTITY_PRINT path.
            Case 0
                ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)
            ' Option 1 prints through DOCUMENT_PRINTENTITY, using the DESC_ROOM node from the
            ' database's registry nodes. Any other option value prints nothing.
            Case 1
                Call DOCUMENT_PRINTENTITY(refEntityDocument, Me, mEntity.DataBase.RegistryNodes.Item("DESC_ROOM"), Nothing, Nothing)
        End Select
    End Function

    Private Function IEntity_AddChild(ByVal refItem As NodeLib.INode) As Link Implements IEntity.AddChild
        Return mEntity.AddChild(refItem)
    End Function

    Private Function IEntity_AcceptChild(ByVal refItem As NodeLib.INode) As Boolean Implements IEntity.AcceptChild
        Return mEntity.AcceptChild(refItem)
    End Function

    Private Function IEntity_Node() As NodeLib.Node Implements IEntity.Node
        Return mEntity.Node
    End Function

    Private Function IEntity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Return mEntity.LookupText(strTagKey)
    End Function

    Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = #12:00:00 AM#, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity
        ' Unlike Report, all three arguments are forwarded unchanged to mEntity.MakeRevision.
        Return mEntity.MakeRevision(revisionName, revisionDate, refSegmentEntityKeys)
    End Function

    Private Sub IEntity_Reset() Implements IEntity.Reset_Renamed
        mEntity.Reset_Renamed()
    End Sub

    Private Sub mEntity_AddItem(ByRef refItem As Object, ByVal EntityType As String, ByRef fCancel As Boolean, ByRef fEntityChanged As Boolean)
    End Sub

    Private Sub Class_Initialize_Renamed()
        ' Creating and assigning the WithEvents field connects mEntity_QueryTopObjectReference to
        ' the new entity. The type key ET_ROOM passed to x_Init sets what kind of entity it
        ' becomes.
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_ROOM", "", False)
    End Sub

    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        ' MyBase.New runs first, so the entity is created only after the base has received the
        ' desktop and event manager.
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ' Setting the WithEvents field to Nothing also unhooks the event handler.
        mEntity = Nothing
    End Sub

    Protected Overrides Function Entity_Delete() As Object
        mEntity.Delete()
        ' Always gives Nothing after the delete. Errors from mEntity.Delete are not caught.
        Return Nothing
    End Function

    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Velvotro.Clone
        Return mEntity.Clone(DestProject)
    End Function

    Protected Overrides Function Entity_Save() As Boolean
        Return mEntity.Save
    End Function

    '   Spørgsmål om funktionsmulighed
    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        '----------------------------------------------------------------------------------------------------
        '   INPUT:  dwAction
        '   OUTPUT: Status
        '----------------------------------------------------------------------------------------------------

        Select Case dwActionCode
            ' Code 44 is always enabled. Every other action code defers to mEntity.
            Case 44
                Return enmButtonStatus.enabled
            Case Else
                Return CType(mEntity, NodeLib.INode).QueryFunctionality(dwActionCode)
        End Select

    End Function
#End Region 'Methode

#Region " Various "
    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        ' Answers the entity's top-object query with the Room wrapper.
        refTopEntity = Me
    End Sub
#End Region

End Class
