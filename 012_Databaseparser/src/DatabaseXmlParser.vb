' Loads the whole XML from the reader, then replays it as visitor callbacks. Each project under
' the database root gets a VisitProject call, then its folders, then its own bipsdocument elements
' as AddDescription, then LeaveProject. Folders are walked depth first, and each VisitFolder is
' matched by one LeaveFolder, which keeps a stack-based visitor balanced.
Imports System.Xml
Imports System.Xml.Linq
Imports AlvaLor

Public Class DatabaseXmlParser
    Private mXML As XmlReader

    Public Sub New(ByVal xml As XmlReader)
        mXML = xml
    End Sub

    Public Sub visit(ByVal visitor As DatabaseXmlVisitor)
        Dim document As XDocument = XDocument.Load(mXML)
        Dim projects = From projectElement In document.<database>.<project> _
            Select name = projectElement.@name, _
                type = projectElement.@type, _
                folder = projectElement.<folder>, _
                bipsdocument = projectElement.<bipsdocument>
        For Each project In projects
            visitor.VisitProject(project.name, ToProjectType(project.type))
            For Each folder In project.folder
                HandleFolder(folder, visitor)
            Next
            ' Project-level bipsdocuments are reported only after all folders, so they follow the
            ' folder content.
            For Each bipsdocument In project.bipsdocument
                visitor.AddDescription(bipsdocument)
            Next
            visitor.LeaveProject()
        Next
    End Sub

    Private Sub HandleFolder(ByVal folder As XElement, ByVal visitor As DatabaseXmlVisitor)
        visitor.VisitFolder(folder.@name)
        ' Subfolders are handled before this folder's own bipsdocuments, so nested content comes
        ' first.
        For Each subFolder In folder.<folder>
            HandleFolder(subFolder, visitor)
        Next
        For Each bipsdoc In folder.<bipsdocument>
            visitor.AddDescription(bipsdoc)
        Next
        visitor.LeaveFolder()
    End Sub

    ''' <summary>
    ''' Any other string, including Nothing for a missing type attribute, matches no Case. The
    ''' function then ends without Return and yields the enum's default value.
    ''' </summary>
    Private Function ToProjectType(ByVal type As String) As Enums.enmProjectType
        Select Case type
            Case "projekt"
                Return Enums.enmProjectType.Project
            Case "produktbank"
                Return Enums.enmProjectType.Production
        End Select
    End Function
End Class
