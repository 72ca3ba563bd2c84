Option Explicit On 

Imports System.Runtime.InteropServices
Imports NodeLib

''' <summary>
''' COM clients create mail items by this ProgId. Mail adds a contact-only print option to the
''' standard ones.
''' </summary>
<ProgId("Mail_NET.Mail")> _
Public Class Mail
    Inherits IEntityBase
    Implements NodeLib.INode, IEntity

    ''' <summary>
    ''' Mail entities never report revisions.
    ''' </summary>
    Public Overrides ReadOnly Property HasRevisions As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overrides WriteOnly Property SetRevisionStatus As String
        Set(value As String)
            Dim key As String = "PROP_REVISION_STATUS"
            ' The status is written only when the lookup on Properties for this key is True.
            If mEntity.Properties(key) Then
                mEntity.Properties.Item(key).Value = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns False and the setter discards any value, so a mail item never
    ''' reports being attached to a work description.
    ''' </summary>
    Protected Overrides Property Entity_AttachedToWorkDescription As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Always yields an empty name, and assignments are dropped, which matches the False from
    ''' Entity_AttachedToWorkDescription.
    ''' </summary>
    Protected Overrides Property Entity_AttachedWorkDescriptionName As String
        Get
            Return String.Empty
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' This property and the ones after it, down to EntityType, are private IEntity implementations
    ''' reachable only through the interface, and each reads or writes the wrapped mEntity directly,
    ''' so Mail keeps no copy of that state.
    ''' </summary>
    Private Shadows ReadOnly Property Entity_StaticChapters As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
        Get
            ' Mail never reports an external reference, whatever mEntity holds.
            Return False
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            ' Assigning to the property name sets the return value, just as Return does elsewhere
            ' in this class.
            Entity_IsNew = mEntity.IsNew
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            Entity_GuarantyStamp = mEntity.GuarantyStamp
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Entity_ChangedBy = mEntity.ChangedBy
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Entity_ChangedDate = mEntity.ChangedDate
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Entity_CreatedBy = mEntity.CreatedBy
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Entity_CreatedDate = mEntity.CreatedDate
        End Get
    End Property

    Private Shadows Property Entity_EditMode() As Boolean Implements IEntity.EditMode
        Get
            Entity_EditMode = mEntity.EditMode
        End Get
        Set(ByVal Value As Boolean)
            ' Edit mode is stored only in mEntity, so reading it back through the getter reflects
            ' the wrapped entity's state.
            mEntity.EditMode = Value
        End Set
    End Property

    Private Shadows Property Entity_PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Entity_PreviewMode = mEntity.PreviewMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.PreviewMode = Value
        End Set
    End Property

    Private Shadows ReadOnly Property Entity_IsRoot As Boolean Implements IEntity.IsRoot
        Get
            Entity_IsRoot = mEntity.IsRoot
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_Children(Optional strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            ' The role key, empty by default, is passed on unchanged, and mEntity decides which
            ' children an empty key selects.
            Entity_Children = mEntity.Children(strRoleKey)
        End Get
    End Property

    Private ReadOnly Property Entity_DataBase() As Velvotro.Database Implements IEntity.DataBase
        Get
            Return mEntity.DataBase
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_EntityDescription As String Implements IEntity.EntityDescription
        Get
            Return mEntity.EntityDescription
        End Get
    End Property

    Private ReadOnly Property IEntity_EntityType As Velvotro.EntityType Implements IEntity.EntityType
        Get
            Return mEntity.EntityType
        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            ' DefaultAction is read through MACRO_INODE(mEntity) rather than from a property of
            ' mEntity itself.
            INode_DefaultAction = MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements NodeLib.INode.Key
        Get
            ' The node key comes from Entity_Key, so the INode key and that value are always the
            ' same string.
            INode_Key = Entity_Key
        End Get
    End Property


    Private ReadOnly Property INode_SubNodes(Optional strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            ' Like DefaultAction, sub-nodes come through MACRO_INODE(mEntity), with the role
            ' string forwarded as given.
            INode_SubNodes = MACRO_INODE(mEntity).SubNodes(strRole)
        End Get
    End Property


    ''' <summary>
    ''' The extra option is added to the same Nodes object that mEntity returned.
    ''' </summary>
    Protected Overrides Function Entity_GetPrintOptions() As NodeLib.Nodes
        Dim optionNode As Node
        ' Assigning to the function name makes mEntity's Nodes the result, and the Add below
        ' extends it before the function returns.
        Entity_GetPrintOptions = mEntity.GetPrintOptions

        optionNode = New Node
        ' OPT1 is labelled "contact information only" and carries the value 1.
        optionNode.Init("OPT1", "Kun kontaktinformation", 1, "PRINTOPTION", Nothing)

        Entity_GetPrintOptions.Add(optionNode)
    End Function

    Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = DOCUMENT_PRINTENTITY_ALL_INFORMATION, Optional ByVal revisionId As String = Nothing) As Object

        ' Only these two option values print anything. Any other dwPrintOptions, including
        ' combined values, produces no output.
        Select Case dwPrintOptions
            Case DOCUMENT_PRINTENTITY_ALL_INFORMATION
                ' Full printing passes Me, not mEntity, so the print routine works against this
                ' wrapper and its overridden members, and dwPrintOptions goes along unchanged. A
                ' caller that omits dwPrintOptions gets this branch through the default value, and
                ' revisionId is not passed on in either branch.
                Call ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)
            Case DOCUMENT_PRINTENTITY_CONTACT_INFORMATION
                ' Contact-only printing goes through DOCUMENT_PRINTENTITY, limited to the
                ' DESC_CONTACTS registry node.
                Call DOCUMENT_PRINTENTITY(refEntityDocument, Me, mEntity.DataBase.RegistryNodes("DESC_CONTACTS"), Nothing, Nothing)
        End Select

    End Function

    Private Shadows Function Entity_AddChild(ByVal refItem As NodeLib.INode) As Link Implements IEntity.AddChild
        ' The child link is created and returned by mEntity, so Mail does not track children
        ' itself.
        Entity_AddChild = mEntity.AddChild(refItem)
    End Function


    Private Shadows Function Entity_Node() As NodeLib.Node Implements IEntity.Node
        ' The Node is obtained from mEntity.Node; Mail builds no node of its own.
        Entity_Node = mEntity.Node()
    End Function

    Private Shadows Function Entity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Entity_LookupText = mEntity.LookupText(strTagKey)
    End Function

    Protected Overloads Overrides Function Entity_MakeRevision(Optional revisionName As String = "", Optional revisionDate As Date = Nothing, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity
        ' The given name, date and keys are ignored. mEntity always receives an empty name and
        ' Nothing for the rest.
        Entity_MakeRevision = mEntity.MakeRevision("", Nothing, Nothing)
    End Function

    Private Sub IEntity_Reset() Implements IEntity.Reset_Renamed
        ' Reset is delegated entirely to mEntity.
        mEntity.Reset_Renamed()
    End Sub

    Private Sub Class_Initialize_Renamed()
        ' Called only from New, after MyBase.New has returned, so the base constructor has run
        ' before the Entity is built with mEventManager.
        mEntity = New Entity(mEventManager)
        ' Unlike FileObject, which passes "", mail passes "PROP_FROMUSER" as the third Init
        ' argument.
        mEntity.Init(True, "ET_MAIL", "PROP_FROMUSER", False)
    End Sub

    ''' <summary>
    ''' Every Mail has its mEntity created and initialized as ET_MAIL by the time this constructor
    ''' returns, which all the forwarding members rely on.
    ''' </summary>
    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ' Dropping the reference leaves every forwarding member without a target, so nothing may
        ' use this object afterwards.
        mEntity = Nothing
    End Sub

    Protected Overrides Function Entity_Delete() As Object
        ' Deletion is carried out by mEntity.
        Call mEntity.Delete()
    End Function

    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        ' DestProject is passed ByRef straight into mEntity.Clone, so any change made to it there
        ' reaches the caller.
        Entity_Clone = mEntity.Clone(DestProject)
    End Function

    Protected Overrides Function Entity_Save() As Boolean
        ' The success flag is mEntity's own result.
        Entity_Save = mEntity.Save()
    End Function

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality

        ' Only private access is forced on. Cancel, unlike in FileObject, is left to mEntity.
        Select Case dwActionCode
            Case NodeLib.Enums.enmActionCode.ACTION_PRIVATE_ACCESS
                INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.BUTTON_ENABLED
            Case Else
                ' Every action code other than private access, cancel included, gets whatever
                ' status mEntity reports.
                INode_QueryFunctionality = mEntity.QueryFunctionality(dwActionCode)
        End Select

    End Function

    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        ' When mEntity raises QueryTopObjectReference, the handler answers with this Mail, so
        ' whatever asks for the top object receives the wrapper rather than the inner Entity.
        refTopEntity = Me
    End Sub
End Class
