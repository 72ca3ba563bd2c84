' Header control that shows a caption label and a refresh control, and reports changes and clicks
' as events. Setting Caption raises CaptionChange and then Refresh_Renamed with no sender. A click
' on the refresh control raises Refresh_Renamed with this control as sender, so handlers can tell
' the two cases apart by Sender. ShowRefresh maps directly to the refresh control's visibility.
Partial Friend Class ctlChildHeader
#Region " Declarations "
	Public Event ShowRefreshChange()
	Public Event CaptionChange()
	Public Event Refresh_Renamed(ByVal Sender As Object, ByVal e As System.EventArgs)
#End Region
#Region " ShowRefresh "
	Public Property ShowRefresh() As Boolean
		Get
			ShowRefresh = ctlRefresh.Visible
		End Get
		Set(ByVal Value As Boolean)
			
			ctlRefresh.Visible = Value
			RaiseEvent ShowRefreshChange()
			
		End Set
	End Property
#End Region
#Region " Caption "
	Public Property Caption() As String
		Get
			Caption = lblName.Text
		End Get
		Set(ByVal Value As String)
			
			lblName.Text = Value
			RaiseEvent CaptionChange()
			RaiseEvent Refresh_Renamed(Nothing, Nothing)
			
		End Set
	End Property
#End Region
#Region " ctlRefresh_Click "
	Private Sub ctlRefresh_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlRefresh.Click
		RaiseEvent Refresh_Renamed(Me, Nothing)
	End Sub
#End Region
#Region " UserControl_ReadProperties "
	Private Sub UserControl_ReadProperties()
		
		' Assigning through the property rather than the control raises ShowRefreshChange during
		' loading.
		ShowRefresh = My.Settings.ctlChildHeader_ShowRefresh
		
	End Sub
#End Region
#Region " UserControl_WriteProperties "
	Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
		
		PropBag.WriteProperty("Caption", Caption)
		PropBag.WriteProperty("ShowRefresh", ShowRefresh)
		
	End Sub
#End Region
End Class
