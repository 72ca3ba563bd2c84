''' <summary>
''' Turns an XML input stream into a paged output stream by handing it to a DocxXMLParser. The
''' constructor only stores seven layout and filtering options, and Create builds a fresh parser
''' from them on each call, so one transformer can process several streams with the same settings.
''' Create loads the whole stream into an XmlDocument with whitespace preservation off, which drops
''' insignificant whitespace, so input that is not well-formed XML throws from Load before any
''' parsing. The parser is cast to AlvaLor.AlvaLor, and the stream that Parse returns for an empty
''' second argument is passed back unchanged.
''' </summary>
Public Class DocxViewStreamTransformer
    Implements ViewStreamTransformer
    Dim layoutTemplateFileName As String
    Dim chapterizedPageNumbering As Boolean
    Dim useHighlightComments As Boolean

    Dim skipUnNumberedHeadings As Boolean
    Dim excludeEmptySubchapters As Boolean
    Dim excludeEmptyBuildingparts As Boolean
    Dim mTortalinParadigme As Boolean
    Public Function Create(ByVal stream As System.IO.Stream) As System.IO.Stream Implements ViewStreamTransformer.Create


        Dim dialogManager As AlvaLor.DocxXMLParser
        Dim Msg As String

        Msg = "Trying to create parser"
        WriteLog(Msg, False)
        dialogManager = New AlvaLor.DocxXMLParser(chapterizedPageNumbering, layoutTemplateFileName, useHighlightComments, skipUnNumberedHeadings, mTortalinParadigme, excludeEmptySubchapters, excludeEmptyBuildingparts)
        Msg = "Created Docx parser"
        WriteLog(Msg, False)

        Dim fs As New System.Xml.XmlDocument
        fs.PreserveWhitespace = False
        fs.Load(stream)
        Msg = "Trying to parse"
        WriteLog(Msg, False)
        Dim pagedStream As System.IO.Stream = CType(dialogManager, AlvaLor.AlvaLor).Parse(fs, "")
        Return pagedStream


    End Function

    Public Sub New(ByVal chapterizedPageNumbering As Boolean, ByVal layoutTemplateFileName As String, ByVal useHighlightComments As Boolean, ByVal skipUnNumberedHeadings As Boolean, ByVal mTortalinParadigme As Boolean, ByVal excludeEmptySubchapters As Boolean, ByVal excludeEmptyBuildingparts As Boolean)
        Me.layoutTemplateFileName = layoutTemplateFileName
        Me.chapterizedPageNumbering = chapterizedPageNumbering
        Me.useHighlightComments = useHighlightComments
        Me.skipUnNumberedHeadings = skipUnNumberedHeadings
        Me.excludeEmptySubchapters = excludeEmptySubchapters
        Me.excludeEmptyBuildingparts = excludeEmptyBuildingparts
        Me.mTortalinParadigme = mTortalinParadigme
    End Sub

End Class
