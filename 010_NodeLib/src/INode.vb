' Defines what every tree item exposes: lookup keys, a display name, its child collection, a
' default action code, and a button status for each action code.
Option Strict On
Public Interface INode

    ReadOnly Property Key() As String
    ReadOnly Property SecondaryKey() As String
    Function QueryFunctionality(ByVal dwActionCode As Integer) As Enums.enmButtonStatus
    ReadOnly Property DefaultAction() As Integer
    ReadOnly Property Name(Optional ByVal UseLongName As Boolean = False) As String
    ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As INodes

End Interface
