''' <summary>
''' Walks a document's chapter links in order and hands each top-level link to a new
''' DefaultLinkIterator, so the visitor sees every chapter subtree depth-first.
''' </summary>
Public Class DefaultDocumentIterator
    Implements DocumentIterator
    Public Sub Iterate(ByVal visitor As DocumentVisitor, _
                        ByVal document As Document) Implements DocumentIterator.Iterate
        Dim linkIterator As LinkIterator = New DefaultLinkIterator()
        Dim link As Link

        For Each link In document.Chapters
            linkIterator.Iterate(visitor, link)
        Next
    End Sub
End Class
