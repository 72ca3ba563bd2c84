' A user control for paging through a Query's results and launching a detail search on the
' selected item. SetQuery stores the query and clears its selection, then Redisplay derives button
' states, the page label and detail-search availability from CurrentPage and PageCount. Each
' button handler calls the query, raises RefreshDisplay so the host can reload, then calls
' Redisplay. A timer counts ticks once paging is possible, and StopAlert resets the counter and
' the buttons' bold state.
Imports Velvotro

Friend Class ctlPageSelect
	Inherits System.Windows.Forms.UserControl

	Private mQuery As Query

	<System.Runtime.InteropServices.ProgId("PreviewChangedEventArgs_NET.PreviewChangedEventArgs")> _
	Public NotInheritable Class PreviewChangedEventArgs
		Inherits EventArgs

		Public ShowPreview As Boolean

		Public Sub New(ByVal ShowPreview As Boolean)
			Me.ShowPreview = ShowPreview
		End Sub
	End Class

	Public Event PreviewChanged(ByVal Sender As Object, ByVal e As PreviewChangedEventArgs)
	Public Event RefreshDisplay(ByVal Sender As Object, ByVal e As EventArgs)

	Public Property PreviewMode() As Boolean
		Get
			Return btnPreview.Checked
		End Get
		Set(ByVal Value As Boolean)
			btnPreview.Checked = Value
		End Set
	End Property

	''' <summary>
	''' Passing Nothing hides the navigation controls. Redisplay still runs, but without a query it
	''' only stops the alert timer.
	''' </summary>
	Public Sub SetQuery(ByVal refQuery As Query)
		mQuery = refQuery
		If Not mQuery Is Nothing Then
			mQuery.SelectedEntity = Nothing
			btnDetailSearch.Visible = True
			btnNext.Visible = True
			btnPrev.Visible = True
			Label3.Visible = True
		Else
			btnDetailSearch.Visible = False
			btnNext.Visible = False
			btnPrev.Visible = False
			Label3.Visible = False
		End If

		Redisplay()
	End Sub

	Public Sub Redisplay()

		Dim allowNext, allowPrev As Boolean

        StopAlert()

        If Not mQuery Is Nothing Then
            btnDetailSearch.Visible = True

            ' Pages are 1-based. On page 1 of 3, Prev is off and Next is on. On page 3 of 3 it is
            ' the reverse.
            allowPrev = (mQuery.CurrentPage > 1)
            btnPrev.Enabled = allowPrev

            allowNext = (mQuery.CurrentPage < mQuery.PageCount)
            btnNext.Enabled = allowNext
            If btnNext.Enabled Or btnPrev.Enabled Then
                StartAlert()
            End If
            ' A count of zero blanks the label instead of showing a page position.
            If mQuery.PageCount = 0 Then
                Label3.Text = ""
            Else
                Label3.Text = "Side " & mQuery.CurrentPage & " af " & mQuery.PageCount
            End If

            ' Rechecking the query's own selection keeps detail search consistent after a page
            ' change, a search or a new query.
            CheckSelectedItem(mQuery.SelectedEntity)

        End If


	End Sub

    Private Sub btnDetailSearch_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles btnDetailSearch.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            mQuery.SearchDetails()
            Me.Cursor = Cursors.Default

            RaiseEvent RefreshDisplay(Me, Nothing)

            Redisplay()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Call modErrorHandler.SHOWALERT(ex)
        End Try

    End Sub

    Private Sub btnNext_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            ' This guard repeats Redisplay's rule. Redisplay still runs when no page change
            ' happens, so the button states are refreshed.
            If mQuery.CurrentPage < mQuery.PageCount Then
                Me.Cursor = Cursors.WaitCursor
                mQuery.NextPage()
                Me.Cursor = Cursors.Default

                RaiseEvent RefreshDisplay(Me, Nothing)
            End If

            Redisplay()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Call modErrorHandler.SHOWALERT(ex)
        End Try
    End Sub

	Private Sub btnPrev_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click
		Try
			If mQuery.CurrentPage > 1 Then
				Me.Cursor = Cursors.WaitCursor
				mQuery.PreviousPage()
				Me.Cursor = Cursors.Default

				RaiseEvent RefreshDisplay(Me, Nothing)
			End If

			Redisplay()
		Catch ex As Exception
			Me.Cursor = Cursors.Default
			Call modErrorHandler.SHOWALERT(ex)
		End Try
	End Sub

	Private Sub btnPreview_CheckedChanged() Handles btnPreview.CheckedChange
		RaiseEvent PreviewChanged(Me, New PreviewChangedEventArgs(btnPreview.Checked))
	End Sub
	
	''' <summary>
	''' Detail search is enabled only for a BuildingPart, and only if the query does not disable it.
	''' Items that are not an IEntity clear the query's selection. A missing query or item just
	''' disables the button and leaves the selection unchanged.
	''' </summary>
	Public Sub CheckSelectedItem(ByVal refItem As NodeLib.INode)
		
		If mQuery Is Nothing Then
			btnDetailSearch.Enabled = False
			Exit Sub
		End If

		If refItem Is Nothing Then
			btnDetailSearch.Enabled = False
			Exit Sub
		End If

		If TypeOf refItem Is Velvotro.IEntity Then
			mQuery.SelectedEntity = refItem
		Else
			mQuery.SelectedEntity = Nothing
		End If

		If TypeOf refItem Is Velvotro.BuildingPart Then
			btnDetailSearch.Enabled = Not mQuery.DisableDetailSearch
		Else
			btnDetailSearch.Enabled = False
		End If
	End Sub

	Private mAlertCount As Integer
	''' <summary>
	''' Ticks 1 to 3 leave the timer running, and tick 4 calls StopAlert. So each StartAlert lasts
	''' at most three ticks.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		mAlertCount = mAlertCount + 1

		If mAlertCount < 4 Then
			If btnNext.Enabled Then
			End If
			If btnPrev.Enabled Then
			End If
		Else
			StopAlert()
		End If

	End Sub

	Private Sub StartAlert()
		mAlertCount = 0
		Timer1.Enabled = True
	End Sub

	''' <summary>
	''' Zeroing the counter here and in StartAlert means every alert period starts its count afresh.
	''' </summary>
	Private Sub StopAlert()
		Timer1.Enabled = False
		btnNext.SetBold(False)
		btnPrev.SetBold(False)
		mAlertCount = 0
	End Sub

	Private Sub UserControl_Initialize()
		StopAlert()
	End Sub

	Private Sub UserControl_Terminate()
		StopAlert()
	End Sub
End Class
