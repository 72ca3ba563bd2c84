' Builds an XDocument with a database root from visitor callbacks. A stack holds the open
' elements: projects go straight under the root and are pushed, folders go under the current top
' and are pushed, and each Leave call pops one. A project must be open before any folder or
' description, because the stack starts empty.
Imports AlvaLor
Imports System.Xml.Linq

Public Class DatabaseXMLGenerator
    Inherits DatabaseXmlVisitorImpl
    Private mDocument As New XDocument
    Private mCurrentElement As Stack(Of XElement)

    Public Sub New()
        mDocument.Add(<database></database>)
        mCurrentElement = New Stack(Of XElement)
    End Sub

    Public Overrides Sub LeaveFolder()
        mCurrentElement.Pop()
    End Sub

    Public Overrides Sub LeaveProject()
        mCurrentElement.Pop()
    End Sub

    Public Overrides Sub VisitFolder(ByVal name As String)
        Dim newFolder = <folder name=<%= name %>></folder>
        mCurrentElement.Peek().Add(newFolder)
        mCurrentElement.Push(newFolder)
    End Sub

    Public Overrides Sub VisitProject(ByVal name As String, ByVal type As Enums.enmProjectType)
        Dim newProject = <project>
                             <%= Converter.Convert(type) %>
                             <%= New XAttribute("name", name) %>
                         </project>
        ' Projects are added to the root, not to the stack top, so they are never nested in each
        ' other.
        mDocument.Root.Add(newProject)
        mCurrentElement.Push(newProject)
    End Sub


    Public Overrides Sub DescriptionSetted()
        ' Adds the inherited mDescription to whichever project or folder is open at the moment.
        mCurrentElement.Peek.Add(mDescription)
    End Sub

    Public ReadOnly Property Document() As XDocument
        Get
            Return mDocument
        End Get
    End Property
    
End Class
