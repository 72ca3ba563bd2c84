''' <summary>
''' Same shape as EntityCreatedEvent: an IndexDocData, a database GUID and a text, set once by the
''' constructor and read-only. Because EventManager dispatches by runtime type, handlers tell the
''' two payloads apart only by their class.
''' </summary>
Public Class EntityUpdatedEvent
    Private mIndexDocData As IndexDocData
    Private mDatabaseGuid As String
    Private mText As String

    Public Sub New(ByVal indexDocData As IndexDocData, ByVal databaseGuid As String, ByVal text As String)
        mIndexDocData = indexDocData
        mDatabaseGuid = databaseGuid
        mText = text
    End Sub

    Public ReadOnly Property IndexDocData() As IndexDocData
        Get
            Return mIndexDocData
        End Get
    End Property
    Public ReadOnly Property DatabaseGuid() As String
        Get
            Return mDatabaseGuid
        End Get
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return mText
        End Get
    End Property
End Class
