Option Explicit On

Imports System.Collections.Generic

''' <summary>
''' The main window's status bar: a row of panels, numbered from 1, each with a text, its
''' alignment, an optional image and a progress. Panels made with Spring share the width the
''' fixed panels leave, never narrower than their MinWidth.
''' </summary>
Public Class LDBar
	Inherits UserControl

	Public Enum MarginPositions
		LEFT_MARGIN = 0
		TOP_MARGIN = 1
		RIGHT_MARGIN = 2
		BOTTOM_MARGIN = 3
	End Enum

	Private Class BarPanel
		Public Text As String
		Public Alignment As ContentAlignment
		Public Image As Image
		Public Progress As Integer
		Public Spring As Boolean
		Public Width As Integer
		Public MinWidth As Integer
	End Class

	''' <summary>Pixels between two panels.</summary>
	Private Const PANEL_GAP As Integer = 2

	Private mPanels As New List(Of BarPanel)
	Private mMargins(3) As Integer
	Private mInitMode As Boolean
	Private mXPLook As Boolean
	Private mBorderColor As Color = Color.Empty
	Private mProgressColor As Color = Color.Empty
	Private mShowMessage As Boolean
	Private mExtID As String = ""

	Public Sub New()
		MyBase.New()
		SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
	End Sub

	''' <summary>Space in pixels between the bar's edge and its panels, per side.</summary>
	Public Shadows Property Margin(ByVal Position As MarginPositions) As Integer
		Get
			Return mMargins(Position)
		End Get
		Set(ByVal Value As Integer)
			mMargins(Position) = Value
			Redraw()
		End Set
	End Property

	''' <summary>True draws flat panels framed in BorderColor; False draws sunken panels.</summary>
	Public Property XPLook() As Boolean
		Get
			Return mXPLook
		End Get
		Set(ByVal Value As Boolean)
			mXPLook = Value
			Redraw()
		End Set
	End Property

	Public Property BorderColor() As Color
		Get
			Return mBorderColor
		End Get
		Set(ByVal Value As Color)
			mBorderColor = Value
			Redraw()
		End Set
	End Property

	Public Property ProgressColor() As Color
		Get
			Return mProgressColor
		End Get
		Set(ByVal Value As Color)
			mProgressColor = Value
			Redraw()
		End Set
	End Property

	''' <summary>Whether the bar offers a message (ExtID); stored for the caller, no panel draws it.</summary>
	Public Property ShowMessage() As Boolean
		Get
			Return mShowMessage
		End Get
		Set(ByVal Value As Boolean)
			mShowMessage = Value
			Redraw()
		End Set
	End Property

	''' <summary>The outside id of the message the bar shows.</summary>
	Public Property ExtID() As String
		Get
			Return mExtID
		End Get
		Set(ByVal Value As String)
			mExtID = Value
		End Set
	End Property

	Public ReadOnly Property PanelCount() As Integer
		Get
			Return mPanels.Count
		End Get
	End Property

	''' <summary>True holds back redrawing while several panels change; False redraws once.</summary>
	Public Sub SetInitMode(ByVal InitMode As Boolean)
		mInitMode = InitMode
		Redraw()
	End Sub

	''' <summary>Adds a panel at the right end; it becomes number PanelCount.</summary>
	Public Sub NewPanel(ByVal Text As String, ByVal Alignment As ContentAlignment, ByVal Spring As Boolean, ByVal Width As Integer, ByVal MinWidth As Integer)
		Dim p As New BarPanel
		p.Text = Text
		p.Alignment = Alignment
		p.Spring = Spring
		p.Width = Width
		p.MinWidth = MinWidth
		mPanels.Add(p)
		Redraw()
	End Sub

	''' <summary>Changes what panel Index (from 1) shows; Progress is a percentage, 0 for none.</summary>
	Public Sub ChangePanelDisplay(ByVal Index As Integer, ByVal Text As String, ByVal Alignment As ContentAlignment, ByVal Image As Image, ByVal Progress As Integer)
		Dim p As BarPanel = mPanels(Index - 1)
		p.Text = Text
		p.Alignment = Alignment
		p.Image = Image
		p.Progress = Progress
		Redraw()
	End Sub

	Private Sub Redraw()
		If Not mInitMode Then Invalidate()
	End Sub

	''' <summary>The panels' rectangles, left to right, inside the margins.</summary>
	Private Function Layout() As List(Of Rectangle)
		Dim inner As New Rectangle(mMargins(MarginPositions.LEFT_MARGIN), mMargins(MarginPositions.TOP_MARGIN), _
			ClientSize.Width - mMargins(MarginPositions.LEFT_MARGIN) - mMargins(MarginPositions.RIGHT_MARGIN), _
			ClientSize.Height - mMargins(MarginPositions.TOP_MARGIN) - mMargins(MarginPositions.BOTTOM_MARGIN))
		Dim springs As Integer = 0
		Dim free As Integer = inner.Width - PANEL_GAP * Math.Max(mPanels.Count - 1, 0)
		For Each p As BarPanel In mPanels
			If p.Spring Then springs += 1 Else free -= p.Width
		Next
		Dim result As New List(Of Rectangle)
		Dim x As Integer = inner.Left
		For Each p As BarPanel In mPanels
			Dim w As Integer = p.Width
			If p.Spring Then w = Math.Max(p.MinWidth, free \ springs)
			result.Add(New Rectangle(x, inner.Top, w, inner.Height))
			x += w + PANEL_GAP
		Next
		Return result
	End Function

	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		MyBase.OnPaint(e)
		Dim rects As List(Of Rectangle) = Layout()
		For i As Integer = 0 To mPanels.Count - 1
			Dim p As BarPanel = mPanels(i)
			Dim r As Rectangle = rects(i)
			If r.Width <= 0 Or r.Height <= 0 Then Continue For
			If p.Progress > 0 Then
				Using fore As New SolidBrush(LDPanel.SettingColor(mProgressColor, My.Settings.ProgressColor))
					e.Graphics.FillRectangle(fore, r.Left, r.Top, r.Width * Math.Min(p.Progress, 100) \ 100, r.Height)
				End Using
			End If
			Dim textRect As Rectangle = Rectangle.Inflate(r, -2, 0)
			If p.Image IsNot Nothing Then
				e.Graphics.DrawImage(p.Image, textRect.Left, r.Top + (r.Height - p.Image.Height) \ 2, p.Image.Width, p.Image.Height)
				textRect = New Rectangle(textRect.Left + p.Image.Width + 2, textRect.Top, textRect.Width - p.Image.Width - 2, textRect.Height)
			End If
			TextRenderer.DrawText(e.Graphics, p.Text, Font, textRect, ForeColor, TextFlags(p.Alignment))
			If mXPLook Then
				ControlPaint.DrawBorder(e.Graphics, r, LDPanel.SettingColor(mBorderColor, My.Settings.BorderColor), ButtonBorderStyle.Solid)
			Else
				ControlPaint.DrawBorder3D(e.Graphics, r, Border3DStyle.SunkenOuter)
			End If
		Next
	End Sub

	Private Shared Function TextFlags(ByVal Alignment As ContentAlignment) As TextFormatFlags
		Dim flags As TextFormatFlags = TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
		Select Case Alignment
			Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
				flags = flags Or TextFormatFlags.Top
			Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
				flags = flags Or TextFormatFlags.Bottom
			Case Else
				flags = flags Or TextFormatFlags.VerticalCenter
		End Select
		Select Case Alignment
			Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
				flags = flags Or TextFormatFlags.HorizontalCenter
			Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
				flags = flags Or TextFormatFlags.Right
		End Select
		Return flags
	End Function

End Class
