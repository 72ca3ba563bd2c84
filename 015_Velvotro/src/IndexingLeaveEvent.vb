''' <summary>
''' Carries no data or members; only its type conveys anything.
''' </summary>
Public Class IndexingLeaveEvent
End Class
