''' <summary>
''' The rest of IEntityBase: the fields the wrappers share, the IEntity members a wrapper may
''' override, and INode, each forwarding to mEntity.
''' </summary>
Partial Public MustInherit Class IEntityBase
    Implements NodeLib.INode

    ''' <summary>
    ''' mDesktop is what IEntity.Desktop returns; this class never reads it from mEntity.
    ''' </summary>
    Protected mDesktop As Desktop
    Protected mEventManager As EventManager

    ''' <summary>
    ''' Each overridable member here forwards to mEntity by default. A wrapper that overrides one
    ''' changes what callers reach through IEntity.
    ''' </summary>
    Protected Overridable Function Entity_Save() As Boolean Implements IEntity.Save
        Return mEntity.Save()
    End Function

    Protected Overridable Function Entity_Delete() As Object Implements IEntity.Delete
        Return mEntity.Delete()
    End Function

    ''' <summary>
    ''' DestProject is passed on ByRef, so if the inner Clone reassigns it, the caller's variable
    ''' sees the new project.
    ''' </summary>
    Protected Overridable Function Entity_Clone(ByRef DestProject As Project) As Clone Implements IEntity.Clone
        Return mEntity.Clone(DestProject)
    End Function

    Protected Overridable Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = Nothing, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity Implements IEntity.MakeRevision
        Return mEntity.MakeRevision(revisionName, revisionDate, refSegmentEntityKeys)
    End Function

    ''' <summary>
    ''' EntityDocument.Start calls PrintEntity through IEntity, so overriding this changes what a
    ''' wrapped entity writes into the document.
    ''' </summary>
    Protected Overridable Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object Implements IEntity.PrintEntity
        Return mEntity.PrintEntity(refEntityDocument, dwPrintOptions, revisionId)
    End Function

    Public Overridable ReadOnly Property HasRevisions() As Boolean Implements IEntity.HasRevisions
        Get
            Return mEntity.HasRevisions
        End Get
    End Property

    Protected Overridable WriteOnly Property SetRevisionStatus() As String Implements IEntity.SetRevisionStatus
        Set(ByVal Value As String)
            ' This property is write-only; the value is handed straight to the wrapped entity and
            ' nothing is kept here.
            mEntity.SetRevisionStatus = Value
        End Set
    End Property

    Protected Overridable ReadOnly Property Entity_IsNew() As Boolean Implements IEntity.IsNew
        Get
            Return mEntity.IsNew
        End Get
    End Property

    Protected Overridable ReadOnly Property Entity_HasExternalReference() As Boolean Implements IEntity.HasExternalReference
        Get
            Return mEntity.HasExternalReference
        End Get
    End Property

    Protected Overridable Property Entity_AttachedToWorkDescription() As Boolean Implements IEntity.AttachedToWorkDescription
        Get
            Return mEntity.AttachedToWorkDescription
        End Get
        Set(ByVal Value As Boolean)
            mEntity.AttachedToWorkDescription = Value
        End Set
    End Property

    Protected Overridable Property Entity_AttachedWorkDescriptionName() As String Implements IEntity.AttachedWorkDescriptionName
        Get
            Return mEntity.AttachedWorkDescriptionName
        End Get
        Set(ByVal Value As String)
            mEntity.AttachedWorkDescriptionName = Value
        End Set
    End Property

    ''' <summary>
    ''' The call goes through IEntity, so Item and INode.SubNodes both return the same links for a
    ''' role.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal strRoleKey As String) As Links Implements IEntity.Item
        Get
            ' Goes through IEntity, so a wrapper's own Children is used.
            Return CType(Me, IEntity).Children(strRoleKey)
        End Get
    End Property

    Private ReadOnly Property Entity_Desktop() As Desktop Implements IEntity.Desktop
        Get
            Return mDesktop
        End Get
    End Property

    Private Property Entity_MarkedForRevision() As Boolean Implements IEntity.MarkedForRevision
        Get
            ' Unlike the forwarders above, this maps the interface member onto this class's own
            ' MarkedForRevision, not onto mEntity.
            Return MarkedForRevision
        End Get
        Set(ByVal Value As Boolean)
            MarkedForRevision = Value
        End Set
    End Property

    Private WriteOnly Property Entity_SetStatusTypeRaw() As RegistryNode Implements IEntity.SetStatusTypeRaw
        Set(ByVal Value As RegistryNode)
            ' SetStatusTypeRaw likewise goes to this class's own member and not to mEntity.
            SetStatusTypeRaw = Value
        End Set
    End Property

    Private ReadOnly Property INode_Key() As String Implements NodeLib.INode.Key
        Get
            ' Key and Name go through IEntity, so they follow a wrapper's overrides. SecondaryKey,
            ' DefaultAction and QueryFunctionality go through MACRO_INODE(mEntity) and skip the
            ' wrapper.
            Return CType(Me, IEntity).Key
        End Get
    End Property

    Private ReadOnly Property INode_SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            Return MACRO_INODE(mEntity).SecondaryKey
        End Get
    End Property

    Private ReadOnly Property INode_Name(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            ' UseLongName is ignored; the long and short names are the same EntityName.
            Return CType(Me, IEntity).EntityName
        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            Return MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            ' With the default role "", this returns whatever Children gives for an empty role
            ' key.
            Return CType(Me, IEntity).Children(strRole)
        End Get
    End Property

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        Return MACRO_INODE(mEntity).QueryFunctionality(dwActionCode)
    End Function

    ' The IEntity members that callers also read straight from a wrapper.
    Public ReadOnly Property Location() As Location
        Get
            ' These public members let callers skip the IEntity cast. Each one goes through
            ' IEntity, so it returns the same value as the interface member.
            Return CType(Me, IEntity).Location
        End Get
    End Property

    Public ReadOnly Property Properties() As Properties
        Get
            Return CType(Me, IEntity).Properties
        End Get
    End Property

    Public ReadOnly Property Key() As String
        Get
            Return CType(Me, IEntity).Key
        End Get
    End Property

    Public Property EntityName() As String
        Get
            Return CType(Me, IEntity).EntityName
        End Get
        Set(ByVal Value As String)
            CType(Me, IEntity).EntityName = Value
        End Set
    End Property

    Public ReadOnly Property EntityDescription() As String
        Get
            Return CType(Me, IEntity).EntityDescription
        End Get
    End Property

    Public ReadOnly Property Project() As Project
        Get
            Return CType(Me, IEntity).Project
        End Get
    End Property

End Class
