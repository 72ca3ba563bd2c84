' Decides how an enterprise node shows an action button: code 60 is enabled or disabled according
' to its Work sub nodes, and every other code is hidden.
Imports NodeLib.Enums

Public Class EnprepriseNode
    Inherits NodeLib.Node

    Public Overrides Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus

        Select Case dwActionCode


            Case 60
                ' One Work with attached building parts enables it; other sub nodes are skipped.
                For Each tmpNode As NodeLib.INode In Me.SubNodes
                    If TypeOf tmpNode Is Work Then
                        If MACRO_FINDATTACHED_BUILDINGPARTS(tmpNode).Count > 0 Then
                            Return NodeLib.Enums.enmButtonStatus.BTS_ENABLED
                        End If
                    End If
                Next
                ' Also reached with no sub nodes, so an empty node disables action 60 instead of
                ' hiding it.
                Return NodeLib.Enums.enmButtonStatus.BTS_DISABLED
            Case Else
                Return NodeLib.Enums.enmButtonStatus.BTS_HIDDEN

        End Select


    End Function


End Class
