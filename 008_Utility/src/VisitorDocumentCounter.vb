Imports System.Collections
Imports System.Collections.Generic
Imports AlvaLor
Imports System.Web.UI

Public Class VisitorDocumentCounter
    Implements Visitors.DocumentVisitor

    ''' <summary>
    ''' The wrapped visitor gets only the calls this class forwards, and here that is VisitSection
    ''' alone.
    ''' </summary>
    Public Sub New(ByVal visitor As Visitors.DocumentVisitor)
        mVisitor = visitor
    End Sub

    Public Function Count() As Integer
        ' Returns the number of distinct method names seen, not total calls: three VisitSection
        ' calls give 1 here but 3 from Count("VisitSection").
        Return mCounter.Count
    End Function

    Public Function Count(ByVal method As String) As Integer
        ' Throws KeyNotFoundException for any name not yet reported, and that covers every method
        ' other than VisitSection.
        Return mCounter(method)
    End Function

    Private Sub Report()
        ' Frame 1 is the caller, so the tally key is the calling method's name; called from
        ' VisitSection it is "VisitSection".
        Dim stack As New System.Diagnostics.StackTrace()
        If Not mCounter.ContainsKey(stack.GetFrame(1).GetMethod().Name) Then
            mCounter.Add((stack.GetFrame(1).GetMethod().Name), 0)
        End If
        mCounter((stack.GetFrame(1).GetMethod().Name)) = mCounter((stack.GetFrame(1).GetMethod().Name)) + 1
    End Sub

    ''' <summary>
    ''' The image bytes and properties are dropped: nothing is tallied or forwarded.
    ''' </summary>
    Public Sub AddImage(ByVal pictureBuffer() As Byte, ByVal pictureProperties As Privelia.Rtf.RtfPictureProperties) Implements Visitors.DocumentVisitor.AddImage
    End Sub

    ''' <summary>
    ''' Ignores the XML document; the call is neither tallied nor passed on.
    ''' </summary>
    Public Sub VisitStamdata(ByVal stamdataXml As System.Xml.XmlDocument) Implements Visitors.DocumentVisitor.VisitStamdata
    End Sub

    Public Sub LeaveStamdata() Implements Visitors.DocumentVisitor.LeaveStamdata
    End Sub

    Public Sub AddLineBreak() Implements Visitors.DocumentVisitor.AddLineBreak
    End Sub

    Public Sub AddNonBreakingSpace() Implements Visitors.DocumentVisitor.AddNonBreakingSpace
    End Sub

    Public Sub AddPageBreak() Implements Visitors.DocumentVisitor.AddPageBreak
    End Sub

    ''' <summary>
    ''' All text and formatting arguments are discarded, so no text reaches the wrapped visitor.
    ''' </summary>
    Public Sub AddTextFragment(ByVal text As String, ByVal fontFamily As String, ByVal fontSize As Single, ByVal fontForeGround As String, ByVal fontBackground As String, ByVal bold As Boolean, ByVal italic As Boolean, ByVal underline As Privelia.Rtf.UnderlineType, ByVal subscript As Boolean, ByVal superscript As Boolean, ByVal strike As Boolean) Implements Visitors.DocumentVisitor.AddTextFragment
    End Sub

    ''' <summary>
    ''' As with AddTextFragment, the link text, href and formatting are discarded.
    ''' </summary>
    Public Sub AddURI(ByVal text As String, ByVal href As String, ByVal fontFamily As String, ByVal fontSize As Single, ByVal fontForeGround As String, ByVal fontBackground As String, ByVal bold As Boolean, ByVal italic As Boolean, ByVal underline As Privelia.Rtf.UnderlineType, ByVal subscript As Boolean, ByVal superscript As Boolean, ByVal strike As Boolean) Implements Visitors.DocumentVisitor.AddURI
    End Sub

    Public Sub LeaveCell() Implements Visitors.DocumentVisitor.LeaveCell
    End Sub

    ''' <summary>
    ''' Ending the document is not forwarded, so the wrapped visitor receives no closing call.
    ''' </summary>
    Public Sub LeaveDocument() Implements Visitors.DocumentVisitor.LeaveDocument
    End Sub

    Public Sub LeaveList() Implements Visitors.DocumentVisitor.LeaveList
    End Sub

    Public Sub LeaveListItem() Implements Visitors.DocumentVisitor.LeaveListItem
    End Sub

    Public Sub LeaveParagraph() Implements Visitors.DocumentVisitor.LeaveParagraph
    End Sub

    Public Sub LeavePrefaceSection() Implements Visitors.DocumentVisitor.LeavePrefaceSection
    End Sub

    Public Sub LeaveRow() Implements Visitors.DocumentVisitor.LeaveRow
    End Sub

    ''' <summary>
    ''' LeaveSection is not forwarded, so the wrapped visitor gets VisitSection calls with no
    ''' matching LeaveSection.
    ''' </summary>
    Public Sub LeaveSection() Implements Visitors.DocumentVisitor.LeaveSection
    End Sub

    Public Sub LeaveTable() Implements Visitors.DocumentVisitor.LeaveTable
    End Sub

    Public Sub LeaveDescription() Implements Visitors.DocumentVisitor.LeaveDescription
    End Sub

    ''' <summary>
    ''' A Nothing cell width is accepted, since the value is never read.
    ''' </summary>
    Public Sub VisitCell(ByVal cellWidthTwips As System.Nullable(Of Integer)) Implements Visitors.DocumentVisitor.VisitCell
    End Sub

    ''' <summary>
    ''' Starting a document is not forwarded either, so the first call the wrapped visitor sees is a
    ''' VisitSection.
    ''' </summary>
    Public Sub VisitDocument(ByVal docType As Visitors.DocumentType, ByVal title As String) Implements Visitors.DocumentVisitor.VisitDocument
    End Sub

    Public Sub VisitList(ByVal type As Privelia.Rtf.ListType, ByVal startNumberingAt As Integer) Implements Visitors.DocumentVisitor.VisitList
    End Sub

    Public Sub VisitListItem() Implements Visitors.DocumentVisitor.VisitListItem
    End Sub

    ''' <summary>
    ''' Paragraph indent, margin and alignment are ignored here.
    ''' </summary>
    Public Sub VisitParagraph(ByVal textIndent As Integer, ByVal marginLeft As Integer, ByVal alignment As Privelia.Rtf.Alignment) Implements Visitors.DocumentVisitor.VisitParagraph
    End Sub

    Public Sub VisitPrefaceSection(ByVal strChapterName As String) Implements Visitors.DocumentVisitor.VisitPrefaceSection
    End Sub

    Public Sub VisitRow() Implements Visitors.DocumentVisitor.VisitRow
    End Sub

    Public Sub VisitSection(ByVal sectionName As String, ByVal headingLevel As Integer, ByVal revisionID As String, ByVal revisionDate As Date, ByVal buildingPart As Boolean) Implements Visitors.DocumentVisitor.VisitSection
        ' The only method that tallies and forwards, passing every argument unchanged to the
        ' wrapped visitor.
        Me.Report()
        mVisitor.VisitSection(sectionName, headingLevel, revisionID, revisionDate, buildingPart)
    End Sub

    ''' <summary>
    ''' Table orientation and dimensions are ignored, and nothing is tallied.
    ''' </summary>
    Public Sub VisitTable(ByVal verticalExport As Boolean, ByVal rows As Integer, ByVal columns As Integer) Implements Visitors.DocumentVisitor.VisitTable
    End Sub

    Public Sub VisitDescription(ByVal descriptionType As String, ByVal strChapterName As String) Implements Visitors.DocumentVisitor.VisitDescription
    End Sub

    Public Sub LeaveDescriptions() Implements Visitors.DocumentVisitor.LeaveDescriptions
    End Sub

    Public Sub VisitDescriptions() Implements Visitors.DocumentVisitor.VisitDescriptions
    End Sub

    ''' <summary>
    ''' Tallies keyed by method name; only "VisitSection" can ever appear.
    ''' </summary>
    Private mCounter As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Set only by the constructor.
    ''' </summary>
    Private mVisitor As Visitors.DocumentVisitor
End Class
