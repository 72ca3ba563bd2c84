''' <summary>
''' Lets an item report unsaved changes and whether it may be saved or deleted, and do either.
''' </summary>
Public Interface IPersistable
    ReadOnly Property IsDirty() As Boolean
    ReadOnly Property CanSave() As Boolean
    ReadOnly Property CanDelete() As Boolean
    Function Save() As Boolean
    Function Delete() As Boolean
End Interface
