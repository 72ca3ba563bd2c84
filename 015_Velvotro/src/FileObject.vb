' Wraps a stored file as an entity of type ET_FILE. It keeps the file's name, size, bytes, comment
' and change date in the inner entity's properties, and can write those bytes back out to disk.
' Most IEntity and INode members delegate to the inner Entity. The constructor must run
' IEntityBase's constructor first, because the inner entity is built with the event manager that
' constructor stores. A CFileInfo is kept in mFI: InitFromFileName fills it from disk, and
' GetFileInfo creates it lazily from the stored properties. OpenFile copies the bytes to the
' desktop temp folder and hands that copy to a fresh CFileInfo to execute.
Option Explicit On 

Imports System.IO
Imports System.Xml.XPath
Imports System.Runtime.InteropServices
Imports KernelData
Imports NodeLib

<ProgId("FileObject_NET.FileObject")> _
Public Class FileObject
    Inherits IEntityBase
    Implements NodeLib.INode, IEntity

    ''' <summary>
    ''' Files never report revisions, whatever the inner entity holds.
    ''' </summary>
    Public Overrides ReadOnly Property HasRevisions As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overrides WriteOnly Property SetRevisionStatus As String
        Set(value As String)
            Dim key As String = "PROP_REVISION_STATUS"
            If mEntity.Properties(key) Then
                mEntity.Properties.Item(key).Value = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Files cannot be attached to a work description: the getter is fixed at False and the setter
    ''' discards its value.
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
            Return String.Empty
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' FileObject lists IEntity again in its Implements clause, so calls made through IEntity reach
    ''' these Shadows members instead of the base ones; each still reads the same mEntity.
    ''' </summary>
    Private Shadows ReadOnly Property Entity_StaticChapters As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            Entity_IsNew = mEntity.IsNew
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            Entity_GuarantyStamp = mEntity.GuarantyStamp
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Entity_ChangedBy = mEntity.ChangedBy
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Entity_ChangedDate = mEntity.ChangedDate
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Entity_CreatedBy = mEntity.CreatedBy
        End Get
    End Property

    Private Shadows ReadOnly Property Entity_CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Entity_CreatedDate = mEntity.CreatedDate
        End Get
    End Property

    Private Shadows Property Entity_EditMode() As Boolean Implements IEntity.EditMode
        Get
            Entity_EditMode = mEntity.EditMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.EditMode = Value
        End Set
    End Property

    Private Shadows Property Entity_PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Entity_PreviewMode = mEntity.PreviewMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.PreviewMode = Value
        End Set
    End Property

    Private Shadows ReadOnly Property Entity_IsRoot As Boolean Implements IEntity.IsRoot
        Get
            Entity_IsRoot = mEntity.IsRoot
        End Get
    End Property

    ''' <summary>
    ''' An empty role key is passed on unchanged; mEntity.Children decides what an empty role means.
    ''' </summary>
    Private Shadows ReadOnly Property Entity_Children(Optional strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Entity_Children = mEntity.Children(strRoleKey)
        End Get
    End Property

    Private ReadOnly Property Entity_DataBase() As Database Implements IEntity.DataBase
        Get
            Return mEntity.DataBase
        End Get
    End Property

    ''' <summary>
    ''' Node behaviour comes from viewing the inner entity through MACRO_INODE, so this wrapper adds
    ''' nothing of its own apart from Key and QueryFunctionality.
    ''' </summary>
    Private ReadOnly Property INode_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            INode_DefaultAction = MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    ''' <summary>
    ''' Goes through the overridable Entity_Key rather than mEntity.Key, so a subclass override of
    ''' Entity_Key also changes the node key.
    ''' </summary>
    Private ReadOnly Property INode_Key() As String Implements NodeLib.INode.Key
        Get
            INode_Key = Entity_Key
        End Get
    End Property

    Private ReadOnly Property INode_SubNodes(Optional strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            INode_SubNodes = MACRO_INODE(mEntity).SubNodes(strRole)
        End Get
    End Property

    Protected Overrides Function Entity_GetPrintOptions() As NodeLib.Nodes
        Entity_GetPrintOptions = mEntity.GetPrintOptions()
    End Function

    ''' <summary>
    ''' Passes Me rather than mEntity, so the print routine sees the wrapper; revisionId is accepted
    ''' but not forwarded.
    ''' </summary>
    Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = DOCUMENT_PRINTENTITY_ALL_INFORMATION, Optional ByVal revisionId As String = Nothing) As Object
        Call ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)
    End Function

    Private Shadows Function Entity_AddChild(ByVal refItem As NodeLib.INode) As Link Implements IEntity.AddChild
        Entity_AddChild = mEntity.AddChild(refItem)
    End Function

    Private Shadows Function Entity_Node() As NodeLib.Node Implements IEntity.Node
        Entity_Node = mEntity.Node()
    End Function

    Private Shadows Function Entity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Entity_LookupText = mEntity.LookupText(strTagKey)
    End Function

    ''' <summary>
    ''' Cached file info, filled by InitFromFileName or on the first call to GetFileInfo, and reused
    ''' afterwards.
    ''' </summary>
    Dim mFI As CFileInfo

    ''' <summary>
    ''' Replaces any cached mFI with a new one read from strFilename, then copies its values into
    ''' the entity properties. Name and display name both take the file name.
    ''' </summary>
    Public Sub InitFromFileName(ByVal strFilename As String)
        mFI = New CFileInfo(Desktop)
        mFI.x_Initialize(strFilename)
        With mEntity.Properties
            .Item("PROP_FILENAME").Value() = mFI.FileName()
            .Item("PROP_FILESIZE").Value() = mFI.FileSize()
            ' VB6 CopyArray gives the property its own array, so the property does not share the
            ' buffer held by mFI.
            .Item("PROP_FILECONTENT").Value() = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(mFI.FileContent())
            .Item("PROP_NAME").Value() = mFI.FileName()
            .Item("PROP_COMMENT").Value() = mFI.Comments()
            .Item("PROP_FILECHANGEDDATE").Value = mFI.FileDate
        End With
    End Sub

    ''' <summary>
    ''' Writes the bytes in PROP_FILECONTENT to strFilename. It returns True only on the normal
    ''' path; any error closes the handle and is raised again to the caller.
    ''' </summary>
    Public Function SaveAs(ByVal strFilename As String, Optional ByVal fOverwrite As Boolean = False) As Boolean
        On Error GoTo ERR_SaveAs
        Dim FileNum As Integer
        Dim ByteBuffer() As Byte
        FileNum = FreeFile()
        ' In both branches the binary write starts from an empty file. Overwrite deletes any
        ' existing file and ignores errors such as the file not existing. Otherwise, opening for
        ' Output creates the file or truncates it.
        If fOverwrite Then
            On Error Resume Next
            Kill(strFilename)
            On Error GoTo ERR_SaveAs
        Else
            FileOpen(FileNum, strFilename, OpenMode.Output)
            FileClose(FileNum)
        End If
        FileOpen(FileNum, strFilename, OpenMode.Binary)
        ' When the content is DBNull (nothing stored), the file is left empty but is still
        ' created, and the method still returns True.
        If Not IsDBNull(mEntity.Properties.Item("PROP_FILECONTENT").Value) Then
            ByteBuffer = mEntity.Properties.Item("PROP_FILECONTENT").Value

            FilePut(FileNum, ByteBuffer)
        End If
        FileClose(FileNum)
        SaveAs = True
        Exit Function
ERR_SaveAs:
        ' FileNum is only nonzero once FreeFile has run, so an early failure skips the close.
        If FileNum > 0 Then FileClose(FileNum)
        ' Re-raising with every field copied keeps the original error number and text for the
        ' caller.
        Err.Raise(Err.Number, Err.Source, Err.Description, Err.HelpFile, Err.HelpContext)
    End Function

    ''' <summary>
    ''' Gives the temp-folder path that OpenFile writes to, without writing anything. Only the
    ''' file-name part of PROP_FILENAME is kept, so a stored directory is dropped; for example, a
    ''' stored "C:\a\b.txt" becomes TempPath plus "b.txt".
    ''' </summary>
    Public Function FileName() As String
        FileName = MACRO_FIXPATH(Desktop.Settings.TempPath) & Global.System.IO.Path.GetFileName(mEntity.Properties.Item("PROP_FILENAME").ValueText())
    End Function

    Public Function OpenFile() As Integer
        Dim fi As CFileInfo
        Dim Path As String
        Dim FilePath As String
        Path = MACRO_FIXPATH(Desktop.Settings.TempPath)
        FilePath = Path & Global.System.IO.Path.GetFileName(mEntity.Properties.Item("PROP_FILENAME").ValueText())
        ' The temp copy is always overwritten, so repeated opens show the current stored bytes
        ' rather than an older copy.
        Call SaveAs(FilePath, True)
        ' A fresh CFileInfo is used here instead of mFI, so opening does not change the cached
        ' file info.
        fi = New CFileInfo(Desktop)
        Call fi.x_Initialize(FilePath)
        fi.Execute()
    End Function

    ''' <summary>
    ''' Built only once. Later changes to PROP_FILENAME do not refresh it, unless InitFromFileName
    ''' replaces it.
    ''' </summary>
    Public Function GetFileInfo() As CFileInfo
        If mFI Is Nothing Then
            mFI = New CFileInfo(Desktop)
            ' Before properties are loaded, there is no stored name, so a wildcard "*." plus the
            ' entity description is used instead.
            If Not mEntity.PropertiesRead Then
                mFI.x_Initialize("*." & mEntity.EntityDescription)
            Else
                mFI.x_Initialize(mEntity.Properties.Item("PROP_FILENAME").ValueText())
            End If
        End If
        GetFileInfo = mFI
    End Function

    ''' <summary>
    ''' All arguments are ignored; the inner entity is always asked for a revision with an empty
    ''' name and no date or segment keys.
    ''' </summary>
    Protected Overloads Overrides Function Entity_MakeRevision(Optional revisionName As String = "", Optional revisionDate As Date = Nothing, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity
        Entity_MakeRevision = mEntity.MakeRevision("", Nothing, Nothing)
    End Function

    Private Sub IEntity_Reset() Implements IEntity.Reset_Renamed
        mEntity.Reset_Renamed()
    End Sub

    ''' <summary>
    ''' Entity type ET_FILE is fixed here. Assigning the WithEvents field also hooks the
    ''' PropertyChanged and QueryTopObjectReference handlers below.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        mEntity.Init(True, "ET_FILE", "", False)
    End Sub

    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        ' Must follow MyBase.New, which sets the mEventManager passed to the new Entity.
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        mEntity = Nothing
    End Sub

    Protected Overrides Function Entity_Delete() As Object
        Call mEntity.Delete()
    End Function

    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        Entity_Clone = mEntity.Clone(DestProject)
    End Function

    Protected Overrides Function Entity_Save() As Boolean
        Entity_Save = mEntity.Save()
    End Function

    ''' <summary>
    ''' Cancel and private access are always enabled for files; every other action is decided by the
    ''' inner entity.
    ''' </summary>
    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        Select Case dwActionCode
            Case NodeLib.Enums.enmActionCode.ACTION_CANCEL_ACTION
                INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.BUTTON_ENABLED
            Case NodeLib.Enums.enmActionCode.ACTION_PRIVATE_ACCESS
                INode_QueryFunctionality = NodeLib.Enums.enmButtonStatus.BUTTON_ENABLED
            Case Else
                INode_QueryFunctionality = mEntity.QueryFunctionality(dwActionCode)
        End Select
    End Function

    ''' <summary>
    ''' Keeps PROP_DESCRIPTION derived from the file name, so each name change, including the one
    ''' made in InitFromFileName, recomputes it through MACRO_FILE_EXT.
    ''' </summary>
    Private Sub mEntity_PropertyChanged(ByVal refProperty As Property_Renamed) Handles mEntity.PropertyChanged
        If refProperty.Key = "PROP_FILENAME" Then
            mEntity.Properties.Item("PROP_DESCRIPTION").Value = MACRO_FILE_EXT(refProperty.Value)
        End If
    End Sub

    ''' <summary>
    ''' Reports the wrapper, not the inner Entity, as the top object, so callers get the object that
    ''' has the file-specific behaviour.
    ''' </summary>
    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        refTopEntity = Me
    End Sub
End Class
