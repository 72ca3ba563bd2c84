' The state records (udt structures) of the classes that keep their fields in m.

Partial Public Class Database
    ''' <summary>
    ''' udtDatabase holds a Database's connection and server names, its logged-in user's details,
    ''' its user list and its loaded lookup collections (registry nodes, languages, property and
    ''' entity types).
    ''' </summary>
    Private Structure udtDatabase
        Dim DatabaseGUID As String
        Dim DatabaseType As String
        Dim Name As String
        Dim FileName As String
        Dim ServerName As String
        Dim DatabaseName As String
        Dim mLocation As Location
        Dim UserGUID As String
        Dim UserLogon As String
        Dim UserPassword As String
        Dim UserFullname As String
        Dim UserStamp As String
        Dim UserSecurityLevel As Integer
        Dim Users_Renamed As Users
        Dim InternetShared As Boolean
        Dim RegistryNodes_Renamed As RegistryNodes
        Dim mLanguages As Languages
        Dim mPropertyTypes As PropertyTypes
        Dim mEntityTypes As EntityTypes
        Dim CurrentLanguage As Language
        Dim DefaultLanguage As Language
        ''' <summary>
        ''' Connected and RefCount are stored next to the lookup tables, so copying m copies them
        ''' along with the references to those tables.
        ''' </summary>
        Dim Connected As Boolean
        Dim QueryObjects As NodeLib.Nodes
        Dim RefCount As Integer
    End Structure
    ''' <summary>
    ''' m is a structure, so assigning it copies every field. Its reference-type fields, such as
    ''' Users_Renamed or mEntityTypes, still point to the same objects afterwards.
    ''' </summary>
    Private m As udtDatabase
    Private mMyKey As String
    Private mApplicationVersion As ApplicationVersion
    Private mRegistryService As KernelData.IRegistryServices
End Class

Partial Public Class Query
    ''' <summary>
    ''' Query's m is the udtSearchSettings record. Copying it with that structure's constructor
    ''' shares ResultEntities and the other reference fields with the original.
    ''' </summary>
    Private m As udtSearchSettings
End Class

Partial Public Class Project
    ''' <summary>
    ''' udtProject holds per-project state: the active query name, report, project user, shared
    ''' users, query nodes and ExportedWorks.
    ''' </summary>
    Private Structure udtProject
        Dim ActiveQuery As String
        Dim Report_Renamed As Report
        Dim ProjectUser_Renamed As ProjectUser
        Dim SFBCount As RegistryNode
        Dim DemoCount As Integer
        Dim FileTypeCount As NodeLib.Nodes
        Dim Users_Renamed As Users
        Dim InternetShared As Boolean
        Dim QueryObjects As NodeLib.Nodes
        ''' <summary>
        ''' DontAsk and AlwaysOverwrite are two separate Boolean fields, here and in
        ''' udtEntityClipboard.
        ''' </summary>
        Dim DontAsk As Boolean
        Dim AlwaysOverwrite As Boolean
        Dim ExportedWorks As Collection
    End Structure
    Private m As udtProject
End Class

Partial Public Class User
    ''' <summary>
    ''' udtUser holds one user record, together with the Database it belongs to and its IsNew and
    ''' UserDeleted flags.
    ''' </summary>
    Private Structure udtUser
        Dim Selected As Boolean
        Dim DataBase_Renamed As Database
        Dim IsNew As Boolean
        Dim UserLogon As String
        Dim UserGUID As String
        Dim UserPassword As String
        Dim UserFullname As String
        Dim SecurityLevel As Integer
        Dim UserDeleted As Boolean
        Dim UserGuarantyStamp As String
    End Structure
    Private m As udtUser
End Class

Partial Public Class Language
    ''' <summary>
    ''' Every text lookup in udtLanguage is a Microsoft.VisualBasic Collection: node texts,
    ''' descriptions and short texts, plus property type names, values, defaults, default unit types
    ''' and masks.
    ''' </summary>
    Private Structure udtLanguage
        Dim LanguageCode As String
        Dim DataBase_Renamed As Database
        Dim LanguageName As String
        Dim LanguageNameUK As String
        Dim NodeText As Collection
        Dim NodeDescription As Collection
        Dim NodeShortText As Collection
        Dim PropertyTypeNames As Collection
        Dim PropertyTypeValues As Collection
        Dim PropertyTypeDefaultValues As Collection
        Dim PropertyTypeDefaultUnitTypes As Collection
        Dim PropertyTypeMasks As Collection
    End Structure
    Private m As udtLanguage
