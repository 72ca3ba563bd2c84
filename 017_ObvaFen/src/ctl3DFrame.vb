' A user control that holds a border flag and a background color, and raises a change event and
' repaints whenever either one is set. Its values are loaded from application settings and saved
' to a late-bound property bag. A caller can hand it a root node reference through SetRootNodes.
Imports Microsoft.VisualBasic.Compatibility.VB6.Support

<System.Drawing.ToolboxBitmap(GetType(ctl3DFrame), "ctl3DFrame.ToolboxBitmap")> Friend Class ctl3DFrame

    Public Delegate Sub BackColorChangeEventHandler()
    Public Event BackColorChange As BackColorChangeEventHandler

    Public Delegate Sub ShowBorderChangeEventHandler()
    Public Event ShowBorderChange As ShowBorderChangeEventHandler

    Private mSelectedRootNode As NodeLib.INode   'INTERFACE
    Private mShowBorder As Boolean

    Public Property ShowBorder() As Boolean
        Get
            ShowBorder = mShowBorder
        End Get
        Set(value As Boolean)
            ' The field is assigned before the event is raised, so a ShowBorderChange listener
            ' that reads ShowBorder already gets the new value, and Refresh then repaints with it.
            mShowBorder = value
            RaiseEvent ShowBorderChange()
            Me.Refresh()
        End Set
    End Property

    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            BackColor = MyBase.BackColor
        End Get
        Set(value As System.Drawing.Color)
            MyBase.BackColor = value
            RaiseEvent BackColorChange()
            MyBase.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Only stores the reference. The ByRef parameter is never reassigned, so the caller's variable
    ''' stays unchanged.
    ''' </summary>
    Public Sub SetRootNodes(ByRef refItem As NodeLib.INode)   'INTERFACE
        mSelectedRootNode = refItem
    End Sub

    Private Sub ctl3DFrame_Paint(eventSender As Object, eventArgs As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim x As Integer
        Dim deltay As Integer
        x = Me.ClientRectangle.Width
        deltay = PixelsToTwipsY(Me.ClientRectangle.Height) - 3
    End Sub

    Private Sub UserControl_ReadProperties()
        ' Assigning through the property, not the field, also raises ShowBorderChange and repaints
        ' while the settings load.
        ShowBorder = My.Settings.ctl3dFrame_ShowBorder
        BackColor = MyBase.BackColor
    End Sub

    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
        ' The third argument is the default value, True. The bag is typed Object, so the call
        ' binds at run time.
        PropBag.WriteProperty("ShowBorder", ShowBorder, True)
        ' The color is stored as an OLE integer. Its default is MyBase.BackColor, which is the
        ' same value the getter returns.
        PropBag.WriteProperty("BackColor", System.Drawing.ColorTranslator.ToOle(Me.BackColor), System.Drawing.ColorTranslator.ToOle(MyBase.BackColor))
    End Sub

End Class
