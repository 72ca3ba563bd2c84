Imports System.IO
Imports System.Xml
Imports NodeLib

''' <summary>
''' The print and export job of one entity. Start walks the entity through its PrintEntity into an
''' XmlWriterVisitor, then hands the XML to the ViewStreamTransformer of the chosen driver (LDPDF,
''' LDDOCX or LDXML) and writes the result to the given file.
''' </summary>
Public Class EntityDocument

    ''' <summary>
    ''' Start raises this at level 1 with 0 percent before the entity is printed and with 100
    ''' percent after the file is written. Other code raises it through x_Progress.
    ''' </summary>
    Public Event Progress(ByVal dwLevel As Integer, ByVal strText As String, ByVal iPercent As Short)
    ''' <summary>
    ''' x_NewChapter raises this after it has updated the chapter number and cleared the sub-chapter
    ''' counter, so handlers already see the new CurrentChapterNumber.
    ''' </summary>
    Public Event Newchapter(ByVal refLink As Link)
    ''' <summary>
    ''' When any step of Start throws, Start raises this with an error message built from the
    ''' exception's text and the target file name.
    ''' </summary>
    Public Event SendMessage(ByVal refMsg As SystemMessage)

    Private mReflection As Utility.Reflection
    Private mEventManager As EventManager
    Private mDesktop As Desktop
    Private mEntity As IEntity
    ''' <summary>
    ''' The driver key selects the transformer, the templates, the file filter and the extension. In
    ''' each of those Select blocks, any value other than "LDPDF" or "LDDOCX" takes the XML branch.
    ''' </summary>
    Private mDriver As String = "LDPDF"
    ''' <summary>
    ''' The visitor exists only while Start runs. Every writing method dereferences it, so those
    ''' methods work only when PrintEntity calls back into this object from inside Start.
    ''' </summary>
    Private mVisitor As XmlWriterVisitor
    Private mIncludeTexts As New List(Of String)
    Private mCurrentChapter As Link
    ''' <summary>
    ''' "x" stands for a chapter whose name starts with no number. Start resets it to this value,
    ''' and so does x_NewChapter.
    ''' </summary>
    Private mCurrentChapterNumber As String = "x"
    Private mSubChapterCounter As Integer

    Public CurrentHeadingLevel As Integer
    Public Cancelled As Boolean
    Public FinishedChaptersOnly As Boolean
    Public RevisionId As String
    Public ChapterizedPageNumbering As Boolean
    Public SkipUnNumberedHeadings As Boolean
    Public ExcludeEmptySubChapters As Boolean
    Public ExcludeEmptyBuildingparts As Boolean
    Public UseHighlightComment As Boolean
    ''' <summary>
    ''' Only the DOCX transformer receives this flag; the PDF and XML transformers never see it.
    ''' </summary>
    Public TortalinParadigme As Boolean
    Public IncludeSecondWork As Boolean

    Public Sub New(ByVal reflection As Utility.Reflection, ByVal refEventManager As EventManager)
        mReflection = reflection
        mEventManager = refEventManager
    End Sub

    ''' <summary>
    ''' If this is never called, the Settings property falls back to Desktop.DefaultInstance on its
    ''' first read.
    ''' </summary>
    Friend Sub x_Init(ByVal refDesktop As Desktop)
        mDesktop = refDesktop
    End Sub

