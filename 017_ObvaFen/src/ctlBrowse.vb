' Wraps a node combo box (cmbNodes) and passes on its node-selected and text events as its own,
' with this control as sender. It also exposes the combo's text and selected node. A toolbar
' handler decides by button position whether to report a node selection, the typed text, or the
' desktop's default web address. It listens to a Desktop for redraw requests and rebuilds the
' combo's root from the desktop's Locations while keeping the current selection. Resizing keeps
' this control the same size as the combo.
Imports Microsoft.VisualBasic.Compatibility.VB6.Support

<System.Drawing.ToolboxBitmap(GetType(ctlBrowse), "ctlBrowse.ToolboxBitmap")> Friend Class ctlBrowse

    Public Delegate Sub TextActionEventHandler(Sender As Object, e As TextActionEventArgs)
    Event TextAction As TextActionEventHandler

    Public Delegate Sub NodeSelectedEventHandler(Sender As Object, e As NodeSelectedEventArgs)
    Event NodeSelected As NodeSelectedEventHandler

    Private WithEvents m_Desktop As Velvotro.Desktop

    ''' <summary>
    ''' Runs this control's own resize logic first, then lets the combo lay itself out.
    ''' </summary>
    Public Sub Resize_Renamed()
        ctlBrowse_Resize_Renamed(Me, New System.EventArgs())
        cmbNodes.Resize_Renamed()
    End Sub

    Public Overrides Property Text() As String
        Get
            Text = cmbNodes.Text
        End Get
        Set(value As String)
            cmbNodes.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The setter hooks RedrawItem because the field is WithEvents. It must be set before the
    ''' second toolbar button is used, because that path reads m_Desktop.Settings.
    ''' </summary>
    Public WriteOnly Property Desktop() As Velvotro.Desktop
        Set(value As Velvotro.Desktop)
            m_Desktop = value
        End Set
    End Property
    Public Property SelectedItem() As NodeLib.INode
        Get
            SelectedItem = cmbNodes.SelectedNode
        End Get
        Set(value As NodeLib.INode)
            cmbNodes.SelectedNode = value
        End Set
    End Property

    ''' <summary>
    ''' The event is raised again with this class's own argument type, so listeners see this control
    ''' as the sender and never the inner combo.
    ''' </summary>
    Private Sub cmbNodes_NodeSelected(Sender As Object, e As ctlNodeCombo.NodeSelectedEventArgs) Handles cmbNodes.NodeSelected
        Dim refItem As NodeLib.INode = e.refItem
        RaiseEvent NodeSelected(Me, New NodeSelectedEventArgs(refItem))
    End Sub

    Private Sub cmbNodes_TextAction(Sender As Object, e As ctlNodeCombo.TextActionEventArgs) Handles cmbNodes.TextAction
        Dim strText As String = e.strText
        RaiseEvent TextAction(Me, New TextActionEventArgs(strText))
    End Sub

    ''' <summary>
    ''' Buttons are told apart by their index in the owner's Items. Index 1 is Go, index 2 loads the
    ''' default web page, and any other index does nothing. For Go, if the selected node's name
    ''' still equals the text, as with node "Home" and text "Home", NodeSelected fires. If the user
    ''' edited the text, for example to "Homes", or nothing is selected, the text is reported as
    ''' TextAction instead.
    ''' </summary>
    Private Sub tlbGo_ButtonClick(Button As System.Windows.Forms.ToolStripButton)
        Dim refNode As NodeLib.INode
        If Button.Owner.Items.IndexOf(Button) = 1 Then
            refNode = cmbNodes.SelectedNode
            If refNode Is Nothing Then
                RaiseEvent TextAction(Me, New TextActionEventArgs(cmbNodes.Text))
            Else
                If refNode.Name(False) = cmbNodes.Text Then
                    RaiseEvent NodeSelected(Me, New NodeSelectedEventArgs(cmbNodes.SelectedNode))
                Else
                    RaiseEvent TextAction(Me, New TextActionEventArgs(cmbNodes.Text))
                End If
            End If
        ElseIf Button.Owner.Items.IndexOf(Button) = 2 Then
            ' The text is replaced with the default address first, so TextAction carries that
            ' address.
            cmbNodes.Text = m_Desktop.Settings.DefaultWeb
            RaiseEvent TextAction(Me, New TextActionEventArgs(cmbNodes.Text))
        End If
    End Sub
    Public Sub SetRootNode(refItem As NodeLib.INode, Optional refSelectItem As NodeLib.INode = Nothing)   'INTERFACE
        cmbNodes.SetRootNode(refItem, refSelectItem)
    End Sub
    ''' <summary>
    ''' The text is always updated, but TextAction fires only when the URL has no "?". InStr returns
    ''' 0 when it is absent. So "page?id=1" is shown in the box but not reported.
    ''' </summary>
    Public Sub SetURL(sURL As String)
        cmbNodes.Text = sURL
        If InStr(sURL, "?") = 0 Then
            RaiseEvent TextAction(Me, New TextActionEventArgs(sURL))
        End If
    End Sub
    ''' <summary>
    ''' The combo is rebuilt only when the redraw target is the Desktop default instance itself and
    ''' the subtree flag is set. Any other item is ignored. Passing SelectedItem keeps the current
    ''' selection after the root is replaced.
    ''' </summary>
    Private Sub m_Desktop_RedrawItem(ByRef refItem As NodeLib.INode, ByVal fRedrawView As Boolean, ByVal fRedrawName As Boolean, ByVal fRedrawIcon As Boolean, ByVal fRedrawToolbar As Boolean, ByVal fRedrawSubTree As Boolean, ByVal strRedrawRoleKey As String) Handles m_Desktop.RedrawItem
        If refItem Is Velvotro.Desktop.DefaultInstance Then
            If fRedrawSubTree Then
                SetRootNode(Velvotro.Desktop.DefaultInstance.Locations, SelectedItem)
            End If
        End If
    End Sub

    Private Sub UserControl_Initialize()

    End Sub

    ''' <summary>
    ''' The combo first takes this control's width. Then this control takes the combo's width and
    ''' height, so the combo's own height wins. The pixel-to-twips-to-pixel round trip can also
    ''' change a value through rounding.
    ''' </summary>
    Private Sub ctlBrowse_Resize_Renamed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        cmbNodes.Width = TwipsToPixelsX(PixelsToTwipsX(Me.Width))

        Me.Width = TwipsToPixelsX(PixelsToTwipsX(cmbNodes.Width))
        Me.Height = TwipsToPixelsY(PixelsToTwipsY(cmbNodes.Height))
    End Sub
    <System.Runtime.InteropServices.ProgId("NodeSelectedEventArgs_NET.NodeSelectedEventArgs")> Public NotInheritable Class NodeSelectedEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' A public field that carries the selected node, or whatever node the combo reported.
        ''' </summary>
        Public refItem As NodeLib.INode   'INTERFACE
        Public Sub New(refItem As NodeLib.INode)   'INTERFACE
            Me.refItem = refItem
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgId("TextActionEventArgs_NET.TextActionEventArgs")> Public NotInheritable Class TextActionEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' A public field that carries the free text the user asked to act on.
        ''' </summary>
        Public strText As String
        Public Sub New(ByVal strText As String)
            Me.strText = strText
        End Sub
    End Class
End Class
