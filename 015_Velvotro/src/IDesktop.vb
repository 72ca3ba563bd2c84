' Host desktop contract covering message display, tree selection, Location reference counting,
' settings and connected databases.
Imports NodeLib

Public Interface IDesktop
    ''' <summary>
    ''' Declared without an As clause, so the result type is Object.
    ''' </summary>
    Function x_ProcessMessage(ByVal strMessage As String, ByVal dwIcon As Enums.enmMessageType, Optional ByRef vTag As Object = Nothing)
    Sub x_TreeNodeSelected(ByVal refItem As INode)

    Sub x_AddRef(ByVal refLocation As Location)
    Sub x_Release(ByVal refLocation As Location)

    Function MyComputer() As Location
    ReadOnly Property Settings As Settings
    ReadOnly Property ConnectedDatabases As Databases
End Interface
