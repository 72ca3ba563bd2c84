' Runs a query through a search panel, shows the hits in a result list, and adds the selected hit
' as a child of a root entity. Initialize must be called before use: it resets the cancel flag,
' disables Add, loads the query into both panels and stores the root that Add writes to. Search
' panel actions repopulate the result list and then re-run the selection handler. A vertical
' splitter and the Resize handler lay out the controls in twips, converting to and from pixels.
' Closing clears the results and hides the form.
Option Strict Off
Option Explicit On

Imports Velvotro
Imports Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmAdvancedSearch
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Starts True, so CancelError reports a cancel unless btnSelect_Click clears it.
	''' </summary>
	Private mCancel As Boolean = True
	Private mRoot As IEntity

    Public ReadOnly Property CancelError() As Boolean
        Get
            CancelError = mCancel
        End Get
    End Property

    Public ReadOnly Property SelectedItem() As NodeLib.INode
        Get
            SelectedItem = ctlResult.SelectedItem
        End Get
    End Property

	Private Sub btnSelect_Click()
		mCancel = False
		SetVisibilty(Me, False)
		Me.Close()
	End Sub

    Private Sub btnAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAdd.Click
        ' mRoot is set only by Initialize. Add stays disabled until the result list reports a
        ' non-null selection.
        mRoot.AddChild(ctlResult.SelectedItem)
        Dim N As Integer
        Dim refItem As NodeLib.INode = ctlResult.SelectedItem
        ' A collection reports its own Count, so 3 selected nodes give "3 enheder tilføjet". A
        ' Count of 0 or 1, or any single node, gives the singular message.
        If TypeOf refItem Is NodeLib.INodes Then
            N = DirectCast(refItem, NodeLib.INodes).Count
            If N > 1 Then
                MsgBox(CType(N, String) & " enheder tilføjet", MsgBoxStyle.Information)
            Else
                MsgBox("1 enhed tilføjet", MsgBoxStyle.Information)
            End If
        Else
            MsgBox("1 enhed tilføjet", MsgBoxStyle.Information)
        End If

    End Sub

	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		Me.Close()
	End Sub

	Private Sub ctlSearch_ItemSelected(ByVal refItem As NodeLib.INode)
        btnAdd.Enabled = refItem IsNot Nothing
    End Sub

	Private Sub SetLanguage()
		Me.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(108)))
        btnAdd.Text = My.Resources.ResourceManager.GetString("str" & CStr(108)) & " >>"
        btnClose.Text = My.Resources.ResourceManager.GetString("str" & CStr(104))
        btnHelp.Text = My.Resources.ResourceManager.GetString("str" & CStr(105))
	End Sub

    Private Sub ctlResult_ItemSelected(ByVal Sender As Object, ByVal e As ctlResult.ItemSelectedEventArgs) Handles ctlResult.ItemSelected
        Dim refItem As NodeLib.INode = e.refItem
        If refItem Is Nothing Then
            btnAdd.Enabled = False
        Else
            btnAdd.Enabled = True
        End If
    End Sub

    Private Sub ctlSearchPanel_ItemAction(ByVal Sender As Object, ByVal e As ctlSearchPanel.ItemActionEventArgs) Handles ctlSearchPanel.ItemAction
        Dim refItem As NodeLib.INode = e.refItem
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions = e.dwAction
        ctlResult.Populate(refItem, Nothing, Nothing)
        ' Populate can change the selection without raising ItemSelected. Calling the handler
        ' directly with the list's current selection keeps Add enabled only when something is
        ' selected.
        ctlResult_ItemSelected(ctlResult, New ctlResult.ItemSelectedEventArgs(ctlResult.SelectedItem))
    End Sub

    Private Sub ctlSplitterVer1_MoveRelative(ByVal Sender As Object, ByVal e As ctlSplitterVer.MoveRelativeEventArgs) Handles ctlSplitterVer1.MoveRelative
        Dim X As Integer = e.X
        ' A move is accepted only if the new left edge stays more than 1000 twips from both form
        ' edges. For example, left 1500 plus X 200 gives 1700, which is accepted only when the
        ' form is wider than 2700 twips.
        Dim i As Integer = PixelsToTwipsX(ctlSplitterVer1.Left) + X
        If i > 1000 And i < PixelsToTwipsX(Me.Width) - 1000 Then ctlSplitterVer1.Left = TwipsToPixelsX(PixelsToTwipsX(ctlSplitterVer1.Left) + X)
    End Sub

    Private Sub ctlSplitterVer1_RedrawParent(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlSplitterVer1.RedrawParent
        ' The search panel ends at the splitter. The result list starts just right of it and fills
        ' the form width minus a 124-twip margin.
        ctlSearchPanel.Width = TwipsToPixelsX(System.Math.Abs(PixelsToTwipsX(ctlSplitterVer1.Left)))
        ctlResult.Left = TwipsToPixelsX(PixelsToTwipsX(ctlSplitterVer1.Left) + PixelsToTwipsX(ctlSplitterVer1.Width))
        ctlResult.Width = TwipsToPixelsX(System.Math.Abs(PixelsToTwipsX(Me.Width) - PixelsToTwipsX(ctlResult.Left) - 124))

    End Sub

    Private Sub frmAdvancedSearch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetLanguage()
    End Sub

	Private Sub frmAdvancedSearch_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ctlResult.Width = TwipsToPixelsX(System.Math.Abs(PixelsToTwipsX(Me.Width) - PixelsToTwipsX(ctlResult.Left) - 124))
		' The divider sits 1200 twips above the form bottom, and the button frame sits 80 twips
		' below it. The frame's left edge is the width minus 4300, clamped to 0.
		ctl3Dline.Top = TwipsToPixelsY(PixelsToTwipsY(Me.Height) - 1200)
		ctl3Dline.Width = Me.Width
        frameButtons.Top = TwipsToPixelsY(PixelsToTwipsY(ctl3Dline.Top) + 80)
		Dim X As Integer
		X = PixelsToTwipsX(Me.Width) - 4300
		If X < 0 Then X = 0
        frameButtons.Left = TwipsToPixelsX(X)
		' When the divider is less than 80 twips from the top, the panels and splitter collapse to
		' zero height rather than taking a negative one.
		If PixelsToTwipsY(ctl3Dline.Top) - 80 < 0 Then
            ctlResult.Height = 0
			Me.ctlSearchPanel.Height = 0
			ctlSplitterVer1.Height = 0
		Else
            ctlResult.Height = TwipsToPixelsY(PixelsToTwipsY(ctl3Dline.Top) - 80)
			Me.ctlSearchPanel.Height = Me.ctlResult.Height
			ctlSplitterVer1.Height = TwipsToPixelsY(PixelsToTwipsY(ctlResult.Height))
		End If
    End Sub

    Public Sub Clear()
        ctlResult.Clear()
    End Sub

	Private Sub frmAdvancedSearch_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Call Clear()
		SetVisibilty(Me, False)
	End Sub

	Public Sub Initialize(ByVal refRoot As IEntity, ByRef refProject As Project, ByVal refQry As Query)


        ' Resetting here means a reused form reports a cancel again until a new selection is
        ' confirmed.
        mCancel = True
        btnAdd.Enabled = False
        ctlSearchPanel.SetQuery(refQry)
        ctlResult.Populate(refQry, Nothing, Nothing)
		mRoot = refRoot
	End Sub
End Class
