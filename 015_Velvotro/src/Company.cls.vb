'******************************************************************************
' Company  19-08-2002
' Description : A Company class for attaching to documents
'******************************************************************************
<System.Runtime.InteropServices.ProgId("Company_NET.Company")> _
Public Class Company
    Inherits IEntityBase
    Implements NodeLib.INode
    Implements IEntity

    '******************************************************************
    ' IEntity.Entity  15-04-1999 23:45
    ' Description : Reference to entire entity
    '******************************************************************


    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            ' Companies report no revisions of their own, yet Entity_MakeRevision still creates
            ' one through the wrapped entity.
            Return False
        End Get
    End Property

    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(ByVal Value As String)
            ' Writes the status with x_SetValue and does not save. Nothing happens when the
            ' Properties lookup does not evaluate True.
            If mEntity.Properties("PROP_REVISION_STATUS") Then
                mEntity.Properties.Item("PROP_REVISION_STATUS").x_SetValue(Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A company is never tied to a work description: the flag reads False, the name below reads
    ''' "", and assignments to either are dropped.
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

    ''' <summary>
    ''' Static chapters are taken from the wrapped entity unchanged.
    ''' </summary>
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
            ' Always False, regardless of anything held on mEntity.
            Return False
        End Get
    End Property

    Protected Overloads Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            Return mEntity.IsNew
        End Get
    End Property


    '******************************************************************
    ' IEntity.GuarantyStamp   99-06-11 13:51
    '
    ' Description : Hvis en bygningsdel er rammesidret, markeres dette
    '                       med en dato, som i denne funktion kan læses.
    '
    ' Anvendes af mange, som et stykke data der går igen i alle udskrifter
    '******************************************************************
    Private ReadOnly Property GuarantyStamp() As String Implements IEntity.GuarantyStamp
        Get
            ' The guaranty stamp and the audit fields after it (ChangedBy, ChangedDate, CreatedBy,
            ' CreatedDate) are read-only strings taken straight from mEntity; this class never
            ' sets them.
            Return mEntity.GuarantyStamp
        End Get
    End Property

    '******************************************************************
    ' IEntity.ChangedBy   17-04-1999 12:14
    ' Description : Refererer til den sidst ændrende bruger
    '******************************************************************
    Private ReadOnly Property ChangedBy() As String Implements IEntity.ChangedBy
        Get
            Return mEntity.ChangedBy
        End Get
    End Property

    '******************************************************************
    ' IEntity.ChangedDate   17-04-1999 12:15
    ' Description : Reference til senestes ændringsdato for entity
    '******************************************************************
    Private ReadOnly Property ChangedDate() As String Implements IEntity.ChangedDate
        Get
            Return mEntity.ChangedDate
        End Get
    End Property

    '******************************************************************
    ' IEntity.CreatedBy   17-04-1999 12:15
    ' Description : Reference til brugeren, der oprettede entity
    '******************************************************************
    Private ReadOnly Property CreatedBy() As String Implements IEntity.CreatedBy
        Get
            Return mEntity.CreatedBy
        End Get
    End Property

    '******************************************************************
    ' IEntity.CreatedDate   17-04-1999 12:16
    ' Description : Reference til datoen for oprettelse af entity
    '******************************************************************
    Private ReadOnly Property CreatedDate() As String Implements IEntity.CreatedDate
        Get
            Return mEntity.CreatedDate
        End Get
    End Property

    ''' <summary>
    ''' Edit and preview modes live on the wrapped entity. Setting them here writes straight
    ''' through, with no local copy.
    ''' </summary>
    Private Property EditMode() As Boolean Implements IEntity.EditMode
        Get
            Return mEntity.EditMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.EditMode = Value
        End Set
    End Property

    Private Property PreviewMode() As Boolean Implements IEntity.PreviewMode
        Get
            Return mEntity.PreviewMode
        End Get
        Set(ByVal Value As Boolean)
            mEntity.PreviewMode = Value
        End Set
    End Property

    '******************************************************************
    ' IEntity.EntityDescription
    ' Description : Entietens tekstuelle beskrivelse (PROP_NAME)
    '******************************************************************
    Private ReadOnly Property EntityDescription() As String Implements IEntity.EntityDescription
        Get
            ' The text comes from mEntity.EntityDescription; nothing in this class reads PROP_NAME
            ' directly.
            Return mEntity.EntityDescription
        End Get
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

    '******************************************************************
    ' IEntity.Item  22-04-1999 10:00
    '******************************************************************
    Private Overloads ReadOnly Property SubEntity(Optional ByVal strRoleKey As String = "") As Links Implements IEntity.Children
        Get
            ' Children of every role are returned as mEntity holds them. No work-description child
            ' is created on demand, unlike in BuildingPart.
            Return mEntity.Children(strRoleKey)
        End Get
    End Property

    '******************************************************************
    ' IEntity.DataBase
    ' Description : Referens til den database, enitetens data hører ind under
    '******************************************************************
    Private ReadOnly Property DataBase() As Database Implements IEntity.DataBase
        Get
            ' The database is the wrapped entity's own; the wrapper holds no separate reference.
            Return mEntity.DataBase
        End Get
    End Property

    ''' <summary>
    ''' Exposes the wrapped entity's Desktop as IEntity.Desktop, whereas Chapter reaches its desktop
    ''' through Me.Desktop.
    ''' </summary>
    Private ReadOnly Property Desktop() As Desktop Implements IEntity.Desktop
        Get
            Return mEntity.Desktop
        End Get
    End Property


    Private ReadOnly Property EntityType() As EntityType Implements IEntity.EntityType
        Get
            Return mEntity.EntityType
        End Get
    End Property

    '******************************************************************
    ' IEntity.IsDirty
    ' Description : Er der ændret i entity siden seneste gem..
    '******************************************************************
    Private ReadOnly Property IsDirty() As Boolean Implements IEntity.IsDirty
        Get
            ' Dirty state is read from mEntity, which is also the only object that Entity_Save
            ' saves.
            Return mEntity.IsDirty
        End Get
    End Property

    ''' <summary>
    ''' Default action, sub-nodes and button status all come from MACRO_INODE(mEntity), so in the
    ''' node tree the company behaves as its wrapped entity dictates.
    ''' </summary>
    Private ReadOnly Property DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            Return MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    ''' <summary>
    ''' Exposes this object's Key member as INode.Key.
    ''' </summary>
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
    Private Function GetPrintOptions() As NodeLib.Nodes Implements IEntity.GetPrintOptions
        ' Implements IEntity.GetPrintOptions directly instead of overriding Entity_GetPrintOptions
        ' as the other two classes do, and returns the wrapped entity's options.
        Return mEntity.GetPrintOptions
    End Function


    '******************************************************************
    ' IEntity.PrintEntity   26-04-1999 08:29
    '
    ' Parameter   : 1 refEntityDocument
    '
    ' Scope       : Public
    ' Status      : OK
    ' Description : Cor udskriver.. kun tekst kapitler udskrives stadig..
    '******************************************************************
    Protected Overloads Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        ' Printing is handed to modDocument.ENTITY_PRINT with dwPrintOptions. No value is
        ' assigned, so the result is Nothing.
        modDocument.ENTITY_PRINT(Me, refEntityDocument, dwPrintOptions)
    End Function


    '******************************************************************
    ' IEntity.AddChild  22-04-1999 10:00
    ' Status      : OK
    ' Returns     : refNewItem
    ' Description : Tilføjer et element til entity..
    '******************************************************************
    Private Function AddChild(ByVal refItem As NodeLib.INode) As Link Implements IEntity.AddChild
        ' AddChild and AcceptChild both go straight to mEntity, and AddChild does not consult
        ' AcceptChild in this class.
        Return mEntity.AddChild(refItem)
    End Function

    '******************************************************************
    ' IEntity.AcceptChild
    ' Description : Kan entity acceptere at blive assiceret med dette child ?
    '******************************************************************
    Private Function AcceptChild(ByVal refItem As NodeLib.INode) As Boolean Implements IEntity.AcceptChild
        Return mEntity.AcceptChild(refItem)
    End Function

    '******************************************************************
    ' IEntity.Node  11-05-98 10:24
    ' Status      : OK
    ' Returns     : Entitets relateret nod
    '******************************************************************
    Private Function Node() As NodeLib.Node Implements IEntity.Node
        ' The node and text lookups are returned from mEntity unchanged.
        Return mEntity.Node
    End Function


    '******************************************************************
    ' IEntity.LookupText  22-04-1999 10:02
    ' Status      : OK
    ' Description : Finder webbartaget til indsættelse..
    '******************************************************************
    Private Function LookupText(ByVal strTagKey As String) As Object Implements IEntity.LookupText
        Return mEntity.LookupText(strTagKey)
    End Function

    '******************************************************************
    ' IEntity.MakeRevision  16-10-2002
    ' Status      : OK
    '******************************************************************
    Protected Overloads Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = #12:00:00 AM#, Optional ByVal refSegmentEntityKeys As System.Collections.Generic.ICollection(Of String) = Nothing) As IEntity
        ' Ignores all three arguments. It always asks for a revision with an empty name, the
        ' #12:00:00 AM# date and no segment keys, whereas Chapter and BuildingPart forward the
        ' caller's values.
        Return mEntity.MakeRevision("", #12:00:00 AM#, Nothing)
    End Function

    '******************************************************************
    ' IEntity.Reset_Renamed  22-04-1999 10:04
    ' Status      : OK
    ' Description : Generel RESET virkemåde. Her indsættes den data,
    '               som er uafhængig af valgte grupper, men som skal
    '               opfylde forhold til debadejysk...
    '******************************************************************
    Private Sub Reset_Renamed() Implements IEntity.Reset_Renamed
        ' The reset is delegated whole to mEntity; this class adds no company-specific values of
        ' its own.
        mEntity.Reset_Renamed()
    End Sub

#Region " Object system "

    ' Company.Class_Initialize
    '-------------------------------------------------------------------------------
    ' Purpose:  Prepares Company for use
    '-------------------------------------------------------------------------------
    Private Sub Class_Initialize_Renamed()

        ' Created with mEventManager and bound by x_Init to "ET_COMPANY" with True and an empty
        ' third argument. Assigning mEntity here connects the QueryTopObjectReference handler
        ' below.
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_COMPANY", "", False)

    End Sub

    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        ' The base constructor runs before the wrapped entity is created. Company stores no
        ' desktop of its own; IEntity.Desktop reads it from mEntity.
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub


    ' Company.Class_Terminate
    '-------------------------------------------------------------------------------
    ' Purpose:  Deallocates all class-level objects, etc...
    '-------------------------------------------------------------------------------
    Private Sub Class_Terminate_Renamed()
        ' Drops the reference to the wrapped entity; after that, every delegating member here
        ' would have no entity to use.
        mEntity = Nothing
    End Sub

#End Region

    '******************************************************************************
    ' Company.Delete
    ' Status : Do
    '******************************************************************************
#Region "Delete"

    Protected Overloads Overrides Function Entity_Delete() As Object
        ' Deletes straight away with no external cleanup or save. No value is assigned, so Nothing
        ' is returned.
        mEntity.Delete()
    End Function

#End Region

    '******************************************************************************
    ' Company.Clone
    ' Status : Do
    '******************************************************************************
#Region "Clone"

    Protected Overloads Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        ' Clones into DestProject without blanking any external properties first.
        Return mEntity.Clone(DestProject)
    End Function

#End Region

    '******************************************************************************
    ' Company.Save
    ' Status : Do
    '******************************************************************************
#Region "Save"

    Protected Overloads Overrides Function Entity_Save() As Boolean
        ' Saves the wrapped entity without computing derived fields and returns its result.
        Return mEntity.Save()
    End Function

    Private Function xQueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        Return MACRO_INODE(mEntity).QueryFunctionality(dwActionCode)
    End Function

    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        ' Returns this Company as the top object when the wrapped entity asks, so the entity's
        ' queries reach the wrapper and its overrides.
        refTopEntity = Me
    End Sub

#End Region

End Class
