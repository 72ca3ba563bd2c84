' Turns the textTypes setting into a code-to-description map for one entity type.
Option Strict On
Option Explicit On

Imports NodeLib

#Region "Decleration (Members)"

Public Class TextTypes

    Public Shared Function ReadDescriptions(ByVal entityTypeString As String) As Dictionary(Of String, String)

        Dim descriptions As New Dictionary(Of String, String)

        For Each txtSetting As String In My.Settings.textTypes
            Dim catArr() As String = txtSetting.Split(";"c)
            ' The first line whose leading field equals the entity type or is "*" wins. For
            ' example, "Project;A;Alpha;B;Beta" gives A→Alpha and B→Beta, and no match gives an
            ' empty map.
            If entityTypeString = catArr(0) Or catArr(0) = "*" Then
                For i As Integer = 1 To catArr.Length - 1 Step 2
                    descriptions.Add(catArr(i), catArr(i + 1))
                Next
                Exit For
            End If

        Next
        Return descriptions
    End Function

End Class

#End Region
