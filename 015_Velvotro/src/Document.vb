' Wraps an ET_DOCUMENT Entity, held in mEntity, behind IEntity, INode and _Document, and forwards
' most members to it. The document's chapters are its RL_DOCCHAPTER children. ExportChapters
' writes their DispData text to a file, and ImportChapters reads such a file back into DispData
' with entity events switched off. Printing runs PrintStamdata before DOCUMENT_PRINT and passes
' the revision id through, and making a revision forwards the name, date and segment keys.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports NodeLib
Imports Utility
Imports System.Xml.Linq

<ProgId("Document_NET.Document")> Public Class Document
    Inherits IEntityBase
    Implements INode
    Implements _Document
    Implements IEntity

#Region "Entity management methods"
    ''' <summary>
    ''' Reports no revisions, although Entity_MakeRevision below still forwards to the entity.
    ''' </summary>
    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The status is written only when the PROP_REVISION_STATUS lookup converts to True, and in
    ''' that case the entity is saved right away.
    ''' </summary>
    Protected Overrides WriteOnly Property SetRevisionStatus As String
        Set(value As String)
            If mEntity.Properties("PROP_REVISION_STATUS") Then
                mEntity.Properties.Item("PROP_REVISION_STATUS").Value = value
                mEntity.Save()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A document reports no work-description attachment and no external reference; assignments to
    ''' these setters are dropped.
    ''' </summary>
    Protected Overrides Property Entity_AttachedToWorkDescription As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Protected Overrides Property Entity_AttachedWorkDescriptionName As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Private ReadOnly Property StaticChapters As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_HasExternalReference As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns the same links as Children("RL_DOCCHAPTER").
    ''' </summary>
    Public ReadOnly Property Chapters As Links Implements _Document.Chapters
        Get
            Return mEntity.Children("RL_DOCCHAPTER")
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_IsNew As Boolean
        Get
            Return mEntity.IsNew
        End Get
    End Property
    Private ReadOnly Property GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            GuarantyStamp = mEntity.GuarantyStamp
        End Get
    End Property

    Private ReadOnly Property ChangedBy() As String Implements IEntity.ChangedBy
        Get
            ChangedBy = mEntity.ChangedBy
        End Get
    End Property

    Private ReadOnly Property ChangedDate() As String Implements IEntity.ChangedDate
        Get
            ChangedDate = mEntity.ChangedDate
        End Get
    End Property

    Private ReadOnly Property CreatedBy() As String Implements IEntity.CreatedBy
        Get
            CreatedBy = mEntity.CreatedBy
        End Get
    End Property

    Private ReadOnly Property CreatedDate() As String Implements IEntity.CreatedDate
        Get
            CreatedDate = mEntity.CreatedDate
        End Get
    End Property

    Private Property [EditMode]() As Boolean Implements IEntity.EditMode
        Get
            EditMode = mEntity.EditMode
        End Get
        Set(ByVal value As Boolean)
            mEntity.EditMode = value
        End Set
    End Property

    Private Property PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Return mEntity.PreviewMode
        End Get
        Set(ByVal value As Boolean)
            mEntity.PreviewMode = value
        End Set
    End Property

    Private ReadOnly Property IsRoot As Boolean Implements IEntity.IsRoot
        Get
            Return mEntity.IsRoot
        End Get
    End Property

    ''' <summary>
    ''' Every role, including the empty default, goes straight to the entity, and no child is
    ''' created on demand.
    ''' </summary>
    Private ReadOnly Property Children(Optional strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Return mEntity.Children(strRoleKey)
        End Get
    End Property

    Private ReadOnly Property EntityDescription As String Implements IEntity.EntityDescription
        Get
            Return mEntity.EntityDescription
        End Get
    End Property

    Private ReadOnly Property DataBase() As Database Implements IEntity.DataBase
        Get
            Return mEntity.DataBase
        End Get
    End Property

    Private ReadOnly Property EntityType As EntityType Implements IEntity.EntityType
        Get
            Return mEntity.EntityType
        End Get
    End Property

    Private ReadOnly Property IsDirty As Boolean Implements IEntity.IsDirty
        Get
            Return mEntity.IsDirty
        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction As Integer Implements NodeLib.INode.DefaultAction
        Get
            Return MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    Private ReadOnly Property INode_Key As String Implements NodeLib.INode.Key
        Get
            Return Key
        End Get
    End Property

    Private ReadOnly Property INode_SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return MACRO_INODE(mEntity).SubNodes(strRole)
        End Get
    End Property

    ''' <summary>
    ''' The print options come from the wrapped entity rather than being built here.
    ''' </summary>
    Protected Overrides Function Entity_GetPrintOptions() As Nodes
        Return mEntity.GetPrintOptions()
    End Function

    ''' <summary>
    ''' The third DOCUMENT_PRINT argument is left at its default while revisionId is passed on.
    ''' </summary>
    Protected Overrides Function Entity_PrintEntity(refEntityDocument As EntityDocument, Optional dwPrintOptions As Integer = 0, Optional revisionId As String = Nothing) As Object
        Dim refTypeOfEntity = Me.GetType()

        Call PrintStamdata(Me, refEntityDocument)
        Call DOCUMENT_PRINT(Me, refEntityDocument, dwPrintOptions,, revisionId)
    End Function
    Private Function AddChild(ByVal refItem As INode) As Link Implements IEntity.AddChild
        Return mEntity.AddChild(refItem)
    End Function

    ''' <summary>
    ''' The name is trimmed and ".dsp" is added unless it already ends in ".DSP" in any letter case.
    ''' For example, " chapters " becomes "chapters.dsp", while "A.Dsp" stays as is.
    ''' </summary>
    Public Function ExportChapters(strFilename As String) As Boolean Implements _Document.ExportChapters
        Dim l As Integer
        Dim objLinks As Links
        'Udpakker dokumentets kapitler til en simpel tekst

        strFilename = Trim$(strFilename)
        If UCase$(Right$(strFilename, 4)) <> ".DSP" Then
            strFilename = strFilename & ".dsp"
        End If

        objLinks = mEntity.Children("RL_DOCCHAPTER")
        l = FreeFile()
        ' Output mode replaces an existing file, and PrintLine writes the whole DispData string
        ' followed by one line break. A failed open or write raises an error, so True is set only
        ' after the file is closed.
        FileOpen(l, strFilename, OpenMode.Output)

        PrintLine(l, objLinks.DispData)
        FileClose(l)
        ExportChapters = True
    End Function

    ''' <summary>
    ''' No extension is added here, so the name must already include it.
    ''' </summary>
    Public Function ImportChapters(strFilename As String) As Boolean Implements _Document.ImportChapters
        Dim l As Integer
        Dim strData As String
        Dim vLine As Object
        strFilename = Trim$(strFilename)

        l = FreeFile()
        FileOpen(l, strFilename, OpenMode.Input)
        ' Each line read is followed by vbNewLine, including the last line.
        Do While Not EOF(l)
            vLine = LineInput(l)
            strData = strData & vLine & vbNewLine
        Loop

        FileClose(l)

        ' Entity events are off while DispData replaces the chapters and are switched back on
        ' afterwards.
        mEntity.x_DisableEvents()
        mEntity.Children("RL_DOCCHAPTER").DispData = strData
        mEntity.x_EnableEvents()
    End Function

    Private Function Node() As NodeLib.Node Implements IEntity.Node
        Return mEntity.Node()
    End Function

    Private Function LookupText(strTagKey As String) As Object Implements IEntity.LookupText
        Return mEntity.LookupText(strTagKey)
    End Function
    ''' <summary>
    ''' The name, date and segment keys are passed on to the entity.
    ''' </summary>
    Protected Overrides Function Entity_MakeRevision(Optional revisionName As String = "",
                                              Optional revisionDate As Date = Nothing,
                                              Optional refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity
        Return mEntity.MakeRevision(revisionName, revisionDate, refSegmentEntityKeys)
    End Function

    Private Sub Reset_Renamed() Implements IEntity.Reset_Renamed
        mEntity.Reset_Renamed()
    End Sub

#End Region

#Region "Internal code"
    ''' <summary>
    ''' Sets the entity up as ET_DOCUMENT. New calls this only after MyBase.New has run.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_DOCUMENT")
    End Sub
    Public Sub New(desktop As Desktop, eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mEntity = Nothing
    End Sub

#End Region

#Region "Entity Events"

    Protected Overrides Function Entity_Delete() As Object
        mEntity.Delete()
    End Function

    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone

        Return mEntity.Clone(DestProject)
    End Function

    Protected Overrides Function Entity_Save() As Boolean
        Return mEntity.Save
    End Function

    ''' <summary>
    ''' The enmluMudlts action is hidden; every other code is answered by the wrapped entity.
    ''' </summary>
    Private Function INode_QueryFunctionality(dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements INode.QueryFunctionality

        Select Case dwActionCode
            Case Enums.enmUserFunctionality.enmluMudlts
                Return NodeLib.Enums.enmButtonStatus.enmInvisibleNow
            Case Else
                Return CType(mEntity, INode).QueryFunctionality(dwActionCode)
        End Select

    End Function
#End Region
    ''' <summary>
    ''' Answers with this wrapper, not the inner entity, as the top object.
    ''' </summary>
    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference

        refTopEntity = Me
    End Sub

End Class
