' Document contract: chapter links, plus chapter import and export by file name.
Imports NodeLib

Public Interface _Document
    ReadOnly Property Chapters As Links
    Function ExportChapters(ByVal strFilename As String) As Boolean
    Function ImportChapters(ByVal strFilename As String) As Boolean
End Interface
