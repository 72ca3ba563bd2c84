' Wraps an internal Entity of type "ET_USERGROUP" and exposes it through the IEntityBase overrides
' and the IEntity and INode interfaces, almost all of which forward straight to mEntity. The
' constructor must run first: it calls the base constructor and then builds mEntity, and every
' other member reads that field. Revision support is switched off, and the node's default action
' is aQueryCollapsed, which it also reports as inactive. Its QueryTopObjectReference handler makes
' the inner entity report this wrapper as its top object.
Option Strict Off
Option Explicit On

Imports NodeLib

<System.Runtime.InteropServices.ProgId("UserGroup_NET.UserGroup")> Public Class UserGroup
	Inherits IEntityBase
	Implements INode
	Implements IEntity


	Public Overrides ReadOnly Property HasRevisions() As Boolean
		Get
			HasRevisions = False
		End Get
	End Property
	''' <summary>
	''' Writes the status only when the "PROP_REVISION_STATUS" lookup evaluates as true under late
	''' binding; the value goes through x_SetValue, and, unlike the other wrappers in this document,
	''' nothing is saved afterwards.
	''' </summary>
	Protected Overrides WriteOnly Property SetRevisionStatus() As String
		Set(ByVal value As String)
			If mEntity.Properties("PROP_REVISION_STATUS") Then
				mEntity.Properties.Item("PROP_REVISION_STATUS").x_SetValue(value)
			End If
		End Set
	End Property
	''' <summary>
	''' Always reports False, and the setter discards the value, so a user group never shows as
	''' attached to a work description.
	''' </summary>
	Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
		Get
			Entity_AttachedToWorkDescription = False
		End Get
		Set(ByVal Value As Boolean)
		End Set
	End Property

	Protected Overrides Property Entity_AttachedWorkDescriptionName() As String
		Get
			Entity_AttachedWorkDescriptionName = ""
		End Get
		Set(ByVal Value As String)
		End Set
	End Property

	''' <summary>
	''' The IEntity members from here on are private explicit implementations: callers reach them
	''' only through an IEntity reference, and each returns or sets the matching member of mEntity
	''' unchanged.
	''' </summary>
	Private ReadOnly Property IEntity_StaticChapters() As Links Implements IEntity.StaticChapters
		Get
			Return mEntity.StaticChapters
		End Get
	End Property

	Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
		Get
			Entity_HasExternalReference = False
		End Get
	End Property

	Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
		Get
			Entity_IsNew = mEntity.IsNew
		End Get
	End Property

	Private ReadOnly Property IEntity_GuarantyStamp() As String Implements IEntity.GuarantyStamp
		Get
			IEntity_GuarantyStamp = mEntity.GuarantyStamp
		End Get
	End Property

	Private ReadOnly Property IEntity_ChangedBy() As String Implements IEntity.ChangedBy
		Get
			IEntity_ChangedBy = mEntity.ChangedBy
		End Get
	End Property

	Private ReadOnly Property IEntity_ChangedDate() As String Implements IEntity.ChangedDate
		Get
			IEntity_ChangedDate = mEntity.ChangedDate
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

	Private Property IEntity_EditMode() As Boolean Implements IEntity.EditMode
		Get
			IEntity_EditMode = mEntity.EditMode
		End Get
		Set(ByVal Value As Boolean)
			mEntity.EditMode = Value
		End Set
	End Property

	Private Property IEntity_PreviewMode() As Boolean Implements IEntity.PreviewMode
		Get
			IEntity_PreviewMode = mEntity.PreviewMode
		End Get
		Set(ByVal Value As Boolean)
			mEntity.PreviewMode = Value
		End Set
	End Property

	Private ReadOnly Property IEntity_IsRoot() As Boolean Implements IEntity.IsRoot
		Get
			IEntity_IsRoot = mEntity.IsRoot
		End Get
	End Property

	Private ReadOnly Property IEntity_Children(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
		Get
			Return mEntity.Children(strRoleKey)
		End Get
	End Property

	Private ReadOnly Property IEntity_EntityDescription() As String Implements IEntity.EntityDescription
		Get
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

	Private ReadOnly Property IEntity_IsDirty() As Boolean Implements IEntity.IsDirty
		Get
			Return mEntity.IsDirty
		End Get
	End Property

	''' <summary>
	''' The default action is aQueryCollapsed, which QueryFunctionality below reports as inactive
	''' for this node.
	''' </summary>
	Private ReadOnly Property INode_DefaultAction() As Integer Implements INode.DefaultAction
		Get
			INode_DefaultAction = NodeLib.Enums.enmObjectActions.aQueryCollapsed
		End Get
	End Property

	''' <summary>
	''' Returns the inherited Key rather than reading anything from mEntity.
	''' </summary>
	Private ReadOnly Property INode_Key() As String Implements INode.Key
		Get
			INode_Key = Key
		End Get
	End Property

	Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
		Get
		End Get
	End Property

	Private Function IEntity_GetPrintOptions() As NodeLib.Nodes Implements IEntity.GetPrintOptions
		IEntity_GetPrintOptions = mEntity.GetPrintOptions
	End Function

	Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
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
	''' Ignores all three arguments: the inner entity always gets an empty name and Nothing for date
	''' and segment keys, so a caller's revision name or date has no effect here.
	''' </summary>
	Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = #12:00:00 AM#, Optional ByVal refSegmentEntityKeys As Collections.Generic.ICollection(Of String) = Nothing) As IEntity
		Entity_MakeRevision = mEntity.MakeRevision("", Nothing, Nothing)
	End Function

	Private Sub IEntity_Reset() Implements IEntity.Reset_Renamed
		mEntity.Reset_Renamed()
    End Sub

    ''' <summary>
    ''' Builds the inner entity on the shared event manager and initialises it as an "ET_USERGROUP"
    ''' entity.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_USERGROUP", "", False)
    End Sub


    ''' <summary>
    ''' VB runs MyBase.New first, so the base part is set up before Class_Initialize_Renamed creates
    ''' mEntity from mEventManager; until that call returns, mEntity is not set.
    ''' </summary>
    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

	Private Sub Class_Terminate_Renamed()
		mEntity = Nothing
	End Sub


	Protected Overrides Function Entity_Delete() As Object
		mEntity.Delete()
    End Function

	Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
		Entity_Clone = mEntity.Clone(DestProject)
	End Function
	''' <summary>
	''' Swaps in a different inner entity, so every forwarding member afterwards acts on refEntity.
	''' </summary>
	Friend Overloads Sub x_SetEntity(ByVal refEntity As IEntity)
		mEntity = refEntity
	End Sub

	''' <summary>
	''' Returns whatever the inner Save reports; no project notification follows, unlike Work.
	''' </summary>
	Protected Overrides Function Entity_Save() As Boolean
		Entity_Save = mEntity.Save
	End Function


	''' <summary>
	''' Answers button state per action code: aQueryCollapsed and aShowNotices are fixed to
	''' inactive, and any other code is passed to the inner entity viewed as INode. For example,
	''' asking about aShowNotices returns bsInactive without consulting mEntity.
	''' </summary>
	Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality
		Select Case dwActionCode
			Case CInt(NodeLib.Enums.enmObjectActions.aQueryCollapsed)
				INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.bsInactive

			Case CInt(NodeLib.Enums.enmObjectActions.aShowNotices)
				INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.bsInactive
			Case Else
				Return CType(mEntity, INode).QueryFunctionality(dwActionCode)
		End Select
	End Function

	''' <summary>
	''' Substitutes this wrapper for the top object when the inner entity asks, so code walking up
	''' from mEntity receives the UserGroup instance instead of the bare Entity.
	''' </summary>
	Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
		refTopEntity = Me
	End Sub
End Class
