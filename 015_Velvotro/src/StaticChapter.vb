' Represents a chapter as an entity whose name, text, help text, basis text and registry-node
' reference are stored as properties of a wrapped Entity (mEntity). The constructor draws a fresh
' key into mMyKey before creating mEntity with type ET_STATICCHAPTER, and Entity_Key uses that key
' only when no chapter node is set. x_SetEntity can later swap in another entity's BaseEntity;
' because mEntity is a WithEvents field, the QueryTopObjectReference handler moves with the swap.
' Most IEntity and INode members forward to mEntity. Revisions are hidden, action 44 is the
' default action, and action 57 is always disabled.
Imports System.Runtime.InteropServices
Imports System.Xml.Linq
Imports NodeLib
Imports Velvotro.Enums
Imports Velvotro.DocumentParser
Imports Utility.Strings
Imports System.ComponentModel


<ProgId("StaticChapter_NET.StaticChapter")> _
Public Class StaticChapter
    Inherits Velvotro.IEntityBase
    Implements NodeLib.INode, IEntity

#Region " Member variables "
    ''' <summary>
    ''' Fallback key drawn once in the constructor. It is used, prefixed with "SC", only while
    ''' PROP_CHAPTERNODEREF holds no node.
    ''' </summary>
    Private mMyKey As String
#End Region '   Member variables

#Region " Events "
#End Region '   Events

