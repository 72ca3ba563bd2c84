' A user control that edits an entity's work type and hosts an embedded ctlEditDocument for the
' rest of the editing. SetEntity loads an entity: it fills the work combo when the control is
' enabled, or a read-only label when it is not, and then hands the same entity to the embedded
' editor. Picking a combo item writes PROP_WORKTYPE back to the entity. Item actions from the
' embedded editor are raised again as this control's ItemAction event.
#Region "Imports"
#End Region

Friend Partial Class ctlEditWorkDescr
    Inherits UserControl

#Region "Declarations"

#Region "Member variables"

    ''' <summary>
    ''' Stays True until InitializeComponent returns, so handlers ignore events fired while child
    ''' controls are being built.
    ''' </summary>
    Private isInitializing As Boolean = True
    ''' <summary>
    ''' True only while SetEntity runs, so selection events that SetRootItem may raise are not
    ''' written back to the entity.
    ''' </summary>
    Private mInit As Boolean
    Private mEntity As Velvotro.IEntity
    Private mEnabled As Boolean

#End Region 'Member variables

#Region "Events"

    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> _
    Public NotInheritable Class ItemActionEventArgs
        Inherits EventArgs

        Public refItem As NodeLib.INode
        Public dwAction As Velvotro.Enums.enmVelvotroFunctions

        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class

    Delegate Sub ItemActionEventHandler(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    Public Event ItemAction As ItemActionEventHandler

#End Region 'Events

#End Region 'Declarations

#Region "Constructor"

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        isInitializing = False
    End Sub

#End Region 'Constructor

#Region "Eventhandlers"

    Private Sub ctlEditDocument_ItemAction(ByVal Sender As Object, ByVal e As ctlEditDocument.ItemActionEventArgs) Handles ctlEditDocument.ItemAction
        If isInitializing Then Return

        Dim refItem As NodeLib.INode = e.refItem
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions = e.dwAction

        ' Builds this control's own args type and passes Me as sender, so listeners see this
        ' control rather than the inner editor.
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, dwAction))

    End Sub

    Private Sub cmbWorkValue_ItemSelected(ByVal Sender As Object, ByVal e As ctlCombo.ItemSelectedEventArgs) Handles cmbWorkValue.ItemSelected
        If isInitializing Then Return

        Dim refWork As NodeLib.INode = e.refItem

        ' Writes only for user selections made after SetEntity has finished and an entity is
        ' loaded.
        If Not mInit And Not mEntity Is Nothing Then
            mEntity.Properties.Item("PROP_WORKTYPE").Value = refWork
        End If

    End Sub

#End Region 'Eventhandlers

#Region "Methods"

    Public Sub DetachFromDesktop()

        ctlEditDocument.DetachFromDeskTop()

    End Sub

    Public Sub OpenInNewPanel(ByVal link As Velvotro.Link)

        ctlEditDocument.OpenInNewPanel(link)

    End Sub

#End Region 'Methods

#Region "Properties"

    Public Property ControlEnabled() As Boolean
        Get
            Return mEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Set this before SetEntity, because SetEntity reads it to decide whether to fill the
            ' combo or the label.
            mEnabled = Value
            cmbWorkValue.Visible = Value
            lblWorkValue.Visible = Not Value
            ctlEditDocument.ControlEnabled = Value
        End Set
    End Property

    Public ReadOnly Property MinHeight() As Integer
        Get
            ' The sum, 5910, is a fixed value and is not measured from the child controls.
            Return 2950 + 2910 + 50
        End Get
    End Property

#End Region 'Properties

#Region "Procedures"

    Public Sub SetEntity(ByVal refEntity As Velvotro.IEntity, Optional ByVal NotBuildPart As Boolean = True)

        mEntity = refEntity
        mInit = True

        If refEntity Is Nothing Then
            ' With no entity, the combo is emptied instead of left showing the previous entity's
            ' value.
            cmbWorkValue.SetRootItem(Nothing, CType(Nothing, NodeLib.INode), False)
        Else
            Dim refWork As NodeLib.INode = refEntity.Properties.Item("PROP_WORKTYPE").Value

            If ControlEnabled Then
                cmbWorkValue.SetRootItem(refEntity.Project.WorkNodes, refWork, True)
            Else
                If refWork Is Nothing Then
                    lblWorkValue.Text = ""
                Else
                    lblWorkValue.Text = refWork.Name(False)
                End If
            End If
        End If

        ' The embedded editor gets the entity on every call, including Nothing.
        ctlEditDocument.SetEntity(refEntity, "RL_CHAPTER", NotBuildPart)

        mInit = False

    End Sub

    Public Sub Redisplay()

        ctlEditDocument.Redisplay()

    End Sub

#End Region 'Procedures

End Class
