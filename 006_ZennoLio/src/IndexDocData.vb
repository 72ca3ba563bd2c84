Imports System.Text
Imports System.Reflection

''' <summary>
''' Identifies an indexed entity and its root entity, and round-trips through a "Name:Value/" text
''' form built by ToString and read by FromString.
''' </summary>
<Serializable()> _
Public Class IndexDocData

    Private mProjectGUID As String = ""
    Private mProjectName As String = ""
    Private mRootEntityGUID As String = ""
    Private mRootEntityType As String = ""
    Private mRootStatusType As String = ""
    Private mRootEntityName As String = ""
    Private mRootDescription As String = ""
    Private mRootCreatedBy As String = ""
    Private mRootCreatedDate As String = ""
    Private mRootChangedBy As String = ""
    Private mRootChangedDate As String = ""
    Private mRootEntityStamp As String = ""
    Private mEntityType As String = ""
    Private mEntityGUID As String = ""
    Private mPropertyKey As String = ""
    ''' <summary>
    ''' A value's "%", "/" and ":" are written as "%25", "%2F" and "%3A", so a value such as a date
    ''' written with "/" comes back whole.
    ''' </summary>
    Private propertySeparatorStr As String = "/"
    Private valueSeparatorStr As String = ":"

    ''' <summary>
    ''' Copies every field of rootEntity through its text form, then overrides the three
    ''' entity-level fields; rootEntity Nothing throws.
    ''' </summary>
    Public Sub New(ByVal rootEntity As IndexDocData, ByVal entityType As String, ByVal entityGUID As String, ByVal propertyKey As String)
        Me.FromString(rootEntity.ToString())
        Me.mEntityGUID = entityGUID
        Me.mEntityType = entityType
        Me.mPropertyKey = propertyKey
    End Sub

    Public Sub New(ByVal projectGUID As String, ByVal rootEntityGUID As String, ByVal rootEntityType As String, ByVal rootStatusType As String, ByVal rootEntityName As String, ByVal rootDescription As String, ByVal rootCreatedBy As String, ByVal rootCreatedDate As String, ByVal rootChangedBy As String, ByVal rootChangedDate As String, ByVal rootEntityStamp As String, ByVal entityType As String, ByVal entityGUID As String, ByVal propertyKey As String, ByVal projectName As String)
        Me.mProjectGUID = projectGUID
        Me.mRootEntityGUID = rootEntityGUID
        Me.mRootEntityType = rootEntityType
        Me.mRootStatusType = rootStatusType
        Me.mRootEntityName = rootEntityName
        Me.mRootDescription = rootDescription
        Me.mRootCreatedBy = rootCreatedBy
        Me.mRootCreatedDate = rootCreatedDate
        Me.mRootChangedBy = rootChangedBy
        Me.mRootChangedDate = rootChangedDate
        Me.mRootEntityStamp = rootEntityStamp

        Me.mEntityType = entityType
        Me.mEntityGUID = entityGUID
        Me.mPropertyKey = propertyKey

        Me.mProjectName = projectName
    End Sub

    Public Sub New(ByVal docData As String)
        FromString(docData)
    End Sub

    ''' <summary>
    ''' Concatenates the four identity fields without separators after stripping "-", "{", "}" and
    ''' "_"; e.g. "{A-1}", "B_2", "", "k" gives "A1B2k".
    ''' </summary>
    ReadOnly Property Key() As String
        Get
            Return (EntityGUID + RootEntityGUID + ProjectGUID + PropertyKey).Replace("-", "").Replace("{", "").Replace("}", "").Replace("_", "")
        End Get
    End Property

    ''' <summary>
    ''' Compares only the four identity fields used by Key; And evaluates every comparison, and
    ''' Nothing throws.
    ''' </summary>
    Public Function IsEqualTo(outerObj As IndexDocData) As Boolean
        Return EntityGUID = outerObj.EntityGUID And RootEntityGUID = outerObj.RootEntityGUID And ProjectGUID = outerObj.ProjectGUID And PropertyKey = outerObj.PropertyKey
    End Function

    Private Sub FromString(ByVal docData As String)

        Dim vPropertySeparatorStr(0) As Char
        vPropertySeparatorStr(0) = Me.propertySeparatorStr
        ' ToString ends with "/", so the last element is empty; it has no value part and its
        ' failure is swallowed below.
        Dim properties() As String = docData.Split(vPropertySeparatorStr)

        Dim propertyInfoList = New List(Of PropertyInfo)
        propertyInfoList.AddRange(Me.GetType().GetProperties())
        For Each property_ As String In properties
            Dim vValueSeparatorStr(0) As Char
            vValueSeparatorStr(0) = Me.valueSeparatorStr
            Dim nvp() As String = property_.Split(vValueSeparatorStr)
            Try
                ' Any failure is ignored: unknown names, the read-only Key pair, or a pair without
                ' ":". Properties absent from the text keep their "" default.
                Me.GetType().InvokeMember(nvp(0), BindingFlags.SetProperty, Nothing, Me, New Object() {nvp(1).Replace("%3A", ":").Replace("%2F", "/").Replace("%25", "%")})
            Catch ex As Exception
            End Try
        Next
    End Sub
    ' <summary>
    ' The GUID of the project
    ' </summary>
    Property ProjectGUID() As String
        Get
            Return mProjectGUID
        End Get
        Set(ByVal Value As String)
            mProjectGUID = value
        End Set
    End Property

    ' <summary>
    ' The GUID of the project root entity. Null if root entity is not part of the domain
    ' </summary>
    Property RootEntityGUID() As String
        Get
            Return mRootEntityGUID
        End Get
        Set(ByVal Value As String)
            mRootEntityGUID = value
        End Set
    End Property

    ' <summary>
    ' The type of the project root entity. Are we indexing a SkyDoc, SkyUpdate, SkySpec, etc
    ' </summary>
    Property RootEntityType() As String
        Get
            Return mRootEntityType
        End Get
        Set(ByVal Value As String)
            mRootEntityType = value
        End Set
    End Property

    ' <summary>
    ' The user who has last modified the root entity.
    ' </summary>
    Property RootChangedBy() As String
        Get
            Return mRootChangedBy
        End Get
        Set(ByVal Value As String)
            mRootChangedBy = value
        End Set
    End Property

    ' <summary>
    ' The date the root entity was last modified.
    ' </summary>
    Property RootChangedDate() As String
        Get
            Return mRootChangedDate
        End Get
        Set(ByVal Value As String)
            mRootChangedDate = value
        End Set
    End Property


    ' <summary>
    ' The user who has created the root object
    ' </summary>
    Property RootCreatedBy() As String
        Get
            Return mRootCreatedBy
        End Get
        Set(ByVal Value As String)
            mRootCreatedBy = value
        End Set
    End Property

    ' <summary>
    ' The date the root object was created
    ' </summary>
    Property RootCreatedDate() As String
        Get
            Return mRootCreatedDate
        End Get
        Set(ByVal Value As String)
            mRootCreatedDate = value
        End Set
    End Property

    ' <summary>
    ' The root entity description
    ' </summary>
    Property RootDescription() As String
        Get
            Return mRootDescription
        End Get
        Set(ByVal Value As String)
            mRootDescription = value
        End Set
    End Property

    ' <summary>
    ' The name of the root entity
    ' </summary>
    Property RootEntityName() As String
        Get
            Return mRootEntityName
        End Get
        Set(ByVal Value As String)
            mRootEntityName = value
        End Set
    End Property

    ' <summary>
    ' The stamp of the root entity
    ' </summary>
    Property RootEntityStamp() As String
        Get
            Return mRootEntityStamp
        End Get
        Set(ByVal Value As String)
            mRootEntityStamp = value
        End Set
    End Property


    ' <summary>
    ' The GUID of the root entity status
    ' </summary>
    Property RootStatusType() As String
        Get
            Return mRootStatusType
        End Get
        Set(ByVal Value As String)
            mRootStatusType = value
        End Set
    End Property


    ' <summary>
    ' The type of the entity
    ' </summary>
    Property EntityType() As String
        Get
            Return mEntityType
        End Get
        Set(ByVal Value As String)
            mEntityType = value
        End Set
    End Property

    ' <summary>
    ' The GUID of the document
    ' </summary>
    Property EntityGUID() As String
        Get
            Return mEntityGUID
        End Get
        Set(ByVal Value As String)
            mEntityGUID = value
        End Set
    End Property

    ' <summary>
    ' The property key!
    ' </summary>
    Property PropertyKey() As String
        Get
            Return mPropertyKey
        End Get
        Set(ByVal Value As String)
            mPropertyKey = value
        End Set
    End Property

    ' <summary>
    ' The name of the project.
    ' </summary>
    Property ProjectName() As String
        Get
            Return mProjectName
        End Get
        Set(ByVal Value As String)
            mProjectName = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Dim properties As New StringBuilder
        Dim propertyValue As String
        Dim propertyInfoList = New List(Of PropertyInfo)
        propertyInfoList.AddRange(Me.GetType().GetProperties())
        For Each propertyInfo As PropertyInfo In propertyInfoList
            ' Every public property is written, including the read-only Key, which FromString then
            ' cannot set and skips.
            propertyValue = CType(Me.GetType().InvokeMember(propertyInfo.Name, BindingFlags.GetProperty, Nothing, Me, Nothing), String)
            ' Every pair, including the last, is followed by "/", e.g.
            ' "ProjectGUID:p1/RootEntityGUID:r1/".
            properties.Append(propertyInfo.Name + valueSeparatorStr + (propertyValue & "").Replace("%", "%25").Replace("/", "%2F").Replace(":", "%3A")).Append(propertySeparatorStr)
        Next
        Return properties.ToString()
    End Function

End Class
