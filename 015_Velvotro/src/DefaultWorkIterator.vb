''' <summary>
''' Walks a work's chapter links in order and hands each one to a new DefaultLinkIterator, so the
''' visitor traverses every chapter subtree depth-first.
''' </summary>
Public Class DefaultWorkIterator
    Implements WorkIterator
    Public Sub Iterate(ByVal visitor As DocumentVisitor, _
                       ByVal work As Work) Implements WorkIterator.Iterate
        Dim linkIterator As LinkIterator = New DefaultLinkIterator()
        Dim link As Link
        For Each link In work.Chapters
            linkIterator.Iterate(visitor, link)
        Next
    End Sub
End Class
