' Wraps an internal Entity of type "ET_WORKDESCR", initialised with "PROP_WORKTYPE" as an extra
' argument, and adds two property-change reactions on top of the forwarding members. A change to
' PROP_NAME is copied to the parent entity's name, and a change notice without a property rebuilds
' PROP_DESCRIPTION from the work type's display text. HasRevisions runs a revision search instead
' of returning a constant. Because one handler is attached by AddHandler rather than Handles,
' x_SetEntity must move it whenever the inner entity is replaced.
Option Strict Off
Option Explicit On

Imports NodeLib
Imports System.Collections.Generic

<System.Runtime.InteropServices.ProgId("WorkDescr_NET.WorkDescr")> Public Class WorkDescr
	Inherits IEntityBase
	Implements INode
	Implements IEntity

	''' <summary>
	''' The getter always reports False, while the setter does pass the value on to the inner
	''' entity.
	''' </summary>
	Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
		Get
			Entity_AttachedToWorkDescription = False
		End Get
		Set(ByVal Value As Boolean)
			mEntity.AttachedToWorkDescription = Value
		End Set
	End Property

	Protected Overrides Property Entity_AttachedWorkDescriptionName() As String
		Get
			Return ""
		End Get
		Set(ByVal Value As String)

		End Set
    End Property

    ''' <summary>
    ''' The private explicit implementations from here on are reached only through IEntity
    ''' references and forward to mEntity.
    ''' </summary>
    Private ReadOnly Property IEntity_StaticChapters() As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters()
        End Get
    End Property


	Protected Overrides WriteOnly Property SetRevisionStatus() As String
		Set(ByVal value As String)
        If mEntity.Properties("PROP_REVISION_STATUS") Then
            mEntity.Properties.Item("PROP_REVISION_STATUS").Value = value
			mEntity.Save()
		End If
		End Set
	End Property

	''' <summary>
	''' Runs the project's "REVISIONS" query on every read, in revision search mode, over the listed
	''' entity types with this entity selected; any result at all means True. For example, 0 results
	''' gives False and 3 gives True.
	''' </summary>
	Public Overrides ReadOnly Property HasRevisions() As Boolean
		Get
			Dim oQuery As Query
			Dim i As Integer

        oQuery = mEntity.Project.QueryObject("REVISIONS")

			oQuery.Initialize(False, True, New Object(){"ET_BUILDINGPART", "ET_DETAIL", "ET_DOCUMENT", "ET_WORK", "ET_ROOM", "ET_CONTACT", "ET_COMPANY", "ET_FILE"}, False)

			oQuery.RevisionSearchMode = True

        oQuery.SelectedEntity = mEntity
			oQuery.Search()
			i = oQuery.ResultEntities.count
			If i <> 0 Then
				HasRevisions = True
			Else
				HasRevisions = False

			End If

		End Get
	End Property

	Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
		Get
			Entity_HasExternalReference = False
		End Get
	End Property

	Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
		Get
			Entity_IsNew = mEntity.isNew
		End Get
	End Property

	Private ReadOnly Property IEntity_CreatedBy() As String Implements IEntity.CreatedBy
		Get
			IEntity_CreatedBy = mEntity.CreatedBy
		End Get
	End Property

	Private ReadOnly Property IEntity_CreatedDate() As String Implements IEntity.CreatedDate
		Get
			IEntity_CreatedDate = mEntity.CreatedDate
		End Get
	End Property

	Private Property IEntity_PreviewMode() As Boolean Implements IEntity.PreviewMode
		Get
			IEntity_PreviewMode = mEntity.PreviewMode
		End Get
		Set(ByVal Value As Boolean)
			mEntity.PreviewMode = Value
		End Set
	End Property
	

	Private ReadOnly Property IEntity_Children(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
		Get
			Return mEntity.Children(strRoleKey)
		End Get
	End Property
	Private ReadOnly Property IEntity_DataBase() As Database Implements IEntity.DataBase
		Get
			Return mEntity.DataBase
		End Get
	End Property

	Private ReadOnly Property IEntity_EntityType() As EntityType Implements IEntity.EntityType
		Get
			Return mEntity.EntityType
		End Get
	End Property

	Private ReadOnly Property INode_DefaultAction() As Integer Implements INode.DefaultAction
		Get
            INode_DefaultAction = MACRO_INODE(mEntity).DefaultAction
		End Get
	End Property

	Private ReadOnly Property INode_Key() As String Implements INode.Key
		Get
			INode_Key = Key
		End Get
	End Property

	Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
		Get
            INode_SubNodes = MACRO_INODE(mEntity).SubNodes(strRole)
		End Get
	End Property

	Private Function IEntity_GetPrintOptions() As NodeLib.Nodes Implements IEntity.GetPrintOptions
		IEntity_GetPrintOptions = mEntity.GetPrintOptions
	End Function

	''' <summary>
	''' Printing goes through ENTITY_PRINT with only the options; the revision id is not passed on.
	''' </summary>
	Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)

	End Function
	Private Function IEntity_AddChild(ByVal refItem As INode) As Link Implements IEntity.AddChild
		IEntity_AddChild = mEntity.AddChild(refItem)
	End Function

	Private Function IEntity_AcceptChild(ByVal refItem As INode) As Boolean Implements IEntity.AcceptChild
		IEntity_AcceptChild = mEntity.AcceptChild(refItem)
	End Function

	Private Function IEntity_Node() As Node Implements IEntity.Node
		IEntity_Node = mEntity.Node
	End Function

	Private Function IEntity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
		IEntity_LookupText = mEntity.LookupText(strTagKey)
	End Function

	''' <summary>
	''' Passes the caller's revision name, but always Nothing for the date and the segment keys.
	''' </summary>
	Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = #12:00:00 AM#, Optional ByVal refSegmentEntityKeys As Collections.Generic.ICollection(Of String) = Nothing) As IEntity
		Entity_MakeRevision = mEntity.MakeRevision(revisionName, Nothing, Nothing)

	End Function

	Private Sub IEntity_Reset() Implements IEntity.Reset_Renamed
		mEntity.Reset_Renamed()
	End Sub

	''' <summary>
	''' Asks the desktop to redraw this item, passing the changed role through.
	''' </summary>
	Private Sub mEntity_ChildRoleChanged(ByVal strRole As String)
        Desktop.RedrawItem_Renamed(Me, False, False, False, False, True, strRole)
    End Sub

	Private Sub Class_Terminate_Renamed()
		mEntity = Nothing
	End Sub


	''' <summary>
	''' Unlike the other wrappers, x_Init gets False as its first argument and "PROP_WORKTYPE" as
	''' its third.
	''' </summary>
	Private Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(False, "ET_WORKDESCR", "PROP_WORKTYPE", False)

        ' Attached by AddHandler, so this subscription stays with the entity it was added to until
        ' x_SetEntity removes it.
        AddHandler mEntity.PropertyChanged, AddressOf PropertyChanged
    End Sub

    ''' <summary>
    ''' When the name changes, its display text is copied to the parent entity's EntityName; with no
    ''' parent, the change stays on this entity only.
    ''' </summary>
    Private Sub PropertyChanged(ByVal refProperty As Property_Renamed)
        If refProperty.Key = "PROP_NAME" Then
            If Me.Entity_BaseEntity().GetParent IsNot Nothing Then
                Me.Entity_BaseEntity().GetParent.EntityName = refProperty.ValueText
            End If

        End If
    End Sub

    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Removing before reassigning stops the old entity from calling PropertyChanged, and adding
    ''' afterwards makes the new one call it.
    ''' </summary>
    Friend Overloads Sub x_SetEntity(ByVal refEntity As IEntity)

        '-- An entity of type WorkDescr cannot exist as an IEntity so
        '-- we have to get the refEntity as the Entity(IEntityBase.BaseEntity())
        RemoveHandler mEntity.PropertyChanged, AddressOf PropertyChanged
        mEntity = refEntity.BaseEntity()
        AddHandler mEntity.PropertyChanged, AddressOf PropertyChanged
    End Sub


	Protected Overrides Function Entity_Delete() As Object
        Entity_Delete = mEntity.Delete()
	End Function

	Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
		Entity_Clone = mEntity.Clone(DestProject)
	End Function

	Protected Overrides Function Entity_Save() As Boolean
		Entity_Save = mEntity.Save
	End Function

    ' "Construct user-friendly text to carry the work description."
    Private Sub mEntity_PropertyChanged(ByVal refProperty As Property_Renamed) Handles mEntity.PropertyChanged
        ' Acts only when the notice carries no property: PROP_DESCRIPTION then becomes the work
        ' type's display text, or an empty string when the work type value is Nothing.
        If refProperty Is Nothing Then
            If mEntity.Properties.Item("PROP_WORKTYPE").Value IsNot Nothing Then
                mEntity.Properties.Item("PROP_DESCRIPTION").Value = mEntity.Properties.Item("PROP_WORKTYPE").ValueText
            Else
                mEntity.Properties.Item("PROP_DESCRIPTION").Value = ""
            End If
        End If
    End Sub

	''' <summary>
	''' Reports this wrapper as the inner entity's top object.
	''' </summary>
	Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
		refTopEntity = Me
	End Sub

    ''' <summary>
    ''' aViewRevision is inactive only while MarkedForRevision is set; otherwise it falls through to
    ''' the inner entity. aCompareRevisions and aShowNotices are always active, and other codes take
    ''' the inner entity's answer.
    ''' </summary>
    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality
        If (dwActionCode = NodeLib.Enums.enmObjectActions.aViewRevision) AndAlso (MarkedForRevision) Then
            INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.bsInactive
        ElseIf (dwActionCode = NodeLib.Enums.enmObjectActions.aCompareRevisions) Then
            INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.bsActive
        Else
            Select Case dwActionCode

                Case CInt(NodeLib.Enums.enmObjectActions.aShowNotices)
                    INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.bsActive
                Case Else
                    Return CType(mEntity, INode).QueryFunctionality(dwActionCode)
            End Select
        End If
    End Function

End Class 'WorkDescr
