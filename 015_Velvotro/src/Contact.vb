' Contact builds an inner Entity object in its constructor and forwards most INode and IEntity
' members to it. The constructor first calls the base constructor, then creates and initialises
' the entity with the contact entity type. Properties about revisions, work descriptions and
' external references return fixed values. Printing adds a contact-only option to the entity's own
' print options and chooses the print routine from the option code. When the inner entity asks for
' its top object, this Contact answers with itself.
Imports NodeLib
Imports NodeLib.Enums
Imports System.Xml
Imports System.Xml.Linq
Imports Utility.Strings

''' <summary>
''' The ProgId attribute registers the class for COM clients under this name.
''' </summary>
<System.Runtime.InteropServices.ProgId("Contact_NET.Contact")> _
Public Class Contact
    Inherits Velvotro.IEntityBase
    Implements NodeLib.INode, Velvotro.IEntity

#Region " Events "
#End Region

#Region " Local variables "
#End Region

#Region " Properties "

    ''' <summary>
    ''' Contacts report no revisions, even though a revision status can still be written and
    ''' MakeRevision is forwarded.
    ''' </summary>
    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(ByVal value As String)
            ' The property lookup result is used directly as the condition, so the value is
            ' written only when that lookup evaluates as True; otherwise the value is silently
            ' dropped.
            If mEntity.Properties("PROP_REVISION_STATUS") Then
                mEntity.Properties.item("PROP_REVISION_STATUS").x_SetValue(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter is always False and the setter discards its value, so assignments never change
    ''' what is read back.
    ''' </summary>
    Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns an empty name and the setter ignores its value.
    ''' </summary>
    Protected Overrides Property Entity_AttachedWorkDescriptionName() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Private ReadOnly Property IEntity_StaticChapters() As Links Implements Velvotro.IEntity.StaticChapters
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

#End Region

#Region " Constructor "

    Private Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        ' The entity is initialised with the contact entity type and the contact-type property
        ' key; the two Boolean arguments are passed exactly as shown.
        mEntity.x_Init(True, "ET_CONTACT", "PROP_CONTACTTYPE", False)
    End Sub

    ''' <summary>
    ''' constructor
    ''' </summary>
    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

#End Region

#Region " Destructor "

    Private Sub Class_Terminate_Renamed()
        mEntity = Nothing
    End Sub

#End Region

#Region " Interface INode implementation "

    Private ReadOnly Property INode_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            ' Each INode member calls MACRO_INODE(mEntity) again on every access rather than
            ' keeping the result.
            Return modVelvotroMACROS.MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements NodeLib.INode.Key
        Get
            Return Me.Key
        End Get
    End Property

    Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return modVelvotroMACROS.MACRO_INODE(mEntity).SubNodes(strRole)
        End Get
    End Property

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        Return modVelvotroMACROS.MACRO_INODE(mEntity).QueryFunctionality(dwActionCode)
    End Function

#End Region

#Region " Interface IEntity implementation "

    ''' <summary>
    ''' The option code 1 given to the added node is the same code that Entity_PrintEntity handles
    ''' in its Case 1 branch.
    ''' </summary>
    Protected Overrides Function Entity_GetPrintOptions() As NodeLib.Nodes
        Dim printOptions As NodeLib.Nodes = mEntity.GetPrintOptions()
        Dim printOption As New NodeLib.Node
        printOption.Init("OPT1", "Kun kontaktinformation", 1, "PRINTOPTION", Nothing)
        printOptions.Add(printOption)
        Return printOptions
    End Function

    Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        ' If the added option is chosen, the code is 1 and the contact is printed through
        ' DOCUMENT_PRINTENTITY using the DESC_CONTACTS registry node. Code 0 uses the general
        ' ENTITY_PRINT routine. Any other code prints nothing, revisionId is not used, and the
        ' result is always Nothing.
        Select Case dwPrintOptions
            Case 0
                modDocument.ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)
            Case 1
                ' The document starts as Nothing and is passed to the print call, but its value is
                ' not read afterwards.
                Dim document As System.Xml.Linq.XDocument = Nothing
                modDocument.DOCUMENT_PRINTENTITY(refEntityDocument, Me, mEntity.DataBase.RegistryNodes("DESC_CONTACTS"), document, Nothing)
        End Select
        Return Nothing
    End Function

    Private Function IEntity_AddChild(ByVal refItem As NodeLib.INode) As Link Implements Velvotro.IEntity.AddChild
        Return mEntity.AddChild(refItem)
    End Function

    Private Function IEntity_AcceptChild(ByVal refItem As NodeLib.INode) As Boolean Implements Velvotro.IEntity.AcceptChild
        Return mEntity.AcceptChild(refItem)
    End Function

    Private Function IEntity_Node() As NodeLib.Node Implements Velvotro.IEntity.Node
        Return mEntity.Node()
    End Function

    Private Function IEntity_LookupText(ByVal strTagKey As String) As Object Implements Velvotro.IEntity.LookupText
        Return mEntity.LookupText(strTagKey)
    End Function

    Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = Nothing, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As Velvotro.IEntity
        ' The caller's name, date and segment keys are ignored; the entity always receives an
        ' empty name, Date.MinValue and Nothing.
        Return mEntity.MakeRevision("", Date.MinValue, Nothing)
    End Function

    Private Sub IEntity_Reset_Renamed() Implements Velvotro.IEntity.Reset_Renamed
        mEntity.Reset_Renamed()
    End Sub

    ''' <summary>
    ''' The entity is deleted and the method always returns Nothing.
    ''' </summary>
    Protected Overrides Function Entity_Delete() As Object
        mEntity.Delete()
        Return Nothing
    End Function

    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        Return mEntity.Clone(DestProject)
    End Function

    Protected Overrides Function Entity_Save() As Boolean
        Return mEntity.Save()
    End Function

#End Region

#Region " Entity event handlers"

    ''' <summary>
    ''' Setting the ByRef argument to Me makes the inner entity treat this Contact, not itself, as
    ''' the top object.
    ''' </summary>
    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As Velvotro.IEntity) Handles mEntity.QueryTopObjectReference
        refTopEntity = Me
    End Sub

#End Region

End Class
