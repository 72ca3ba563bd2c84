' Wraps an internal Entity of type "ET_WORK" as a document-like entity whose chapters are the
' children in the "RL_DOCCHAPTER" role. Beyond forwarding, it keeps the building parts attached to
' the work in step: making a revision of the work also revises each attached part and points that
' part's work description at the new work revision, and deleting the work clears those references
' first. Saving and deleting both tell the owning project through x_WorksUpdated. The constructor
' builds mEntity after the base constructor, and all other members depend on it.
Option Strict Off
Option Explicit On

Imports NodeLib
Imports DocProps
Imports System.Collections.Generic


<System.Runtime.InteropServices.ProgId("Work_NET.Work")> Public Class Work
	Inherits IEntityBase
	Implements _Document
	Implements INode
	Implements IEntity

	''' <summary>
	''' Writes the status only when the "PROP_REVISION_STATUS" lookup evaluates as true, then saves
	''' at once.
	''' </summary>
	Protected Overrides WriteOnly Property SetRevisionStatus() As String
		Set(ByVal value As String)
        If mEntity.Properties("PROP_REVISION_STATUS") Then
            mEntity.Properties.Item("PROP_REVISION_STATUS").Value = value
			mEntity.Save()

		End If
		End Set
	End Property

	Public Overrides ReadOnly Property HasRevisions() As Boolean
		Get
            Return False
		End Get
	End Property

	Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
		Get
			Entity_AttachedToWorkDescription = False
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

    Private ReadOnly Property IEntity_StaticChapters() As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters()
        End Get
    End Property

	Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
		Get
			Entity_HasExternalReference = False
		End Get
	End Property

	''' <summary>
	''' The _Document view returns the same chapter links as the public Chapters property.
	''' </summary>
	Private ReadOnly Property _Document_Chapters() As Links Implements _Document.Chapters
		Get
			Return Chapters
        End Get
    End Property


	Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
		Get
			Entity_IsNew = mEntity.isNew
		End Get
	End Property

    ''' <summary>
    ''' Return the DB ID for the work
    ''' </summary>
    Public ReadOnly Property WorkGuid() As String
        Get
            WorkGuid = mEntity.EntityGuid()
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

	Private ReadOnly Property IEntity_IsRoot() As Boolean Implements IEntity.IsRoot
		Get
			IEntity_IsRoot = mEntity.IsRoot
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

    Public ReadOnly Property Chapters() As Links
        Get
            Return mEntity.Children("RL_DOCCHAPTER")
        End Get
    End Property

	Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
		Get
            INode_SubNodes = MACRO_INODE(mEntity).SubNodes(strRole)
		End Get
	End Property

	''' <summary>
	''' Prints base data first, then hands this object, the options and the revision id to
	''' DOCUMENT_PRINT, with Nothing as the fourth argument.
	''' </summary>
	Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        Dim aType As System.Type = System.Type.GetTypeFromHandle(System.Type.GetTypeHandle(Me))

        printStamdata(Me, refEntityDocument)
        DOCUMENT_PRINT(Me, refEntityDocument, dwPrintOptions, Nothing, revisionId)
	End Function

	Private Function _Document_ExportChapters(ByVal strFilename As String) As Boolean Implements _Document.ExportChapters

	End Function
	Private Function _Document_ImportChapters(ByVal strFilename As String) As Boolean Implements _Document.ImportChapters

	End Function

	Private Function IEntity_Node() As Node Implements IEntity.Node
		IEntity_Node = mEntity.Node
	End Function

	Private Function IEntity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
		IEntity_LookupText = mEntity.LookupText(strTagKey)
	End Function

    ''' <summary>
    ''' The work is revised first, so oEntity exists before any building part is pointed at it.
    ''' </summary>
    Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = #12:00:00 AM#, Optional ByVal refSegmentEntityKeys As Collections.Generic.ICollection(Of String) = Nothing) As IEntity
        Dim oEntity As IEntity
        Dim oBPs As Entities

        oEntity = mEntity.MakeRevision(revisionName, revisionDate, refSegmentEntityKeys)

        '* Find buildingparts attached to the workdescription.
        oBPs = MACRO_FINDATTACHED_BUILDINGPARTS(Me)

        ' Per attached building part: if its key is in refSegmentEntityKeys it gets a revision
        ' with the caller's name and date; otherwise a part with no last revision gets a first
        ' revision with an empty name, and a part with one reuses that revision's number and date.
        ' For example, with keys {"BP1"} and a part BP2 whose last revision number is "B", BP1 is
        ' revised under revisionName and BP2 under "B".
        For Each oBP As IEntity In oBPs
            Dim oBP_LRev As IEntity

            Dim strRevisionID As String
            Dim dRevDate As Date
            Dim oRev As IEntity
            Dim bRevisionCopy As Boolean

            oBP_LRev = MACRO_FIND_LAST_REVISION(oBP)

            ' A Nothing key collection means no part counts as selected, so every part takes the
            ' last-revision path.
            bRevisionCopy = If(refSegmentEntityKeys IsNot Nothing AndAlso refSegmentEntityKeys.Contains(oBP.Key), True, False)
            strRevisionID = revisionName
            dRevDate = revisionDate

            oRev = Nothing

            If Not (bRevisionCopy) Then
                If oBP_LRev Is Nothing Then
                    ' Create first revision for buildingpart
                    oRev = oBP.MakeRevision("", Nothing, Nothing)

                Else
                    strRevisionID = oBP_LRev.Properties.Item("PROP_REVISIONNO").Value
                    ' A DBNull revision date leaves dRevDate at the caller's revisionDate instead
                    ' of copying the stored one.
                    If Not IsDBNull(oBP_LRev.Properties.Item("PROP_REVISIONDATE").Value) Then
                        dRevDate = oBP_LRev.Properties.Item("PROP_REVISIONDATE").Value
                    End If

                    oRev = oBP_LRev.MakeRevision(strRevisionID, dRevDate, Nothing)
                End If

            Else
                oRev = oBP.MakeRevision(strRevisionID, dRevDate, Nothing)
            End If

            ' The link at index 1 in the new part revision's "RL_WORKDESCR" role leads to its work
            ' description, whose PROP_WORKTYPE is set to the new work revision before the part
            ' revision is saved.
            oRev("RL_WORKDESCR")(1).ChildEntity.Properties.Item("PROP_WORKTYPE").Value = oEntity

            oRev.Save()
        Next
        Entity_MakeRevision = oEntity
    End Function 'Entity_MakeRevision

	Private Sub IEntity_Reset() Implements IEntity.Reset_Renamed
		mEntity.Reset_Renamed()

    End Sub 'IEntity_Reset

	Private Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_WORK", "", False)
    End Sub 'Class_Initialize
    
    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub


	Private Sub Class_Terminate_Renamed()
		mEntity = Nothing
    End Sub 'Class_Terminate
    
	Protected Overrides Function Entity_Delete() As Object
        Dim oBPs As Entities


        '* Find buildingparts attached to the workdescription.
        oBPs = MACRO_FINDATTACHED_BUILDINGPARTS(Me)


        ' Each attached part's work description has PROP_WORKTYPE cleared and is saved before the
        ' work itself is deleted, so no part keeps referring to it.
        For Each oBP As IEntity In oBPs
            oBP("RL_WORKDESCR")(1).ChildEntity.Properties.Item("PROP_WORKTYPE").Value = Nothing
            oBP.Save()
        Next
        mEntity.Delete()
        ' The project is told that its works changed only after the delete.
        mEntity.Project.x_WorksUpdated()

    End Function 'Entity_Delete

	Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
		Entity_Clone = mEntity.Clone(DestProject)
	End Function


    ''' <summary>
    ''' The project is notified after every save, whether Save returned True or False.
    ''' </summary>
    Protected Overrides Function Entity_Save() As Boolean
        Entity_Save = mEntity.Save()
        mEntity.Project.x_WorksUpdated()
    End Function

    ''' <summary>
    ''' Only aShowNotices is fixed, to inactive; all other action codes take the inner entity's
    ''' answer.
    ''' </summary>
    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality
        Select Case dwActionCode
            Case CInt(NodeLib.Enums.enmObjectActions.aShowNotices)
                INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.bsInactive
            Case Else
                Return CType(mEntity, INode).QueryFunctionality(dwActionCode)
        End Select
    End Function

    ''' <summary>
    ''' Reports this wrapper as the inner entity's top object.
    ''' </summary>
    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        refTopEntity = Me
    End Sub
End Class
