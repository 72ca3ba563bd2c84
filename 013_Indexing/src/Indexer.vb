''' <summary>
''' The search index of one database, as the indexing part names it; its members are those of
''' ZennoLio.Indexer.
''' </summary>
Public Interface Indexer
    Inherits ZennoLio.Indexer
End Interface
