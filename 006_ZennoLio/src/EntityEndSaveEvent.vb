''' <summary>
''' Carries only a database GUID, set by the constructor and exposed as a read-only property.
''' </summary>
Public Class EntityEndSaveEvent
    Private mDatabaseGuid As String

    Public Sub New(ByVal databaseGuid As String)
        mDatabaseGuid = databaseGuid
    End Sub
    Public ReadOnly Property DatabaseGuid() As String
        Get
            Return mDatabaseGuid
        End Get
    End Property

End Class
