''' <summary>
''' Declares an index of IndexDocData entries that can be added, updated, deleted and searched by
''' text. Add, update and delete each take an index version number, and the interface also has
''' readiness and disposal members.
''' </summary>
Public Interface Indexer
    Sub AddToIndex(ByVal indexDocData As IndexDocData, ByVal text As String, ByVal indexVersion As Integer)
    Sub UpdateIndex(ByVal indexDocData As IndexDocData, ByVal text As String, ByVal indexVersion As Integer)
    Sub DeleteFromIndex(ByVal indexDocData As IndexDocData, ByVal indexVersion As Integer)
    Function Search(ByVal searchTerm As String) As IndexDocData()
    ReadOnly Property IndexVersion() As Integer
    Property IsNew() As Boolean
    Sub MakeReady()
    Sub Dispose()
End Interface
