Option Strict Off
Option Explicit On

Partial Module modControls

    ''' <summary>
    ''' The icon each kind of node is shown with, as an index into frmImages' icon lists (large
    ''' icons below viLargeIconMax, small icons in the whole range).
    ''' </summary>
    Public Function NodeIcon(ByVal refNode As NodeLib.INode) As enmNodeIcons
        ' Select Case True takes the first Case that holds, so order matters: the null check comes
        ' first, Link precedes the entity cases so chapter links get their status icon, and the
        ' deleted test precedes every entity type so any deleted entity shows viDeletedEntity
        ' whatever its type.
        Select Case True
            Case refNode Is Nothing
                Return enmNodeIcons.viNode
            ' LinkIcon may call NodeIcon again on the link's child, so a non-chapter link shows
            ' the icon of the entity it points to.
            Case TypeOf refNode Is Velvotro.Link
                Return LinkIcon(refNode)
            Case TypeOf refNode Is Velvotro.Database
                Return DatabaseIcon(refNode)
            Case TypeOf refNode Is Velvotro.Project
                Return ProjectIcon(refNode)
            ' AndAlso keeps IsDeleted from being called on nodes that are not entities, since
            ' IsDeleted takes an IEntity.
            Case TypeOf refNode Is Velvotro.IEntity AndAlso IsDeleted(refNode)
                Return enmNodeIcons.viDeletedEntity
            Case TypeOf refNode Is Velvotro.BuildingPart
                Return enmNodeIcons.viComponent
            Case TypeOf refNode Is Velvotro.Detail
                Return enmNodeIcons.viDetail
            Case TypeOf refNode Is Velvotro.Document
                Return enmNodeIcons.viDocument
            Case TypeOf refNode Is Velvotro.Room
                Return enmNodeIcons.viRoom
            Case TypeOf refNode Is Velvotro.Contact
                Return enmNodeIcons.viContact
            Case TypeOf refNode Is Velvotro.Company
                Return enmNodeIcons.viCompany
            Case TypeOf refNode Is Velvotro.FileObject
                Return enmNodeIcons.viFileData
            Case TypeOf refNode Is Velvotro.Report
                Return enmNodeIcons.viReport
            Case TypeOf refNode Is Velvotro.Mail
                Return enmNodeIcons.viMail
            Case TypeOf refNode Is Velvotro.Work
                Return enmNodeIcons.viWork
            Case TypeOf refNode Is Velvotro.WorkDescr
                ' A work description marked for revision gets its own icon; otherwise it falls
                ' through to viWorkDocument.
                If CType(refNode, Velvotro.IEntity).MarkedForRevision Then Return enmNodeIcons.viWorkDescr_MarkedForRevision
                Return enmNodeIcons.viWorkDocument
            Case TypeOf refNode Is Velvotro.TortalinDescription
                Return enmNodeIcons.viDescription
            Case TypeOf refNode Is Velvotro.EnprepriseNode
                Return enmNodeIcons.viEnterprise
            ' Folders, locations and queries all share the folder icon.
            Case TypeOf refNode Is Velvotro.Folder, TypeOf refNode Is Velvotro.Location, TypeOf refNode Is Velvotro.Query
                Return enmNodeIcons.viFolder
            Case TypeOf refNode Is Velvotro.Desktop
                Return enmNodeIcons.viDesktop
            Case TypeOf refNode Is Velvotro.URL
                Return enmNodeIcons.viWWW
            Case TypeOf refNode Is Velvotro.SystemMessage
                Return MessageIcon(refNode)
            ' A plain node collection is tested only after every concrete type, so an object that
            ' is both one of those types and an INodes keeps its specific icon.
            Case TypeOf refNode Is NodeLib.INodes
                Return enmNodeIcons.viNodes
            Case Else
                Return enmNodeIcons.viNode
        End Select
    End Function

    ''' <summary>
    ''' An entity with no status type counts as not deleted, which also keeps the Key access below
    ''' from running on Nothing.
    ''' </summary>
    Private Function IsDeleted(ByVal refEntity As Velvotro.IEntity) As Boolean
        If refEntity.StatusType Is Nothing Then Return False
        Return refEntity.StatusType.Key = "STATUS_DELETED"
    End Function

    ''' <summary>
    ''' A chapter shows its status: marked for revision, deleted, auto-numbered, finished
    ''' (STATUS_OK) or not, the last two with their own icon once the chapter has a text. Links
    ''' of other roles show their child.
    ''' </summary>
    Private Function LinkIcon(ByVal refLink As Velvotro.Link) As enmNodeIcons
        Dim fHasText As Boolean
        ' For any role but RL_CHAPTER the child's icon is used; a child of Nothing gives viNode
        ' through the first case of NodeIcon.
        If refLink.RoleType <> "RL_CHAPTER" Then Return NodeIcon(refLink.ChildEntity)
        ' Revision mark, deletion and auto-numbering win over status in this order, so a deleted
        ' chapter that is also marked for revision shows the revision icon.
        If refLink.MarkedForRevision Then Return enmNodeIcons.viChapter_MarkedForRevision
        If refLink.IsDeleted Then Return enmNodeIcons.viChapter_Negative
        If CType(refLink, Velvotro.IEntity).AutoNumbered Then Return enmNodeIcons.viChapter_Numbered
        ' Trim makes a description of only spaces count as no text, and Trim of Nothing gives an
        ' empty string, so a missing description also counts as no text.
        fHasText = Len(Trim(refLink.ChildEntity.EntityDescription)) > 0
        ' With status STATUS_OK and a description of " x " the result is viChapter_OK_WithText;
        ' with no status or any other status and an empty description it is viChapter_Warning.
        If Not refLink.ChildEntity.StatusType Is Nothing AndAlso refLink.ChildEntity.StatusType.Key = "STATUS_OK" Then
            If fHasText Then Return enmNodeIcons.viChapter_OK_WithText
            Return enmNodeIcons.viChapter_OK
        End If
        If fHasText Then Return enmNodeIcons.viChapter_Warning_WithText
        Return enmNodeIcons.viChapter_Warning
    End Function

    Private Function DatabaseIcon(ByVal refDatabase As Velvotro.Database) As enmNodeIcons
        ' MySQL databases get one icon whether shared or not, while SQL7 and every other type
        ' string, including Nothing, split on InternetShared.
        Select Case refDatabase.DatabaseType
            Case "MYSQL"
                Return enmNodeIcons.viMySql
            Case "SQL7"
                If refDatabase.InternetShared Then Return enmNodeIcons.viSqlServerShared
                Return enmNodeIcons.viSqlServer
            Case Else
                If refDatabase.InternetShared Then Return enmNodeIcons.viVelvotroFileShared
                Return enmNodeIcons.viVelvotroFile
        End Select
    End Function

    ''' <summary>
    ''' The private icons are those of projects that are not shared on the internet.
    ''' </summary>
    Private Function ProjectIcon(ByVal refProject As Velvotro.Project) As enmNodeIcons
        ' The two flags give four icons; product bank is tested first, so a shared product bank
        ' shows viProductBank, never viProject.
        If refProject.IsProductBank Then
            If refProject.InternetShared Then Return enmNodeIcons.viProductBank
            Return enmNodeIcons.viProductBankPrivate
        End If
        If refProject.InternetShared Then Return enmNodeIcons.viProject
        Return enmNodeIcons.viProjectPrivate
    End Function

    Private Function MessageIcon(ByVal refMessage As Velvotro.SystemMessage) As enmNodeIcons
        ' Creating and copying share the saving icon, and any message type not listed here shows
        ' viVerified.
        Select Case refMessage.MessageType
            Case Velvotro.Enums.enmMessageType.mtError
                Return enmNodeIcons.ViError
            Case Velvotro.Enums.enmMessageType.mtReading
                Return enmNodeIcons.viLoading
            Case Velvotro.Enums.enmMessageType.mtCreating, Velvotro.Enums.enmMessageType.mtCopying
                Return enmNodeIcons.viSaving
            Case Else
                Return enmNodeIcons.viVerified
        End Select
    End Function
End Module
