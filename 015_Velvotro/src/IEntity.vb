Imports NodeLib

''' <summary>
''' Document wrappers such as TortalinDescription implement these members mostly by forwarding them to
''' their inner entity.
''' </summary>
Public Interface IEntity

    Function GetPrintOptions() As Nodes
    ''' <summary>
    ''' No return type is declared, so the result is Object; dwPrintOptions defaults to 0 and
    ''' revisionId to Nothing when the caller omits them.
    ''' </summary>
    Function PrintEntity(ByVal refEntityDocument As EntityDocument, _
        Optional ByVal dwPrintOptions As Integer = 0, Optional revisionId As String = Nothing)

    Function AcceptChild(ByVal refItem As INode) As Boolean
    ''' <summary>
    ''' The role is passed as a string, and the result is the new Link rather than the child entity;
    ''' rootEntity is Nothing unless supplied.
    ''' </summary>
    Function CreateChild(ByVal RoleType As String, Optional rootEntity As IEntity = Nothing) As Link
    Function AddChild(ByVal refItem As INode) As Link
    Overloads Function Node() As Node

    ''' <summary>
    ''' Like PrintEntity and Delete, this declares no return type, so callers receive Object and
    ''' must convert it themselves.
    ''' </summary>
    Function LookupText(ByVal strTagKey As String)
    Sub Reset_Renamed()

    ''' <summary>
    ''' Returns the interface type, whereas BaseEntity below returns the concrete Entity class.
    ''' </summary>
    Function Duplicate() As IEntity

    ''' <summary>
    ''' The date and segment keys are optional, and implementations may ignore them.
    ''' </summary>
    Function MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = Nothing, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity

    Function BaseEntity() As Entity

    Function GetPropertyText(ByVal PropertyTagCode As String, Optional ByVal ErrorText As String = "") As String

    Function Delete()
    Function Save() As Boolean

    ReadOnly Property StaticChapters As Links
    ReadOnly Property GuarantyStamp As String
    ReadOnly Property ChangedBy As String
    ''' <summary>
    ''' ChangedDate and CreatedDate are typed as strings rather than Date, so any date arithmetic on
    ''' them needs a parse first.
    ''' </summary>
    ReadOnly Property ChangedDate As String
    ReadOnly Property CreatedBy As String
    ReadOnly Property CreatedDate As String
    Property EditMode As Boolean
    Property PreviewMode As Boolean
    ReadOnly Property IsRoot As Boolean
    ReadOnly Property Children(Optional ByVal strRoleKey As String = "") As Links
    ''' <summary>
    ''' The default property, so refEntity("RL_WORKDESCR") reads the child links for that role.
    ''' </summary>
    Default ReadOnly Property Item(ByVal strRoleKey As String) As Links
    ReadOnly Property DataBase As Database
    Property EntityName As String
    ReadOnly Property EntityType As EntityType
    ReadOnly Property IsDirty As Boolean
    ReadOnly Property EntityDescription As String
    ReadOnly Property Project As Project
    ''' <summary>
    ''' Folder is typed as Project, the same class as the Project property above.
    ''' </summary>
    ReadOnly Property Folder As Project
    ReadOnly Property Desktop As Desktop
    ReadOnly Property Location As Location
    ReadOnly Property Properties As Properties
    ReadOnly Property Key As String
    ReadOnly Property EntityGUID As String
    Property StatusType As RegistryNode
    ''' <summary>
    ''' SetStatusTypeRaw and SetRevisionStatus are WriteOnly, so values assigned through them can't
    ''' be read back here; StatusType is the readable status.
    ''' </summary>
    WriteOnly Property SetStatusTypeRaw As RegistryNode
    WriteOnly Property SetRevisionStatus As String
    Property AutoNumbered As Boolean
    Property MarkedForRevision As Boolean
    ReadOnly Property IsNew As Boolean
    ReadOnly Property HasRevisions As Boolean
    ReadOnly Property HasExternalReference As Boolean
    Property AttachedToWorkDescription As Boolean
    Property AttachedWorkDescriptionName As String
    ''' <summary>
    ''' DestProject is passed ByRef, so an implementation may replace the caller's Project variable.
    ''' </summary>
    Function Clone(ByRef DestProject As Project) As Clone

End Interface
