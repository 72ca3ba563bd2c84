'******************************************************************************
' Chapter  99-08-05 13:02 Version 1.00
'
' Description : Repræsenterer tekst og kapitel infrastruktur
'******************************************************************************
<System.Runtime.InteropServices.ProgId("Chapter_NET.Chapter")> _
Public Class Chapter
    Inherits IEntityBase
    Implements NodeLib.INode
    Implements IEntity

    ''' <summary>
    ''' Chapters report no revisions of their own, although Entity_MakeRevision below still forwards
    ''' to the wrapped entity.
    ''' </summary>
    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(ByVal Value As String)
            ' Writes with x_SetValue and, unlike BuildingPart, does not save the entity. The value
            ' is written only when the Properties lookup evaluates True.
            If mEntity.Properties("PROP_REVISION_STATUS") Then
                mEntity.Properties.Item("PROP_REVISION_STATUS").x_SetValue(Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A chapter is never attached to a work description: this flag always reads False, the name
    ''' below always reads "", and both setters drop their values.
    ''' </summary>
    Protected Overloads Overrides Property Entity_AttachedToWorkDescription() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    '******************************************************************************
    ' SetAttachedWorkDescriptionName  13-09-2002
    '******************************************************************************
    Protected Overloads Overrides Property Entity_AttachedWorkDescriptionName() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Private ReadOnly Property StaticChapters() As Links Implements IEntity.StaticChapters
        Get
            Return mEntity.StaticChapters
        End Get
    End Property

    '******************************************************************
    ' IEntity.HasExternalReference
    ' Description : Is entity reference external ?
    '******************************************************************
    Protected Overloads Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
        Get
            ' Always False; mEntity is not consulted for external references.
            Return False
        End Get
    End Property

    Protected Overloads Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            Return mEntity.IsNew
        End Get
    End Property

    Private Property PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Return mEntity.PreviewMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.PreviewMode = Value
        End Set
    End Property

    ''' <summary>
    ''' The name is read as ValueText but written through Value, so a reader gets the text form of
    ''' whatever was assigned.
    ''' </summary>
    Public Property ChapterName() As String
        Get
            Return mEntity.Properties.Item("PROP_NAME").ValueText
        End Get
        Set(ByVal Value As String)
            mEntity.Properties.Item("PROP_NAME").Value = Value
        End Set
    End Property

    ''' <summary>
    ''' Text, HelpText and BasisText map one to one onto PROP_CHAPTERTEXT, PROP_CHAPTERHELP and
    ''' PROP_CHAPTERBASISTEXT. Each is read through Value with an implicit conversion to String, and
    ''' each property must exist on the ET_CHAPTER type.
    ''' </summary>
    Public Property Text() As String
        Get
            Return mEntity.Properties.Item("PROP_CHAPTERTEXT").Value
        End Get
        Set(ByVal Value As String)
            mEntity.Properties.Item("PROP_CHAPTERTEXT").Value = Value
        End Set
    End Property

    Public Property HelpText() As String
        Get
            Return mEntity.Properties.Item("PROP_CHAPTERHELP").Value
        End Get
        Set(ByVal Value As String)
            mEntity.Properties.Item("PROP_CHAPTERHELP").Value = Value
        End Set
    End Property

    Public Property BasisText() As String
        Get
            Return mEntity.Properties.Item("PROP_CHAPTERBASISTEXT").Value
        End Get
        Set(ByVal Value As String)
            mEntity.Properties.Item("PROP_CHAPTERBASISTEXT").Value = Value
        End Set
    End Property

    '******************************************************************
    ' IEntity.IsRoot
    ' Description : Entitet uden forældre (sjældent)
    '******************************************************************
    Private ReadOnly Property IsRoot() As Boolean Implements IEntity.IsRoot
        Get
            Return mEntity.IsRoot
        End Get
    End Property

    ''' <summary>
    ''' Unlike BuildingPart, no child is created on demand: every role, RL_WORKDESCR included, is
    ''' returned exactly as mEntity holds it.
    ''' </summary>
    Private Overloads ReadOnly Property SubEntity(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            Return mEntity.Children(strRoleKey)
        End Get
    End Property


    '******************************************************************
    ' IEntity.EntityDescription 09-03-01
    '
    ' Description : To be used as description, the replace for EntityName some time..
    ' Can it be used also for altering entity name everywhere..
    '******************************************************************
    Private ReadOnly Property EntityDescription() As String Implements IEntity.EntityDescription
        Get

        End Get
    End Property

    ''' <summary>
    ''' Fixed at 0 instead of asking MACRO_INODE, even though SubNodes below still delegates to it.
    ''' </summary>
    Private ReadOnly Property DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            Return 0
        End Get
    End Property

    Private ReadOnly Property mKey() As String Implements NodeLib.INode.Key
        Get
            Return Me.Key
        End Get
    End Property

    Private ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return MACRO_INODE(mEntity).SubNodes(strRole)
        End Get
    End Property

    '******************************************************************
    ' IEntity.GetPrintOptions  26-04-1999 08:49
    '
    ' Description : Lister tilgængelige udskrivningsmuligheder op
    '******************************************************************
    Protected Overloads Overrides Function Entity_GetPrintOptions() As NodeLib.Nodes
        ' Print options come from the wrapped entity, whereas BuildingPart builds its own single
        ' option.
        Return mEntity.GetPrintOptions
    End Function

    '******************************************************************
    ' IEntity.PrintEntity   26-04-1999 08:29
    ' Parameter   : 1 refEntityDocument
    ' Scope       : Public
    ' Status      : OK
    ' Description : Udskrift af tekst kapitel. Udskrives:
    '               1) Forud for knyttede tekstformer
    '               2) Forud for underkapitler
    '******************************************************************
    Protected Overloads Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        ' Printing is handed whole to modDocument.ENTITY_PRINT together with dwPrintOptions. No
        ' value is assigned, so the function returns Nothing.
        modDocument.ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)
    End Function

    Protected Overloads Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = #12:00:00 AM#, Optional ByVal refSegmentEntityKeys As System.Collections.Generic.ICollection(Of String) = Nothing) As IEntity
        ' The name, date and segment keys are passed on to the entity.
        Return mEntity.MakeRevision(revisionName, revisionDate, refSegmentEntityKeys)
    End Function

