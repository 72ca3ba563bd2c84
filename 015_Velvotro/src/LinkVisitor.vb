''' <summary>
''' Paired visit and leave callbacks for one Link at a time.
''' </summary>
Public Interface LinkVisitor
    Sub VisitLink([Link] As [Link])
    Sub LeaveLink()
End Interface
