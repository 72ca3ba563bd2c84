''' <summary>
''' Builds the control by calling the base constructor, then InitializeComponent.
''' </summary>
Class ctlDokEdit

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
