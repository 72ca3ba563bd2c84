' Imports an XML file into a project node while showing progress, and supplies a character
' converter read from a special-characters file. Parse shows the form, builds a parser for the
' node, loads the file and passes it to the parser with the XSD path from the desktop settings.
' The parser's progress events move the bar and label, and the form closes once parsing returns.
Imports System.Windows.Forms
Imports NodeLib
Imports Velvotro
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports AlvaLor

Public Class frmImport

    Private WithEvents parser As AlvaLor.VelvotroXmlParser
    Private iPercent As Integer = 0

    Private Sub Progress(ByVal sender As Object, ByVal e As AlvaLor.ProgressEventArgs) Handles parser.ProgressEvent
        ProgressBar1.Value = e.progressPercent
        LabelProgress.Text = e.tagName
        ' Refresh repaints at once, since messages are not pumped while Parse runs.
        ProgressBar1.Refresh()
        LabelProgress.Refresh()
    End Sub

    Public Sub Parse(ByVal fileName As String, ByVal node As INode)
        Show()
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 100
        parser = New AlvaLor.VelvotroXmlParser(CType(node, Velvotro.Project), False, False, Nothing)
        Dim Openxmldoc As New XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities.
        Openxmldoc.XmlResolver = Nothing
        ' ReadWrite sharing lets the file open even while another process has it open for writing.
        Using reader = New System.IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Openxmldoc.Load(reader)
        End Using
        CType(parser, AlvaLor.AlvaLor).Parse(Openxmldoc, Desktop.DefaultInstance.Settings.XSDPath)
        Close()
    End Sub
End Class

Public Class converter
    Implements AlvaLor.CharacterConverter

    Private mConverterMap As New Dictionary(Of String, String)

    Public Sub New()
        Dim fileName As String = My.Application.Info.DirectoryPath & "\specialcharacters\SpecialCharacters2.xml"

        Dim doc = XDocument.Load(fileName)

        Dim elements = From el In doc.Root.XPathSelectElements("//charreplace") Select [from] = el.@from, [to] = el.@to
        For Each pair In elements
            ' The first entry for a character wins, and &nbsp; is skipped so non-breaking spaces
            ' stay as characters.
            If Not mConverterMap.ContainsKey(pair.to) AndAlso pair.from <> "&nbsp;" Then
                ' The map is keyed by the replacement text, so Convert turns a replacement back
                ' into its source form.
                mConverterMap.Add(pair.to, pair.from)
            End If
        Next
    End Sub

    Public Function Convert(ByVal text As String) As String Implements AlvaLor.CharacterConverter.Convert
        If mConverterMap.ContainsKey(text) Then
            Return mConverterMap(text)
        Else
            ' Text with no map entry is returned unchanged.
            Return text
        End If
    End Function


End Class
