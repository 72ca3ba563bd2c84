' Wraps a generic Entity of type ET_TILLAEGFRADRAG, created once the base constructor has run and
' reached through mEntity for saving, deleting, cloning, revisions and INode queries. Printing
' writes the base data first and then the remaining content, passing the revision id through.
' Setting the revision status saves the entity at once. Revisions are hidden, there is no
' work-description attachment and no external reference. Action codes 44 and 53 are enabled and 49
' disabled without consulting the entity.
Imports System.Runtime.InteropServices
Imports Utility.Strings

<ProgId("Work_NET.Work")> _
Public Class TillaegFradrag
    Inherits Velvotro.IEntityBase
    Implements NodeLib.INode, IEntity

#Region " Member variables "
#End Region '   Member variables

#Region " Events "
#End Region '   Events

#Region " Properties"
    Protected Overrides Property Entity_AttachedToWorkDescription() As Boolean
        Get
            ' Always False, and assignments are discarded.
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

#End Region '   Properties

#Region " Methods "
    Protected Overrides Function Entity_PrintEntity(ByVal refEntityDocument As EntityDocument, Optional ByVal dwPrintOptions As Integer = 0, Optional ByVal revisionId As String = Nothing) As Object
        Dim thisType As Type = Me.GetType()

        '--------------------------------------------------------------------------
        ' Udskriver stamdata
        '--------------------------------------------------------------------------
        Call PrintStamdata(Me, refEntityDocument)

        '--------------------------------------------------------------------------
        ' Udskriv resten
        '--------------------------------------------------------------------------
        Call DOCUMENT_PRINT(Me, refEntityDocument, dwPrintOptions, Nothing, revisionId)

    End Function

    Protected Overrides Function Entity_MakeRevision(Optional ByVal revisionName As String = "", Optional ByVal revisionDate As Date = #12:00:00 AM#, Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing) As IEntity
        ' Name, date and segment keys are all forwarded to mEntity.MakeRevision.
        Return mEntity.MakeRevision(revisionName, revisionDate, refSegmentEntityKeys)
    End Function

    Protected Overrides Property Entity_AttachedWorkDescriptionName() As String
        Get
            ' Always "", and assignments are discarded.
            Return ""
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Protected Overrides WriteOnly Property SetRevisionStatus() As String
        Set(ByVal value As String)
            'HACK: Nødvendig fordi fagobjektet ændrer status og derfor udskrives med status 
            '      set som en ændring, men med status "UDSKREVET" på pågældende plan....
            'HACK: Sletter revision-status for fagobjekt...
            If mEntity.Properties.Contains("PROP_REVISION_STATUS") Then
                ' The status is saved immediately after being set, unlike the other entity types
                ' here, which leave saving to Entity_Save. If PROP_REVISION_STATUS is absent,
                ' nothing is written or saved.
                mEntity.Properties.Item("PROP_REVISION_STATUS").Value = value
                mEntity.Save()
            End If
        End Set
    End Property

    Protected Overrides Function Entity_Delete() As Object
        mEntity.Delete()

    End Function

    Protected Overrides ReadOnly Property Entity_IsNew() As Boolean
        Get
            ' Read from mEntity on each call.
            Return mEntity.IsNew
        End Get
    End Property

    Protected Overrides Function Entity_Clone(ByRef DestProject As Project) As Clone
        ' Cloning into DestProject is done entirely by mEntity, and its Clone result is returned
        ' as is.
        Return mEntity.Clone(DestProject)

    End Function

    Public Overrides ReadOnly Property HasRevisions() As Boolean
        Get
            'HACK: Nødvendig for at skjule revisioner...
            Return False
        End Get
    End Property

    Protected Overrides Function Entity_Save() As Boolean
        ' Whether the save succeeded is reported by mEntity.
        Return mEntity.Save

    End Function

    Protected Overrides ReadOnly Property Entity_HasExternalReference() As Boolean
        Get
            Return False
        End Get
    End Property


    Private ReadOnly Property INode_DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        '-------------------------------------------------------------------------------
        'PURPOSE: Hvad sker der ved dobbeltklik
        '-------------------------------------------------------------------------------
        Get
            ' The double-click action comes from MACRO_INODE(mEntity), not from a fixed code.
            Return MACRO_INODE(mEntity).DefaultAction
        End Get
    End Property

    Private ReadOnly Property INode_Key() As String Implements NodeLib.INode.Key
        Get
            ' Uses the Key inherited from the base class.
            Return Key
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

#End Region '   Methods

    Private Sub Class_Initialize_Renamed()
        ' Assigning the WithEvents field connects mEntity_QueryTopObjectReference to the new
        ' entity.
        mEntity = New Entity(mEventManager)
        mEntity.x_Init(True, "ET_TILLAEGFRADRAG", "", False)
    End Sub

    Public Sub New(ByVal desktop As Desktop, ByVal eventManager As EventManager)
        ' The base constructor runs before mEntity is created from mEventManager.
        MyBase.New(desktop, eventManager)
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ' Setting the WithEvents field to Nothing unhooks the event handler.
        mEntity = Nothing
    End Sub

    Private Function INode_QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        '------------------------------------------------------------------------------
        'PURPOSE:  Spørg om en funktion eksisterer
        'INPUT:    Funktion
        'OUTPUT:   Indikation af funktion er muligt
        '------------------------------------------------------------------------------

        Select Case dwActionCode
            ' Codes 44 and 53 are always enabled and 49 always disabled, whatever mEntity would
            ' say. Any other code, for example 57, gets the wrapped entity's answer.
            Case 44
                Return NodeLib.Enums.enmButtonStatus.enabled

            Case 49
                Return NodeLib.Enums.enmButtonStatus.disabled

            Case 53
                Return NodeLib.Enums.enmButtonStatus.enabled

            Case Else
                Return CType(mEntity, NodeLib.INode).QueryFunctionality(dwActionCode)
        End Select


    End Function


    Private Sub mEntity_QueryTopObjectReference(ByRef refTopEntity As IEntity) Handles mEntity.QueryTopObjectReference
        ' Hands the wrapper back as the top object, so the entity's callers reach these overrides.
        refTopEntity = Me
    End Sub

End Class
