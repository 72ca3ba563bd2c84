''' <summary>
''' Two event payload classes, each storing one constructor argument in a public field: a query or a
''' search term.
''' </summary>
Public Class DisplayProjectDblClickEvent
    Public query As Velvotro.Query

    Public Sub New(query As Velvotro.Query)
        Me.query = query
    End Sub
End Class

Public Class DisplaySearchEvent
    Public searchTerm As String

    Public Sub New(searchTerm As String)
        Me.searchTerm = searchTerm
    End Sub
End Class
