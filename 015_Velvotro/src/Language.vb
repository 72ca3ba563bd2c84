' Represents one language of a database as a read-only node that exposes its code and names and
' serves translated texts for registry nodes and property types. The texts load lazily: each
' lookup checks a cache collection for Nothing and, if it is empty, calls p_ReadLanguageData,
' which rebuilds all eight collections from two static-data readers. One reader is keyed by
' property tag code and the other by node key. x_Initialize must run before any lookup, because
' the database it stores supplies both the Location used for reading and the registry nodes used
' to resolve default units.
Imports System.Data
Imports System.Runtime.InteropServices
Imports NodeLib

<ProgId("Language_NET.Language")> _
Partial Public Class Language
    Implements INode

    'Copy of interface functions:
    Public ReadOnly Property Key() As String
        Get
            ' The language code serves as the key, which is also the key Languages uses when it
            ' stores this instance.
            Return m.LanguageCode
        End Get
    End Property

    Public ReadOnly Property DataBase() As Database
        Get
            Return m.DataBase_Renamed
        End Get
    End Property

    Public ReadOnly Property Location() As Location
        Get
            ' Location is reached through the database cast to IEntity, so it fails until
            ' x_Initialize has set the database.
            Return CType(DataBase, IEntity).Location
        End Get
    End Property

    Public ReadOnly Property Desktop() As Desktop
        Get
            Return CType(Me.Location.Desktop, Desktop)
        End Get
    End Property

    Public ReadOnly Property LanguageCode() As String
        Get
            Return m.LanguageCode
        End Get
    End Property

    Public ReadOnly Property LanguageName() As String
        Get
            Return m.LanguageName
        End Get
    End Property

    Public ReadOnly Property LanguageNameUK() As String
        Get
            Return m.LanguageNameUK
        End Get
    End Property

    Public ReadOnly Property Initialized() As Boolean
        Get
            ' Stays False until a lookup has triggered p_ReadLanguageData and at least one node
            ' text has been loaded.
            Return (m.NodeText IsNot Nothing AndAlso m.NodeText.Count > 0)
        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction() As Integer Implements INode.DefaultAction
        Get

        End Get
    End Property

    Private ReadOnly Property INode_Description() As String
        Get

        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements INode.Key
        Get
            Return Key
        End Get
    End Property

    ''' <summary>
    ''' The secondary key is the same language code as the primary key.
    ''' </summary>
    Private ReadOnly Property INode_SecondaryKey() As String Implements INode.SecondaryKey
        Get
            Return Key
        End Get
    End Property

    ''' <summary>
    ''' UseLongName is ignored. For example, the names Dansk and Danish produce "Dansk / Danish".
    ''' </summary>
    Private ReadOnly Property INode_NodeName(Optional ByVal UseLongName As Boolean = False) As String Implements INode.Name
        Get
            Return LanguageName & " / " & LanguageNameUK
        End Get
    End Property

    Private ReadOnly Property INode_Parent() As INode
        Get
            Return m.DataBase_Renamed
        End Get
    End Property

    Private ReadOnly Property INode_ReadOnly() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' A language has no child nodes, so SubNodes returns Nothing.
    ''' </summary>
    Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As INodes Implements INode.SubNodes
        Get
            Return Nothing
        End Get
    End Property

    'Entity properties
    Public Overloads Function GetNodeText(ByVal refRegistryNode As RegistryNode) As String
        'Initialize language
        If m.NodeText Is Nothing Then
            ' The first call on an unloaded language reads every collection at once. Later calls
            ' use the cache.
            p_ReadLanguageData()
        End If
        Dim strReturn As String
        ' Collection.Item throws when the registry node's key was not among the rows read, so an
        ' unknown key raises an error rather than returning Nothing.
        strReturn = CType(m.NodeText.Item(refRegistryNode.Key), String)

        Return strReturn
    End Function

    Public Overloads Function GetNodeDescription(ByVal refRegistryNode As RegistryNode) As String
        'Initialize language
        If m.NodeDescription Is Nothing Then
            p_ReadLanguageData()
        End If
        Dim strReturn As String
        strReturn = CType(m.NodeDescription.Item(refRegistryNode.Key), String)

        Return strReturn
    End Function

    Public Overloads Function GetNodeShortText(ByVal refRegistryNode As RegistryNode) As String
        'Initialize language
        If m.NodeShortText Is Nothing Then
            p_ReadLanguageData()
        End If
        Dim strReturn As String
        strReturn = CType(m.NodeShortText.Item(refRegistryNode.Key), String)

        Return strReturn
    End Function

    Public Function GetPropertyTypeName(ByVal refPropertyType As PropertyType) As String
        'Initialize language
        If m.NodeText Is Nothing Then
            ' This checks NodeText rather than PropertyTypeNames because p_ReadLanguageData
            ' creates all the collections together, so one check covers them all.
            p_ReadLanguageData()
        End If
        Dim strReturn As String
        strReturn = CType(m.PropertyTypeNames.Item(refPropertyType.Key), String)

        Return strReturn
    End Function

    Public Function GetPropertyTypeValues(ByVal refPropertyType As PropertyType) As String
        'Initialize language
        If m.NodeText Is Nothing Then
            p_ReadLanguageData()
        End If
        Dim strReturn As String
        strReturn = CType(m.PropertyTypeValues.Item(refPropertyType.Key), String)

        Return strReturn
    End Function

    Public Function GetPropertyTypeDefaultValue(ByVal refPropertyType As PropertyType) As Object
        'Initialize language
        If m.NodeText Is Nothing Then
            p_ReadLanguageData()
        End If

        ' The stored object is the string built from the row with & "", so a null default arrives
        ' as an empty string.
        Return m.PropertyTypeDefaultValues.Item(refPropertyType.Key)
    End Function

    Public Function GetPropertyTypeDefaultUnit(ByVal refPropertyType As PropertyType) As RegistryNode
        'Initialize language
        If m.NodeText Is Nothing Then
            p_ReadLanguageData()
        End If
        Dim strReturn As String
        ' The stored value is a registry key, which is resolved into a node through the database's
        ' RegistryNodes.
        strReturn = CType(m.PropertyTypeDefaultUnitTypes.Item(refPropertyType.Key), String)
        If Err.Number Then
            GetPropertyTypeDefaultUnit = DataBase.RegistryNodes(strReturn)
            Exit Function
        End If

        Return DataBase.RegistryNodes(strReturn)
    End Function

    Public Function GetPropertyTypeMask(ByVal refPropertyType As Property_Renamed) As String
        'Initialize language
        If m.NodeText Is Nothing Then
            p_ReadLanguageData()
        End If
        Dim strReturn As String
        ' The lookup uses the key of the Property_Renamed passed in, looked up among the property
        ' tag codes read.
        strReturn = CType(m.PropertyTypeMasks.Item(refPropertyType.Key), String)

        Return strReturn
    End Function

    ''' <summary>
    ''' Sets only identity and the database reference. The texts are not read here but on the first
    ''' lookup. Languages.x_PopulateFromRecordset calls this once per row.
    ''' </summary>
    Friend Sub x_Initialize(ByVal refDatabase As Database, ByVal initLanguageCode As String, _
                            ByVal initLanguageName As String, ByVal initLanguageNameUK As String)

        m.DataBase_Renamed = refDatabase
        m.LanguageCode = initLanguageCode
        m.LanguageName = initLanguageName
        m.LanguageNameUK = initLanguageNameUK
    End Sub

    Private Sub p_ReadLanguageData()
        ' Every cache is replaced by a new collection before reading, so a reread discards all old
        ' values instead of merging with them.
        m.NodeText = New Collection
        m.PropertyTypeNames = New Collection
        m.PropertyTypeValues = New Collection
        m.PropertyTypeDefaultValues = New Collection
        m.PropertyTypeDefaultUnitTypes = New Collection
        m.PropertyTypeMasks = New Collection
        m.NodeShortText = New Collection
        m.NodeDescription = New Collection


        'Read Type information
        Dim oRs As DataTableReader

        'Property types language
        oRs = Me.Location.ReadStaticDataLanguage(DataBase, KernelData.DatabaseServices.enmStaticStructLanguageType.Properties)
        With oRs
            ' Each property row fills five collections under the same PropertyTagCode. The & ""
            ' turns DBNull fields into empty strings, and a repeated tag code makes Collection.Add
            ' throw.
            Do While .Read = True
                'Name
                m.PropertyTypeNames.Add(oRs!PropertyTypeName & "", CType(oRs!PropertyTagCode, String))
                m.PropertyTypeDefaultValues.Add(oRs!PropertyDefaultValue & "", CType(oRs!PropertyTagCode, String))
                'mask
                m.PropertyTypeMasks.Add(oRs!PropertyMask & "", CType(oRs!PropertyTagCode, String))
                'Values (if any):
                m.PropertyTypeValues.Add(oRs!PropertyTypeValues & "", CType(oRs!PropertyTagCode, String))
                'Default Unit:
                m.PropertyTypeDefaultUnitTypes.Add(oRs!DefaultUnitType & "", CType(oRs!PropertyTagCode, String))
            Loop
            ' The first reader is closed before the second one is opened.
            .Close()
        End With

        'Node language
        oRs = Me.Location.ReadStaticDataLanguage(DataBase, KernelData.DatabaseServices.enmStaticStructLanguageType.Nodes)
        With oRs
            ' Each node row fills three collections under NodeKey. The short text and the
            ' description go through & "", and a repeated NodeKey makes Collection.Add throw.
            Do While .Read = True
                'Text
                m.NodeText.Add(oRs!NodeText, CType(oRs!NodeKey, String))
                m.NodeShortText.Add(oRs!NodeShortText & "", CType(oRs!NodeKey, String))
                m.NodeDescription.Add(oRs!NodeDescription & "", CType(oRs!NodeKey, String))
            Loop
            .Close()
        End With

    End Sub

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality

    End Function

    Private Sub INode_Refresh()

    End Sub
End Class
