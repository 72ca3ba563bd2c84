''' <summary>
''' ZennoLio.IndexManager with the registration of databases and the entity save events: the
''' manager keeps an IndexTable for each registered database guid.
''' </summary>
Public Interface IndexManager
    Inherits ZennoLio.IndexManager
    Function RegisterDatabaseByGuid(ByVal databaseGuid As String) As IndexTable
    Sub UnRegisterDatabaseByGuid(ByVal databaseGuid As String)
    Sub StartEntitySave(ByVal entitySaveEvent As EntityStartSaveEvent)
    Sub EndEntitySave(ByVal entitySaveEvent As EntityEndSaveEvent)
End Interface