#Region " Object system "

    ' Chapter.Class_Initialize
    '-------------------------------------------------------------------------------
    ' Purpose:  Prepares Chapter for use
    '-------------------------------------------------------------------------------
    Private Sub Class_Initialize_Renamed()
        ' x_Init gets False and an empty third argument for "ET_CHAPTER", where BuildingPart
        ' passes True and "PROP_SFBCLASS".
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(False, "ET_CHAPTER", "", False)
    End Sub

    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        ' The base constructor runs first, then the wrapped entity is created. No mDesktop is
        ' stored here; redraws go through Me.Desktop.
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

    ' Chapter.Class_Terminate
    '-------------------------------------------------------------------------------
    ' Purpose:  Deallocates all class-level objects, etc...
    '-------------------------------------------------------------------------------
    Private Sub Class_Terminate_Renamed()
        ' Releases the reference to the wrapped entity. Every member of this class reads mEntity,
        ' so calls made afterwards have no entity to work on.
        mEntity = Nothing
    End Sub

#End Region

    '******************************************************************************
    ' Chapter.Delete
    ' Status : Do
    '******************************************************************************
#Region "Delete"

    Protected Overloads Overrides Function Entity_Delete() As Object
        ' Deletes directly, with no external cleanup or prior save. Nothing is assigned to the
        ' result, so Nothing is returned, whereas BuildingPart returns Delete's result.
        mEntity.Delete()

    End Function

#End Region

    '******************************************************************************
    ' Chapter.Clone
    ' Status : Do
    '******************************************************************************
#Region "Clone"

    Protected Overloads Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        ' Clones as is; unlike BuildingPart, no external properties are blanked first.
        Return mEntity.Clone(DestProject)
    End Function

#End Region

    '******************************************************************************
    ' Chapter.Save
    ' Status : Do
    '******************************************************************************
#Region "Save"

    Protected Overloads Overrides Function Entity_Save() As Boolean
        ' Saves without computing any derived fields, unlike BuildingPart's SFB description and
        ' work-description flag.
        Return mEntity.Save()
    End Function

#End Region

    Private Sub mEntity_PropertyChanged(ByVal refProperty As Property_Renamed)
        ' Only changes to object-valued properties trigger a redraw of this chapter on the
        ' desktop, with the third flag set; plain value edits cause no redraw.
        If refProperty.IsObject Then
            Me.Desktop.RedrawItem_Renamed(Me, False, False, True, False, False, "")
        End If
    End Sub

    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        ' Hands this Chapter back as the top object when the wrapped entity asks.
        refTopEntity = Me
    End Sub

End Class
