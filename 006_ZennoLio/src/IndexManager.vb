''' <summary>
''' This interface is used for InMemory-manage search.
''' </summary>
Public Interface IndexManager
    ''' <summary>
    ''' Searches the index with a given term.
    ''' </summary>
    ''' <param name="term">The term to search in the index for.</param>
    ''' <returns>A map whose values are arrays of IndexDocData-elements.</returns>
    Function Search(ByVal term As String) As IDictionary(Of String, IndexDocData())
    ''' <summary>
    ''' When new content has been introduced to the system we need to allow the index to add the document to the index.
    ''' </summary>
    ''' <param name="entityCreatedEvent">This is an object of entity-information.</param>
    Sub AddToIndex(ByVal entityCreatedEvent As EntityCreatedEvent)
    ''' <summary>
    ''' This operation requests the index-manager to update the index with respect to the given document if it's of the correct type.
    ''' </summary>
    ''' <param name="entityUpdatedEvent">Holds information about the entity updated</param>
    Sub UpdateIndex(ByVal entityUpdatedEvent As EntityUpdatedEvent)
    ''' <summary>
    ''' This operation requests the index-manager to delete the given document from the index.
    ''' </summary>
    ''' <param name="entityDeletedEvent">Holds information about the entity deleted</param>
    Sub DeleteFromIndex(ByVal entityDeletedEvent As EntityDeletedEvent)
End Interface
