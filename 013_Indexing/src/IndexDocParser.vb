' Carries the six parts that identify an indexed document and converts them to and from one string
' with "/" between them. One constructor takes the parts directly. The other splits such a string
' and needs exactly six pieces, so ToString's output read back gives the same values as long as no
' part contains a "/".
Imports System.Text

Public Class IndexDocParser
    Private mProjectGUID As String = ""
    Private mRootEntityGUID As String = ""
    Private mRootEntityType As String = ""
    Private mEntityType As String = ""
    Private mEntityGUID As String = ""
    Private mPropertyKey As String = ""


    ''' <summary>
    ''' Field initializers run before either constructor body, so the parsing constructor can
    ''' already split on it.
    ''' </summary>
    Private separatorStr As String = "/"


    Public Sub New(projectGUID As String, rootEntityGUID As String, rootEntityType As String, entityType As String, entityGUID As String, propertyKey As String)
        mProjectGUID = projectGUID
        mRootEntityGUID = rootEntityGUID
        mRootEntityType = rootEntityType
        mEntityType = entityType
        mEntityGUID = entityGUID
        mPropertyKey = propertyKey
    End Sub


    Public ReadOnly Property ProjectGUID
        Get
            Return mProjectGUID
        End Get
    End Property

    Public ReadOnly Property RootEntityGUID
        Get
            Return mRootEntityGUID
        End Get
    End Property


    Public ReadOnly Property RootEntityType
        Get
            Return mRootEntityType
        End Get
    End Property

    Public ReadOnly Property EntityType
        Get
            Return mEntityType
        End Get
    End Property

    Public ReadOnly Property EntityGUID
        Get

            Return mEntityGUID
        End Get
    End Property

    Public ReadOnly Property PropertyKey
        Get
            Return mPropertyKey
        End Get
    End Property

    Public Sub New(docData As String)
        Dim match = docData.Split(separatorStr)

        ' Any other count throws: an empty string splits into one piece, and a part containing "/"
        ' adds extra pieces.
        If match.Length <> 6 Then
            Throw New Exception("Malformed index document data")
        End If

        mProjectGUID = match(0)
        mRootEntityGUID = match(1)
        mRootEntityType = match(2)
        ' Parts are read in the order project, root GUID, root type, entity GUID, entity type,
        ' key, which is the same order ToString writes. For "p/r/rt/g/t/k", EntityGUID is "g" and
        ' EntityType is "t".
        mEntityGUID = match(3)
        mEntityType = match(4)
        mPropertyKey = match(5)
    End Sub

    Public Overrides Function ToString() As String
        Dim retstr As New StringBuilder
        retstr.Append(mProjectGUID).Append(separatorStr)
        retstr.Append(mRootEntityGUID).Append(separatorStr)
        retstr.Append(mRootEntityType).Append(separatorStr)
        retstr.Append(mEntityGUID).Append(separatorStr)
        retstr.Append(mEntityType).Append(separatorStr)
        retstr.Append(mPropertyKey)

        Return retstr.ToString
    End Function

End Class
