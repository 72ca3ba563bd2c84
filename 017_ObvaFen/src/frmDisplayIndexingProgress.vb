' Shows indexing messages as a growing log in TextBox1, pumping window messages after each append
' so the text repaints while indexing runs.
Imports Velvotro
Imports System.Text

Public Class FrmDisplayIndexingProgress

	Dim strBuilder As New StringBuilder

	Public Sub DisplayIndexingEvent(ByVal eventObj As IndexingMessageEvent)
		AddText(eventObj.message)
		Application.DoEvents()
	End Sub

	Public Sub IndexingPop(ByVal eventObj As IndexingLeaveEvent)
	End Sub

	Public Sub AddText(ByVal str As String)

		strBuilder.Append(str).AppendLine()
		Me.TextBox1.Text &= str & Environment.NewLine

		Application.DoEvents()

	End Sub

End Class
