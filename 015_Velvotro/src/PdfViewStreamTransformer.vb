' Turns an XML stream into the stream returned by an AlvaLor.PdfXmlParser, using options fixed
' when the transformer is built. The constructor stores a layout template file name and five
' flags. Create builds a fresh parser from them on every call, loads the input into an XmlDocument
' and hands it to the parser.
Imports AlvaLor
Imports System.Xml
Imports System.IO
Public Class PdfViewStreamTransformer
    Implements ViewStreamTransformer

#Region " Private and public vars and constants "
    Private layoutTemplateFileName As String
    Private chapterizedPageNumbering As Boolean
    Private useHighlightComments As Boolean
    Private skipUnNumberedHeadings As Boolean
    Private excludeEmptySubchapters As Boolean
    Private excludeEmptyBuildingparts As Boolean
#End Region

#Region " Public functions and properties "
    Overloads Function Create(ByVal stream As Stream) As Stream Implements ViewStreamTransformer.Create

        ' The stored page-numbering flag is passed negated, so a True here reaches the parser as
        ' False; the other four flags pass through unchanged.
        Dim pdfXmlParser As New AlvaLor.PdfXmlParser( _
         layoutTemplateFileName, _
         Not chapterizedPageNumbering, _
         useHighlightComments, _
         skipUnNumberedHeadings, _
         excludeEmptySubchapters, _
         excludeEmptyBuildingparts _
        )
        Dim xmlTextDocument As New XmlDocument
        ' Whitespace is kept so the parser sees text nodes exactly as they appear in the input.
        xmlTextDocument.PreserveWhitespace = True
        xmlTextDocument.Load(stream)

        Return pdfXmlParser.Parse(xmlTextDocument, "")

    End Function
#End Region

#Region " Constructors "
    Public Sub New( _
     ByVal layoutTemplateFileName As String, _
     ByVal chapterizedPageNumbering As Boolean, _
     ByVal useHighlightComments As Boolean, _
     ByVal skipUnNumberedHeadings As Boolean, _
     ByVal excludeEmptySubchapters As Boolean, _
     ByVal excludeEmptyBuildingparts As Boolean _
    )

        MyBase.New()

        Me.layoutTemplateFileName = layoutTemplateFileName
        Me.chapterizedPageNumbering = chapterizedPageNumbering
        Me.useHighlightComments = useHighlightComments
        Me.skipUnNumberedHeadings = skipUnNumberedHeadings
        Me.excludeEmptySubchapters = excludeEmptySubchapters
        Me.excludeEmptyBuildingparts = excludeEmptyBuildingparts

    End Sub
#End Region

End Class
