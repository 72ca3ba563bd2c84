Imports NodeLib

''' <summary>
''' DeleteReferences is passed ByRef, so an implementation of Remove may change the caller's
''' variable.
''' </summary>
Public Interface IUser

    Function CanSave() As Boolean

    Function Remove(Optional ByRef DeleteReferences As Boolean = False) As Boolean
    ''' <summary>
    ''' Password is also a settable property, so a new password can reach an implementation either
    ''' here or through Password.
    ''' </summary>
    Function Save(Optional ByVal NewPassword As String = "") As Boolean

    Property Password As String
    Property Fullname As String
    ''' <summary>
    ''' SecurityLevel is ReadOnly, so within this interface a user's level can only be changed
    ''' through this method.
    ''' </summary>
    Sub ChangeSecurityLevel(ByVal NewVal As Integer)

    ''' <summary>
    ''' CanDelete is ReadOnly while Deleted can be set.
    ''' </summary>
    ReadOnly Property CanDelete As Boolean
    Property Deleted As Boolean
    Property Selected As Boolean

    Property UserStamp As String
    ReadOnly Property DataBase As Database
    ReadOnly Property IsNew As Boolean
    ReadOnly Property Key As String
    ReadOnly Property SecurityLevel As Integer
    ReadOnly Property SecurityLevelName As String
    ReadOnly Property UserGUID As String
    Property UserLogon As String
End Interface
