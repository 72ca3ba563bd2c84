' Form that shows one entity's details: SetEntity hands the entity to the embedded data control,
' and the close button closes the form.
Imports Velvotro
Friend Class frmObjektInfo
    Inherits System.Windows.Forms.Form

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Public Sub SetEntity(ByVal refEnt As IEntity)
        ctlEntityData1.SetEntity(refEnt)
    End Sub
End Class
