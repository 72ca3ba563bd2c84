''' <summary>
''' Contract for passing a Link's contents to a DocumentVisitor.
''' </summary>
Public Interface LinkIterator
    Sub Iterate(visitor As DocumentVisitor, link As [Link])
End Interface
