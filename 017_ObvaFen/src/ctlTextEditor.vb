' Sizes the embedded text editor to Panel2's client width, but never below the editor's minimum
' width, whenever Panel2 or Panel1 resizes; it also stores a MaxLines setting.
Option Strict Off
Option Explicit On

Imports TXTextControl
Public Class ctlTextEditor
    Private mMaxLines As Integer = 10

    Public Property MaxLines() As Integer
        Get
            Return mMaxLines
        End Get
        Set(ByVal value As Integer)
            ' Any value is stored unchecked, including zero or negatives.
            mMaxLines = value
        End Set
    End Property


    Private Sub Panel2_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel2.ClientSizeChanged
        ' With a client width of 300 and a minimum width of 400, the editor stays 400 wide.
        TextControl1.Width = Math.Max(Panel2.ClientSize.Width, TextControl1.MinimumSize.Width)
    End Sub

    Private Sub Panel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Resize
        ' Uses Panel2's width, not Panel1's.
        TextControl1.Width = Math.Max(Panel2.ClientSize.Width, TextControl1.MinimumSize.Width)
    End Sub

    Private Sub TextControl1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextControl1.TextChanged

    End Sub

    Private Sub TextControl1_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextControl1.Changed

    End Sub
End Class