#Region " Properties "
    'HACK: Nødvendigt for at skjule revisioner...
    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            ' Always False, so the wrapped entity's revisions stay hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Changes PROP_REVISION_STATUS only when the property exists, and saves nothing; the value is
    ''' stored only when Entity_Save runs.
    ''' </summary>
    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(ByVal value As String)
            'HACK: Sletter revision-status for fagobjekt...
            If mEntity.Properties.Contains("PROP_REVISION_STATUS") Then
                mEntity.Properties.Item("PROP_REVISION_STATUS").Value = value
            End If
        End Set
    End Property

    Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
        Get
            ' Always False, and assignments are ignored.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Protected Overrides Property Entity_AttachedWorkDescriptionName() As String
        Get
            ' Reads and writes PROP_NAME, the same property as ChapterName. Setting this name
            ' therefore renames the chapter. Unlike ChapterName, the getter does not append "", so
            ' a missing value is not turned into an empty string here.
            Return mEntity.Properties.Item("PROP_NAME").Value
        End Get
        Set(ByVal Value As String)
            mEntity.Properties.Item("PROP_NAME").Value = Value
        End Set
    End Property

    Private ReadOnly Property IEntity_StaticChapters() As Links Implements IEntity.StaticChapters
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
            Return mEntity.IsNew
        End Get
    End Property

    Private ReadOnly Property IEntity_GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            ' This property and the audit properties after it read mEntity on each call and keep
            ' no copy.
            Return mEntity.GuarantyStamp
        End Get
    End Property

    Private ReadOnly Property IEntity_ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Return mEntity.ChangedBy
        End Get
    End Property

    Private ReadOnly Property IEntity_ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Return mEntity.ChangedDate
        End Get
    End Property

    Private ReadOnly Property IEntity_CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Return mEntity.CreatedBy
        End Get
    End Property

    Private ReadOnly Property IEntity_CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Return mEntity.CreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Forwarded both ways, so switching edit or preview mode changes the shared entity.
    ''' </summary>
    Private Property IEntity_EditMode() As Boolean Implements IEntity.EditMode
        Get
            Return mEntity.EditMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.EditMode = Value
        End Set
    End Property

    Private Property IEntity_PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Return mEntity.PreviewMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.PreviewMode = Value
        End Set
    End Property

    Public Property ChapterName() As String
        Get
            ' Appending "" turns a Nothing value into an empty string, so callers always get a
            ' String. ChapterText and ChapterHelpText do the same for their properties.
            Return mEntity.Properties.Item("PROP_NAME").Value & ""
        End Get
        Set(ByVal Value As String)
            mEntity.Properties.Item("PROP_NAME").Value = Value
        End Set
    End Property

    Public Property ChapterText() As String
        Get
            Return mEntity.Properties.Item("PROP_CHAPTERTEXT").Value & ""
        End Get
        Set(ByVal Value As String)
            mEntity.Properties.Item("PROP_CHAPTERTEXT").Value = Value
        End Set
    End Property

    Public Property ChapterHelpText() As String
        Get
            Return mEntity.Properties.Item("PROP_CHAPTERHELP").Value & ""
        End Get
        Set(ByVal Value As String)
            mEntity.Properties.Item("PROP_CHAPTERHELP").Value = Value
        End Set
    End Property

    Private ReadOnly Property IEntity_EntityDescription() As String Implements IEntity.EntityDescription

        Get
            ' Comes from the base class rather than from mEntity.
            Return MyBase.EntityDescription
        End Get
    End Property


    Public Property ChapterBasisText() As String
        Get
            ' Reads ValueText while the setter writes Value, so the text read back is whatever
            ' ValueText renders for the stored value.
            Return mEntity.Properties.Item("PROP_CHAPTERBASISTEXT").ValueText
        End Get
        Set(ByVal Value As String)
            mEntity.Properties.Item("PROP_CHAPTERBASISTEXT").Value = Value
        End Set
    End Property


    Public ReadOnly Property ChapterNode() As RegistryNode
        Get
            ' The stored value is returned as a RegistryNode. It is Nothing when no chapter node
            ' has been assigned, and Entity_Key relies on that case.
            Return mEntity.Properties.Item("PROP_CHAPTERNODEREF").Value
        End Get
    End Property


    Protected Overrides ReadOnly Property Entity_Key() As String
        Get
            Dim refChapterNode As RegistryNode = Me.ChapterNode
            ' With a chapter node whose Key is "CH_10", the key is "CH_10". With no node and
            ' mMyKey "K42", it is "SCK42". Chapters tied to the same node therefore share a key.
            Return If(refChapterNode Is Nothing, "SC" & mMyKey, refChapterNode.Key)
        End Get
    End Property

    'Skal ikke eksistere på rod-HIERARKI !!!!
    Private ReadOnly Property IEntity_IsRoot() As Boolean Implements IEntity.IsRoot
        Get
            Return mEntity.IsRoot
        End Get
    End Property

    Private ReadOnly Property IEntity_Children(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Return mEntity.Children(strRoleKey)
        End Get
    End Property

    Private ReadOnly Property IEntity_DataBase() As Velvotro.Database Implements IEntity.DataBase
        Get
            Return mEntity.DataBase
        End Get
    End Property

    Private ReadOnly Property IEntity_IsDirty() As Boolean Implements IEntity.IsDirty
        Get
            ' Dirty state comes only from mEntity.
            Return mEntity.IsDirty
        End Get
    End Property

    Private ReadOnly Property INode_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        '-------------------------------------------------------------------------------
        'PURPOSE: Hvad sker der ved dobbeltklik
        '-------------------------------------------------------------------------------
        Get
            ' Fixed at 44. INode_QueryFunctionality does not override 44, so its status still
            ' comes from mEntity.
            Return 44
        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements NodeLib.INode.Key
        Get
            ' Routes the node key through Entity_Key, so the tree shows the chapter-node key or
            ' the SC-prefixed fallback rather than a key stored by mEntity.
            Return Entity_Key
        End Get
    End Property

    Private ReadOnly Property INode_Nodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        '-------------------------------------------------------------------------------
        'PURPOSE: Knudepunktets undernodeækvivalent
        '-------------------------------------------------------------------------------
        Get
            Return MACRO_INODE(mEntity).SubNodes(strRole)
        End Get
    End Property


#End Region '   Properties

#Region " Methods "

    Private Function IEntity_GetPrintOptions() As NodeLib.Nodes Implements IEntity.GetPrintOptions
        ' Adds no chapter-specific options; the list is exactly the wrapped entity's.
        Return mEntity.GetPrintOptions

    End Function

    Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        ' Every print option value goes through the generic ENTITY_PRINT, and revisionId is not
        ' used.
        ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)

    End Function

    Private Function IEntity_AddChild(ByVal refItem As NodeLib.INode) As Link Implements IEntity.AddChild
        Return mEntity.AddChild(refItem)
    End Function

    Private Function IEntity_AcceptChild(ByVal refItem As NodeLib.INode) As Boolean Implements IEntity.AcceptChild
        Return mEntity.AcceptChild(refItem)
    End Function

    Private Function IEntity_Node() As NodeLib.Node Implements IEntity.Node
        Return mEntity.Node
    End Function

    Private Function IEntity_LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Return mEntity.LookupText(strTagKey)
    End Function

    Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = #12:00:00 AM#, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity
        ' The revision name, date and segment keys are not passed on; the wrapped entity's
        ' parameterless MakeRevision is used.
        Return mEntity.MakeRevision()
    End Function

    Private Sub IEntity_Reset() Implements IEntity.Reset_Renamed
        mEntity.Reset_Renamed()

    End Sub

    Friend Sub x_SetEntity(ByVal refEntity As IEntity)
        ' Replaces the wrapped entity with another entity's BaseEntity, so this chapter then reads
        ' and writes that entity's properties. Because mEntity is WithEvents, the
        ' QueryTopObjectReference handler moves from the old entity to the new one. mMyKey stays
        ' the same.
        mEntity = refEntity.BaseEntity
    End Sub

    Private Sub Class_Initialize_Renamed()
        mEntity = New Entity(mEventManager)
        ' Passes False as the first x_Init argument, where the other entity wrappers here pass
        ' True.
        mEntity.x_Init(False, "ET_STATICCHAPTER", "", False)
    End Sub

    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        MyBase.New(desktop, eventManager)
        ' The key must be drawn before Class_Initialize_Renamed, so that Entity_Key has a fallback
        ' as soon as the entity exists.
        mMyKey = Utility.Key.GetKey()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ' Setting the WithEvents field to Nothing unhooks the handler.
        mEntity = Nothing
    End Sub

    Protected Overrides Function Entity_Delete() As Object

    End Function

    Private Function Entity_AddItem(ByRef refItem As NodeLib.INode, ByVal fSave As Boolean, Optional ByVal fChildMode As Boolean = False) As NodeLib.INode

        MACRO_ASSERT(True, enmErrorCodes.errInvalidEntityType, "StaticChapter::Entity_AddItem")

    End Function

    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        Return mEntity.Clone(DestProject)
    End Function

    Protected Overrides Function Entity_Save() As Boolean
        Return mEntity.Save
    End Function

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        '------------------------------------------------------------------------------
        'PURPOSE:  Spørg om en funktion eksisterer
        'INPUT:    Funktion
        'OUTPUT:   Indikation af funktion er muligt
        '------------------------------------------------------------------------------

        If 57 = dwActionCode Then
            ' Action 57 is refused here before mEntity is asked. Every other code, 44 included,
            ' gets mEntity's answer.
            Return NodeLib.Enums.enmButtonStatus.disabled
        End If

        Return MACRO_INODE(mEntity).QueryFunctionality(dwActionCode)


    End Function

#End Region '   Methods


    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        ' Answers the entity's top-object query with the StaticChapter wrapper. After x_SetEntity,
        ' the swapped-in entity receives this answer too.
        refTopEntity = Me
    End Sub


End Class 'StaticChapter
