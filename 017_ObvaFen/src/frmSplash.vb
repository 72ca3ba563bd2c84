' Splash window that sizes itself to a bundled bitmap, centers on the primary screen, and shows
' the version and an edition caption. Callers advance its progress bar through SetProgress during
' startup and call SetDesktop once the edition is known. Terminate starts a 2.5 second timer whose
' tick clears the global gfrmSplash reference and closes the form. FormClosed then drops the
' bitmap.
#Region "Imports"

Imports velvotro
Imports velvotro.Settings
Imports ObvaFen.modClientMacros
Imports ObvaFen.modVelvotro

#End Region

Friend Class frmSplash
	Inherits System.Windows.Forms.Form
	
#Region "Form Functions"

	''' <summary>
	''' Closing is deferred: the form stays up 2500 ms after this call, then Timer1_Tick closes it.
	''' </summary>
	Public Sub Terminate()
		Timer1.Interval = 2500
		Timer1.Enabled = True
	End Sub
	
	Private Sub frmSplash_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        pBar.Text = ""
		pBar.Visible = True
		
		' edImage changes nothing, edSkole shows a fixed caption, and any other edition gets the
		' text of resource "str106" with NOAMP applied, without changing its visibility.
		Select Case Desktop.DefaultInstance.Settings.ProgramVersion
			Case EProgramVersion.edImage
				
			Case EProgramVersion.edSkole
				lblDemo.Text = "Skoleversion"
				lblDemo.Visible = True
				
			Case Else
				lblDemo.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 106))
		End Select
		
		'set version numbers
		If My.Application.Info.Version.Minor = 0 Then
            Label1.Text = "  " & CStr(My.Application.Info.Version.Major) & "." & CStr(My.Application.Info.Version.Minor) & " (build: " & CStr(My.Application.Info.Version.Revision) & ")  "
        Else
            Label1.Text = " v" & CStr(My.Application.Info.Version.Major) & "." & CStr(My.Application.Info.Version.Minor) & " (build:" & CStr(My.Application.Info.Version.Revision) & ")"
        End If
		
		'get color depth for splashscreen
        Dim ColorDepth As Integer = MACRO_COLORDEPTH(CInt(Handle))


        ' The form takes the bitmap's size and is centered by halving the spare space, e.g. screen
        ' 1920 minus form 600 leaves 1320, \2 gives left 660.
        refPic = My.Resources.bmpSPLASH
        With Me
            .Width = refPic.Width
            .Height = refPic.Height

            .Left = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX((Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(.Width)) \ 2))
            .Top = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY((Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(.Height)) \ 2))
        End With
		
		' Right-aligns Label1 against the form's right edge.
		Label1.Left = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(Me.Width) - Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(Label1.Width)))
		
		' Puts the bar 16 twips above the form's bottom edge.
		pBar.Top = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(Me.Height) - Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(pBar.Height) - 16))
		
	End Sub
	
	Public Sub SetDesktop()
		' Only the demo edition leaves lblDemo visible.
		lblDemo.Visible = Desktop.DefaultInstance.Settings.ProgramVersion = EProgramVersion.edDemo
	End Sub
	
	''' <summary>
	''' DoEvents lets the bar repaint while startup work holds the UI thread.
	''' </summary>
	Public Sub SetProgress(ByVal dwValue As Short)
        pBar.SetTextAndProgress(CInt(dwValue), "")
        System.Windows.Forms.Application.DoEvents()
	End Sub
	
#End Region

#Region "Form Variables"

    Dim refPic As Image

#End Region

    Private Sub frmSplash_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The version label is shown only while the bitmap is present.
        If Not refPic Is Nothing Then
            eventArgs.Graphics.DrawImage(refPic, 0, 0, Me.Width, Me.Height)
            Label1.Visible = True
        Else
            Label1.Visible = False
        End If


    End Sub

    Private Sub frmSplash_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        refPic = Nothing
    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        gfrmSplash = Nothing
        Timer1.Enabled = False
        Me.Close()
    End Sub
End Class