#Region "Job settings"

    Public Property Entity() As IEntity
        Get
            Return mEntity
        End Get
        Set(ByVal Value As IEntity)
            mEntity = Value
        End Set
    End Property

    ''' <summary>The entity type key of the entity, e.g. "ET_BUILDINGPART".</summary>
    Public Function EntityType() As String
        ' Returns an empty string when no entity is set, so it can be called before Entity is
        ' assigned.
        If mEntity Is Nothing Then Return ""
        Return mEntity.EntityType.Key
    End Function

    Public Property Driver() As String
        Get
            Return mDriver
        End Get
        Set(ByVal Value As String)
            mDriver = Value
        End Set
    End Property

    ''' <summary>The read descriptions (text type names) whose texts go into the document.</summary>
    Public ReadOnly Property IncludeTexts() As List(Of String)
        Get
            Return mIncludeTexts
        End Get
    End Property

    Public ReadOnly Property FirstColumnText() As String
        Get
            ' Takes the first entry of IncludeTexts, or "" when the list is empty.
            ' SecondColumnText does the same with the second entry and needs at least two entries.
            If mIncludeTexts.Count > 0 Then Return mIncludeTexts(0)
            Return ""
        End Get
    End Property

    Public ReadOnly Property SecondColumnText() As String
        Get
            If mIncludeTexts.Count > 1 Then Return mIncludeTexts(1)
            Return ""
        End Get
    End Property

    ''' <summary>Auto text of a description type is printed with the chapter that names it.</summary>
    Default Public ReadOnly Property Item(ByVal refDescType As RegistryNode) As Boolean
        Get
            ' Returns True for any non-null description type. This job's own settings play no
            ' part.
            Return Not refDescType Is Nothing
        End Get
    End Property

    Public ReadOnly Property AvailableDrivers() As Nodes
        Get
            ' Builds a new collection on every read. The keys are exactly the values that mDriver
            ' is compared against.
            Dim nds As New Nodes
            AddNode(nds, "LDPDF", "PDF")
            AddNode(nds, "LDDOCX", "MSWORD")
            AddNode(nds, "LDXML", "XML")
            Return nds
        End Get
    End Property

    Private Shared Sub AddNode(ByVal nds As Nodes, ByVal strKey As String, ByVal strName As String)
        Dim n As New Node
        n.Init(strKey, strName)
        nds.Add(n)
    End Sub

    ''' <summary>The template files of the driver in the template folder; none for XML.</summary>
    Public ReadOnly Property AvailableTemplates() As Nodes
        Get
            ' The PDF and DOCX drivers each read their own template kind from Settings. Every
            ' other driver gets an empty list.
            Select Case mDriver
                Case "LDPDF"
                    Return Settings.GetTemplates("pdft")
                Case "LDDOCX"
                    Return Settings.GetTemplates("docxt")
                Case Else
                    Return New Nodes
            End Select
        End Get
    End Property

    Public ReadOnly Property FileFilter() As String
        Get
            Select Case mDriver
                Case "LDPDF"
                    Return "PDF-dokument (*.pdf)|*.pdf"
                Case "LDDOCX"
                    Return "Word-dokument (*.docx)|*.docx"
                Case Else
                    Return "XML-dokument (*.xml)|*.xml"
            End Select
        End Get
    End Property

    Public Function GetFileExtension() As String
        Select Case mDriver
            Case "LDPDF"
                Return ".pdf"
            Case "LDDOCX"
                Return ".docx"
            Case Else
                Return ".xml"
        End Select
    End Function

    Public ReadOnly Property IsTortalin() As Boolean
        Get
            Return TypeOf mEntity Is TortalinDescription
        End Get
    End Property

    Public ReadOnly Property IsDocument() As Boolean
        Get
            Return TypeOf mEntity Is Document
        End Get
    End Property

    Public ReadOnly Property IsProject() As Boolean
        Get
            Return TypeOf mEntity Is Project
        End Get
    End Property

    Public ReadOnly Property IsWork() As Boolean
        Get
            Return TypeOf mEntity Is Work
        End Get
    End Property

    Public ReadOnly Property IsBuildingPart() As Boolean
        Get
            Return TypeOf mEntity Is BuildingPart
        End Get
    End Property

    Private ReadOnly Property Settings() As Settings
        Get
            ' The fallback is stored in mDesktop, so later reads, and x_Init if it is never
            ' called, keep using the default instance.
            If mDesktop Is Nothing Then mDesktop = Desktop.DefaultInstance
            Return mDesktop.Settings
        End Get
    End Property

#End Region

