''' <summary>
''' An Indexer that also takes another Indexer through Init.
''' </summary>
Public Interface IndexerReference
    Inherits Indexer
    Sub Init(ByVal indexer As Indexer)
End Interface
