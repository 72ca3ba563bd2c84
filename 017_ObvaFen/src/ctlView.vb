' A user control that shows a node either as a result list or in an embedded browser and forwards
' the events of both to its owner. The RootItem setter records the node, sets the header caption
' and icon, and switches between the two child controls, raising BrowseModeChanged only when the
' mode actually flips. Link clicks whose last path segment names a built-in function are stored in
' mURL and raised later as URLEvent by tmrAction, while other links raise StartDistractor. A
' selection with no item falls back to the current root node.
Imports Velvotro.Enums
Imports NodeLib
Imports System.Runtime.InteropServices
Friend Class ctlView
  Inherits System.Windows.Forms.UserControl
#Region "Public Functions"
  Public Sub GoBack()
    ctlBrowser.GoBack()
  End Sub
  Public Sub GoForward()
    ctlBrowser.GoForward()
  End Sub
  ''' <summary>
  ''' The default of -1 cast to a View is forwarded unchanged, so ctlResult decides what a missing
  ''' style means.
  ''' </summary>
  Public Sub ChangeViewStyle(Optional ByVal NewView As System.Windows.Forms.View = CType(-1, System.Windows.Forms.View))
    ctlResult.ChangeViewStyle(NewView)
  End Sub


#End Region
#Region "Private Events"
  Private Sub ctlBrowser_LinkClicked(ByVal Sender As Object, ByVal e As ctlBrowserWindow.LinkClickedEventArgs) Handles ctlBrowser.LinkClicked
    Dim VelvotroFunction As String

    ' Keeps only the text after the last backslash, uppercased. For "x\settings" the reversed
    ' string "sgnittes\x" has its backslash at 9, so Left takes 8 characters, and "SGNITTES"
    ' reversed back gives "SETTINGS". A link without a backslash is compared whole and not
    ' uppercased, so only an exact uppercase name matches.
    Dim TempString As String = e.strLink
    VelvotroFunction = TempString
    If InStr(StrReverse(VelvotroFunction), "\") Then
      VelvotroFunction = StrReverse(VelvotroFunction)
      VelvotroFunction = UCase(Strings.Left(VelvotroFunction, InStr(VelvotroFunction, "\") - 1))
      VelvotroFunction = StrReverse(VelvotroFunction)
    End If
    Select Case VelvotroFunction
      Case "DATABASES", "NEWDATABASE", "WWWBPS", "WWWBYGGEPORTALEN", "SETTINGS", "LOADED", "HELP", "WWWLUDOC", "BPSDATABASES", "BYGGEDATABASES"
        'Call Central Function
        mURL = VelvotroFunction
        ' The event is not raised here but on the next timer tick, after this handler has returned
        ' to the browser control.
        tmrAction.Enabled = True
        ' Only matched function links are cleared; any other link keeps its text in the event
        ' args.
        e.strLink = ""
      Case Else
        'Call KernelClient
        RaiseEvent StartDistractor(Me, Nothing)
    End Select
  End Sub

  Private Sub ctlBrowser_StartDistractor(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlBrowser.StartDistractor
    'Call KernelClient
    RaiseEvent StartDistractor(Me, Nothing)
  End Sub

  Private Sub ctlBrowser_StopDistractor(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlBrowser.StopDistractor
    'Call KernelClient
    RaiseEvent StopDistractor(Me, Nothing)
  End Sub

  Private Sub ctlBrowser_NavigationChanged(ByVal Sender As Object, ByVal e As ctlBrowserWindow.NavigationChangedEventArgs) Handles ctlBrowser.NavigationChanged
    RaiseEvent NavigationChanged(e.CanGoBack, e.CanGoForward)
  End Sub

  Private Sub ctlResult_FilesDropped(ByVal Sender As Object, ByVal e As ctlResult.FilesDroppedEventArgs) Handles ctlResult.FilesDropped
    RaiseEvent FilesDropped(Me, New FilesDroppedEventArgs(e.refFiles))
  End Sub

  Private Sub ctlResult_ItemSelected(ByVal Sender As Object, ByVal e As ctlResult.ItemSelectedEventArgs) Handles ctlResult.ItemSelected
    ' With no clicked item, the root node is reported instead. A query root reports its project,
    ' or its database when it has no project. When there is no root, Nothing is reported.
    If e.refItem Is Nothing Then
      If mRootItem IsNot Nothing Then
        If TypeOf mRootItem Is Velvotro.Query Then
          With DirectCast(mRootItem, Velvotro.Query)
            If .Project Is Nothing Then
              RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(.DataBase))
            Else
              RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(.Project))
            End If
          End With
        Else
          RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(mRootItem))
        End If
      Else
        RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(mRootItem))
      End If
    Else
      RaiseEvent ItemSelected(Me, New ItemSelectedEventArgs(e.refItem))
    End If
  End Sub

  ''' <summary>
  ''' Holds whatever was last assigned through RootItem, including Nothing, and is read again by the
  ''' ItemSelected fallback.
  ''' </summary>
  Private mRootItem As INode
  Private mDontErase As Boolean
  ''' <summary>
  ''' A default write-only indexed property. The transformer and filter are used only on the list
  ''' path: they go to ctlResult.Populate, and the filter is dropped when the value is Nothing.
  ''' </summary>
  Default Public WriteOnly Property RootItem(ByVal entityToListViewTransformer As IEntityToListViewTransformer, Optional ByVal filter As ctlFolders.ShowNodeFilter = Nothing) As INode

    Set(ByVal Value As INode)
      mRootItem = Value
      If Value IsNot Nothing Then
        If TypeOf Value Is Velvotro.Query Then
          With DirectCast(Value, Velvotro.Query)
            lblHeader.Caption = .Project.ProjectName
            imgView.Image = LoadSmallIcon(NodeIcon(.Project))
          End With
        ElseIf TypeOf Value Is Velvotro.URL Then
          lblHeader.Caption = ""
          imgView.Image = LoadSmallIcon(enmNodeIcons.viWWW)
        Else
          lblHeader.Caption = Value.Name
          imgView.Image = LoadSmallIcon(NodeIcon(Value))
        End If
        ' The mode flags and visibility are changed only when the mode differs, so repeated URL or
        ' list assignments raise no repeated BrowseModeChanged.
        If TypeOf Value Is Velvotro.URL Then
          If mBrowserMode = False Then
            RaiseEvent BrowseModeChanged(Me, New BrowseModeChangedEventArgs(True))
            ctlBrowser.Visible = True
            ctlResult.Visible = False
            mBrowserMode = True
          End If
          With DirectCast(Value, Velvotro.URL)
            ' The special address "MAIN/" is replaced with a fixed start page, and every other
            ' address is passed to the browser as it is.
            If .Address = "MAIN/" Then
              ctlBrowser.URL = "http:\\docs.example\index.php?id=1325"
            Else
              ctlBrowser.URL = .Address
            End If
          End With
        Else
          If mBrowserMode = True Then
            RaiseEvent BrowseModeChanged(Me, New BrowseModeChangedEventArgs(False))
            ctlBrowser.Visible = False
            ctlResult.Visible = True
            mBrowserMode = False
          End If
          ctlResult.Populate(Value, entityToListViewTransformer, filter)
        End If
      Else
        If mBrowserMode = True Then
          RaiseEvent BrowseModeChanged(Me, New BrowseModeChangedEventArgs(False))
          ctlBrowser.Visible = False
          ctlResult.Visible = True
          mBrowserMode = False
        End If
        ' Assigning Nothing leaves browser mode if needed and then populates the list with
        ' Nothing.
        ctlResult.Populate(Nothing, entityToListViewTransformer, Nothing)
      End If
    End Set
  End Property

  Private Sub ctlResult_ItemAction(ByVal Sender As Object, ByVal e As ctlResult.ItemActionEventArgs) Handles ctlResult.ItemAction
    RaiseEvent ItemAction(Me, New ItemActionEventArgs(e.refItem, e.dwAction))
  End Sub

  ''' <summary>
  ''' Written by the link handler and read by tmrAction_Tick. A second function link before the tick
  ''' overwrites it, so only the latest name is raised.
  ''' </summary>
  Private mURL As String
#End Region
#Region "Global Declarations"
  ''' <summary>
  ''' False until a URL node is assigned, which matches the list being the visible control at start.
  ''' </summary>
  Private mBrowserMode As Boolean
  Public Event ItemSelected(ByVal Sender As Object, ByVal e As ItemSelectedEventArgs)
  <ProgIdAttribute("ItemSelectedEventArgs_NET.ItemSelectedEventArgs")> _
  Public NotInheritable Class ItemSelectedEventArgs : Inherits EventArgs
    Public refItem As INode
    Public Sub New(ByVal refItem As INode)
      Me.refItem = refItem
    End Sub
  End Class
  Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
  <ProgIdAttribute("ItemActionEventArgs_NET.ItemActionEventArgs")> _
  Public NotInheritable Class ItemActionEventArgs : Inherits EventArgs
    Public refItem As INode
    Public dwAction As enmVelvotroFunctions
    Public Sub New(ByVal refItem As INode, ByVal dwAction As enmVelvotroFunctions)
      Me.refItem = refItem
      Me.dwAction = dwAction
    End Sub
  End Class

  Public Event URLEvent(ByVal Sender As Object, ByVal e As URLEventEventArgs)
  <ProgIdAttribute("URLEventEventArgs_NET.URLEventEventArgs")> _
  Public NotInheritable Class URLEventEventArgs : Inherits EventArgs
    Public strURL As String
    Public Sub New(ByRef strURL As String)
      Me.strURL = strURL
    End Sub
  End Class


  ''' <summary>
  ''' Unlike the other events, this one passes the two navigation flags directly instead of a sender
  ''' and an args object.
  ''' </summary>
  Public Event NavigationChanged(ByVal CanGoBack As Boolean, ByVal CanGoForward As Boolean)
  Public Event StartDistractor(ByVal Sender As Object, ByVal e As EventArgs)
  Public Event StopDistractor(ByVal Sender As Object, ByVal e As EventArgs)
  Public Event FilesDropped(ByVal Sender As Object, ByVal e As FilesDroppedEventArgs)
  <ProgIdAttribute("FilesDroppedEventArgs_NET.FilesDroppedEventArgs")> _
  Public NotInheritable Class FilesDroppedEventArgs : Inherits EventArgs
    Public refDroppedFiles As Nodes
    Public Sub New(ByVal refDroppedFiles As Nodes)
      Me.refDroppedFiles = refDroppedFiles
    End Sub
  End Class
  Public Event BrowseModeChanged(ByVal Sender As Object, ByVal e As BrowseModeChangedEventArgs)
  <ProgIdAttribute("BrowseModeChangedEventArgs_NET.BrowseModeChangedEventArgs")> _
  Public NotInheritable Class BrowseModeChangedEventArgs : Inherits EventArgs
    Public BrowseMode As Boolean
    Public Sub New(ByVal BrowseMode As Boolean)
      Me.BrowseMode = BrowseMode
    End Sub
  End Class
#End Region

  Private Sub tmrAction_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrAction.Tick
    ' Disabling first makes each enabling of the timer yield a single URLEvent.
    tmrAction.Enabled = False
    RaiseEvent URLEvent(Me, New ctlView.URLEventEventArgs(mURL))
  End Sub
#Region "List Selection Events"
  Public Sub SelectAll()
    ctlResult.SelectAll()
  End Sub
#End Region
End Class
