Friend Class IListView
    Public Sub SetNextView()

    End Sub
    ''' <summary>
    ''' Get returns the default View value (0) and Set discards Value.
    ''' </summary>
    Public Property View() As System.Windows.Forms.View
        Get
        End Get
        Set(ByVal Value As System.Windows.Forms.View)
        End Set
    End Property
End Class
