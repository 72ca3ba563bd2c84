' Wraps a generic Entity as a report object and hands almost every IEntity and INode member
' straight to it. The constructor runs the base constructor first and then
' Class_Initialize_Renamed, which creates mEntity with mEventManager and initialises it as type
' ET_REPORT. Every wrapped member reads mEntity at call time, so the wrapper holds no copy of the
' entity's data. Some behaviour is fixed here: revisions are hidden, the report is never attached
' to a work description, it has no external reference, and action 44 is both the default action
' and always enabled. When mEntity raises QueryTopObjectReference, the wrapper answers with
' itself.
Imports System.Runtime.InteropServices
Imports NodeLib.Enums
Imports NodeLib
Imports Utility.Strings
Imports System.Xml.Linq
Imports Velvotro.DocumentParser

<ProgId("Report_NET.Report")> _
Public Class Report
    Inherits IEntityBase
    Implements NodeLib.INode, IEntity

#Region " Member variables "
#End Region 'Member variables

#Region " Events "
#End Region 'Events

#Region " Properties "
    ''' <summary>
    ''' Always False, whatever revisions the wrapped entity holds.
    ''' </summary>
    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            'HACK: Nødvendig for at skjule revisioner...
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Writes only when the entity has a PROP_REVISION_STATUS property. If it does not, the value
    ''' is silently dropped. Nothing is saved here, so the new status is stored only when
    ''' Entity_Save runs later.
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
    ''' The getter is fixed at False and the setter throws the value away, so a report can never
    ''' become attached to a work description.
    ''' </summary>
    Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' An empty string always comes back, and assignments are ignored, to match the fixed False in
    ''' Entity_AttachedToWorkDescription.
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

    Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            Return mEntity.IsNew
        End Get
    End Property


    ''' <summary>
    ''' This property and the audit properties after it read mEntity on each call, so they always
    ''' show the wrapped entity's current values.
    ''' </summary>
    Private ReadOnly Property IEntity_GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            Return mEntity.GuarantyStamp
        End Get
    End Property

    Private ReadOnly Property IEntity_ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Return mEntity.ChangedBy
        End Get
    End Property

    Private ReadOnly Property IEntity_ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Return mEntity.ChangedDate
        End Get
    End Property

    Private ReadOnly Property IEntity_CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Return mEntity.CreatedBy
        End Get
    End Property

    Private ReadOnly Property IEntity_CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Return mEntity.CreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Both directions go to mEntity, so switching edit mode here changes the shared entity's state
    ''' for every holder of it.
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

    ''' <summary>
    ''' An omitted role key is passed on as "", leaving it to mEntity to decide what an empty role
    ''' means.
    ''' </summary>
    Private ReadOnly Property IEntity_Children(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Return mEntity.Children(strRoleKey)
        End Get
    End Property

    Private ReadOnly Property IEntity_EntityDescription() As String Implements IEntity.EntityDescription
        Get
            ' Comes from the base class, not from mEntity, unlike most members here.
            Return MyBase.EntityDescription
        End Get
    End Property

    Private ReadOnly Property IEntity_DataBase() As Velvotro.Database Implements IEntity.DataBase
        Get
            Return mEntity.DataBase
        End Get
    End Property

    Private ReadOnly Property IEntity_Desktop() As Velvotro.Desktop Implements IEntity.Desktop
        Get
            ' Returns the wrapper's own mDesktop field rather than anything held by the entity.
            Return mDesktop
        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            ' This is the same action code that INode_QueryFunctionality always reports as
            ' enabled, so the default action is never shown as disabled.
            Return 44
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

    Private Function IEntity_GetPrintOptions() As NodeLib.Nodes Implements IEntity.GetPrintOptions
        ' A new, empty collection is returned, so a report offers no print options of its own.
        Dim refNodes As NodeLib.Nodes = New NodeLib.Nodes

        Dim refNode As NodeLib.Node = New NodeLib.Node

        Return refNodes

    End Function


#End Region 'Properties

#Region " Methods "
    Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        Select Case dwPrintOptions
            Case 100
                Stop

        End Select
    End Function

    ''' <summary>
    ''' Adding and accepting children is left wholly to the wrapped entity, which decides both the
    ''' outcome and the Link returned.
    ''' </summary>
    Private Function IEntity_AddChild(ByVal refItem As NodeLib.INode) As Velvotro.Link Implements IEntity.AddChild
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
        ' The revision name, date and segment keys are not passed on. The wrapped entity's
        ' parameterless MakeRevision decides the revision.
        Return mEntity.MakeRevision()
    End Function

    Private Sub IEntity_Reset() Implements IEntity.Reset_Renamed
        mEntity.Reset_Renamed()
    End Sub

    Private Sub mEntity_AddItem(ByRef refItem As Object, ByVal EntityType As String, ByRef fCancel As Boolean, ByRef fEntityChanged As Boolean)
    End Sub

    Private Sub Class_Initialize_Renamed()
        ' Assigning mEntity, which Handles requires to be a WithEvents field, also connects
        ' mEntity_QueryTopObjectReference to the new entity.
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_REPORT", "", False)
    End Sub

    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        ' mEntity is created only after MyBase.New has run with the desktop and event manager.
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ' Setting the WithEvents field to Nothing also disconnects the QueryTopObjectReference
        ' handler.
        mEntity = Nothing
    End Sub

    Protected Overrides Function Entity_Delete() As Object
        ' Gives Nothing back after the delete. Any exception from mEntity.Delete reaches the
        ' caller.
        mEntity.Delete()

        Return Nothing
    End Function

    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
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
            ' Action 44 is answered here without consulting mEntity. Every other code, for example
            ' 57, gets whatever status the wrapped entity reports.
            Case 44
                Return enmButtonStatus.enabled
            Case Else
                Return CType(mEntity, NodeLib.INode).QueryFunctionality(dwActionCode)
        End Select

    End Function

#End Region 'Methode

#Region " Various "

    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        ' Hands back the Report wrapper rather than the bare Entity, so code that asks mEntity for
        ' its top object reaches these overrides.
        refTopEntity = Me
    End Sub

#End Region

End Class
