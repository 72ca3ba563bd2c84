' Runs the print preview from frmPrint when the form is activated, then closes itself, and keeps a
' fixed size.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmShowPreview
  Inherits System.Windows.Forms.Form

  Private Sub frmShowPreview_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
    frmPrint.DoShowPreview()
    Me.Close()
  End Sub

  Private Sub frmShowPreview_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
    ' Any resize snaps back to 1605 by 2895 twips, converted to pixels.
    Me.Height = VB6.TwipsToPixelsY(1605)
    Me.Width = VB6.TwipsToPixelsX(2895)
  End Sub
End Class
