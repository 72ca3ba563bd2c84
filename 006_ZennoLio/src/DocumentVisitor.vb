Imports System.Xml

Public Module Visitors

    ''' <summary>
    ''' Klassifikationdef. for dokumenter
    ''' </summary>
    Public Enum DocumentType As Integer
        ''' <summary>
        ''' DOCUMENT is explicitly 0, which also makes it the default value of an unset
        ''' DocumentType.
        ''' </summary>
        DOCUMENT = 0
        All = DOCUMENT
    End Enum

    ''' <summary>
    ''' Klassifikationsdef. for tekstbeskrivelser
    ''' </summary>
    Public Enum DescriptionType As Integer
        ''' <summary>
        ''' PROJECTTEXT is implicitly 0, so an uninitialised DescriptionType reads as PROJECTTEXT.
        ''' </summary>
        PROJECTTEXT
        Project = PROJECTTEXT
    End Enum

    ''' <summary>
    ''' The Visit and Leave members come in pairs, and each Visit must be matched by its Leave for
    ''' the output to close correctly.
    ''' </summary>
    Public Interface DocumentVisitor
        Inherits Privelia.Rtf.ChapterVisitor, DocumentTracker

        'Start document visit
        Sub VisitDocument(ByVal docType As DocumentType, ByVal title As String)

        'End document visit. Remember this must be called to properly end a document visit.
        Sub LeaveDocument()

        'Start stamdata visit 
        Sub VisitStamdata(ByVal stamdataXml As XmlDocument)

        'End stamdata visit.
        Sub LeaveStamdata()

        'End prefacesection
        Sub LeavePrefaceSection()

        'Start section visit
        Sub VisitSection(ByVal sectionName As String, ByVal headingLevel As Integer, ByVal revisionID As String, ByVal revisionDate As System.DateTime, ByVal buildingPart As Boolean)

        'End section visit
        Sub LeaveSection()

    End Interface

    ''' <summary>
    ''' The preface and description part of a document visit; every DocumentVisitor is one.
    ''' </summary>
    Public Interface DocumentTracker
        'Start prefacesection
        Sub VisitPrefaceSection(ByVal strChapterName As String)

        'Start description visit
        Sub VisitDescription(ByVal descriptionType As String, ByVal strChapterName As String)

        'End description visit
        Sub LeaveDescription()

        'Start list of descriptions
        Sub VisitDescriptions()

        'End list of descriptions
        Sub LeaveDescriptions()
    End Interface

End Module