End Class

Partial Public Class GUI
    ''' <summary>
    ''' udtGUI holds the current item, database and project, along with the Boolean change and
    ''' enable flags.
    ''' </summary>
    Private Structure udtGUI
        Dim CurrentItem As NodeLib.INode
        Dim CurrentDatabase As Database
        Dim CurrentProject As Project
        Dim DatabaseChanged As Boolean
        Dim ProjectChanged As Boolean
        Dim NewEnabled As Boolean
        Dim DatabaseConnected As Boolean
    End Structure
    Private m As udtGUI
End Class

Partial Public Class EntityClipboard
    ''' <summary>
    ''' RootEntities and CopiedRoots are both _Entities collections held by the clipboard together
    ''' with its target project.
    ''' </summary>
    Private Structure udtEntityClipboard
        Dim DontAsk As Boolean
        Dim AlwaysOverwrite As Boolean
        Dim RootEntities As _Entities
        Dim CopiedRoots As _Entities
        Dim Project_Renamed As Project
    End Structure
    Private m As udtEntityClipboard
End Class

Partial Public Class Clone
    ''' <summary>
    ''' udtClone and udtRevision have the same four fields: the source entity, the destination
    ''' project, the resulting entity and the linked root entities.
    ''' </summary>
    Private Structure udtClone
        Dim Entity_Renamed As IEntity
        Dim DestProject As Project
        Dim ClonedEntity As IEntity
        Dim LinkedRootEntities As _Entities
    End Structure
    Private m As udtClone
End Class

Partial Public Class Revision
    Private Structure udtRevision
        Dim Entity_Renamed As IEntity
        Dim DestProject As Project
        Dim ClonedEntity As IEntity
        Dim LinkedRootEntities As _Entities
    End Structure
    Private m As udtRevision
End Class

Partial Public Class PropertyType
    Private Structure udtPropertyType
        Dim PropertyTagCode As String
        Dim DataBase_Renamed As Database
        Dim DataType As String
        Dim CategoryType As String
        Dim RuleType As String
        Dim PropertyDeletable As Boolean
        Dim PropertyDeleted As Boolean
        Dim PropertySortOrder As Integer
        Dim PropertyHidden As Boolean
    End Structure
    Private m As udtPropertyType
End Class

Partial Public Class RegistryNode
    ''' <summary>
    ''' udtRegistryNode links nodes in both directions through ParentNodeKey, ParentCloneNode and
    ''' ChildNodes. NodeExtraData, NodeNumber and NodeDummy are typed Object, so they accept any
    ''' value.
    ''' </summary>
    Private Structure udtRegistryNode
        Dim DataBase_Renamed As Database
        Dim NodeKey As String
        Dim ParentNodeKey As String
        Dim NodeTypeKey As String
        Dim NodeExtraData As Object
        Dim NodeDeletable As Boolean
        Dim NodeDeleted As Boolean
        Dim NodeSortOrder As Integer
        Dim NodeNumber As Object
        Dim ParentCloneNode As RegistryNode
        Dim NodeDummy As Object
        Dim ChildNodes As RegistryNodes
        Dim PrintLevel As Integer
        Dim InfoList_Renamed As InfoList
        Dim TraverseIndex As Integer
        Dim Marked As Boolean
    End Structure
    Private m As udtRegistryNode
End Class
