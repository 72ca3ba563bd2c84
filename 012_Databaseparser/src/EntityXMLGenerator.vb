' Builds a bipsdocument XElement tree from document visitor callbacks. It keeps only the stamdata
' header, sections, paragraphs, plain text and descriptions; every other callback does nothing. A
' stack holds the open elements. Visit calls add a child to the top and push it, and the matching
' Leave calls pop it. The callbacks must therefore nest properly for Root to be readable at the
' end.
Imports AlvaLor
Imports System.Xml.Linq
Imports Privelia.Rtf

Public Class EntityXMLGenerator
    Implements Visitors.DocumentVisitor

    ''' <summary>
    ''' The top is the element that new children go into. The bottom is the bipsdocument root pushed
    ''' by the constructor.
    ''' </summary>
    Private mCurrentElement As Stack(Of XElement)
    Public ReadOnly Property Root() As XElement
        Get
            ' Exactly one element left means every pushed section, paragraph and description has
            ' been popped again.
            If mCurrentElement.Count <> 1 Then
                Throw New Exception("Invalid element fetched")
            End If
            Return mCurrentElement.Peek
        End Get
    End Property

    Public Sub New()
        mCurrentElement = New Stack(Of XElement)
        mCurrentElement.Push(<bipsdocument></bipsdocument>)
    End Sub

    Public Sub VisitStamdata(ByVal stamdataXml As System.Xml.XmlDocument) Implements Visitors.DocumentVisitor.VisitStamdata

    End Sub

    Public Sub LeaveStamdata() Implements Visitors.DocumentVisitor.LeaveStamdata

    End Sub

    Public Sub AddImage(ByVal pictureBuffer As Byte(), ByVal pictureProperties As Privelia.Rtf.RtfPictureProperties) Implements Visitors.DocumentVisitor.AddImage

    End Sub

    Public Sub AddLineBreak() Implements Visitors.DocumentVisitor.AddLineBreak

    End Sub

    Public Sub AddNonBreakingSpace() Implements Visitors.DocumentVisitor.AddNonBreakingSpace

    End Sub

    Public Sub AddPageBreak() Implements Visitors.DocumentVisitor.AddPageBreak

    End Sub

    ''' <summary>
    ''' Only the text is kept; all formatting arguments are ignored. Each fragment becomes its own
    ''' tekst element under the open paragraph, section or description.
    ''' </summary>
    Public Sub AddTextFragment(ByVal text As String, ByVal fontFamily As String, ByVal fontSize As Single, ByVal fontForeGround As String, ByVal fontBackground As String, ByVal bold As Boolean, ByVal italic As Boolean, ByVal underline As Privelia.Rtf.UnderlineType, ByVal subscript As Boolean, ByVal superscript As Boolean, ByVal strike As Boolean) Implements Visitors.DocumentVisitor.AddTextFragment
        Dim textData = <tekst><%= text %></tekst>
        mCurrentElement.Peek.Add(textData)
    End Sub

    Public Sub AddURI(ByVal text As String, ByVal href As String, ByVal fontFamily As String, ByVal fontSize As Single, ByVal fontForeGround As String, ByVal fontBackground As String, ByVal bold As Boolean, ByVal italic As Boolean, ByVal underline As Privelia.Rtf.UnderlineType, ByVal subscript As Boolean, ByVal superscript As Boolean, ByVal strike As Boolean) Implements Visitors.DocumentVisitor.AddURI

    End Sub

    ''' <summary>
    ''' Pops the afsnit pushed by VisitSection. This is correct only if any paragraphs and
    ''' descriptions opened inside it were left first.
    ''' </summary>
    Public Sub LeaveSection() Implements Visitors.DocumentVisitor.LeaveSection
        mCurrentElement.Pop()
    End Sub

    Public Sub LeaveCell() Implements Visitors.DocumentVisitor.LeaveCell

    End Sub

    Public Sub LeaveDocument() Implements Visitors.DocumentVisitor.LeaveDocument

    End Sub

    Public Sub LeaveList() Implements Visitors.DocumentVisitor.LeaveList

    End Sub

    Public Sub LeaveListItem() Implements Visitors.DocumentVisitor.LeaveListItem

    End Sub

    Public Sub LeavePrefaceSection() Implements Visitors.DocumentVisitor.LeavePrefaceSection

    End Sub

    Public Sub LeaveRow() Implements Visitors.DocumentVisitor.LeaveRow

    End Sub

    Public Sub LeaveTable() Implements Visitors.DocumentVisitor.LeaveTable

    End Sub

    Public Sub VisitSection(ByVal sectionName As String, ByVal headingLevel As Integer, ByVal revisionID As String, ByVal revisionDate As Date, ByVal buildingPart As Boolean) Implements Visitors.DocumentVisitor.VisitSection
        ' The section name becomes the overskrift attribute. The heading level, revision data and
        ' building-part flag are not stored.
        Dim newSection = <afsnit overskrift=<%= sectionName %>></afsnit>
        mCurrentElement.Peek().Add(newSection)
        mCurrentElement.Push(newSection)
    End Sub

    Public Sub VisitCell(ByVal cellWidthTwips As Integer?) Implements Visitors.DocumentVisitor.VisitCell

    End Sub

    Public Sub VisitDocument(ByVal docType As Visitors.DocumentType, ByVal title As String) Implements Visitors.DocumentVisitor.VisitDocument
        ' stamdata is added to the current element but not pushed, so later sections become its
        ' siblings, not its children. arbejde is always written empty.
        Dim stamData As XElement = New XElement("stamdata", Nothing)
        mCurrentElement.Peek().Add(stamData)
        stamData.Add(<doctype><%= AlvaLor.Converter.Convert(docType) %></doctype>)
        stamData.Add(<arbejde></arbejde>)
        stamData.Add(<beskrivelsestitel><%= title %></beskrivelsestitel>)
    End Sub

    Public Sub VisitList(ByVal type As Privelia.Rtf.ListType, ByVal startNumberingAt As Integer) Implements Visitors.DocumentVisitor.VisitList

    End Sub

    Public Sub VisitListItem() Implements Visitors.DocumentVisitor.VisitListItem

    End Sub

    Public Sub VisitParagraph(ByVal textIndent As Integer, ByVal marginLeft As Integer, ByVal alignment As Privelia.Rtf.Alignment) Implements Visitors.DocumentVisitor.VisitParagraph
        ' The paragraf is pushed so that the following AddTextFragment calls land inside it until
        ' LeaveParagraph.
        Dim newParagraph = <paragraf></paragraf>
        mCurrentElement.Peek.Add(newParagraph)
        mCurrentElement.Push(newParagraph)
    End Sub

    Public Sub LeaveParagraph() Implements Visitors.DocumentVisitor.LeaveParagraph
        mCurrentElement.Pop()
    End Sub

    Public Sub VisitRow() Implements Visitors.DocumentVisitor.VisitRow

    End Sub

    Public Sub VisitTable(ByVal verticalExport As Boolean, ByVal rows As Integer, ByVal columns As Integer) Implements Visitors.DocumentVisitor.VisitTable

    End Sub

    Public Sub LeaveDescription() Implements Visitors.DocumentTracker.LeaveDescription
        ' Pops the description element, then the beskrivelser collection only when VisitDescription
        ' pushed one for it.
        mCurrentElement.Pop()
        ' Example: with a fresh parent P, VisitDescription leaves the stack as P, beskrivelser,
        ' description. Popping the description exposes beskrivelser, so it is popped too and P is
        ' on top again.
        If mCurrentElement.Peek.Name = "beskrivelser" Then
            mCurrentElement.Pop()
        End If
    End Sub

    Public Sub VisitDescription(ByVal textType As String, ByVal strChapterName As String) Implements Visitors.DocumentTracker.VisitDescription
        ' textType is used as the element name, so it must be a valid XML name or creating the
        ' XElement throws. strChapterName is not used.
        Dim data = New XElement(textType)
        ' Descendants searches the whole subtree of the current top, not only its direct children.
        ' A beskrivelser anywhere below therefore suppresses a new one.
        If mCurrentElement.Peek.Descendants.Select(Function(beskrivelse) beskrivelse).Where( _
            Function(beskrivelse) beskrivelse.Name = "beskrivelser").Count = 0 Then
            Dim newCollection = <beskrivelser></beskrivelser>
            mCurrentElement.Peek.Add(newCollection)
            mCurrentElement.Push(newCollection)
        End If
        mCurrentElement.Peek.Add(data)
        ' Pushing the description makes later paragraphs and text go inside it until
        ' LeaveDescription.
        mCurrentElement.Push(data)
    End Sub

    Public Sub LeaveDescriptions() Implements Visitors.DocumentTracker.LeaveDescriptions

    End Sub

    Public Sub VisitDescriptions() Implements Visitors.DocumentTracker.VisitDescriptions
    End Sub

    Public Sub VisitPrefaceSection(ByVal strChapterName As String) Implements Visitors.DocumentTracker.VisitPrefaceSection

    End Sub
End Class
