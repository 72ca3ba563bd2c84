' Contract that produces a new Stream from a given one.
Imports System.IO
Imports NodeLib

Public Interface ViewStreamTransformer

    Function Create(stream As Stream) As Stream
End Interface
