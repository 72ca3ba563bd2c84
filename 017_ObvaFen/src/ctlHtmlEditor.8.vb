Option Strict Off
Option Explicit On

Imports Velvotro

Partial Friend Class ctlHtmlEditor

#Region "Properties"
    ''' <summary>
    ''' The pane being edited. A new pane on another link raises ActiveLinkChanged.
    ''' </summary>
    Private Property ActiveTextControlId() As TextControlId
        Get
            Return mActiveTextControlId
        End Get
        Set(ByVal Value As TextControlId)
            Dim linkChanged As Boolean = mActiveTextControlId Is Nothing OrElse mActiveTextControlId.link.LinkGUID <> Value.link.LinkGUID
            mActiveTextControlId = Value
            If linkChanged Then RaiseEvent ActiveLinkChanged(Me, New ActiveLinkChangedEventArgs(Value.link))
        End Set
    End Property

    ''' <summary>
    ''' Without admin mode (or when locked) every pane is read-only.
    ''' </summary>
    Public Property AdminMode() As Boolean
        Get
            Return mAdminMode
        End Get
        Set(ByVal Value As Boolean)
            mAdminMode = Value
            If Not textControls Is Nothing Then UpdateEditModeSettings()
        End Set
    End Property

    Public Property Locked() As Boolean
        Get
            Return mLocked
        End Get
        Set(ByVal Value As Boolean)
            mLocked = Value
            UpdateToolBar(Value)
            If Not textControls Is Nothing Then UpdateEditModeSettings()
        End Set
    End Property

    ''' <summary>
    ''' Set by the host around changes it makes itself, so the handlers take them for start-up and
    ''' not for user edits.
    ''' </summary>
    Public WriteOnly Property SetInitializing() As Boolean
        Set(ByVal Value As Boolean)
            isInitializing = Value
        End Set
    End Property

    Public Property PageSizeLocked() As Boolean
        Get
            Return mLockPageSize
        End Get
        Set(ByVal Value As Boolean)
            mLockPageSize = Value
        End Set
    End Property

    ''' <summary>
    ''' 0 puts no limit on the number of pages.
    ''' </summary>
    Public Property MaxPages() As Integer
        Get
            Return mMaxPages
        End Get
        Set(ByVal Value As Integer)
            mMaxPages = Value
        End Set
    End Property

    Public Property PageMarginLeft() As Integer
        Get
            Return mPageMarginLeft
        End Get
        Set(ByVal Value As Integer)
            mPageMarginLeft = Value
            UpdatePageMargins()
        End Set
    End Property

    Public Property PageMarginRight() As Integer
        Get
            Return mPageMarginRight
        End Get
        Set(ByVal Value As Integer)
            mPageMarginRight = Value
            UpdatePageMargins()
        End Set
    End Property

    Public Property PageMarginTop() As Integer
        Get
            Return mPageMarginTop
        End Get
        Set(ByVal Value As Integer)
            mPageMarginTop = Value
            UpdatePageMargins()
        End Set
    End Property

    Public Property PageMarginBottom() As Integer
        Get
            Return mPageMarginBottom
        End Get
        Set(ByVal Value As Integer)
            mPageMarginBottom = Value
            UpdatePageMargins()
        End Set
    End Property
#End Region

#Region "Panes"
    ''' <summary>
    ''' The id whose AsString a text control was named with ("textType;LinkGUID"); Nothing when no
    ''' pane of that link is open.
    ''' </summary>
    Private Function TextControlIdFromString(ByVal strId As String) As TextControlId
        Dim parts() As String = Split(strId, ";", 2)
        For Each id As TextControlId In textControls.Keys
            If id.AsString = strId Then Return id
        Next
        For Each lnk As Link In mHorizontalPanels.Keys
            If lnk.LinkGUID = parts(1) Then Return New TextControlId(parts(0), lnk)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The horizontal panes are kept per link and found by the link's GUID.
    ''' </summary>
    Private Function GetHorizontalPanel(ByVal lnk As Link) As Panel
        For Each kvp As KeyValuePair(Of Link, Panel) In mHorizontalPanels
            If kvp.Key.LinkGUID = lnk.LinkGUID Then Return kvp.Value
        Next
        Return Nothing
    End Function

    Private Sub AddHorizontalPanel(ByVal lnk As Link, ByVal pnl As Panel)
        RemoveHorizontalPanel(lnk)
        mHorizontalPanels.Add(lnk, pnl)
    End Sub

    Private Sub RemoveHorizontalPanel(ByVal lnk As Link)
        For Each key As Link In New List(Of Link)(mHorizontalPanels.Keys)
            If key.LinkGUID = lnk.LinkGUID Then mHorizontalPanels.Remove(key)
        Next
    End Sub

    ''' <summary>
    ''' Gives the link's pane a new panel, as when its split container is taken away.
    ''' </summary>
    Private Sub UpdateHorizontalPanel(ByVal lnk As Link, ByVal pnl As Panel)
        AddHorizontalPanel(lnk, pnl)
    End Sub
#End Region

End Class
