''' <summary>
''' Contract for handing an EnprepriseNode's contents to an EntrepriseVisitor through Iterate.
''' </summary>
Public Interface EntrepriseIterator

    Sub Iterate(visitor As EntrepriseVisitor, entrepriseNode As EnprepriseNode)

End Interface
