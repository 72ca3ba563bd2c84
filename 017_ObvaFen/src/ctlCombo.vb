' Fills a combo box with the direct children of a root node and maps each displayed string back to
' its node through a dictionary, so that picks in the list can be reported as nodes. SetRootItem
' must run first: it clears both lists, optionally adds a blank row, adds one padded row per
' sub-node, then selects a node through the SelectedItem setter. List selection raises
' ItemSelected, a right click raises ItemAction, and opening the list raises DropDown. A ComboBox
' subclass stops the Delete key from being pre-processed.
Imports System.Runtime.InteropServices
Imports Velvotro.Enums
Imports NodeLib


Friend Class ctlCombo
   Public Event ItemSelected(ByVal Sender As Object, ByVal e As ItemSelectedEventArgs)
   Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
   Public Event DropDown(ByVal Sender As Object, ByVal e As EventArgs)

   <ProgId("ItemSelectedEventArgs_NET.ItemSelectedEventArgs")> _
   Public NotInheritable Class ItemSelectedEventArgs
       Inherits EventArgs
       Public refItem As INode
       Public Sub New(refItem As INode)
           MyBase.New()
           Me.refItem = refItem
       End Sub
   End Class
   <ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> _
   Public NotInheritable Class ItemActionEventArgs
       Inherits EventArgs
       Public refItem As INode
       Public dwAction As enmVelvotroFunctions
       Public Sub New(refItem As INode, dwAction As enmVelvotroFunctions)
           MyBase.New()
           Me.refItem = refItem
           Me.dwAction = dwAction
       End Sub
   End Class
   Private mRoot As INode
   Private mSelectedItem As INode
   Private mFirstISNull As Boolean
   ''' <summary>
   ''' Keyed by the exact row text, so a row's text leads straight to its node; the blank row maps
   ''' to Nothing.
   ''' </summary>
   Private mItemCollection As Dictionary(Of String, INode) = New Dictionary(Of String, INode)

Public Property Enabled() As Boolean
	Get
		Enabled = Me.cmbNodes.Enabled
	End Get
	Set
		Me.cmbNodes.Enabled = Value
	End Set
End Property
   Public ReadOnly Property RootItem() As INode
       Get
           RootItem = mRoot
       End Get
   End Property
   Public Property SelectedItem() As INode
       Get
           SelectedItem = mSelectedItem
       End Get
       Set(value As INode)
           Dim nIndex As Integer
           Dim node As INode

           nIndex = 0
           If (value Is Nothing) Or (cmbNodes.Items.Count = 0) Then
               cmbNodes.SelectedIndex = -1
           Else
               ' Counts positions through Values and uses the count as the combo index, so this
               ' relies on entries coming back in the order SetRootItem added them.
               For Each node In mItemCollection.Values
                   ' The blank row's Nothing entry is skipped but still counted, which keeps
                   ' nIndex aligned with the combo rows.
                   If Not node Is Nothing Then
                       If node.Key = value.Key Then
                           cmbNodes.SelectedIndex = nIndex
                           mSelectedItem = value
                           Exit Property
                       End If
                   End If
                   nIndex = nIndex + 1
               Next
               cmbNodes.SelectedIndex = -1
		End If
	End Set
End Property
Public Sub SetRootItem(ByVal refRoot As INode, Optional ByVal refSelectedItem As INode = Nothing, Optional ByVal fFirstItemNULL As Boolean = False)
	Dim node As INode
       Dim sName As String
       Dim refFound As INode

	mRoot = refRoot
       mFirstISNull = fFirstItemNULL
	Me.cmbNodes.Items.Clear()
	mItemCollection.Clear()
	mSelectedItem = Nothing

       If Not refSelectedItem Is Nothing AndAlso Not refRoot Is Nothing Then
           ' A requested node that is not a direct child is swapped for the result of GetGuidMatch
           ' on its key, or dropped if that finds nothing.
           If Not refRoot.SubNodes("").Contains(refSelectedItem.Key) Then
               refFound = refRoot.SubNodes("").GetGuidMatch(refSelectedItem.Key)
               If Not refFound Is Nothing Then
                   refSelectedItem = refFound
               Else
                   refSelectedItem = Nothing
               End If
           End If
       End If

       If fFirstItemNULL Then
           Me.cmbNodes.Items.Add("")
           mItemCollection.Add("", Nothing)
       End If


       If Not mRoot Is Nothing Then
           For Each node In mRoot.SubNodes("")
               ' Each row is 512 characters with the name from position 1 and the key from
               ' position 400. For example, name "Alpha" and key "K1" give "Alpha", 394 spaces,
               ' "K1", then padding. Two nodes with the same name therefore still get different
               ' dictionary keys. A name longer than 399 characters would be overwritten by the
               ' key.
               sName = Space(512)
               Mid(sName, 1) = node.Name()
               Mid(sName, 400) = node.Key
               Me.cmbNodes.Items.Add(sName)
               mItemCollection.Add(sName, node)
           Next node
       End If
       SelectedItem = refSelectedItem

       ' With no blank row allowed and no match found, the first sub-node is selected instead.
       If mSelectedItem Is Nothing And Not mFirstISNull And Not mRoot Is Nothing Then
           SelectedItem = mRoot.SubNodes("").Item(1)
	End If
End Sub

   Private Sub cmbNodes_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbNodes.SelectedIndexChanged
       ' If the text matches no row, TryGetValue sets mSelectedItem to Nothing, so the event then
       ' reports Nothing.
       mItemCollection.TryGetValue(Me.cmbNodes.Text, mSelectedItem)
       RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(mSelectedItem))
   End Sub

Private Sub cmbNodes_DropDown(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmbNodes.DropDown
	RaiseEvent DropDown(Me, Nothing)
   End Sub

Private Sub cmbNodes_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles cmbNodes.MouseDown
       If e.Button = MouseButtons.Right Then
           ' The current selection is sent with a fixed function value.
           RaiseEvent ItemAction(Me, New ItemActionEventArgs(SelectedItem, enmVelvotroFunctions.folEinstellungen))
       End If
   End Sub
End Class

Class DeleteCombobox
Inherits ComboBox


Private Const WM_KEYDOWN As Int32 = &H100
Private Const WM_KEYUP As Int32 = &H101
Public Overrides Function PreProcessMessage(ByRef message As System.Windows.Forms.Message) As Boolean
	If (message.Msg = WM_KEYDOWN) Or (message.Msg = WM_KEYUP) Then
		Dim KeyCode As System.Windows.Forms.Keys
		' The low 16 bits of WParam hold the virtual key code.
		KeyCode = message.WParam.ToInt32 And &HFFFF
           If KeyCode = System.Windows.Forms.Keys.Delete Then
               ' Returning False skips the base pre-processing for Delete, so the key goes through
               ' the combo box's normal message handling.
               Return False
           Else
               Return MyBase.PreProcessMessage(message)
           End If
       Else
		Return MyBase.PreProcessMessage(message)
	End If
   End Function
End Class
