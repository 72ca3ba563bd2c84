' Form that takes a message string through a write-only property and keeps it privately; its load
' handler does no work.
Imports Velvotro
Friend Class frmNonErrorMessage
    Inherits System.Windows.Forms.Form

    Public WriteOnly Property message() As String
        Set(ByVal Value As String)
            mMessage = Value
        End Set
    End Property
    ''' <summary>
    ''' Set only through the message property; callers cannot read it back.
    ''' </summary>
    Private mMessage As String
    Private mRegNode As RegistryNode

    Private Sub frmNonErrorMessage_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub


End Class
