' Abstract base for entity wrappers. It holds the inner Entity in mEntity, and nearly every
' IEntity member forwards to it unchanged. Derived classes create mEntity themselves; its
' WithEvents declaration lets their Handles clauses receive its events. The constructor only
' stores the desktop and event manager, so a derived constructor must call it first and then build
' mEntity. The Overridable members are the points where derived classes change behaviour; the
' Private ones stay pure pass-throughs. MarkedForRevision and ToolTip are plain state stored on
' the wrapper.
Partial Public MustInherit Class IEntityBase
    Implements IEntity

    Public Event EntityDirty(sender As IEntityBase)
    ''' <summary>
    ''' Stays Nothing until a derived class assigns it. Every forwarding member here dereferences
    ''' it, so none of them may be called before that.
    ''' </summary>
    Protected WithEvents mEntity As Entity

    Protected Function Entity_CreateChild(ByVal strRole As String, Optional ByVal rootEntity As IEntity = Nothing) As Link Implements IEntity.CreateChild
        Entity_CreateChild = mEntity.CreateChild(strRole, rootEntity)
    End Function

    Protected Function Entity_AddChild(ByVal refItem As NodeLib.INode) As Link Implements IEntity.AddChild
        Entity_AddChild = mEntity.AddChild(refItem)
    End Function

    Protected Function Entity_AcceptChild(ByVal refItem As NodeLib.INode) As Boolean Implements IEntity.AcceptChild
        Entity_AcceptChild = mEntity.AcceptChild(refItem)
    End Function

    Private Function Entity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Entity_LookupText = mEntity.LookupText(strTagKey)
    End Function

    Private Function Entity_Node() As NodeLib.Node Implements IEntity.Node
        Entity_Node = mEntity.Node()
    End Function

    Public ReadOnly Property DataBase() As Database Implements IEntity.DataBase
        Get
            DataBase = mEntity.DataBase
        End Get
    End Property

    Public ReadOnly Property Desktop() As Desktop
        Get
            Return mDesktop
        End Get
    End Property

    Protected Overridable Function Entity_GetPrintOptions() As NodeLib.Nodes Implements IEntity.GetPrintOptions
        Entity_GetPrintOptions = mEntity.GetPrintOptions()
    End Function

    Private ReadOnly Property Entity_CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Entity_CreatedDate = mEntity.CreatedDate
        End Get
    End Property

    Private ReadOnly Property Entity_CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Entity_CreatedBy = mEntity.CreatedBy
        End Get
    End Property

    Private ReadOnly Property Entity_EntityType() As EntityType Implements IEntity.EntityType
        Get
            Entity_EntityType = mEntity.EntityType
        End Get
    End Property

    Private ReadOnly Property Entity_GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            Entity_GuarantyStamp = mEntity.GuarantyStamp
        End Get
    End Property

    ''' <summary>
    ''' Reading uses the entity's EntityName, but writing goes through PROP_NAME, so a rename
    ''' follows the normal property-change path.
    ''' </summary>
    Private Property Entity_EntityName() As String Implements IEntity.EntityName
        Get
            Entity_EntityName = mEntity.EntityName
        End Get
        Set(ByVal Value As String)
            mEntity.Properties.Item("PROP_NAME").Value = Value
        End Set
    End Property

    Private ReadOnly Property Entity_EntityDescription() As String Implements IEntity.EntityDescription
        Get
            Entity_EntityDescription = mEntity.EntityDescription
        End Get
    End Property

    Private ReadOnly Property Entity_ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Entity_ChangedBy = mEntity.ChangedBy
        End Get
    End Property

    Private ReadOnly Property Entity_ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Entity_ChangedDate = mEntity.ChangedDate
        End Get
    End Property

    Private Property Entity_EditMode() As Boolean Implements IEntity.EditMode
        Get
            Entity_EditMode = mEntity.EditMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.EditMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Public and also an interface member, so callers can toggle preview without casting to
    ''' IEntity.
    ''' </summary>
    Public Property PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            PreviewMode = mEntity.PreviewMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.PreviewMode = Value
        End Set
    End Property

    Private ReadOnly Property Entity_IsDirty() As Boolean Implements IEntity.IsDirty
        Get
            Entity_IsDirty = mEntity.IsDirty
        End Get
    End Property

    Private ReadOnly Property Entity_IsRoot() As Boolean Implements IEntity.IsRoot
        Get
            Entity_IsRoot = mEntity.IsRoot
        End Get
    End Property

    Private ReadOnly Property Entity_StaticChapters() As Links Implements IEntity.StaticChapters
        Get
            Entity_StaticChapters = mEntity.StaticChapters
        End Get
    End Property

    Private ReadOnly Property Entity_Children(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Entity_Children = mEntity.Children(strRoleKey)
        End Get
    End Property

    Protected Overridable Sub Entity_Reset() Implements IEntity.Reset_Renamed
        mEntity.Reset_Renamed()
    End Sub

    Protected Overridable Function Entity_Duplicate() As IEntity Implements IEntity.Duplicate
        Entity_Duplicate = mEntity.Duplicate()
    End Function

    Protected Overridable Property Entity_StatusType() As RegistryNode Implements IEntity.StatusType
        Get
            Entity_StatusType = mEntity.StatusType
        End Get
        Set(ByVal Value As RegistryNode)
            mEntity.StatusType = Value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to SetStatusTypeRaw on the entity, separate from the StatusType setter; there is no
    ''' getter.
    ''' </summary>
    Protected Overridable WriteOnly Property SetStatusTypeRaw() As RegistryNode
        Set(ByVal Value As RegistryNode)
            mEntity.SetStatusTypeRaw = Value
        End Set
    End Property

    ''' <summary>
    ''' Overridable so a wrapper can report a different key; FileObject's INode key reads through
    ''' this.
    ''' </summary>
    Protected Overridable ReadOnly Property Entity_Key() As String Implements IEntity.Key
        Get
            Entity_Key = mEntity.Key
        End Get
    End Property

    Protected Overridable ReadOnly Property Entity_Location() As Location Implements IEntity.Location
        Get
            Entity_Location = mEntity.Location()
        End Get
    End Property

    Protected Overridable ReadOnly Property Entity_Project() As Project Implements IEntity.Project
        Get
            Entity_Project = mEntity.Project
        End Get
    End Property

    Private ReadOnly Property Entity_Folder() As Project Implements IEntity.Folder
        Get
            Entity_Folder = mEntity.Folder()
        End Get
    End Property

    ''' <summary>
    ''' Returns the inner Entity itself rather than a wrapper, so changes made through it act on
    ''' this object's data.
    ''' </summary>
    Protected Overridable Function Entity_BaseEntity() As Entity Implements IEntity.BaseEntity
        Entity_BaseEntity = mEntity
    End Function

    Protected Overridable ReadOnly Property Entity_EntityGUID() As String Implements IEntity.EntityGUID
        Get
            Entity_EntityGUID = mEntity.EntityGUID
        End Get
    End Property

    Protected Overridable ReadOnly Property Entity_Properties() As Properties Implements IEntity.Properties
        Get
            Entity_Properties = mEntity.Properties
        End Get
    End Property

    ''' <summary>
    ''' ErrorText is forwarded as given; how a missing tag is handled is up to
    ''' mEntity.GetPropertyText.
    ''' </summary>
    Protected Overridable Function Entity_GetPropertyText(ByVal PropertyTagCode As String, Optional ByVal ErrorText As String = "") As String Implements IEntity.GetPropertyText
        Entity_GetPropertyText = mEntity.GetPropertyText(PropertyTagCode, ErrorText)
    End Function

    Protected Overridable Property Entity_AutoNumbered() As Boolean Implements IEntity.AutoNumbered
        Get
            Entity_AutoNumbered = mEntity.AutoNumbered
        End Get
        Set(ByVal Value As Boolean)
            mEntity.AutoNumbered = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stored here; nothing in this class reads it to decide anything.
    ''' </summary>
    Dim mMarkedForRevision As Boolean = False

    Public Property MarkedForRevision As Boolean
        Get
            Return mMarkedForRevision
        End Get
        Set(value As Boolean)
            mMarkedForRevision = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Private mToolTip As String = ""
    Public Property ToolTip As String
        Get
            Return mToolTip
        End Get
        Set(value As String)
            mToolTip = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the desktop and event manager, which derived initialisation needs (mEventManager
    ''' goes into New Entity); mEntity is left for the subclass.
    ''' </summary>
    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        mDesktop = desktop
        mEventManager = eventManager
    End Sub
End Class
