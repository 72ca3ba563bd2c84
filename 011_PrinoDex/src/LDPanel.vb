Option Explicit On

Imports System.ComponentModel

''' <summary>
''' A flat panel that shows a line of text over a progress bar: the splash screen's and the
''' progress window's bar, and the caption of a child header. The part of the width that
''' ProgressValue covers between ProgressMin and ProgressMax is filled with ProgressColor, the rest
''' with BGColor, both inside the four margins.
''' </summary>
Public Class LDPanel
	Inherits UserControl
	Implements ISupportInitialize

	Private mBGColor As Color = SystemColors.Control
	Private mBorderColor As Color = Color.Empty
	Private mProgressColor As Color = Color.Empty
	Private mTextColor As Color = SystemColors.ControlText
	Private mInitMode As Boolean
	Private mMarginLeft As Integer
	Private mMarginTop As Integer
	Private mMarginRight As Integer
	Private mMarginBottom As Integer
	Private mProgressMin As Integer
	Private mProgressMax As Integer = 100
	Private mProgressValue As Integer
	Private mShowBorder As Boolean
	Private mWordBreak As Boolean
	Private mOcxState As AxHost.State

	Public Sub New()
		MyBase.New()
		SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
	End Sub

	''' <summary>Colour of the part the progress does not cover.</summary>
	Public Property BGColor() As Color
		Get
			Return mBGColor
		End Get
		Set(ByVal Value As Color)
			mBGColor = Value
			Redraw()
		End Set
	End Property

	''' <summary>Colour of the frame ShowBorder draws; Empty takes the colour from the settings.</summary>
	Public Property BorderColor() As Color
		Get
			Return mBorderColor
		End Get
		Set(ByVal Value As Color)
			mBorderColor = Value
			Redraw()
		End Set
	End Property

	''' <summary>Colour of the covered part; Empty takes the colour from the settings.</summary>
	Public Property ProgressColor() As Color
		Get
			Return mProgressColor
		End Get
		Set(ByVal Value As Color)
			mProgressColor = Value
			Redraw()
		End Set
	End Property

	Public Property TextColor() As Color
		Get
			Return mTextColor
		End Get
		Set(ByVal Value As Color)
			mTextColor = Value
			Redraw()
		End Set
	End Property

	''' <summary>While True the panel is not redrawn; setting it False redraws it once.</summary>
	Public Property InitMode() As Boolean
		Get
			Return mInitMode
		End Get
		Set(ByVal Value As Boolean)
			mInitMode = Value
			Redraw()
		End Set
	End Property

	Public Property MarginLeft() As Integer
		Get
			Return mMarginLeft
		End Get
		Set(ByVal Value As Integer)
			mMarginLeft = Value
			Redraw()
		End Set
	End Property

	Public Property MarginTop() As Integer
		Get
			Return mMarginTop
		End Get
		Set(ByVal Value As Integer)
			mMarginTop = Value
			Redraw()
		End Set
	End Property

	Public Property MarginRight() As Integer
		Get
			Return mMarginRight
		End Get
		Set(ByVal Value As Integer)
			mMarginRight = Value
			Redraw()
		End Set
	End Property

	Public Property MarginBottom() As Integer
		Get
			Return mMarginBottom
		End Get
		Set(ByVal Value As Integer)
			mMarginBottom = Value
			Redraw()
		End Set
	End Property

	Public Property ProgressMin() As Integer
		Get
			Return mProgressMin
		End Get
		Set(ByVal Value As Integer)
			mProgressMin = Value
			Redraw()
		End Set
	End Property

	Public Property ProgressMax() As Integer
		Get
			Return mProgressMax
		End Get
		Set(ByVal Value As Integer)
			mProgressMax = Value
			Redraw()
		End Set
	End Property

	Public Property ProgressValue() As Integer
		Get
			Return mProgressValue
		End Get
		Set(ByVal Value As Integer)
			mProgressValue = Value
			Redraw()
		End Set
	End Property

	Public Property ShowBorder() As Boolean
		Get
			Return mShowBorder
		End Get
		Set(ByVal Value As Boolean)
			mShowBorder = Value
			Redraw()
		End Set
	End Property

	''' <summary>True wraps the text at word ends; False keeps it on one line.</summary>
	Public Property WordBreak() As Boolean
		Get
			Return mWordBreak
		End Get
		Set(ByVal Value As Boolean)
			mWordBreak = Value
			Redraw()
		End Set
	End Property

	''' <summary>The saved state of the former ActiveX control; kept as it is given.</summary>
	<Browsable(False)> _
	Public Property OcxState() As AxHost.State
		Get
			Return mOcxState
		End Get
		Set(ByVal Value As AxHost.State)
			mOcxState = Value
		End Set
	End Property

	<Browsable(True)> _
	Public Overrides Property Text() As String
		Get
			Return MyBase.Text
		End Get
		Set(ByVal Value As String)
			MyBase.Text = Value
			Redraw()
		End Set
	End Property

	''' <summary>Sets the progress and the text with one redraw.</summary>
	Public Sub SetTextAndProgress(ByVal Value As Integer, ByVal Text As String)
		Dim bInit As Boolean = mInitMode
		mInitMode = True
		ProgressValue = Value
		Me.Text = Text
		mInitMode = bInit
		Redraw()
	End Sub

	Public Sub BeginInit() Implements ISupportInitialize.BeginInit
		mInitMode = True
	End Sub

	Public Sub EndInit() Implements ISupportInitialize.EndInit
		InitMode = False
	End Sub

	Private Sub Redraw()
		If Not mInitMode Then Invalidate()
	End Sub

	''' <summary>The width of inner that the progress covers, 0 with no range.</summary>
	Private Function ProgressWidth(ByVal inner As Rectangle) As Integer
		If mProgressMax <= mProgressMin Then Return 0
		Dim value As Integer = Math.Min(Math.Max(mProgressValue, mProgressMin), mProgressMax)
		Return CInt(CLng(inner.Width) * (value - mProgressMin) \ (mProgressMax - mProgressMin))
	End Function

	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		Dim inner As New Rectangle(mMarginLeft, mMarginTop, ClientSize.Width - mMarginLeft - mMarginRight, ClientSize.Height - mMarginTop - mMarginBottom)
		Using back As New SolidBrush(mBGColor)
			e.Graphics.FillRectangle(back, ClientRectangle)
		End Using
		If inner.Width <= 0 Or inner.Height <= 0 Then Return
		Dim covered As Integer = ProgressWidth(inner)
		If covered > 0 Then
			Using fore As New SolidBrush(SettingColor(mProgressColor, My.Settings.ProgressColor))
				e.Graphics.FillRectangle(fore, inner.Left, inner.Top, covered, inner.Height)
			End Using
		End If
		Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
		If mWordBreak Then flags = flags Or TextFormatFlags.WordBreak Else flags = flags Or TextFormatFlags.SingleLine
		If mProgressMax > mProgressMin Then flags = flags Or TextFormatFlags.HorizontalCenter
		TextRenderer.DrawText(e.Graphics, Text, Font, inner, mTextColor, flags)
		If mShowBorder Then
			ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SettingColor(mBorderColor, My.Settings.BorderColor), ButtonBorderStyle.Solid)
		End If
	End Sub

	''' <summary>The colour given, or for Empty the OLE colour of the setting.</summary>
	Friend Shared Function SettingColor(ByVal Value As Color, ByVal OleColor As ULong) As Color
		If Not Value.IsEmpty Then Return Value
		Return ColorTranslator.FromOle(BitConverter.ToInt32(BitConverter.GetBytes(OleColor), 0))
	End Function

End Class
