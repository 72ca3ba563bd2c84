' Wraps a push button and a check box behind one control that shares caption, enabled state and
' font between them, while ButtonStyle decides which of the two is shown. Clicks from either child
' are re-raised as this control's Click, with the control itself as sender. In checked style, a
' push-button click toggles Checked.
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class ctlButton
    Inherits System.Windows.Forms.UserControl

    Event EnabledChange()
    Event CheckedChange()
    Event CaptionChange()
    Event Click(ByVal Sender As Object, ByVal e As System.EventArgs)
    Event DblClick(ByVal Sender As Object, ByVal e As System.EventArgs)

    Enum ctlButtonStyles
        Normal_Button
        Checked_Button
    End Enum

    Public Overloads Property Enabled() As Boolean
        Get
            Enabled = Button1.Enabled
        End Get
        Set(ByVal value As Boolean)
            Button1.Enabled = value

            CheckBox1.Enabled = value

            RaiseEvent EnabledChange()
        End Set
    End Property

    Dim mButtonStyle As ctlButtonStyles
    Property ButtonStyle() As ctlButtonStyles
        Get
            ButtonStyle = mButtonStyle
        End Get
        Set(ByVal value As ctlButtonStyles)
            mButtonStyle = value
            ' Exactly one child is visible. Changing the style clears Checked, so a checked box
            ' also fires CheckedChanged.
            Button1.Visible = (mButtonStyle <> ctlButtonStyles.Checked_Button)
            CheckBox1.Visible = (mButtonStyle = ctlButtonStyles.Checked_Button)
            CheckBox1.Checked = False
        End Set
    End Property


    Property Checked() As Boolean
        Get
            Checked = CheckBox1.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckBox1.Checked = value

            RaiseEvent CheckedChange()
        End Set
    End Property


    Property Caption() As String
        Get
            Caption = Button1.Text
        End Get
        Set(ByVal value As String)
            Button1.Text = value
            CheckBox1.Text = value
            RaiseEvent CaptionChange()
        End Set
    End Property

    Private Sub ctlButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click, CheckBox1.Click
        ' The check box toggles itself, so only a click coming from Button1 is toggled here.
        If mButtonStyle = ctlButtonStyles.Checked_Button AndAlso eventSender Is Button1 Then Checked = Not Checked
        RaiseEvent Click(Me, eventArgs)
    End Sub

    Private Sub ctlButton_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.DoubleClick
        RaiseEvent DblClick(Me, eventArgs)
    End Sub

    Private Sub UserControl_InitProperties()
        Button1.Enabled = True
        CheckBox1.Enabled = True
    End Sub

    Public Sub SetBold(ByVal NewVal As Boolean)
        ' FontChangeBold returns a font with only the bold setting changed, so each child keeps
        ' its own size and face.
        Button1.Font = VB6.FontChangeBold(Button1.Font, NewVal)
        CheckBox1.Font = VB6.FontChangeBold(CheckBox1.Font, NewVal)
    End Sub

    Private Sub UserControl_ReadProperties()
        ' Resets to the defaults: normal style, unchecked and enabled. Each setter raises its own
        ' change event.
        ButtonStyle = ctlButtonStyles.Normal_Button
        Checked = False
        Enabled = True
    End Sub

    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
        ' PropBag is late-bound, so WriteProperty is resolved at run time. Caption is read from
        ' Button1 alone.
        PropBag.WriteProperty("Caption", Caption)
        PropBag.WriteProperty("ButtonStyle", ButtonStyle)
        PropBag.WriteProperty("Checked", Checked)
        PropBag.WriteProperty("Enabled", Enabled)
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Forwards every state change of the check box, whether it comes from the user, from
        ' Checked or from a style reset.
        RaiseEvent CheckedChange()
    End Sub
End Class
