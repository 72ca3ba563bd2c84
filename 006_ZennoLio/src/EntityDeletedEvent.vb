''' <summary>
''' Carries an IndexDocData and a database GUID, each set once by the constructor and exposed
''' read-only; unlike the created and updated payloads it carries no text.
''' </summary>
Public Class EntityDeletedEvent
    Private mIndexDocData As IndexDocData
    Private mDatabaseGuid As String

    Public Sub New(ByVal indexDocData As IndexDocData, ByVal databaseGuid As String)
        mIndexDocData = indexDocData
        mDatabaseGuid = databaseGuid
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
End Class