#Region "The job"

    ''' <summary>
    ''' Exports the entity to strFileName (its extension set to the driver's) with the template
    ''' strTemplate. Errors are reported through SendMessage; returns True when the file was written.
    ''' </summary>
    Public Function Start(ByVal strFileName As String, ByVal strTemplate As String, Optional ByVal dwCopies As Integer = 1, Optional ByVal dwPrintOptions As Integer = 0) As Boolean
        ' The check ignores case, so "report.PDF" stays as it is under LDPDF, while "report.txt"
        ' becomes "report.pdf". Under LDXML, "a.pdf" becomes "a.xml".
        If Not strFileName.EndsWith(GetFileExtension, StringComparison.OrdinalIgnoreCase) Then
            strFileName = Path.ChangeExtension(strFileName, GetFileExtension)
        End If
        Try
            ' The chapter state is reset so that a second Start on the same object numbers its
            ' chapters from scratch.
            CurrentHeadingLevel = 1
            mCurrentChapter = Nothing
            mCurrentChapterNumber = "x"
            mSubChapterCounter = 0
            x_Progress(1, mEntity.EntityName, 0)

            mVisitor = New XmlWriterVisitor
            ' The document element opens before PrintEntity, which fills it by calling this
            ' object's StartNewSection, PrintDescriptionText and related methods.
            mVisitor.VisitDocument(Visitors.DocumentType.DOCUMENT, mEntity.EntityName)
            mEntity.PrintEntity(Me, dwPrintOptions, RevisionId)
            ' On cancel, Start returns before LeaveDocument and before any file is created; the
            ' Finally block still drops the visitor.
            If Cancelled Then Return False
            mVisitor.LeaveDocument()

            Dim xmlStream As New MemoryStream
            mVisitor.Document.Save(xmlStream)
            ' The stream is rewound so the transformer reads the saved XML from its first byte.
            xmlStream.Position = 0

            Dim result As Stream = CreateTransformer(strTemplate).Create(xmlStream)
            Using fs As FileStream = File.Create(strFileName)
                ' The stream that Create returns may be positioned at its end, so it is rewound
                ' before copying; otherwise the file could come out empty.
                result.Position = 0
                result.CopyTo(fs)
            End Using
            x_Progress(1, "Færdig", 100)
            Return True
        Catch ex As Exception
            ' The full exception text, including the stack, goes to the log. The user message gets
            ' only ex.Message.
            WriteLog("EntityDocument.Start: " & ex.ToString, False)
            RaiseEvent SendMessage(mDesktop.CreateMessage(ex.Message, Enums.enmMessageType.mtError, strFileName))
            Return False
        Finally
            ' Runs on every exit path. After Start, the writing methods therefore fail on a
            ' Nothing visitor instead of writing into a finished document.
            mVisitor = Nothing
        End Try
    End Function

    Private Function CreateTransformer(ByVal strTemplate As String) As ViewStreamTransformer
        Select Case mDriver
            Case "LDPDF"
                ' The argument order differs between the two constructors: PDF takes the template
                ' first, while DOCX takes ChapterizedPageNumbering first and the template second.
                Return New PdfViewStreamTransformer(strTemplate, ChapterizedPageNumbering, UseHighlightComment, SkipUnNumberedHeadings, ExcludeEmptySubChapters, ExcludeEmptyBuildingparts)
            Case "LDDOCX"
                Return New DocxViewStreamTransformer(ChapterizedPageNumbering, strTemplate, UseHighlightComment, SkipUnNumberedHeadings, TortalinParadigme, ExcludeEmptySubChapters, ExcludeEmptyBuildingparts)
            Case Else
                Return New XmlViewStreamTransformer
        End Select
    End Function

    Friend Sub x_Progress(ByVal dwLevel As Integer, ByVal strText As String, ByVal iPercent As Short)
        RaiseEvent Progress(dwLevel, strText, iPercent)
    End Sub

    ''' <summary>
    ''' Makes the link the current chapter. Its number is the leading number of the chapter's name
    ''' ("12.3 Murværk" gives "12.3"), or "x" when the name has none.
    ''' </summary>
    Friend Sub x_NewChapter(ByVal refLink As Link)
        mCurrentChapter = refLink
        Dim strName As String = Trim(refLink.ChildEntity.EntityName)
        Dim i As Integer = 0
        ' Scans the leading digits and dots. For example, "12.3. Murværk" yields "12.3.", and
        ' TrimEnd turns that into "12.3". "  7 Tag" is trimmed first and gives "7". "Murværk"
        ' gives "", which becomes "x".
        While i < strName.Length AndAlso (Char.IsDigit(strName(i)) Or strName(i) = "."c)
            i += 1
        End While
        mCurrentChapterNumber = strName.Substring(0, i).TrimEnd("."c)
        If mCurrentChapterNumber = "" Then mCurrentChapterNumber = "x"
        ' Restarting the counter at zero makes the first read of SubChapterCounter in the new
        ' chapter return 1.
        mSubChapterCounter = 0
        RaiseEvent Newchapter(refLink)
    End Sub

    Public ReadOnly Property CurrentChapter() As Link
        Get
            Return mCurrentChapter
        End Get
    End Property

    Public ReadOnly Property CurrentChapterNumber() As String
        Get
            Return mCurrentChapterNumber
        End Get
    End Property

    ''' <summary>Each read gives the next number under the current chapter: 1, 2, 3 ...</summary>
    Public ReadOnly Property SubChapterCounter() As Integer
        Get
            ' This getter has a side effect: each read advances the counter, so reading it twice
            ' skips a number.
            mSubChapterCounter += 1
            Return mSubChapterCounter
        End Get
    End Property

    Public Sub ResetSubChapterCounter()
        mSubChapterCounter = 0
    End Sub

#End Region

#Region "Writing the document"

    Public Sub PrintStamdata(ByVal stamdataXml As XmlDocument)
        ' Stamdata is entered and left at once, so this object adds nothing inside that element.
        mVisitor.VisitStamdata(stamdataXml)
        mVisitor.LeaveStamdata()
    End Sub

    Public Sub StartNewSection(ByVal strName As String, ByVal headingLevel As Integer, ByVal revisionId As String, ByVal revisionDate As Date, ByVal buildingPart As Boolean)
        ' Each call must be matched by EndNewSection; the visitor's nesting depends on the caller
        ' keeping the pairs balanced.
        mVisitor.VisitSection(strName, headingLevel, revisionId, revisionDate, buildingPart)
    End Sub

    Public Sub EndNewSection()
        mVisitor.LeaveSection()
    End Sub

    Public Sub StartNewDescriptions()
        mVisitor.VisitDescriptions()
    End Sub

    Public Sub EndNewDescriptions()
        mVisitor.LeaveDescriptions()
    End Sub

    ''' <summary>
    ''' Writes one text column (colTag) of a chapter. An RTF text is walked by the RTF parser; any
    ''' other text becomes one plain paragraph.
    ''' </summary>
    Public Sub PrintDescriptionText(ByVal colTag As String, ByVal strText As String, ByVal strChapterName As String)
        mVisitor.VisitDescription(colTag, strChapterName)
        ' A null text is treated as empty, which writes an empty description element with no
        ' paragraph.
        If strText Is Nothing Then strText = ""
        ' Leading whitespace is ignored when looking for the RTF header, so " {\rtf1..." is still
        ' parsed as RTF.
        If strText.TrimStart.StartsWith("{\rtf") Then
            Dim rtf As New MemoryStream(System.Text.Encoding.GetEncoding(1252).GetBytes(strText))
            Dim parser As New Privelia.Rtf.RtfParser
            parser.Parse(rtf, mVisitor)
        ElseIf strText.Length > 0 Then
            mVisitor.VisitParagraph(0, 0, Privelia.Rtf.Alignment.LEFT)
            ' Plain text is written as one fragment in the Settings font, black on white, with no
            ' bold, italic or underline. The size passed is twice the Settings size.
            mVisitor.AddTextFragment(strText, Settings.VelvotroFont, Settings.VelvotroFontSize * 2, "000000", "FFFFFF", False, False, Privelia.Rtf.UnderlineType.NONE, False, False, False)
            mVisitor.LeaveParagraph()
        End If
        mVisitor.LeaveDescription()
    End Sub

    ''' <summary>A chapter of a TORTALIN description: its heading at the chapter's depth and its text.</summary>
    Public Sub PrintTORTALINDescription(ByVal strName As String, ByVal strChapterText As String)
        Dim headingLevel As Integer = 1
        ' The heading depth comes from DOCUMENT_CHAPTERLEVEL for the current chapter. It is 1 when
        ' no chapter has been set since Start.
        If Not mCurrentChapter Is Nothing Then headingLevel = DOCUMENT_CHAPTERLEVEL(mCurrentChapter)
        ' A TORTALIN chapter is written with no revision data: an empty id, Date.MinValue, and not
        ' marked as a building part.
        StartNewSection(strName, headingLevel, "", Date.MinValue, False)
        StartNewDescriptions()
        PrintDescriptionText(ZennoLio.ExportConstants.ColTagFromPropKey("PROP_CHAPTERTEXT"), strChapterText, strName)
        EndNewDescriptions()
        EndNewSection()
    End Sub

    Public Sub InsertAutoText(ByVal autoTextXml As System.Xml.Linq.XDocument)
        mVisitor.InsertAutoText(autoTextXml)
    End Sub

#End Region

End Class
