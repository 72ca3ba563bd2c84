' Passes a view stream through unchanged, returning the same stream object it received.
Imports System.IO
Imports System.Xml.Xsl

Public Class XmlViewStreamTransformer
    Implements ViewStreamTransformer
    Public Function Create(ByVal stream As System.IO.Stream) As System.IO.Stream Implements ViewStreamTransformer.Create
        Return stream
    End Function

End Class
