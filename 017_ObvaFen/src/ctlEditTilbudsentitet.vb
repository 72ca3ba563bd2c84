' A user control that edits three properties of an entity: an enterprise chosen from a dropdown, a
' quantity text and a unit text. SetEntity loads the entity's values into the controls while mInit
' is True, and the change handlers write user edits back into the entity only once mInit is False.
' mInit starts True, so edits before the first SetEntity call are ignored.
Imports Velvotro
Imports NodeLib

Public Class ctlEditTilbudsentitet

    Private mEntity As IEntity
    ''' <summary>
    ''' Is True while SetEntity loads the fields, so the handlers ignore the events raised while
    ''' the fields are being loaded.
    ''' </summary>
    Private mInit As Boolean = True

    Public Sub SetEntity(ByVal refEntity As IEntity)
        Dim refEnterprise As RegistryNode

        ' A null entity leaves the previous entity and the flag unchanged.
        If refEntity Is Nothing Then Return

        mInit = True
        mEntity = refEntity
        refEnterprise = mEntity.Properties.Item("PROP_ENTERPRISE").Value

        ' The dropdown is filled only when it is enabled, so a disabled dropdown never changes the
        ' stored enterprise.
        If ddEnterprise.Enabled = True Then
            ' ddEnterprise
            ddEnterprise.SetRootItem(mEntity.DataBase.RegistryNodes("REG_ENTERPRISETYPES").SortedNode, refEnterprise, False)
            ' An entity without an enterprise takes the dropdown's default selection.
            If refEnterprise Is Nothing Then
                mEntity.Properties.Item("PROP_ENTERPRISE").Value = ddEnterprise.SelectedItem
            End If
        End If

        ' tbMaengde
        tbMaengde.Text = mEntity.Properties.Item("PROP_MAENGDE").ValueText

        ' tbEnhed
        tbEnhed.Text = mEntity.Properties.Item("PROP_ENHED").ValueText

        mInit = False
    End Sub

    Private Sub ddEnterprise_ItemSelected(ByVal Sender As System.Object, ByVal e As ObvaFen.ctlCombo.ItemSelectedEventArgs) Handles ddEnterprise.ItemSelected
        Dim refNode As INode = e.refItem

        If mInit = False Then
            mEntity.Properties.Item("PROP_ENTERPRISE").Value = refNode
        End If
    End Sub


    Private Sub tbEnhed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbEnhed.TextChanged
        If mInit = False Then
            ' A 17th character cuts the text back to 16 and moves the caret to the end. Setting
            ' Text raises TextChanged again, and that second call stores the 16 characters.
            If tbEnhed.Text.Length > 16 Then
                tbEnhed.Text = tbEnhed.Text.Substring(0, 16)
                tbEnhed.SelectionStart = 16
            End If
            mEntity.Properties.Item("PROP_ENHED").Value = tbEnhed.Text
        End If
    End Sub

    Private Sub tbMaengde_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbMaengde.TextChanged
        If mInit = False Then
            ' The quantity follows the same 16-character rule as the unit.
            If tbMaengde.Text.Length > 16 Then
                tbMaengde.Text = tbMaengde.Text.Substring(0, 16)
                tbMaengde.SelectionStart = 16
            End If
            mEntity.Properties.Item("PROP_MAENGDE").Value = tbMaengde.Text
        End If
    End Sub
End Class
