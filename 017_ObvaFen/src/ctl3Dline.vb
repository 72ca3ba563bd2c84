''' <summary>
''' Draws a two-pixel etched line. On resize it picks horizontal or vertical from whichever side is
''' longer and shrinks the other side to 2 pixels. On paint it draws a shadow line and a highlight
''' line one pixel apart along the top or left edge, in two fixed colors. It also copies the same
''' end points into lShadow and lHighlight.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(ctl3Dline), "ctl3Dline.ToolboxBitmap")> Friend Class ctl3Dline

    Private mHorisontal As Boolean

    Private Sub ctl3Dline_Resize(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Resize
        ' A tie between width and height counts as vertical. Changing Height or Width here fires
        ' Resize again, and the second pass picks the same branch. For example, 100×30 becomes
        ' 100×2, and 100>2 keeps it horizontal. A 30×30 control becomes 2×30, which stays
        ' vertical.
        If Me.Width > Me.Height Then
            ' Horizontal line
            mHorisontal = True
            Me.Height = 2
        Else
            ' Vertical line
            mHorisontal = False
            Me.Width = 2
        End If

    End Sub

    Protected Overrides Sub OnPaint(args As PaintEventArgs)
        MyBase.OnPaint(args)
        ' Both values are turned into colors by Utility.Color.LongToRGB. The first one goes to the
        ' shadow pen and the second to the highlight pen.
        Dim payperiods As ULong = 2147483664UL
        Dim subsval As ULong = 2147483668UL
        ' The highlight sits at offset 1 and the shadow at 0, so together the two lines fill the
        ' 2-pixel thickness set in the resize handler.
        Dim x As Integer = 1
        If mHorisontal Then
            With lShadow
                .X1 = 0
                .Y1 = 0
                .X2 = Me.Width
                .Y2 = 0
            End With

            With lHighlight
                .X1 = 0
                .Y1 = x
                .X2 = Me.Width
                .Y2 = x
            End With
            ' Using disposes both pens at the end of each paint, so no GDI pens outlive one paint
            ' call.
            Using shadowPen As New System.Drawing.Pen(Utility.Color.LongToRGB(payperiods)), highlightPen As New System.Drawing.Pen(Utility.Color.LongToRGB(subsval))
                args.Graphics.DrawLine(shadowPen, 0, 0, Me.Width, 0)
                args.Graphics.DrawLine(highlightPen, 0, x, Width, x)
            End Using
        Else
            With lShadow
                .X1 = 0
                .Y1 = 0
                .X2 = 0
                .Y2 = Me.Height
            End With
            With lHighlight
                .X1 = x
                .Y1 = 0
                .X2 = x
                .Y2 = Me.Height
            End With
            Using shadowPen As New System.Drawing.Pen(Utility.Color.LongToRGB(payperiods)), highlightPen As New System.Drawing.Pen(Utility.Color.LongToRGB(subsval))
                args.Graphics.DrawLine(shadowPen, 0, 0, 0, Me.Height)
                args.Graphics.DrawLine(highlightPen, x, 0, x, Me.Height)
            End Using

        End If
    End Sub
End Class

''' <summary>
''' A plain holder for the two end points of a line. It has public fields and no behavior.
''' </summary>
Friend Class Line
    Public X1 As Integer
    Public X2 As Integer
    Public Y1 As Integer
    Public Y2 As Integer
End Class
