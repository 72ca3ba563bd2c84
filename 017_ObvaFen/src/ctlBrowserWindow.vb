''' <summary>
''' Hosts a WebBrowser (ctlBrowser). Setting URL starts a navigation, and the control reports
''' progress to its host through StartDistractor and StopDistractor, link clicks, and back/forward
''' availability. The mCompleted flag is cleared when a URL is set and set again when a document
''' completes. Because of this, only navigations that begin after a finished load count as link
''' clicks. A LinkClicked handler can blank the link to stop that navigation. mStoredURL is replayed
''' once when the control is shown.
''' </summary>
Friend Class ctlBrowserWindow

    Public Sub GoForward()
        If Not ctlBrowser Is Nothing Then
            ' Any error raised by the browser call is ignored, and the method just returns.
            On Error Resume Next
            ctlBrowser.GoForward()
        End If
    End Sub

    Public Sub GoBack()
        If Not ctlBrowser Is Nothing Then
            On Error Resume Next
            ctlBrowser.GoBack()
        End If
    End Sub

    Private mURL As String              ' The current URL
    Private mStoredURL As String        ' The stored URL when the user control is hidden
    Private mCompleted As Boolean       ' Loading has completed

    Public Delegate Sub StartDistractorEventHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event StartDistractor As StartDistractorEventHandler

    Public Delegate Sub StopDistractorEventHandler(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event StopDistractor As StopDistractorEventHandler

    Public Delegate Sub LinkClickedEventHandler(ByVal Sender As Object, ByVal e As LinkClickedEventArgs)
    Public Event LinkClicked As LinkClickedEventHandler

    Public Delegate Sub NavigationChangedEventHandler(ByVal Sender As Object, ByVal e As NavigationChangedEventArgs)
    Public Event NavigationChanged As NavigationChangedEventHandler

    Private mCanGoBack As Boolean
    Private mCanGoForward As Boolean

    Public Property URL() As String
        Get
            ' Reads the browser's live Url rather than mURL. It returns an empty string before the
            ' first navigation.
            URL = If(ctlBrowser.Url Is Nothing, "", ctlBrowser.Url.OriginalString)
        End Get
        Set(value As String)
            ' mCompleted is cleared even for an empty or blank value. Such a value then leaves
            ' without navigating or raising any event.
            value = Trim(value)
            mCompleted = False
            If Len(value) = 0 Then
                Exit Property
            End If
            ' StartDistractor here is paired with the StopDistractor raised when the document
            ' completes. The wait cursor is also reset there.
            RaiseEvent StartDistractor(Me, Nothing)
            BorderStyle = Windows.Forms.BorderStyle.None
            ctlBrowser.Visible = True

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ctlBrowser.Navigate(value)

        End Set
    End Property
    Private Sub ctlBrowser_ObjectEvent(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles ctlBrowser.Navigating
        ' Navigating also fires for the setter's own navigation, but mCompleted is False then, so
        ' that navigation is not reported as a link.
        If mCompleted Then
            Dim strLink As String = eventArgs.Url.OriginalString

            Dim clickEvent As New LinkClickedEventArgs(strLink)
            RaiseEvent LinkClicked(Me, clickEvent)

            ' Handlers can change strLink. If it is empty after trimming, the browser stops. If it
            ' is not empty, the original navigation continues unchanged.
            strLink = Trim(clickEvent.strLink)
            If Len(strLink) > 0 Then
            Else
                ctlBrowser.Stop()
            End If
        End If
    End Sub
    Private Sub ctlBrowser_DocComplete(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles ctlBrowser.DocumentCompleted
        ' Marks the page as loaded, which turns on link reporting in the Navigating handler. The
        ' cursor and the distractor are reset here.
        mCompleted = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ctlBrowser.Visible = True
        RaiseEvent StopDistractor(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Both the back and forward change events are handled here, so either one raises
    ''' NavigationChanged with both flags.
    ''' </summary>
    Private Sub ctlBrowser_CanGoChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles ctlBrowser.CanGoBackChanged, ctlBrowser.CanGoForwardChanged
        ' A navigation changed the history: the host learns whether back and forward can go.
        mCanGoBack = ctlBrowser.CanGoBack
        mCanGoForward = ctlBrowser.CanGoForward
        RaiseEvent NavigationChanged(Me, New NavigationChangedEventArgs(mCanGoBack, mCanGoForward))
    End Sub
    Private Sub UserControl_Show()
        ' Len of Nothing is 0, so an unset mStoredURL is skipped. It is cleared after use, so the
        ' stored URL is replayed only once.
        If Len(mStoredURL) > 0 Then
            URL = mStoredURL
            mStoredURL = ""
        End If
    End Sub
    <System.Runtime.InteropServices.ProgId("NavigationChangedEventArgs_NET.NavigationChangedEventArgs")>
    Public NotInheritable Class NavigationChangedEventArgs
        Inherits EventArgs
        Public CanGoBack As Boolean
        Public CanGoForward As Boolean
        Public Sub New(ByVal CanGoBack As Boolean, ByVal CanGoForward As Boolean)
            Me.CanGoBack = CanGoBack
            Me.CanGoForward = CanGoForward
        End Sub
    End Class
    <System.Runtime.InteropServices.ProgId("LinkClickedEventArgs_NET.LinkClickedEventArgs")> Public NotInheritable Class LinkClickedEventArgs
        Inherits EventArgs
        Public strLink As String
        ''' <summary>
        ''' The string is copied into a public field, and handlers edit that field. The Navigating
        ''' handler reads it back after the event.
        ''' </summary>
        Public Sub New(ByRef strLink As String)
            Me.strLink = strLink
        End Sub
    End Class
End Class
