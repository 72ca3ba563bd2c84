' Wraps one Entity of type ET_DETAIL, held in mEntity, behind the IEntity and INode interfaces,
' and forwards most members to it unchanged. Three parts work together. Children creates a
' work-description child on demand. The PropertyChanged handler copies name changes to that child
' and clears the revision number when PROP_SFBCLASS changes. Entity_Save then draws a new revision
' number and rebuilds PROP_DESCRIPTION from the classification node. Printing offers a plain
' entity print and a building-part description print.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports NodeLib
Imports Utility

<ProgId("Detail_NET.Detail")> Public Class Detail
    Inherits IEntityBase
    Implements INode
    Implements IEntity

#Region "Entity management methods"
    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The status is written through x_SetValue only when the Properties lookup for
    ''' PROP_REVISION_STATUS converts to True, and the entity is not saved here.
    ''' </summary>
    Protected Overrides WriteOnly Property SetRevisionStatus As String
        Set(value As String)
            If mEntity.Properties("PROP_REVISION_STATUS") Then
                mEntity.Properties.Item("PROP_REVISION_STATUS").x_SetValue(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads the attachment flag from the entity; values given to the setter are dropped.
    ''' </summary>
    Protected Overrides Property Entity_AttachedToWorkDescription As Boolean
        Get
            Return mEntity.AttachedToWorkDescription
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Protected Overrides Property Entity_AttachedWorkDescriptionName As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Private ReadOnly Property StaticChapters As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_HasExternalReference As Boolean
        Get
            Return mEntity.HasExternalReference
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_IsNew As Boolean
        Get
            Return mEntity.IsNew
        End Get
    End Property

    Private ReadOnly Property GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            Return mEntity.GuarantyStamp
        End Get
    End Property

    Private ReadOnly Property ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Return mEntity.ChangedBy
        End Get
    End Property

    Private ReadOnly Property ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Return mEntity.ChangedDate
        End Get
    End Property

    Private ReadOnly Property CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Return mEntity.CreatedBy
        End Get
    End Property

    Private ReadOnly Property CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Return mEntity.CreatedDate
        End Get
    End Property

    Private Property EditMode() As Boolean Implements IEntity.EditMode
        Get
            Return mEntity.EditMode
        End Get
        Set(ByVal value As Boolean)
            mEntity.EditMode = value
        End Set
    End Property

    Private Property PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Return mEntity.PreviewMode
        End Get
        Set(ByVal value As Boolean)
            mEntity.PreviewMode = value
        End Set
    End Property

    Private ReadOnly Property IsRoot As Boolean Implements IEntity.IsRoot
        Get
            Return mEntity.IsRoot
        End Get
    End Property

    Private ReadOnly Property EntityDescription As String Implements IEntity.EntityDescription
        Get
            Return mEntity.EntityDescription
        End Get
    End Property

    ''' <summary>
    ''' Asking for RL_WORKDESCR when the entity has none creates one such child, names it after
    ''' EntityName and reads the links again, so that role does not come back empty. Any other role
    ''' is passed straight through.
    ''' </summary>
    Private ReadOnly Property Children(Optional strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Dim refLink As Link
            Dim refLinks As Links
            refLinks = mEntity.Children(strRoleKey)
            If strRoleKey = "RL_WORKDESCR" And refLinks.Count = 0 Then
                refLink = mEntity.CreateChild("RL_WORKDESCR")
                refLink.ChildEntity.Properties.Item("PROP_NAME").Value = mEntity.EntityName
                refLinks = mEntity.Children(strRoleKey)
            End If
            Return refLinks
        End Get
    End Property

    Private ReadOnly Property DataBase() As Database Implements IEntity.DataBase
        Get
            Return mEntity.DataBase
        End Get
    End Property

    Private ReadOnly Property EntityType As EntityType Implements IEntity.EntityType
        Get
            Return mEntity.EntityType
        End Get
    End Property

    Private ReadOnly Property IsDirty As Boolean Implements IEntity.IsDirty
        Get
            Return mEntity.IsDirty
        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction As Integer Implements NodeLib.INode.DefaultAction
        Get
            Return MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    Private ReadOnly Property INode_Key As String Implements NodeLib.INode.Key
        Get
            Return Key
        End Get
    End Property

    Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return MACRO_INODE(mEntity).SubNodes(strRole)
        End Get
    End Property

    ''' <summary>
    ''' Offers one print option, OPT1. Entity_PrintEntity below acts on option values 0 and 1, and
    ''' any other value prints nothing.
    ''' </summary>
    Protected Overrides Function Entity_GetPrintOptions() As Nodes
        Dim refNodes As New Nodes
        Dim refNode As New NodeLib.Node
        refNode.Init("OPT1", "BPS - Arbejdsbeskrivelser", 1, "PRINTOPTION")
        refNodes.Add(refNode)
        Return refNodes
    End Function

    ''' <summary>
    ''' Option 0 uses the generic entity print; option 1 prints with the DESC_BUILDINGPART registry
    ''' node from this entity's database.
    ''' </summary>
    Protected Overrides Function Entity_PrintEntity(refEntityDocument As EntityDocument, Optional dwPrintOptions As Integer = 0, Optional revisionId As String = Nothing) As Object
        Select Case dwPrintOptions
            Case 0
                Call ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)
            Case 1
                Call DOCUMENT_PRINTENTITY(refEntityDocument, Me, mEntity.DataBase.RegistryNodes("DESC_BUILDINGPART"))
        End Select
    End Function
    Private Function AddChild(ByVal refItem As INode) As Link Implements IEntity.AddChild
        Return mEntity.AddChild(refItem)
    End Function

    Private Function Node() As NodeLib.Node Implements IEntity.Node
        Return mEntity.Node
    End Function

    Private Function LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Return mEntity.LookupText(strTagKey)
    End Function
    ''' <summary>
    ''' Only the parameterless MakeRevision of the entity is called, so the name, date and segment
    ''' keys given here are not passed on.
    ''' </summary>
    Protected Overrides Function Entity_MakeRevision(Optional revisionName As String = "",
                                              Optional revisionDate As Date = Nothing,
                                              Optional refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity
        Return mEntity.MakeRevision()
    End Function
    Private Sub Reset_Renamed() Implements IEntity.Reset_Renamed
        mEntity.Reset_Renamed()
    End Sub

#End Region

#Region "Control of internal data"
    Protected Overrides Function Entity_Delete() As Object
        mEntity.Delete()
    End Function
#End Region

#Region "Internal code"
    ''' <summary>
    ''' Sets the entity up as ET_DETAIL with PROP_SFBCLASS as the extra x_Init argument. New calls
    ''' this only after MyBase.New has run.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_DETAIL", "PROP_SFBCLASS")
    End Sub
    Public Sub New(desktop As Desktop, eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mEntity = Nothing
    End Sub

#End Region

#Region "Entity Events"
    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone

        Return mEntity.Clone(DestProject)
    End Function

    ''' <summary>
    ''' The cast fails for an IEntity that is not an Entity. Because mEntity is used in Handles
    ''' clauses, assigning it moves the PropertyChanged and QueryTopObjectReference handlers to the
    ''' new entity.
    ''' </summary>
    Friend Sub x_SetEntity(ByVal refEntity As IEntity)

        mEntity = CType(refEntity, Entity)
    End Sub

    ''' <summary>
    ''' The work runs only when the entity has PROP_SFBREVISIONNO, and then PROP_SFBCLASS must hold
    ''' a RegistryNode.
    ''' </summary>
    Protected Overrides Function Entity_Save() As Boolean
        Dim refRegistryNode As RegistryNode

        If mEntity.Properties.Item("PROP_SFBREVISIONNO") IsNot Nothing Then
            refRegistryNode = CType(mEntity.Properties.Item("PROP_SFBCLASS").Value, RegistryNode)
            Dim strTypeKey As String = refRegistryNode.Key
            ' A DBNull number, as left by mEntity_PropertyChanged after a class change, is
            ' replaced by one from Location.GetNewSfbRevision for the class key.
            If IsDBNull(mEntity.Properties.Item("PROP_SFBREVISIONNO").Value) Then
                mEntity.Properties.Item("PROP_SFBREVISIONNO").Value = mEntity.Location.GetNewSfbRevision(mEntity, strTypeKey, 1)
            End If
            ' PROP_DESCRIPTION is built from the number and the node name, with the first
            ' Len(SfBNumber) characters of the name cut off. For example, SfBNumber "21", NodeName
            ' "21Walls" and revision text "3" give "21.3 Walls". With an empty SfBNumber nothing
            ' is cut, so NodeName "Walls" gives "3 Walls".
            Dim strNumber As String = refRegistryNode.SfBNumber
            If Len(strNumber) = 0 Then
                mEntity.Properties.Item("PROP_DESCRIPTION").Value = mEntity.Properties.Item("PROP_SFBREVISIONNO").ValueText & " " & Mid$(refRegistryNode.NodeName, Len(refRegistryNode.SfBNumber) + 1)
            Else
                mEntity.Properties.Item("PROP_DESCRIPTION").Value = strNumber & "." & mEntity.Properties.Item("PROP_SFBREVISIONNO").ValueText & " " & Mid$(refRegistryNode.NodeName, Len(refRegistryNode.SfBNumber) + 1)
            End If
        End If

        ' The description is set before this call so the rebuilt text is stored by the same save.
        Entity_Save = mEntity.Save()
    End Function

    ''' <summary>
    ''' The enmluMudlts action is hidden; every other action code gets the wrapped entity's answer.
    ''' </summary>
    Private Function INode_QueryFunctionality(dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality

        Select Case dwActionCode
            Case Enums.enmUserFunctionality.enmluMudlts
                Return NodeLib.Enums.enmButtonStatus.enmInvisibleNow
            Case Else
                Return CType(mEntity, INode).QueryFunctionality(dwActionCode)
        End Select

    End Function
#End Region

#Region "Event definitions"
    ''' <summary>
    ''' A new PROP_NAME is copied as text to PROP_NAME of the first RL_WORKDESCR child, which keeps
    ''' the work description named after the detail.
    ''' </summary>
    Private Sub mEntity_PropertyChanged(refProperty As Property_Renamed) Handles mEntity.PropertyChanged
        If refProperty.PropertyType.Key = "PROP_NAME" Then
            CType(Me, IEntity)("RL_WORKDESCR")(1).ChildEntity.Properties.Item("PROP_NAME"
                                                          ).Value = refProperty.ValueText
        End If
        ' Setting the revision number to DBNull makes the next Entity_Save fetch a new one for the
        ' new class.
        If refProperty.PropertyType.Key = "PROP_SFBCLASS" AndAlso
                mEntity.Properties.Item("PROP_SFBREVISIONNO") IsNot Nothing Then
            mEntity.Properties.Item("PROP_SFBREVISIONNO").Value = DBNull.Value
        End If
    End Sub

    ''' <summary>
    ''' Answers with this wrapper, not the inner entity, as the top object.
    ''' </summary>
    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        refTopEntity = Me
    End Sub
#End Region
End Class
