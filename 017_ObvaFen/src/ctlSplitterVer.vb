' A vertical splitter bar that turns a left-button drag into horizontal offsets for its container.
' A left press darkens the background, captures the mouse, sets mInDrag and records the press X in
' twips. Each mouse move during the drag raises MoveRelative with the distance from that point and
' sets mMoved. On release, CheckRelease ends the drag, and RedrawParent is raised only if a move
' happened. Unlike the horizontal splitter, the ShowBump setter raises its event on every
' assignment.
Option Strict Off
Option Explicit On 
Imports Microsoft.VisualBasic.Compatibility
<System.Drawing.ToolboxBitmap(GetType(ctlSplitterVer), "ctlSplitterVer.ToolboxBitmap")> _
Partial Friend Class ctlSplitterVer
	Inherits System.Windows.Forms.UserControl

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		Call InitializeComponent()
		'Add any initialization after the InitializeComponent() call

		Call UserControl_ReadProperties()

	End Sub

    Public Event ShowBumpChange()

    ''' <summary>
    ''' Payload for MoveRelative, holding the horizontal offset from the press point.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("MoveRelativeEventArgs_NET.MoveRelativeEventArgs")> _
    Public NotInheritable Class MoveRelativeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Offset in twips, positive when the pointer is right of the press point and negative when
        ''' left of it.
        ''' </summary>
        Public X As Integer

        Public Sub New(ByVal X As Integer)
            Me.X = X
        End Sub
    End Class

    ''' <summary>
    ''' Raised on each mouse move while dragging, so one drag can produce many events, all measured
    ''' from the same origin.
    ''' </summary>
    Public Event MoveRelative(ByVal Sender As Object, ByVal e As MoveRelativeEventArgs)

    ''' <summary>
    ''' Raised on release only if the pointer moved during the drag; the event arguments are
    ''' Nothing.
    ''' </summary>
    Public Event RedrawParent(ByVal Sender As Object, ByVal e As EventArgs)
    'win32 api declarations
	Private Declare Function Rectangle Lib "gdi32" (ByVal hdc As Integer, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As Integer
	Private Declare Function SetROP2 Lib "gdi32" (ByVal hdc As Integer, ByVal nDrawMode As Integer) As Integer
	Private Declare Function GetROP2 Lib "gdi32" (ByVal hdc As Integer) As Integer
	''' <summary>
	''' Capturing the mouse keeps MouseMove and MouseUp coming to this control even when the pointer
	''' leaves its narrow area.
	''' </summary>
	Private Declare Function SetCapture Lib "user32" (ByVal hwnd As Integer) As Integer
	Private Declare Function ReleaseCapture Lib "user32" () As Integer

	Private Declare Function LineTo Lib "gdi32" (ByVal hdc As Integer, ByVal X As Integer, ByVal Y As Integer) As Integer

    ''' <summary>
    ''' True between a left press and the next CheckRelease that finds the point outside the bounds.
    ''' </summary>
    Dim mInDrag As Boolean
	Dim mOldMouse As Integer
	''' <summary>
	''' Press position in twips, held as Integer, so the Single from MouseDown is rounded on
	''' assignment.
	''' </summary>
	Dim mOrgX As Integer
	Dim mShowBump As Boolean
	''' <summary>
	''' Reset after each MouseUp so that a plain click with no movement does not trigger a redraw.
	''' </summary>
	Dim mMoved As Boolean 'indicates if actually moved during drag/drop

	Private Sub ctlSplitterVer_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
		' Dividing by &H100000, the value of MouseButtons.Left, maps Left, Right and Middle to 1,
		' 2 and 4; the Shift line maps the modifier keys to 1, 2 and 4 in the same way.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		' Twips, e.g. pixel column 3 becomes 45 at 15 twips per pixel.
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

		'Set Drag constants
        If Button And 1 Then
            ' The system colour (Mono's FromOle does not map it), so the pressed look follows the
            ' colour scheme.
            Me.BackColor = System.Drawing.SystemColors.ControlDark
            'Capture the mouse
            SetCapture(Me.Handle.ToInt32)

            ' Set only after capture is taken, so offsets start with the first move after the
            ' press.
            mInDrag = True

			'Store the original location of the mouse
            mOrgX = X

		End If
	End Sub

	Public Property ShowBump() As Boolean
		Get
			ShowBump = mShowBump
		End Get
		Set(ByVal Value As Boolean)
            ' Stored, announced and repainted on every assignment, even when the value is
            ' unchanged, so ShowBumpChange also fires during construction.
            mShowBump = Value
            RaiseEvent ShowBumpChange()
            Me.Refresh()
		End Set
	End Property

	Private Sub ctlSplitterVer_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		If mInDrag Then
			' Example: a press at 45 twips and a move to pixel column 9 (135 twips) gives X = 90.
			RaiseEvent MoveRelative(Me, New MoveRelativeEventArgs(X - mOrgX))
			mMoved = True
		End If
	End Sub

	''' <summary>
	''' The drag ends only for a point outside the control's twip bounds; MouseUp passes (-1, -1),
	''' whose X &lt; 0 always holds, so every release ends it.
	''' </summary>
	Private Sub CheckRelease(ByVal X As Double, ByVal Y As Double)
		' check if mouse outside the area
		If X < 0 Or Y < 0 Or X > VB6.PixelsToTwipsX(Me.Width) Or Y > VB6.PixelsToTwipsY(Me.Height) Then
			SetCapture(0)
			mInDrag = False
			Me.BackColor = System.Drawing.SystemColors.Control
			Me.Refresh()
		End If
	End Sub

	Private Sub ctlSplitterVer_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		' Called before the mMoved check, so the colour is restored before RedrawParent reaches
		' any handler.
		CheckRelease(-1, -1)

		' raise event if actually moved during drag/drop
		If mMoved Then
			RaiseEvent RedrawParent(Me, Nothing)
		End If

		mMoved = False
	End Sub

    Private Sub ctlSplitterVer_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If mShowBump Then
        End If
    End Sub

    Private Sub UserControl_ReadProperties()
        ' Uses the setter, so ShowBumpChange and a repaint always happen while the constructor
        ' runs.
        Me.ShowBump = My.Settings.ctlSplitterVer_ShowBump
    End Sub

	Private Sub ctlSplitterVer_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Repaints after every resize so the drawn surface fits the new size.
		Me.Refresh()
	End Sub

	Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
        ' Late-bound through Object with Option Strict Off; True is passed as the third argument,
        ' unlike the False used by the horizontal splitter.
        PropBag.WriteProperty("ShowBump", Me.ShowBump, True)
	End Sub
End Class
