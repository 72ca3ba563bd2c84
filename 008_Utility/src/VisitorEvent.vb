''' <summary>
''' Passes each callback on to the visitor given to the constructor and counts every callback, leave
''' calls included, in mVisits. Before forwarding a folder, project or description visit, it raises
''' VisitNode with the node's name and the running count, so the count starts at 1 or more. A
''' description is named by the beskrivelsestitel value of the inherited mDescription and is
''' forwarded as AddDescription.
''' </summary>
Public Class VisitorEvent
  Inherits AlvaLor.DatabaseXmlVisitorImpl
  Dim mVisitor As AlvaLor.DatabaseXmlVisitor
  Dim mVisits As Integer = 0

  Public Event VisitNode(ByVal name As String, ByVal visits As Integer)
  Public Sub New(ByVal visitor As AlvaLor.DatabaseXmlVisitor)
    mVisitor = visitor
  End Sub

  Public Overrides Sub LeaveFolder()
    mVisits = mVisits + 1
    mVisitor.LeaveFolder()
  End Sub

  Public Overrides Sub LeaveProject()
    mVisits = mVisits + 1
    mVisitor.LeaveProject()
  End Sub

  Public Overrides Sub VisitFolder(ByVal name As String)
    mVisits = mVisits + 1
    RaiseEvent VisitNode(name, mVisits)
    mVisitor.VisitFolder(name)
  End Sub

  Public Overrides Sub DescriptionSetted()
    mVisits = mVisits + 1
    RaiseEvent VisitNode(mDescription.<beskrivelsestitel>.Value, mVisits)
    mVisitor.AddDescription(mDescription)

  End Sub
  Public Overrides Sub VisitProject(ByVal name As String, ByVal type As Enums.enmProjectType)
    mVisits = mVisits + 1
    RaiseEvent VisitNode(name, mVisits)
    mVisitor.VisitProject(name, type)
  End Sub


End Class
