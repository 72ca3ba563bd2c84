Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
<System.Drawing.ToolboxBitmap(GetType(ctlColorScroll), "ctlColorScroll.ToolboxBitmap")> _
Friend Class ctlColorScroll
  Inherits System.Windows.Forms.UserControl

  Event HiColorChange()
  Event LoColorChange()
  Event SpecialEffectChange()
  Event BorderStyleChange()
  Event ReversedChange()
  Event ShowBorderChange()
  Event BorderColorChange()
  Event AnimateChange()
  Event AppearanceChange()
  Enum enumAppearance
    Flat = 0
    ThreeD = 1
  End Enum
  Enum enumBorderStyle
    None = 0
    Solid = 1
  End Enum
  Private Structure udtColorParams
    Dim Origin As Short ' indicates midlevel of oscillation (DC level of signal)
    ''' <summary>
    ''' Despite the note, CalculateColors stores half the difference, so Origin plus or minus
    ''' Amplitude stays between the two channel values and within 0 to 255.
    ''' </summary>
    Dim Amplitude As Byte ' indicates peak to peak for given variable
  End Structure
  Private Structure udtColorScroll
    Dim Red As udtColorParams
    Dim Green As udtColorParams
    Dim Blue As udtColorParams
    Dim LoColor As Integer
    Dim HiColor As Integer
    Dim SpecialEffect As Boolean
    Dim Angle As Short
    Dim Reversed As Boolean
    Dim Animate As Boolean
    Dim ShowBorder As Boolean
    Dim BorderColor As Integer
  End Structure


  ''' <summary>
  ''' Converts degrees to radians as 3.14/180.
  ''' </summary>
  Const dblFactor As Single = 0.017444445!

  Dim m As udtColorScroll


  ' These are the methods, properties and events...
  Public Property ShowBorder() As Boolean
    Get
      ShowBorder = m.ShowBorder
    End Get
    Set(ByVal Value As Boolean)
      m.ShowBorder = Value
      Me.Invalidate() ' force paint of control with new settings...
      RaiseEvent ShowBorderChange() ' fire off event that value has changed
    End Set
  End Property


  Public Property BorderColor() As System.Drawing.Color
    Get
      BorderColor = System.Drawing.ColorTranslator.FromOle(m.BorderColor)
    End Get
    Set(ByVal Value As System.Drawing.Color)
      m.BorderColor = System.Drawing.ColorTranslator.ToOle(Value) ' save new setting
      Me.Invalidate() ' force paint of control with new settings...
      RaiseEvent BorderColorChange() ' fire off event that value has changed
    End Set
  End Property


  Public Property Animate() As Boolean
    Get
      Animate = m.Animate
    End Get
    Set(ByVal Value As Boolean)
      If Value Then ' if user wants animation to start,...
        Start() ' start it
      Else ' if user wants animation to stop,...
        Halt() ' stop it
      End If

      m.Animate = Value ' save setting
      RaiseEvent AnimateChange() ' fire off event that value has changed
    End Set
  End Property


  Public Property Reversed() As Boolean
    Get
      Reversed = m.Reversed
    End Get
    Set(ByVal Value As Boolean)
      m.Reversed = Value ' save new setting
      Me.Invalidate() ' force paint of control with new settings...
      RaiseEvent ReversedChange() ' fire off event that value has changed
    End Set
  End Property


  Public Property SpecialEffect() As Boolean
    Get
      SpecialEffect = m.SpecialEffect
    End Get
    Set(ByVal Value As Boolean)
      m.SpecialEffect = Value ' save new setting
      Me.Invalidate() ' force paint of control with new settings...
      RaiseEvent SpecialEffectChange() ' fire off event that value has changed
    End Set
  End Property


  Public Property Appearance() As enumAppearance
    Get

    End Get
    Set(ByVal Value As enumAppearance)

      Me.Invalidate() ' force paint of control with new settings...
      RaiseEvent AppearanceChange() ' fire off event that value has changed
    End Set
  End Property


  Public Shadows Property BorderStyle() As enumBorderStyle
    Get
      ' None and Solid share values 0 and 1 with BorderStyle.None and FixedSingle, so the casts
      ' map directly.
      BorderStyle = CType(MyBase.BorderStyle, enumBorderStyle)

    End Get
    Set(ByVal Value As enumBorderStyle)


      MyBase.BorderStyle = CType(Value, System.Windows.Forms.BorderStyle)

      RaiseEvent BorderStyleChange() ' fire off event that value has changed
    End Set
  End Property


  Public Property LoColor() As System.Drawing.Color
    Get
      LoColor = System.Drawing.ColorTranslator.FromOle(m.LoColor)
    End Get
    Set(ByVal Value As System.Drawing.Color)
      ' The colour is held in OLE form because CalculateColors splits channels arithmetically from
      ' that layout.
      m.LoColor = System.Drawing.ColorTranslator.ToOle(Value) ' save new setting
      Call CalculateColors() ' recalculate sine-wave parameters based on new color...
      Me.Invalidate() ' force paint of control with new settings...
      RaiseEvent LoColorChange() ' fire off event that value has changed
    End Set
  End Property


  Public Property HiColor() As System.Drawing.Color
    Get
      HiColor = System.Drawing.ColorTranslator.FromOle(m.HiColor)
    End Get
    Set(ByVal Value As System.Drawing.Color)
      m.HiColor = System.Drawing.ColorTranslator.ToOle(Value) ' save new setting
      Call CalculateColors() ' recalculate sine-wave parameters based on new color...
      Me.Invalidate() ' force paint of control with new settings...
      RaiseEvent HiColorChange() ' fire off event that value has changed
    End Set
  End Property


  Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
    ' Mod 360 keeps Angle within 0 to 356, so the Short never grows. At the 30 ms interval a full
    ' cycle takes 90 ticks, nominally 2.7 s.
    m.Angle = CShort((m.Angle + 4) Mod 360) ' rotate angle by 4 degree
    Invalidate() ' update the screen
    ' Update repaints at once instead of waiting for the message queue.
    Update()
  End Sub

  ''' <summary>
  ''' Like Halt, this only stops the timer; m.Animate keeps its value, so the Animate property can
  ''' still read True.
  ''' </summary>
  Public Sub StopIt()
    Timer1.Enabled = False
  End Sub

  Private Sub UserControl_Initialize()

    Timer1.Interval = 30
    ' The timer starts here. ReadProperties later applies the saved Animate setting, which can
    ' stop it again.
    Timer1.Enabled = True ' start Timer1
    m.LoColor = RGB(255, 255, 255) ' initialize to white lowest red,green,blue color
    m.HiColor = RGB(0, 0, 255) ' initialize to blue for highest red,green,blue color
    Call CalculateColors() ' calculate sine-wave parameters and set up oscillation

  End Sub


  ' CalculateColors takes LoColor and HiColor and derives the midlevel and
  ' amplitude of the oscillation for each color channel...
  Private Sub CalculateColors()


    ' OLE colours keep red in the low byte, green in the next and blue in bits 16 to 23; each
    ' channel's wave swings between its Lo and Hi values. Example: Lo white, Hi blue gives blue
    ' Origin 255 and Amplitude 0 (constant), and red and green Origin 127 and Amplitude 127 (0 to
    ' 254).
    m.Blue.Amplitude = CByte(Math.Abs((m.HiColor \ 65536) - (m.LoColor \ 65536)) \ 2)
    m.Blue.Origin = CShort((m.HiColor \ 65536 + m.LoColor \ 65536) \ 2)

    m.Green.Amplitude = CByte(Math.Abs((m.HiColor And &HFFFFFF00) \ 256 Mod 256 - (m.LoColor And &HFFFFFF00) \ 256 Mod 256) \ 2)
    m.Green.Origin = CShort(((m.HiColor And &HFFFFFF00) \ 256 Mod 256 + (m.LoColor And &HFFFFFF00) \ 256 Mod 256) \ 2)


    m.Red.Amplitude = CByte(Math.Abs(CInt(CShort(m.HiColor And &HFF) - CShort(m.LoColor And &HFF))) \ 2)
    m.Red.Origin = CShort((CShort(m.HiColor And &HFF) + CShort(m.LoColor And &HFF)) \ 2)

  End Sub


  Private Function GetColor(ByVal v As Short, ByRef usCol As udtColorParams) As Integer
    GetColor = CInt(usCol.Origin + System.Math.Cos(v * dblFactor) * usCol.Amplitude)
  End Function

  Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
    Dim i, lColor, cxWidth, cyHeight, t, h As Integer
    Dim b As System.Drawing.Brush

    cxWidth = Me.ClientRectangle.Width ' get width of control in pixels
    cyHeight = CInt(VB6.PixelsToTwipsY(Me.ClientRectangle.Height)) ' get height of control in twips

    ' from here...
    If m.ShowBorder Then
      ' With a border the fill starts one row down.
      t = 1
      h = cyHeight - 2
    Else
      t = 0
      h = cyHeight - 1
    End If

    ' Each 10 px step shifts the phase 10 degrees, so one full colour cycle spans 36 steps, 360
    ' px.
    For i = 0 To cxWidth \ 10
      If (Not m.Reversed) Then ' if reversed is false

        If m.SpecialEffect Then

          ' With SpecialEffect, blue takes the opposite phase offset to red and green, so it runs
          ' against the wave.
          lColor = RGB(GetColor(CShort(m.Angle - i * 10), m.Red), GetColor(CShort(m.Angle - i * 10), m.Green), GetColor(CShort(m.Angle + i * 10), m.Blue))
        Else
          Dim Angle As Integer
          Angle = m.Angle - i * 10
          lColor = RGB(GetColor(CShort(Angle), m.Red), GetColor(CShort(Angle), m.Green), GetColor(CShort(Angle), m.Blue))
        End If
      Else ' if reversed is true
        If m.SpecialEffect Then
          lColor = CInt(RGB(GetColor(CShort(m.Angle + i * 10), m.Red), GetColor(CShort(m.Angle + i * 10), m.Green), GetColor(CShort(m.Angle - i * 10), m.Blue)))
        Else
          Dim Angle As Integer
          Angle = m.Angle + i * 10

          lColor = CInt(RGB(GetColor(CShort(Angle), m.Red), GetColor(CShort(Angle), m.Green), GetColor(CShort(Angle), m.Blue)))
        End If

      End If

      b = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(lColor))
      e.Graphics.FillRectangle(b, (i - 1) * 10, t, CInt(cxWidth / 10), h - t)
      b.Dispose()
    Next i
    ' to here...
    MyBase.OnPaint(e)
  End Sub

  Public Sub Start()
    Timer1.Enabled = True
  End Sub


  Public Sub Halt()
    Timer1.Enabled = False
  End Sub


  Private Sub UserControl_ReadProperties()
    ' Runs inside the constructor, so the change events raised by these setters fire before any
    ' outside handler can be attached.
    LoColor = My.Settings.ctlColorScroll_LoColor
    HiColor = My.Settings.ctlColorScroll_HiColor
    Appearance = CType(My.Settings.ctlColorScroll_Appearance, enumAppearance)
    BorderStyle = CType(My.Settings.ctlColorScroll_BorderStyle, enumBorderStyle)
    SpecialEffect = My.Settings.ctlColorScroll_SpecialEffect
    Reversed = My.Settings.ctlColorScroll_Reversed
    Animate = CBool(My.Settings.ctlColorScroll_Animate)
    BorderColor = My.Settings.ctlColorScroll_BorderColor
    ShowBorder = My.Settings.ctlColorScroll_ShowBorder
    Me.Invalidate() ' force paint of control with new settings...

  End Sub

  ''' <summary>
  ''' PropBag is late-bound. Any object with a WriteProperty(name, value) method works, and a
  ''' missing method fails only at run time.
  ''' </summary>
  Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
    PropBag.WriteProperty("LoColor", System.Drawing.ColorTranslator.ToOle(LoColor))
    PropBag.WriteProperty("HiColor", System.Drawing.ColorTranslator.ToOle(HiColor))
    PropBag.WriteProperty("Appearance", Appearance)
    PropBag.WriteProperty("BorderStyle", BorderStyle)
    PropBag.WriteProperty("SpecialEffect", SpecialEffect)
    PropBag.WriteProperty("Reversed", Reversed)
    PropBag.WriteProperty("Animate", Animate)
    PropBag.WriteProperty("BorderColor", System.Drawing.ColorTranslator.ToOle(BorderColor))
    PropBag.WriteProperty("ShowBorder", ShowBorder)
  End Sub


End Class
