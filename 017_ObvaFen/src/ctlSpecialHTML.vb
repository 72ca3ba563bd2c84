Option Strict Off
Option Explicit On

''' <summary>
''' The page of special characters: a ctlBrowserWindow showing the CUSTOM_HTMLSPECIAL page. A
''' click on one of its links raises LinkClicked with the link.
''' </summary>
Friend Class ctlSpecialHTML
	Inherits ctlBrowserWindow

	Public Sub New()
		MyBase.New()
		ctlBrowser.DocumentText = System.Text.Encoding.Default.GetString(My.Resources.CUSTOM_HTMLSPECIAL)
	End Sub
End Class
