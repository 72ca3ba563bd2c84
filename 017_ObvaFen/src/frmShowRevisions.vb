Imports Velvotro
Imports Velvotro.Enums
Imports Velvotro.VelvotroConsts
Imports KernelRegistry.VelvotroReg

''' <summary>
''' Lists the revisions of one entity. SetEntity must be called first, since every handler uses
''' mainEnitity and refQuery.
''' </summary>
Public Class frmShowRevisions



#Region "Instance Fields"

    Private refQuery As Query
    Private mainEnitity As IEntity

    Private mRefSegmentEntities As ICollection(Of String)

#End Region

    ''' <summary>
    ''' Construcs a new instance of <see cref="frmShowRevisions"/> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Returns whether the current revision handling is partial or not.
    ''' </summary>
    ''' <returns>
    ''' <c>True</c> if the current revision is partial, otherwise <c>false</c>.
    ''' </returns>
    Private Function PartialRevision() As Boolean

        ' Null and empty both mean a global revision; any segment key makes it partial.
        Dim v As Boolean = (Not Me.mRefSegmentEntities Is Nothing AndAlso 0 < Me.mRefSegmentEntities.Count)

        Return v
    End Function

    ''' <summary>
    ''' Returns whether the loaded work or document has a partial revision or not.
    ''' </summary>
    ''' <returns>
    ''' <c>true</c> if the loaded work or document has a partial revision,
    ''' otherwise <c>false</c>.
    ''' </returns>
    ''' <remarks>However, if the loaded entity is neither a work nor a document
    ''' it wiil always return <c>false</c>.
    ''' </remarks>
    Private Function HasPartialRevision() As Boolean
        ' A DBNull flag counts as not set; only the value 1 counts as set.
        If (Me.mainEnitity.EntityType.Key = ET_WORK OrElse Me.mainEnitity.EntityType.Key = ET_DOCUMENT) Then
            If Not IsDBNull(Me.mainEnitity.Properties.Item(PROP_PARTIALLYREVIDED).Value) Then
                Return (Me.mainEnitity.Properties.Item(PROP_PARTIALLYREVIDED).Value = 1)
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' Returns whether the loaded work or document has a global revision or not.
    ''' </summary>
    ''' <returns>
    ''' <c>true</c> if the loaded work or document has a global revision,
    ''' otherwise <c>false</c>.
    ''' </returns>
    ''' <remarks>However, if the loaded entity is neither a work nor a document
    ''' it wiil always return <c>false</c>.
    ''' </remarks>
    Private Function HasGlobalRevision() As Boolean
        If (Me.mainEnitity.EntityType.Key = ET_WORK OrElse Me.mainEnitity.EntityType.Key = ET_DOCUMENT) Then
            If Not IsDBNull(Me.mainEnitity.Properties.Item(PROP_GLOBALLYREVIDED).Value) Then
                Return (Me.mainEnitity.Properties.Item(PROP_GLOBALLYREVIDED).Value = 1)
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' Refreshes the query view and revision display on the main window.
    ''' </summary>
    Private Sub RefreshRevisionView()
        ' PushState and PopState put the query's selection back after this search.
        refQuery.PushState()
        refQuery.SelectedEntity = Me.mainEnitity
        refQuery.Search()
        Me.CtlList1.SetListData(refQuery, "REVISIONS")

        ' Archiving is blocked when the requested kind conflicts with the entity's flag. With
        ' segment keys and the global flag at 1, the button is disabled.
        Me.ArkiverRevision.Enabled = Not ((Me.PartialRevision() And Me.HasGlobalRevision()) Or (Not Me.PartialRevision() And Me.HasPartialRevision()))
        refQuery.PopState()
    End Sub

    ''' <summary>
    ''' Sets the root entity to the <see cref="frmShowRevisions"/> form.
    ''' </summary>
    ''' <param name="refEntity">The root entity that shall be shown with its' revision.</param>
    ''' <param name="refSegmentEntityKeys">A set of reference entities to 
    ''' the root entity that are partially revided or null.</param>
    Public Sub SetEntity(ByVal refEntity As IEntity,
                         Optional ByVal refSegmentEntityKeys As ICollection(Of String) = Nothing)

        Me.CtlList1.DetachFromDeskTop()
        Me.mainEnitity = refEntity
        Me.mRefSegmentEntities = refSegmentEntityKeys

        refQuery = Me.mainEnitity.Project.QueryObject("REVISIONS")

        refQuery.Initialize(False, True, New Object() {ET_BUILDINGPART, ET_DETAIL, ET_DOCUMENT, ET_WORK, ET_ROOM, ET_CONTACT, ET_COMPANY, ET_FILE, ET_TILLAEGFRADRAG, ET_VARIABLEYDELSER}, False)

        refQuery.RevisionSearchMode = True
        refQuery.SelectedEntity = Me.mainEnitity

        Call RefreshRevisionView()

    End Sub

    Private Sub lstProjects_ItemAction(ByVal Sender As System.Object, ByVal e As ObvaFen.ctlList.ItemActionEventArgs) Handles CtlList1.ItemAction
        Dim refItem As NodeLib.INode = e.refItem
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions = e.dwAction

        ' Show and edit open the same entity form; other actions are ignored.
        Select Case dwAction
            Case enmVelvotroFunctions.enmluShowEntity, enmVelvotroFunctions.enmluEditEntity
                modVelvotro.ShowEntityForm(refItem, False)
        End Select
    End Sub

    Private Sub BtnAnnulerVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAnnulerVersion.Click
        If Windows.Forms.DialogResult.Yes = MessageBox.Show("Er du sikker på, at du vil annullere den seneste revision med revisions-ID’et: " + Me.mainEnitity.Properties.Item(PROP_REVISION_NO).Value.ToString() + " ?", "Advarsel", MessageBoxButtons.YesNo) Then
            Dim en As IEnumerator = refQuery.ResultEntities.GetEnumerator
            Dim haveVoid As Object = False
            ' Voids only the first listed revision with the entity's current number that is not
            ' already VOID; haveVoid ends the loop. With no match nothing changes.
            While (en.MoveNext() And Not haveVoid)
                If (CType(en.Current, IEntity).Properties.Item(PROP_REVISION_NO).Value = mainEnitity.Properties.Item(PROP_REVISION_NO).Value And Not (CType(en.Current, IEntity).Properties.Item(PROP_REVISION_STATUS).ValueText = "VOID")) Then
                    CType(en.Current, IEntity).SetRevisionStatus = "VOID"

                    haveVoid = True
                End If
            End While
            Call RefreshRevisionView()
        End If

    End Sub

    Private Sub ArkiverRevision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArkiverRevision.Click
        ' The dialog is told whether the list has no revisions yet.
        Dim oDlg As New frmChooseRevisionName(refQuery.ResultEntities.Count = 0)

        If Windows.Forms.DialogResult.OK = oDlg.ShowDialog() Then
            ' Hides the dialog and repaints this form before the wait cursor is set and the
            ' revision is made.
            oDlg.Visible = False
            frmMain.DefaultInstance.Focus()
            Focus()
            Refresh()
            Cursor.Current = Cursors.WaitCursor

            ' Revision
            If (Not Me.mRefSegmentEntities Is Nothing) AndAlso 0 < Me.mRefSegmentEntities.Count Then 'partially revision starten
                ' Hæver flaget, at arbejer/dokument partially revised 
                Me.mainEnitity.BaseEntity().Properties.Item(PROP_PARTIALLYREVIDED).Value = 1
            Else 'global revision starten
                Me.mainEnitity.BaseEntity().Properties.Item(PROP_GLOBALLYREVIDED).Value = 1
            End If

            ' The flag is raised before MakeRevision, which gets the same segment keys; null or
            ' empty means a global revision.
            Me.mainEnitity.MakeRevision(oDlg.RevisionName.Text, oDlg.RevisionDate.Value, Me.mRefSegmentEntities)


            Me.mainEnitity.Save()

            Call RefreshRevisionView()

            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub BtnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExport.Click
        Dim oPrint As New frmPrint

        oPrint.SetEntity(Me.CtlList1.SelectedItem, True)
        oPrint.ShowDialog(Me)
    End Sub

    Private Sub BtnDelvisExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelvisExport.Click

        Dim oPrint As New frmPrint

        oPrint.SetEntity(Me.CtlList1.SelectedItem, False)
        ' This form closes before the print dialog opens, so the main window owns that dialog.
        Me.Hide()
        Me.Close()
        oPrint.ShowDialog(frmMain.DefaultInstance)
    End Sub

    Private Sub CtlList1_ItemSelected(ByVal Sender As System.Object, ByVal e As ObvaFen.ctlList.ItemSelectedEventArgs) Handles CtlList1.ItemSelected
        Dim partiallyRef As Integer = 0

        ' A DBNull flag counts as 0. The flag comes from the main entity, not the selected item.
        If Not IsDBNull(Me.mainEnitity.Properties.Item(PROP_PARTIALLYREVIDED).Value) Then
            partiallyRef = CInt(Me.mainEnitity.Properties.Item(PROP_PARTIALLYREVIDED).Value)
        End If

        ' Partial export needs a selection and a partially revised entity; full export needs only
        ' a selection.
        Me.BtnDelvisExport.Enabled =  Not (e.refItem Is Nothing OrElse partiallyRef = 0)
        Me.BtnExport.Enabled = (Not e.refItem Is Nothing)
    End Sub
End Class
