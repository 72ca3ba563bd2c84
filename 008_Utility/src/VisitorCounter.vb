Imports System.Collections
Imports System.Collections.Generic
Imports AlvaLor
Imports System.Web.UI

Public Class VisitorCounter
    Inherits DatabaseXmlVisitorImpl
    Public Sub New(ByVal visitor As DatabaseXmlVisitor)
        mVisitor = visitor
    End Sub

    ''' <summary>
    ''' Sums every tally: after two VisitFolder calls and one LeaveFolder it returns 3, and with no
    ''' calls it returns 0.
    ''' </summary>
    Public Function Count() As Integer
        Return mCounter.Values.Sum()
    End Function

    Public Function Count(ByVal method As String) As Integer
        ' A name that was never reported throws KeyNotFoundException rather than returning 0.
        Return mCounter(method)
    End Function

    ''' <summary>
    ''' Frame 1 of the stack is the calling override, so each call is tallied under that method's
    ''' own name, such as "VisitFolder".
    ''' </summary>
    Private Sub Report()
        Dim stack As New System.Diagnostics.StackTrace()
        If Not mCounter.ContainsKey(stack.GetFrame(1).GetMethod().Name) Then
            mCounter.Add((stack.GetFrame(1).GetMethod().Name), 0)
        End If
        mCounter((stack.GetFrame(1).GetMethod().Name)) = mCounter((stack.GetFrame(1).GetMethod().Name)) + 1
    End Sub

    Public Overrides Sub LeaveFolder()
        Report()
        mVisitor.LeaveFolder()
    End Sub

    Public Overrides Sub LeaveProject()
        Report()
        mVisitor.LeaveProject()
    End Sub

    Public Overrides Sub VisitFolder(ByVal name As String)
        Report()
        mVisitor.VisitFolder(name)
    End Sub

    Public Overrides Sub DescriptionSetted()
        ' Tallied under "AddDescription" rather than its own name, then the inherited mDescription
        ' is forwarded.
        If Not mCounter.ContainsKey("AddDescription") Then
            mCounter.Add("AddDescription", 0)
        End If
        mCounter("AddDescription") = mCounter("AddDescription") + 1
        mVisitor.AddDescription(mDescription)
    End Sub

    Public Overrides Sub VisitProject(ByVal name As String, ByVal type As Enums.enmProjectType)
        Report()
        mVisitor.VisitProject(name, type)
    End Sub

    ''' <summary>
    ''' Per-method call counts keyed by method name; an entry appears on the first call.
    ''' </summary>
    Private mCounter As New Dictionary(Of String, Integer)
    Private mVisitor As DatabaseXmlVisitor
End Class
