' A header control shows one entity's name, type, icon, status, SfB number, quality, price flag
' and DKB text, and writes the user's edits back to the entity's properties. SetItem loads an item
' and fills the controls, and ShowControls then decides which editors are visible for that
' entity's properties. The mInitMode flag is raised while code fills the controls, so the change
' handlers that check it do not write the values back. Desktop RedrawItem notifications refresh
' the name, icon and status of the shown entity. Clicks and combo actions go out to the host
' through ItemAction and NameChanged.
Imports System.Runtime.InteropServices
Imports Velvotro
Imports NodeLib

Friend Class ctlEditHeader
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' True while the controls are filled from code; the handlers that check it return early
    ''' instead of writing to mEntity.
    ''' </summary>
    Private mInitMode As Boolean
    ''' <summary>
    ''' The control's own enabled state, kept separately from the base control's. It starts True in
    ''' UserControl_Initialize and is combined with fShow in ShowControls to allow name editing.
    ''' </summary>
    Private mEnabled As Boolean
    Private mEntity As Velvotro.IEntity


    Private mAutoUpdate As Boolean
    ''' <summary>
    ''' Source of the RedrawItem notifications handled in mDesktop_RedrawItem.
    ''' </summary>
    Private WithEvents mDesktop As Velvotro.Desktop

    Public Event AutoUpdateChange()
    Public Event EnabledChange()

    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    Public Event NameChanged(ByVal Sender As Object, ByVal e As NameChangedEventArgs)

    Public Property AutoUpdate() As Boolean
        Get
            AutoUpdate = mAutoUpdate
        End Get
        Set(ByVal Value As Boolean)
            ' AutoUpdateChange is raised on every assignment, even when the value is unchanged.
            mAutoUpdate = Value
            RaiseEvent AutoUpdateChange()

        End Set
    End Property
    Public Property Enabled() As Boolean
        Get

            Return mEnabled

        End Get
        Set(ByVal Value As Boolean)
            ' Only a real change has effect. SetItem reloads the current entity, and the final
            ' ShowControls(mEnabled) wins over the one SetItem made. For example, setting False
            ' disables chkStatus and hides the info button, quality, price and DKB editors.
            If Value <> mEnabled Then
                Me.chkStatus.Enabled = Value
                mEnabled = Value
                RaiseEvent EnabledChange()
                Me.SetItem(Me.mEntity)
                Call ShowControls(mEnabled)
            End If

        End Set
    End Property

    Public ReadOnly Property Entity() As Velvotro.IEntity
        Get
            Return mEntity
        End Get
    End Property
    ''' <summary>
    ''' Checked maps to the STATUS_OK registry node, otherwise to STATUS_DRAFT. CheckState is used
    ''' as a Boolean, so Indeterminate also counts as OK.
    ''' </summary>
    Private Sub chkStatus_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles chkStatus.CheckStateChanged
        If Not mInitMode Then
            If chkStatus.CheckState Then
                mEntity.StatusType = mEntity.DataBase.RegistryNodes.Item("STATUS_OK")
            Else
                mEntity.StatusType = mEntity.DataBase.RegistryNodes.Item("STATUS_DRAFT")
            End If
        End If

    End Sub
    ''' <summary>
    ''' mInitMode is held during the write and the event, so any TextChanged raised by a refresh
    ''' during them is ignored.
    ''' </summary>
    Private Sub ctlEntityName_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlEntityName.TextChanged
        If mInitMode Then
            Exit Sub
        End If
        mInitMode = True
        mEntity.Properties.Item("PROP_NAME").Value = ctlEntityName.Text

        RaiseEvent NameChanged(Me, New ctlEditHeader.NameChangedEventArgs(ctlEntityName.Text))

        mInitMode = False
    End Sub

    Private Sub ctlObjectInfo_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlObjectInfo.Click
        ' The entity is handed to the form before it is shown modally.
        frmObjektInfo.SetEntity(mEntity)
        frmObjektInfo.ShowDialog()
    End Sub

    Private Sub imgEntity_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles imgEntity.Click
        ' Clicking the icon asks the host to run ACTION_CONNECTIONS on the shown entity.
        RaiseEvent ItemAction(Me, New ctlEditHeader.ItemActionEventArgs(mEntity, Velvotro.Enums.enmVelvotroFunctions.ACTION_CONNECTIONS))
    End Sub

    Private Sub mDesktop_RedrawItem(ByRef refItem As INode, ByVal fRedrawView As Boolean, ByVal fRedrawName As Boolean, ByVal fRedrawIcon As Boolean, ByVal fRedrawToolbar As Boolean, ByVal fRedrawSubTree As Boolean, ByVal strRedrawRoleKey As String) Handles mDesktop.RedrawItem
        ' Only the shown entity is refreshed. A name redraw always applies, while an icon-only
        ' redraw is skipped while mInitMode is set.
        If TypeOf refItem Is IEntity AndAlso MACRO_SAMEENTITY(refItem, mEntity) AndAlso (fRedrawName Or (fRedrawIcon And Not mInitMode)) Then
            mInitMode = True
            ctlEntityName.Text = mEntity.EntityName
            imgEntity.Image = LoadLargeIcon(NodeIcon(mEntity))
            ' In VB a True comparison is -1, and Abs turns it into 1 (Checked). False gives 0
            ' (Unchecked).
            chkStatus.CheckState = Math.Abs(CInt(mEntity.StatusType.Key = "STATUS_OK"))
            mInitMode = False
        End If
    End Sub
    Private Sub SetLanguage()
        ' The label text comes from the resource string named "str122".
        Me.lblName.Text = My.Resources.ResourceManager.GetString("str" & CStr(122))
    End Sub
    Private Sub UserControl_Initialize()

        SetLanguage()

        mEnabled = True

        ' Setting this style allows for borderless background transparency.
        SetStyle(Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)

    End Sub

    Private Sub UserControl_ReadProperties()

        ' The field is set directly, so no AutoUpdateChange is raised at load.
        mAutoUpdate = My.Settings.ctlEditHeader_AutoUpdate

    End Sub
    ''' <summary>
    ''' refItem is ByRef, so the caller's variable can change. A collection with exactly one node is
    ''' replaced by that node, and any other count becomes Nothing. For example, three selected
    ''' nodes give Nothing, so all editors hide and the quality combo is cleared.
    ''' </summary>
    Public Sub SetItem(ByRef refItem As INode)

        Dim refSfB As Velvotro.RegistryNode
        Dim refKvalitet As Velvotro.RegistryNode

        mInitMode = True
        If Not refItem Is Nothing Then
            If TypeOf refItem Is INodes Then
                With CType(refItem, INodes)
                    If .Count = 1 Then
                        refItem = .Item(1)
                    Else
                        refItem = Nothing
                    End If
                End With
            End If
        End If

        ' The entity is cleared before the type test, so a non-entity item leaves no earlier
        ' entity behind.
        mEntity = Nothing

        If Not refItem Is Nothing Then
            If TypeOf refItem Is IEntity Then
                mEntity = refItem
                Me.lblEntityType.Text = MACRO_ENTITYTYPENAME(refItem)

                ' The caption capitalises the first letter of the type name and appends a fixed
                ' suffix, for example "wall" becomes "Wall færdigbehandlet".
                Me.chkStatus.Text = UCase(Strings.Left(MACRO_ENTITYTYPENAME(refItem), 1)) & Mid(MACRO_ENTITYTYPENAME(refItem), 2) & " færdigbehandlet"
                Me.chkStatus.Visible = Not TypeOf refItem Is Database
                Me.imgEntity.Image = LoadLargeIcon(NodeIcon(refItem))
                Me.ctlEntityName.Text = mEntity.EntityName
                ' Only a connected entity gets the tooltip, an editable name, its status and the
                ' full set of editors. Otherwise everything but the labels is hidden.
                If MACRO_ISCONNECTED(mEntity) Then
                    Me.ToolTip1.SetToolTip(Me.imgEntity, MACRO_ENTITY(refItem).EntityType.RegistryNode.NodeName)
                    Me.ctlEntityName.Enabled = mEnabled
                    Me.chkStatus.CheckState = Math.Abs(CInt(mEntity.StatusType.Key = "STATUS_OK"))
                    Call ShowControls(True)
                Else
                    Call ShowControls(False)
                End If

                ' The SfB number is shown only for a BuildingPart that has an SfB class. Every
                ' other case clears it.
                If TypeOf refItem Is BuildingPart Then
                    refSfB = mEntity.Properties.Item("PROP_SFBCLASS").Value
                    If Not refSfB Is Nothing Then
                        Me.lblSfB.Text = Trim(refSfB.SfBNumber)
                    Else
                        Me.lblSfB.Text = ""
                    End If
                Else
                    Me.lblSfB.Text = ""
                End If

                ' The price flag is compared by display text with the BOOL_YES node's name. Both
                ' lines skip entities without the property, whose editors ShowControls has already
                ' hidden.
                If mEntity.Properties.Contains("PROP_PRISBAERENDE") Then Me.chkPrisbærende.Checked = (mEntity.Properties.Item("PROP_PRISBAERENDE").ValueText = mEntity.DataBase.RegistryNodes.Item("BOOL_YES").NodeName)
                If mEntity.Properties.Contains("PROP_DKB") Then Me.tbDKB.Text = mEntity.Properties.Item("PROP_DKB").ValueText
            Else
                Call ShowControls(False)
            End If
        Else
            Call ShowControls(False)
        End If
        ' With no entity the combo loses its root so it shows nothing stale.
        If mEntity Is Nothing Then
            Call ShowControls(False)
            Me.cmbKvalitet.SetRootItem(Nothing, Nothing, False)
        Else

            refKvalitet = Nothing

            If mEntity.Properties.Contains("PROP_KVALITET") Then
                refKvalitet = mEntity.Properties.Item("PROP_KVALITET").Value
            End If

            ' cmbKvalitet.Enabled was just set by ShowControls, so the combo is filled only for a
            ' shown entity that has PROP_KVALITET.
            If Me.cmbKvalitet.Enabled Then
                Me.cmbKvalitet.SetRootItem(mEntity.DataBase.RegistryNodes.Item("REG_KVALITETSTYPER").SortedNode, refKvalitet, False)
                ' An empty quality is defaulted to the KVT_UNKNOWN node, written into the entity
                ' and selected in the combo.
                If refKvalitet Is Nothing And mEntity.Properties.Contains("PROP_KVALITET") Then
                    mEntity.Properties.Item("PROP_KVALITET").Value = mEntity.DataBase.RegistryNodes.Item("REG_KVALITETSTYPER").SortedNode.SubNodes("").Item("KVT_UNKNOWN")
                    Me.cmbKvalitet.SelectedItem = mEntity.Properties.Item("PROP_KVALITET").Value
                End If
            End If

        End If

        ' The flag is cleared only after every control is filled, so the change events raised
        ' above do not write back.
        mInitMode = False
    End Sub
    ''' <summary>
    ''' The name and type labels stay visible. Each other editor needs fShow and the matching
    ''' property on mEntity. For example, an entity with PROP_DKB but no PROP_KVALITET shows tbDKB
    ''' and hides the quality combo.
    ''' </summary>
    Private Sub ShowControls(ByVal fShow As Boolean)

        Me.lblName.Visible = True
        ' A TortalinDescription name can never be edited here.
        Me.ctlEntityName.Enabled = fShow And mEnabled And Not TypeOf mEntity Is TortalinDescription

        Me.lblEntityType.Visible = True
        ' A Database entity never shows the status box.
        If mEntity Is Nothing Then
            Me.chkStatus.Visible = fShow
        Else
            Me.chkStatus.Visible = fShow And Not TypeOf mEntity Is Database
        End If
        Me.ctlObjectInfo.Visible = fShow
        If Not mEntity Is Nothing Then
            Me.lblKvalitet.Visible = fShow And mEntity.Properties.Contains("PROP_KVALITET")
            Me.cmbKvalitet.Visible = fShow And mEntity.Properties.Contains("PROP_KVALITET")
            Me.cmbKvalitet.Enabled = fShow And mEntity.Properties.Contains("PROP_KVALITET")
            Me.chkPrisbærende.Visible = fShow And mEntity.Properties.Contains("PROP_PRISBAERENDE")
            Me.chkPrisbærende.Enabled = fShow And mEntity.Properties.Contains("PROP_PRISBAERENDE")
            Me.tbDKB.Visible = fShow And mEntity.Properties.Contains("PROP_DKB")
            Me.tbDKB.Enabled = fShow And mEntity.Properties.Contains("PROP_DKB")
            Me.LblDBK.Visible = fShow And mEntity.Properties.Contains("PROP_DKB")

        Else
            Me.lblKvalitet.Visible = False
            Me.cmbKvalitet.Visible = False
            Me.cmbKvalitet.Enabled = False
            Me.chkPrisbærende.Visible = False
            Me.chkPrisbærende.Enabled = False
            Me.tbDKB.Visible = False
            Me.tbDKB.Enabled = False
            Me.LblDBK.Visible = False
        End If
    End Sub
    Private Sub UserControl_Terminate()
        ' The entity reference is released when the control ends.
        mEntity = Nothing
    End Sub

    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)

        ' AutoUpdate is stored under the key "AutoUpdate" through a late-bound property bag.
        PropBag.WriteProperty("AutoUpdate", AutoUpdate)

    End Sub

    Private Sub cmbKvalitet_ItemAction(ByVal Sender As System.Object, ByVal e As ObvaFen.ctlCombo.ItemActionEventArgs) Handles cmbKvalitet.ItemAction
        ' Combo actions are passed on with this control as the sender.
        RaiseEvent ItemAction(Me, New ctlEditHeader.ItemActionEventArgs(e.refItem, e.dwAction))
    End Sub
    Private Sub cmbKvalitet_ItemSelected(ByVal Sender As Object, ByVal e As ctlCombo.ItemSelectedEventArgs) Handles cmbKvalitet.ItemSelected
        Dim refItem As INode

        refItem = e.refItem
        ' This handler does not consult mInitMode, and it writes only when the entity has a
        ' quality property.
        If mEntity.Properties.Contains("PROP_KVALITET") Then
            mEntity.Properties.Item("PROP_KVALITET").Value = refItem
        End If
    End Sub
    Private Sub chkPrisbærende_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrisbærende.CheckedChanged
        If mInitMode Then
            Exit Sub
        End If
        ' The checkbox state is stored as the BOOL_YES or BOOL_NO registry node rather than a
        ' Boolean.
        If Me.chkPrisbærende.Checked Then
            mEntity.Properties.Item("PROP_PRISBAERENDE").Value = mEntity.DataBase.RegistryNodes.Item("BOOL_YES")
        Else
            mEntity.Properties.Item("PROP_PRISBAERENDE").Value = mEntity.DataBase.RegistryNodes.Item("BOOL_NO")
        End If
    End Sub

    Private Sub tbDKB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDKB.TextChanged
        If mInitMode Then
            Exit Sub
        End If
        ' Each text change stores the raw text at once.
        mEntity.Properties.Item("PROP_DKB").Value = Me.tbDKB.Text
    End Sub

#Region "   Eventklasser"
    ''' <summary>
    ''' Carries the entity's new name to NameChanged handlers.
    ''' </summary>
    <ProgId("NameChangedEventArgs_NET.NameChangedEventArgs")> Public NotInheritable Class NameChangedEventArgs
        Inherits System.EventArgs
        Public strNewName As String
        Public Sub New(ByVal strNewName As String)
            Me.strNewName = strNewName
        End Sub
    End Class
    ''' <summary>
    ''' Carries the target node and the requested action to ItemAction handlers.
    ''' </summary>
    <ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
        Inherits System.EventArgs
        Public refItem As INode
        Public dwAction As Velvotro.Enums.enmVelvotroFunctions

        Public Sub New(ByVal refItem As INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class

#End Region

End Class
