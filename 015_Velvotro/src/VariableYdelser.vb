' Wraps an internal Entity of type "ET_VARIABLEYDELSER" and presents it as an IEntityBase, INode
' and IEntity, mostly by forwarding to mEntity. The constructor builds mEntity after the base
' constructor, and every other member relies on that field. Printing writes the base data and then
' runs the document printer with this object cast to _Document, and revisions pass all their
' arguments through.
Option Strict Off
Option Explicit On

Imports NodeLib

<System.Runtime.InteropServices.ProgId("Work_NET.Work")> Public Class VariableYdelser
	Inherits IEntityBase
	Implements INode
	Implements IEntity

	Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
		Get
			Entity_AttachedToWorkDescription = False
		End Get
		Set(ByVal Value As Boolean)
		End Set
	End Property
	''' <summary>
	''' Base data is printed first via printStamdata, then DOCUMENT_PRINT receives the same target
	''' document, options and revision id, with Nothing as its fourth argument.
	''' </summary>
	Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        Dim aType As System.Type = System.Type.GetTypeFromHandle(System.Type.GetTypeHandle(Me))

        printStamdata(Me, refEntityDocument)
        DOCUMENT_PRINT(CType(Me, _Document), refEntityDocument, dwPrintOptions, Nothing, revisionId)
    End Function 'Entity_PrintEntity

    Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", _
                                         Optional ByVal revisionDate As Date = Nothing, _
                                         Optional ByVal refSegmentEntityKeys As Collections.Generic.ICollection(Of String) = Nothing) As IEntity
        ' Unlike UserGroup and WorkDescr, name, date and segment keys all reach the inner entity
        ' unchanged.
        Return mEntity.MakeRevision(revisionName, revisionDate, refSegmentEntityKeys)
    End Function 'Entity_MakeRevision

    Protected Overrides Property Entity_AttachedWorkDescriptionName() As String
		Get
			Entity_AttachedWorkDescriptionName = ""
		End Get
		Set(ByVal Value As String)
		End Set
    End Property

	''' <summary>
	''' The status is written only when the "PROP_REVISION_STATUS" lookup evaluates as true, and the
	''' entity is saved straight away so the new status is stored without a separate Save call.
	''' </summary>
	Protected Overrides WriteOnly Property SetRevisionStatus() As String
		Set(ByVal value As String)
        If mEntity.Properties("PROP_REVISION_STATUS") Then
            mEntity.Properties.Item("PROP_REVISION_STATUS").Value = value
			mEntity.Save()
		End If

		End Set
	End Property

	Protected Overrides Function Entity_Delete() As Object
        mEntity.Delete()
	End Function

	Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
		Get
			Entity_IsNew = mEntity.IsNew
		End Get
	End Property

	Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        Entity_Clone = mEntity.Clone(DestProject)
	End Function

	''' <summary>
	''' Always False; nothing is looked up.
	''' </summary>
	Public Overrides ReadOnly Property HasRevisions() As Boolean
		Get
			HasRevisions = False
		End Get
	End Property
	
	Protected Overrides Function Entity_Save() As Boolean
        Entity_Save = mEntity.Save
	End Function

	Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
		Get
			Entity_HasExternalReference = False
		End Get
	End Property
	''' <summary>
	''' DefaultAction and SubNodes both come from the inner entity's INode view through MACRO_INODE.
	''' </summary>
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

	Private Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_VARIABLEYDELSER", "", False)
	End Sub


	Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub


	Private Sub Class_Terminate_Renamed()
		mEntity = Nothing
    End Sub 'Class_Terminate
    
	''' <summary>
	''' aShowNotices and aPublishWork are reported inactive and aPublishDetail active without
	''' consulting mEntity; every other action code falls through to the inner entity's own answer.
	''' </summary>
	Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality
		Select Case dwActionCode
			Case CInt(NodeLib.Enums.enmObjectActions.aShowNotices)
				INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.bsInactive

			Case CInt(NodeLib.Enums.enmObjectActions.aPublishDetail)
				INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.bsActive

			Case CInt(NodeLib.Enums.enmObjectActions.aPublishWork)
				INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.bsInactive
			Case Else
				Return CType(mEntity, INode).QueryFunctionality(dwActionCode)
		End Select
    End Function 'INode_QueryFunctionality
    
	''' <summary>
	''' Makes the inner entity report this wrapper as its top object.
	''' </summary>
	Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
		refTopEntity = Me
	End Sub
End Class 'VariableYdelser
