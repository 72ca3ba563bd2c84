' Describes one property type from the database. Read-only properties get its name, default value
' and default unit through a language, and its data type, field type and rule type through the
' database's registry nodes. The field type is the parent of the data type node, and Searchable,
' LanguageFree, IsObject and ShowSearchButton branch on it or on the data type code. x_Initialize
' must run before any property is read, because each property reads the values it stores.
' x_CreateProperty then builds property instances for an entity, and the INode members expose the
' type as a leaf node named by its localized name.
Option Strict Off
Option Explicit On

Imports NodeLib
Imports NodeLib.Enums

<System.Runtime.InteropServices.ProgId("PropertyType_NET.PropertyType")> _
Partial Public Class PropertyType
    Implements INode

    Public Enum enmRuleType
        ruleFieldRequired
        ruleNone
    End Enum

    Public ReadOnly Property Searchable() As Boolean
        Get
            ' True when the field type's info list has at least one value under NROL_COMPARETYPES.
            Return FieldType.InfoList.GetValues("NROL_COMPARETYPES").Count > 0
        End Get

    End Property
    Public ReadOnly Property LanguageFree() As Boolean
        Get
            ' Mid drops the first four characters of the field type key, so a key such as XXXXNAME
            ' is compared as NAME; any key not in the list counts as language-dependent.
            Select Case Mid(FieldType.Key, 5)
                Case "NAME", _
                    "COMPONENTPICTURE", _
                    "CHAPTERHELP", _
                    "CHAPTERTEXT", _
                    "CHAPTERBASISTEXT", _
                    "DEFAULTWEIGHTUNIT", _
                    "DEFAULTLENGTHUNIT", _
                    "DEFAULTAREAUNIT", _
                    "DEFAULTVOLUMEUNIT", _
                    "JPEGLARGE", _
                    "JPGSMALL", _
                    "JPGORG", _
                    "CONTACTCOMPANY", _
                    "AUTOCADFILE", _
                    "ADDRESS", _
                    "ZIPCODE", _
                    "CITYNAME", _
                    "COUNTRY"
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    Public ReadOnly Property Key() As String
        Get
            Return m.PropertyTagCode
        End Get
    End Property

    Public ReadOnly Property PropertyName() As String
        Get
            Return DataBase.CurrentLanguage.GetPropertyTypeName(Me)
        End Get
    End Property
    Public ReadOnly Property DataBase() As Database
        Get
            Return m.DataBase_Renamed
        End Get
    End Property

    ''' <summary>
    ''' Substitutes the database's current language when none was given, and the ByRef parameter
    ''' hands the replacement back to the caller's variable.
    ''' </summary>
    Friend Function x_FixLanguage(ByRef refLanguage As Language)
        If refLanguage Is Nothing Then refLanguage = DataBase.CurrentLanguage
    End Function

    Public ReadOnly Property DefaultUnitType(Optional ByVal refLanguage As Language = Nothing) As RegistryNode
        Get
            ' The ByVal parameter is a local copy, so the language substituted here lasts only for
            ' this call.
            x_FixLanguage(refLanguage)
            Return refLanguage.GetPropertyTypeDefaultUnit(Me)
        End Get
    End Property
    Public ReadOnly Property DefaultValue(Optional ByVal refLanguage As Language = Nothing)
        Get
            x_FixLanguage(refLanguage)
            Return refLanguage.GetPropertyTypeDefaultValue(Me)
        End Get
    End Property
    Public ReadOnly Property Required() As Boolean
        Get
            ' Compares the raw stored code, so an empty rule type and one already rewritten to
            ' NULL both give False.
            Required = (m.RuleType = "NOTNULL")
        End Get
    End Property
    Public ReadOnly Property FieldType() As RegistryNode
        Get
            ' FieldType depends on DataType resolving to a registry node, and Searchable,
            ' LanguageFree, IsObject and ShowSearchButton all pass through here.
            Return DataType.ParentNode
        End Get
    End Property
    Public ReadOnly Property RuleType() As RegistryNode
        Get
            ' An empty rule code is rewritten to NULL and kept, so later reads, including
            ' Required, see NULL instead of an empty string.
            If Len(m.RuleType) = 0 Then m.RuleType = "NULL"
            Return DataBase.RegistryNodes(m.RuleType)
        End Get
    End Property
    Public ReadOnly Property DataType() As RegistryNode
        Get
            Return DataBase.RegistryNodes(m.DataType)
        End Get
    End Property

    Public ReadOnly Property Deletable() As Boolean
        Get
            Return m.PropertyDeletable
        End Get
    End Property
    Public ReadOnly Property Deleted() As Boolean
        Get
            Return m.PropertyDeleted
        End Get
    End Property

    Public ReadOnly Property Hidden() As Boolean
        Get
            Return m.PropertyHidden
        End Get
    End Property
    Public ReadOnly Property SortOrder() As Boolean
        Get
            ' Any nonzero stored sort order gives True, for example 0 gives False and 3 gives
            ' True.
            Return m.PropertySortOrder <> 0
        End Get
    End Property
    Public ReadOnly Property ShowSearchButton() As Boolean
        Get
            ' Date-time data types always get a search button; any other type gets one only when
            ' it references an object.
            If m.DataType = "DT_DATETIME" Then Return True
            Return IsObject
        End Get
    End Property
    Public ReadOnly Property IsObject() As Boolean
        Get
            ' Keys outside these three fall through, and the property returns the Boolean default
            ' False.
            Select Case FieldType.Key
                Case "FT_NODEKEY", "FT_LANGUAGECODE", "FT_ENTITY"
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Stores every value the read-only properties rely on. The database reference must be set
    ''' before anything that resolves registry nodes or languages is read.
    ''' </summary>
    Friend Sub x_Initialize(ByVal refDatabase As Database, ByVal initPropertyTagCode As String, ByVal initDataType As String, ByVal initCategoryType As String, Optional ByVal initRuleType As String = "", Optional ByVal initDeletable As Boolean = False, Optional ByVal initDeleted As Boolean = False, Optional ByVal initSortOrder As Integer = 0, Optional ByVal initHidden As Boolean = True)
        With m
            .DataBase_Renamed = refDatabase
            .PropertyTagCode = initPropertyTagCode
            ' An empty data type code breaks a precondition, and Stop breaks into the debugger
            ' before the value is stored.
            If initDataType = "" Then Stop
            .DataType = initDataType
            .CategoryType = initCategoryType
            .RuleType = initRuleType
            .PropertyDeletable = initDeletable
            .PropertyDeleted = initDeleted
            .PropertySortOrder = initSortOrder
            .PropertyHidden = initHidden
        End With
    End Sub
    Friend Function x_CreateProperty(ByVal refEntity As IEntity, Optional ByVal refDatabase As Database = Nothing) As Property_Renamed
        Dim obj As New Property_Renamed

        ' An entity's own database overrides the argument, which is used only when no entity is
        ' passed.
        If refEntity IsNot Nothing Then refDatabase = refEntity.DataBase
        ' Ties the new property to this type through its tag code.
        obj.x_Init(m.PropertyTagCode, Nothing, refEntity, Nothing, refDatabase, "")
        Return obj
    End Function

    ''' <summary>
    ''' Ignores UseLongName and returns the name localized in the database's current language.
    ''' </summary>
    Private ReadOnly Property [Default](Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            Return PropertyName
        End Get
    End Property
    ''' <summary>
    ''' Property types have no children in the node tree.
    ''' </summary>
    Private ReadOnly Property Children(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property SecondaryKey() As String Implements INode.SecondaryKey
        Get
            Return Key
        End Get
    End Property
    Private ReadOnly Property DefaultAction() As Integer Implements INode.DefaultAction
        Get
            ' Nothing converts to 0 for an Integer result.
            Return Nothing
        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements INode.Key
        Get
            Return Key
        End Get
    End Property

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As enmButtonStatus Implements INode.QueryFunctionality

    End Function


End Class
