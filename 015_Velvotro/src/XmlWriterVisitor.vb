' Builds an XML tree from a stream of visitor callbacks that walk a document, using one cursor
' field, currentXElt, to mark where new elements go. Each Visit call for a container appends an
' element and moves the cursor into it, and the matching Leave call moves it back to the parent,
' so these calls must come in balanced pairs. Leaf calls such as text, links, images and breaks
' append children without moving the cursor. VisitDocument must run first because it creates the
' root, and LeaveDocument prunes the tree and validates it against an XSD schema. Sections are
' placed by comparing their heading level with the cursor's depth, not by Leave calls.
Option Explicit On
Imports System.Xml.Linq
Imports System.Xml
Imports System.Text
Imports System.Linq
Imports System.IO
Imports System.Xml.Schema
Imports Privelia.Rtf

''' <summary>
''' Implements the document visitor by growing one XDocument, which the Document property exposes
''' once traversal has started.
''' </summary>
Public Class XmlWriterVisitor
    Implements Visitors.DocumentVisitor

#Region "Private variables"
    ''' <summary>
    ''' Cursor into the tree under construction; it stays Nothing until VisitDocument runs, and
    ''' every other member dereferences it.
    ''' </summary>
    Private currentXElt As XElement
#End Region

#Region "Public ctor"

    ''' <summary>
    ''' Writes the picture as one "billede" element whose data attribute holds the raw bytes as hex
    ''' text.
    ''' </summary>
    Public Sub AddImage(ByVal pictureBuffer As Byte(), ByVal pictureProperties As Privelia.Rtf.RtfPictureProperties) Implements Visitors.DocumentVisitor.AddImage
        Dim xe As XElement
        Dim hexValue As New StringBuilder

        ' Each byte becomes two uppercase hex digits, so the bytes 10 and 255 give "0AFF".
        For Each ch As Byte In pictureBuffer
            hexValue.Append(ch.ToString("X2"))
        Next

        xe = New XElement("billede")
        xe.Add(New XAttribute("data", hexValue.ToString()))
        Dim strScaleY As String = "100"
        ' The default of "100" survives only when the scale's text form is empty; otherwise the
        ' value is written as it is.
        If pictureProperties.ScaleY.ToString.Length > 0 Then
            strScaleY = pictureProperties.ScaleY.ToString
        End If
        xe.Add(New XAttribute("scaleheight", strScaleY))
        Dim strScaleX As String = "100"
        If pictureProperties.ScaleX.ToString.Length > 0 Then
            strScaleX = pictureProperties.ScaleX.ToString
        End If
        xe.Add(New XAttribute("scalewidth", strScaleX))

        ' Goal sizes are written unconverted, unlike paragraph and cell measures, which are
        ' divided by 20.
        xe.Add(New XAttribute("picwgoal", pictureProperties.GoalWidth.ToString))
        xe.Add(New XAttribute("pichgoal", pictureProperties.GoalHeight.ToString))
        currentXElt.Add(xe)
    End Sub

    Public Sub AddLineBreak() Implements Visitors.DocumentVisitor.AddLineBreak
        ' The break is wrapped in a "tekst" element so it sits among the text fragments of the
        ' current paragraph.
        Dim xe As New XElement("tekst")
        Dim xl As New XElement("nylinje")
        xe.Add(xl)
        currentXElt.Add(xe)
    End Sub

    Public Sub AddNonBreakingSpace() Implements Visitors.DocumentVisitor.AddNonBreakingSpace
        Dim xe As New XElement("tekst")
        Dim xl As New XElement("nobreakspace")
        xe.Add(xl)
        currentXElt.Add(xe)
    End Sub

    Public Sub AddPageBreak() Implements Visitors.DocumentVisitor.AddPageBreak
        ' The page break is added directly under the cursor; LeaveDocument later drops those that
        ' end up directly inside "liste" or "listepunkt".
        Dim xl As New XElement("nyside")
        currentXElt.Add(xl)
    End Sub

    Public Sub AddTextFragment(ByVal text As String, ByVal fontFamily As String, ByVal fontSize As Single, ByVal fontForeGround As String, ByVal fontBackground As String, ByVal bold As Boolean, ByVal italic As Boolean, ByVal underline As Privelia.Rtf.UnderlineType, ByVal subscript As Boolean, ByVal superscript As Boolean, ByVal strike As Boolean) Implements Visitors.DocumentVisitor.AddTextFragment
        ' Number formatting with a "." decimal separator keeps the font size independent of the
        ' current culture; the Object type makes the With block late-bound.
        Dim numberFormatInfo As Object = New System.Globalization.NumberFormatInfo
        With numberFormatInfo
            .NumberDecimalSeparator = "."
        End With
        Dim xe As New XElement("tekst")

        ' Trim is called without a null check, so fontFamily, fontBackground and fontForeGround
        ' must not be Nothing here.
        xe.Add(New XAttribute("fontfamily", fontFamily.Trim))
        ' The size is halved, so a fontSize of 23 is written as "11.5".
        xe.Add(New XAttribute("fontsize", (fontSize / 2).ToString(numberFormatInfo).Trim))
        xe.Add(New XAttribute("fontbackground", fontBackground.Trim))
        xe.Add(New XAttribute("fontforeground", fontForeGround.Trim))
        ' Boolean.ToString gives "True" or "False", which the lowercasing turns into "true" or
        ' "false" as written in the attributes.
        xe.Add(New XAttribute("bold", bold.ToString.Trim.ToLower))
        xe.Add(New XAttribute("italic", italic.ToString.Trim.ToLower))
        ' Only CONTINUOUS sets "underline" and only DOUBLE sets "doubleunderline"; any other
        ' underline type writes false to both.
        If underline = UnderlineType.CONTINUOUS Then
            xe.Add(New XAttribute("underline", True.ToString.Trim.ToLower))
        Else
            xe.Add(New XAttribute("underline", False.ToString.Trim.ToLower))
        End If
        If underline = UnderlineType.DOUBLE Then
            xe.Add(New XAttribute("doubleunderline", True.ToString.Trim.ToLower))
        Else
            xe.Add(New XAttribute("doubleunderline", False.ToString.Trim.ToLower))
        End If
        xe.Add(New XAttribute("superscript", superscript.ToString.Trim.ToLower))
        xe.Add(New XAttribute("subscript", subscript.ToString.Trim.ToLower))
        xe.Add(New XAttribute("strike", strike.ToString.Trim.ToLower))
        ' The text becomes the element's content after the attributes; LINQ to XML escapes markup
        ' characters on output.
        xe.SetValue(text)

        currentXElt.Add(xe)
    End Sub

    Public Sub AddURI(ByVal text As String, ByVal href As String, ByVal fontFamily As String, ByVal fontSize As Single, ByVal fontForeground As String, ByVal fontBackground As String, ByVal bold As Boolean, ByVal italic As Boolean, ByVal underline As Privelia.Rtf.UnderlineType, ByVal subscript As Boolean, ByVal superscript As Boolean, ByVal strike As Boolean) Implements Visitors.DocumentVisitor.AddURI
        Dim numberFormatInfo As Object = New System.Globalization.NumberFormatInfo
        With numberFormatInfo
            .NumberDecimalSeparator = "."
        End With
        Dim xe As New XElement("uri")

        ' href, fontFamily and fontBackground may be Nothing, in which case their attributes are
        ' omitted, but fontForeground is trimmed unconditionally and must be set.
        If href IsNot Nothing Then
            xe.Add(New XAttribute("ressource", href.Trim))
        End If
        If fontFamily IsNot Nothing Then
            xe.Add(New XAttribute("fontfamily", fontFamily.Trim))
        End If
        xe.Add(New XAttribute("fontsize", (fontSize / 2).ToString(numberFormatInfo).Trim))
        If fontBackground IsNot Nothing Then
            xe.Add(New XAttribute("fontbackground", fontBackground.Trim))
        End If
        xe.Add(New XAttribute("fontforeground", fontForeground.Trim))
        xe.Add(New XAttribute("bold", bold.ToString.Trim.ToLower))
        xe.Add(New XAttribute("italic", italic.ToString.Trim.ToLower))
        If underline = UnderlineType.CONTINUOUS Then
            xe.Add(New XAttribute("underline", True.ToString.Trim.ToLower))
        Else
            xe.Add(New XAttribute("underline", False.ToString.Trim.ToLower))
        End If
        If underline = UnderlineType.DOUBLE Then
            xe.Add(New XAttribute("doubleunderline", True.ToString.Trim.ToLower))
        Else
            xe.Add(New XAttribute("doubleunderline", False.ToString.Trim.ToLower))
        End If
        xe.Add(New XAttribute("superscript", superscript.ToString.Trim.ToLower))
        xe.Add(New XAttribute("subscript", subscript.ToString.Trim.ToLower))
        xe.Add(New XAttribute("strike", strike.ToString.Trim.ToLower))
        xe.SetValue(text)

        currentXElt.Add(xe)
    End Sub

    Public Sub LeaveCell() Implements Visitors.DocumentVisitor.LeaveCell
        ' Each Leave method pops the cursor one level, undoing the single step taken by its Visit
        ' counterpart.
        currentXElt = currentXElt.Parent
    End Sub

    Public Sub LeaveList() Implements Visitors.DocumentVisitor.LeaveList
        currentXElt = currentXElt.Parent
    End Sub

    Public Sub LeaveListItem() Implements Visitors.DocumentVisitor.LeaveListItem
        currentXElt = currentXElt.Parent
    End Sub

    Public Sub LeaveParagraph() Implements Visitors.DocumentVisitor.LeaveParagraph
        'Hack - if a list item, then only move "halfway" out, allowing multiple paragraphs to be added to the item
        'The XElement should have been created, so we remove it again (reusing the actions of the leave list item method)
        If currentXElt.Name.LocalName.Equals("listepunkt") = False Then
            currentXElt = currentXElt.Parent
        End If
    End Sub

    Public Sub LeaveRow() Implements Visitors.DocumentVisitor.LeaveRow
        currentXElt = currentXElt.Parent
    End Sub

    Public Sub LeaveTable() Implements Visitors.DocumentVisitor.LeaveTable
        currentXElt = currentXElt.Parent
    End Sub

    Public Sub VisitCell(ByVal cellWidthTwips As System.Nullable(Of Integer)) Implements Visitors.DocumentVisitor.VisitCell
        ' Twips to points, so 2880 becomes 144. A cell without a width gets 1000 twips, as in RtfWriter.
        Dim cellWidth As Integer = CInt((cellWidthTwips.GetValueOrDefault(1000) / 20)) 'Divide by 20 to get point
        Dim xRead As XElement
        xRead = New XElement("col")
        xRead.Add(New XAttribute("width", (cellWidth.ToString)))
        currentXElt.Add(xRead)
        ' The element just added is the last child, so casting LastNode moves the cursor into it;
        ' the same step closes every container Visit method.
        currentXElt = CType(currentXElt.LastNode, XElement)
    End Sub

    Public Sub VisitList(ByVal type As Privelia.Rtf.ListType, ByVal startNumberingAt As Integer) Implements Visitors.DocumentVisitor.VisitList
        Dim xRead As XElement
        Dim strListType As String = "b"
        xRead = New XElement("liste")
        ' Bullet maps to "b", LETTER to "a", and every other list type to "1", so the initial "b"
        ' is always overwritten.
        If type = ListType.Bullet Then
            strListType = "b"
        ElseIf type = ListType.LETTER Then
            strListType = "a"
        Else
            strListType = "1"
        End If
        xRead.Add(New XAttribute("type", strListType))
        xRead.Add(New XAttribute("start", startNumberingAt.ToString))
        currentXElt.Add(xRead)
        currentXElt = CType(currentXElt.LastNode, XElement)
    End Sub

    Public Sub VisitListItem() Implements Visitors.DocumentVisitor.VisitListItem
        Dim xe As XElement
        xe = New XElement("listepunkt")
        'Visit paragraph afterwards should find listepunkt as current element - hack hack
        currentXElt.Add(xe)
        currentXElt = CType(currentXElt.LastNode, XElement)
    End Sub

    Public Sub VisitParagraph(ByVal textIndent As Integer, ByVal marginLeft As Integer, ByVal alignment As Privelia.Rtf.Alignment) Implements Visitors.DocumentVisitor.VisitParagraph
        Dim strAlign As String
        If (alignment = Privelia.Rtf.Alignment.LEFT) Then
            strAlign = "left"
        ElseIf (alignment = Privelia.Rtf.Alignment.CENTER) Then
            strAlign = "center"
        ElseIf (alignment = Privelia.Rtf.Alignment.RIGHT) Then
            strAlign = "right"
        Else
            strAlign = "justify"
        End If

        ' Twips become points as in VisitCell, so an indent of 360 gives 18.
        Dim textIndentPoint As Integer = CInt((textIndent / 20))
        Dim marginLeftPoint As Integer = CInt((marginLeft / 20))
        Dim xe As XElement
        'current element will be listepunkt
        'In that case, reuse the listepunkt as the paragraph'
        If (currentXElt.Name.LocalName.Equals("listepunkt")) Then
            xe = currentXElt
        Else
            xe = New XElement("paragraf")
        End If
        ' SetAttributeValue replaces an existing attribute rather than adding a duplicate, which
        ' reusing "listepunkt" for several paragraphs relies on.
        xe.SetAttributeValue("textIndent", textIndentPoint.ToString)
        xe.SetAttributeValue("marginLeft", marginLeftPoint.ToString)
        xe.SetAttributeValue("align", strAlign)
        'If current element is listepunkt, no need to add as child...
        If (xe.Name.LocalName.Equals("paragraf")) Then
            currentXElt.Add(xe)
            currentXElt = CType(currentXElt.LastNode, XElement)
        End If
    End Sub

    Public Sub VisitRow() Implements Visitors.DocumentVisitor.VisitRow
        Dim xe As XElement
        xe = New XElement("row")
        currentXElt.Add(xe)
        currentXElt = CType(currentXElt.LastNode, XElement)
    End Sub

    Public Sub VisitTable(ByVal verticalExport As Boolean, ByVal rows As Integer, ByVal columns As Integer) Implements Visitors.DocumentVisitor.VisitTable
        Dim xe As XElement
        xe = New XElement("table")
        ' The column count is received but not written; only the row count and the vertical flag
        ' are recorded.
        xe.Add(New XAttribute("vertikaleksport", verticalExport.ToString.ToLower))
        xe.Add(New XAttribute("rowcount", rows.ToString))
        currentXElt.Add(xe)
        currentXElt = CType(currentXElt.LastNode, XElement)
    End Sub

    Public Sub LeaveDescription() Implements Visitors.DocumentVisitor.LeaveDescription
        currentXElt = currentXElt.Parent
    End Sub

    Public Sub LeaveDocument() Implements Visitors.DocumentVisitor.LeaveDocument
        'Remove empty paragraphs
        Dim lstEmpty As List(Of XElement) = (From par In currentXElt.Document.Descendants.Elements("paragraf") Where par.NodesAfterSelf.Count = 0 AndAlso par.Descendants.Count = 0 Select par).ToList()
        For Each par As XElement In lstEmpty
            par.Remove()
        Next

        'Remove page breaks in list items
        Dim lstNewPage As List(Of XElement) = (From nyside In currentXElt.Document.Descendants.Elements("nyside") Where nyside.Parent.Name = "liste" OrElse nyside.Parent.Name = "listepunkt" Select nyside).ToList()
        For Each nySide As XElement In lstNewPage
            nySide.Remove()
        Next

        'Validate
        Dim schemaSet As XmlSchemaSet = New XmlSchemaSet
        Using schemaReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(Desktop.DefaultInstance.Settings.XSDPath)
            schemaSet.Add("", schemaReader)
        End Using
        ' With no handler passed, the first schema error is thrown as an
        ' XmlSchemaValidationException instead of being collected.
        currentXElt.Document.Validate(schemaSet, Nothing)
    End Sub

    Public Sub LeavePrefaceSection() Implements Visitors.DocumentVisitor.LeavePrefaceSection
        currentXElt = currentXElt.Parent
    End Sub

    Public Sub LeaveSection() Implements Visitors.DocumentVisitor.LeaveSection
        'deprecated - no need for backtracking as there are no nested sections
    End Sub

    Public Sub LeaveStamdata() Implements Visitors.DocumentVisitor.LeaveStamdata
        currentXElt = currentXElt.Parent
    End Sub

    Public Sub LeaveDescriptions() Implements Visitors.DocumentVisitor.LeaveDescriptions
        currentXElt = currentXElt.Parent
    End Sub

    Public Sub VisitDescriptions() Implements Visitors.DocumentVisitor.VisitDescriptions
        Dim xe As XElement = New XElement("beskrivelser")
        currentXElt.Add(xe)
        currentXElt = CType(currentXElt.LastNode, XElement)
    End Sub

    Public Sub VisitDescription(ByVal descriptionType As String, ByVal strChapterName As String) Implements Visitors.DocumentVisitor.VisitDescription
        Dim xe As XElement
        ' descriptionType is used directly as the element name, so it must be a valid XML name or
        ' XElement throws.
        xe = New XElement(descriptionType)
        currentXElt.Add(xe)
        currentXElt = CType(currentXElt.LastNode, XElement)
    End Sub

    'Meant for a completely new document, i.e. starting with a selected treenode...
    Public Sub VisitDocument(ByVal docType As Visitors.DocumentType, ByVal title As String) Implements Visitors.DocumentVisitor.VisitDocument
        ' Starts a fresh tree whose root is "bipsdocument"; any tree built before is dropped from
        ' the cursor.
        Dim doc As XDocument = XDocument.Parse("<?xml version=""1.0""?><bipsdocument/>", LoadOptions.PreserveWhitespace)
        ' The XML declaration is not a node in LINQ to XML, so FirstNode is the root element.
        currentXElt = CType(doc.FirstNode, XElement)
    End Sub

    Public Sub VisitPrefaceSection(ByVal strChapterName As String) Implements Visitors.DocumentVisitor.VisitPrefaceSection
        ' The lowercased chapter name becomes the element name, and the original spelling is kept
        ' in the "overskrift" attribute.
        Dim xe As XElement = New XElement(strChapterName.ToLower)
        xe.Add(New XAttribute("overskrift", strChapterName))
        currentXElt.Add(xe)
        currentXElt = CType(currentXElt.LastNode, XElement)
    End Sub

    'Computes the heading level from the DOM
    Private Function ComputeHeadingLevel() As Integer
        Dim headingLevel As Integer = 1
        Dim xEt As Object = currentXElt
        While xEt.Parent IsNot Nothing
            headingLevel += 1
            xEt = xEt.Parent
        End While
        Return headingLevel
    End Function

    'From the current XElement, go back as many times as nessecary
    'before adding a new element
    Private Sub SetHeadingLevel(ByVal headingLevel As Integer)
        ' Only climbs, never descends: with the cursor two sections deep (depth 3), a level-1
        ' section pops twice to the root, while a level deeper than the cursor just nests under
        ' it.
        While ComputeHeadingLevel() > headingLevel AndAlso currentXElt.Parent IsNot Nothing
            currentXElt = currentXElt.Parent
        End While
    End Sub

    Public Sub VisitSection(ByVal sectionName As String, ByVal headingLevel As Integer, ByVal revisionID As String, ByVal revisionDate As Date, ByVal buildingPart As Boolean) Implements Visitors.DocumentVisitor.VisitSection
        SetHeadingLevel(headingLevel)
        Dim revisionDateString As String = ""
        Dim xe As XElement = New XElement("afsnit")
        xe.Add(New XAttribute("overskrift", sectionName))
        ' A revision number read from an unset property arrives as Nothing and is written empty.
        xe.Add(New XAttribute("revisionsid", If(revisionID, "")))
        ' Nothing for a Date is its default value, so an unset date leaves the attribute empty.
        If revisionDate <> Nothing Then
            revisionDateString = revisionDate.ToString("yyyy-MM-dd")
        End If
        xe.Add(New XAttribute("revisionsdato", revisionDateString))
        xe.Add(New XAttribute("bygningsdel", IIf(buildingPart, "true", "false")))
        currentXElt.Add(xe)
        currentXElt = CType(currentXElt.LastNode, XElement)
    End Sub

    Public Sub VisitStamdata(ByVal stamdataXml As XmlDocument) Implements Visitors.DocumentVisitor.VisitStamdata
        Dim xDoc As XDocument = XDocument.Parse(stamdataXml.OuterXml, LoadOptions.PreserveWhitespace)
        ' The stamdata document's first node must be its root element, since a leading comment or
        ' processing instruction would make the cast fail.
        Dim stamdata As XElement = CType(xDoc.FirstNode, XElement)
        currentXElt.Add(stamdata)
        currentXElt = CType(currentXElt.LastNode, XElement)
    End Sub

    Public Sub InsertAutoText(ByVal autoTextXml As XDocument)
        ' The cursor must have a "beskrivelser" child or this throws; if that child lacks the
        ' chapter-text element, the auto text is silently not inserted.
        If currentXElt.Element("beskrivelser") IsNot Nothing Then
            If currentXElt.Element("beskrivelser").Element(ZennoLio.ExportConstants.ColTagFromPropKey("PROP_CHAPTERTEXT")) IsNot Nothing Then
                ' Only the first node of autoTextXml is inserted, so the auto text must be a
                ' single top-level element.
                currentXElt.Element("beskrivelser").Element(ZennoLio.ExportConstants.ColTagFromPropKey("PROP_CHAPTERTEXT")).Add(autoTextXml.FirstNode)
            End If
        Else
            Throw New Exception("Forventede et afsnit!")
        End If

    End Sub

    Public ReadOnly Property Document() As XDocument
        Get
            ' Reads the owning document through the cursor, so this works only after VisitDocument
            ' and at any cursor position within the tree.
            Return currentXElt.Document()
        End Get
    End Property

    ''' <summary>
    ''' Leaves the cursor Nothing; VisitDocument must be the first callback made.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

End Class
