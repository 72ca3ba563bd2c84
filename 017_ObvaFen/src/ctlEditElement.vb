' Forwards entities and links to the embedded ctlEditDocument control, so it serves as an
' _IEntityEdit editor without logic of its own.
#Region "Includes"

Imports Velvotro

#End Region

Friend Class ctlEditElement
    Inherits System.Windows.Forms.UserControl
    Implements _IEntityEdit

    Private mEntity As Entity

    ''' <summary>
    ''' Routed through the public SetEntity so both paths pass the same fixed arguments.
    ''' </summary>
    Private Sub _IEntityEdit_SetEntity(ByVal refEntity As Velvotro.Entity) Implements _IEntityEdit.SetEntity
        Call Me.SetEntity(refEntity)
    End Sub

    Public Sub OpenInNewPanel(ByVal [link] As Velvotro.Link)
        Call Me.ctlEditDocument.OpenInNewPanel(link)
    End Sub

    Public Sub SetEntity(ByVal refEntity As Entity)

        Call Me.ctlEditDocument.SetEntity(refEntity, "DOC_STATICCHAPTER", True)
    End Sub

End Class
