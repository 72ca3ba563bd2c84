Friend Class IEntityEdit
    Implements _IEntityEdit
    ''' <summary>
    ''' Fulfils _IEntityEdit.SetEntity with an empty body, so refEntity is not stored.
    ''' </summary>
    Public Sub SetEntity(ByVal refEntity As Velvotro.Entity) Implements _IEntityEdit.SetEntity
    End Sub
End Class
