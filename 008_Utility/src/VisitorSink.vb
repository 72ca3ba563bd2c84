Imports AlvaLor

''' <summary>
''' Every override has an empty body, so any visitor sequence sent here is accepted and discarded.
''' </summary>
Public Class VisitorSink
    Inherits DatabaseXmlVisitorImpl

    ''' <summary>
    ''' Setting a description triggers nothing here.
    ''' </summary>
    Public Overrides Sub DescriptionSetted()
    End Sub

    Public Overrides Sub LeaveFolder()
    End Sub

    Public Overrides Sub LeaveProject()
    End Sub

    Public Overrides Sub VisitFolder(ByVal name As String)
    End Sub

    Public Overrides Sub VisitProject(ByVal name As String, ByVal type As Enums.enmProjectType)
    End Sub
End Class
