' Edits a CAD external key and description and shows lists of external references and file
' locations, each passed in as one string where every item ends with an asterisk. Setting
' ExternalReference refills the list box, while setting ExternalLocation rebuilds the location
' control array, reusing element 0 and loading further elements stacked below it. ControlEnabled
' switches the editable controls and the caption, and edits to the key or description raise
' ExternalReferencesPriceDisplayChanged.
Option Compare Text
Option Strict Off
Option Explicit On
Friend Class ctlEditExternalCADReference
	Inherits System.Windows.Forms.UserControl

    Public ToolTip1 As System.Windows.Forms.ToolTip

    Public Event ExternalReferencesPriceDisplayChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

    Public Property ExternalStringKey() As String
        Get
            Return ctlExternalStringKey.Text
        End Get
        Set(ByVal Value As String)
            ctlExternalStringKey.Text = Value
        End Set
    End Property
    Public Property ExternalDescription() As String
        Get
            Return ctlExternalDescription.Text
        End Get
        Set(ByVal Value As String)
            ctlExternalDescription.Text = Value
        End Set
    End Property
    Public WriteOnly Property ExternalReference() As String
        Set(ByVal Value As String)
            AddExternalReferences(Value)
        End Set
    End Property
    Public WriteOnly Property ExternalLocation() As String
        Set(ByVal Value As String)
            AddLocationControls(Value)
        End Set
    End Property
    Public WriteOnly Property ControlEnabled() As Boolean
        Set(ByVal Value As Boolean)
            Dim ctl As Control
            ' Only direct children of this control are visited, so the location elements are
            ' handled separately below; elements loaded later copy their enabled state from their
            ' predecessor, so set this before ExternalLocation for new elements to inherit it.
            For Each ctl In Me.Controls
                If (TypeOf ctl Is System.Windows.Forms.Label) Or (TypeOf ctl Is System.Windows.Forms.Button) _
                Or (TypeOf ctl Is ctlMultiTextBox) Or (TypeOf ctl Is ctlTextBox) Then
                    ctl.Enabled = Value
                End If
            Next

            If Value = False Then
                ' The loop has just disabled every label, so the caption is re-enabled to keep the
                ' red message readable.
                lblCaption2.Text = "CAD Integrationsmodulet er udløbet eller er ikke omfattet af licensen"
                lblCaption2.ForeColor = System.Drawing.Color.Red
                lblCaption2.Enabled = True
            Else
                lblCaption2.Text = "CAD ekstern beskrivelse"
                lblCaption2.ForeColor = System.Drawing.Color.Black
            End If
            ' Only element 0 is switched here; elements already loaded by AddLocationControls keep
            ' their earlier state.
            ctlEditExternalCADLocation(0).ControlEnabled = Value
        End Set
    End Property

    Private Sub AddLocationControls(ByVal strFileLocations As String)
        Dim i As Object
        ' Unloads every element except 0, which is reused; with only one element the loop does not
        ' run.
        For i = 1 To ctlEditExternalCADLocation.Count() - 1
            ctlEditExternalCADLocation.Unload(CShort(i))
        Next i

        Dim lngNodeIndex As Integer
        Dim intStartIndex As Integer = 1
        lngNodeIndex = 0
        i = InStr(1, strFileLocations, "*")
        ' Only text followed by an asterisk is used; text after the last one is ignored, and with
        ' no asterisk element 0 keeps its previous location. For "a*b*", "a" goes to element 0,
        ' then element 1 is loaded with "b" and the loop ends.
        Do While (i > 0)
            If lngNodeIndex > 0 Then
                Me.ctlEditExternalCADLocation.Load(CShort(lngNodeIndex))
                Me.ctlEditExternalCADLocation(CShort(lngNodeIndex)).ControlEnabled = ctlEditExternalCADLocation(CShort(lngNodeIndex - 1)).ControlEnabled
                ctlEditExternalCADLocation(CShort(lngNodeIndex)).Visible = True
                ' Places the new element directly under the previous one, for example a previous
                ' Top of 10 and Height of 25 gives a Top of about 35 pixels after the twips round
                ' trip.
                ctlEditExternalCADLocation(CShort(lngNodeIndex)).Top = CInt(Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(CDbl(ctlEditExternalCADLocation(CShort(lngNodeIndex - 1)).Top)) + Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsY(CDbl(ctlEditExternalCADLocation(CShort(lngNodeIndex - 1)).Height))))
                ctlEditExternalCADLocation(CShort(lngNodeIndex)).ExternalLocation = Mid(strFileLocations, intStartIndex, CInt(i - intStartIndex))
            Else
                Me.ctlEditExternalCADLocation(0).ExternalLocation = Mid(strFileLocations, intStartIndex, CInt(i - intStartIndex))
            End If
            intStartIndex = CInt(i + 1)
            i = InStr(intStartIndex, strFileLocations, "*")
            lngNodeIndex = lngNodeIndex + 1
        Loop
    End Sub
    Private Sub AddExternalReferences(ByVal strExternalReferences As String)
        Dim i As Integer
        Me.ctlExternalReferences.Items.Clear()

        Dim intStartIndex As Integer = 1
        i = InStr(1, strExternalReferences, "*")
        ' The list is cleared first, so an empty string or one without an asterisk leaves it
        ' empty; "x*y" adds only "x".
        Do While (i > 0)
            Me.ctlExternalReferences.Items.Add(Mid(strExternalReferences, intStartIndex, i - intStartIndex))
            intStartIndex = i + 1
            i = InStr(intStartIndex, strExternalReferences, "*")
        Loop
    End Sub

    ''' <summary>
    ''' Both change handlers pass Nothing as the event arguments, so handlers must not rely on e.
    ''' </summary>
    Private Sub ctlExternalDescription_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlExternalDescription.Change
        RaiseEvent ExternalReferencesPriceDisplayChanged(Me, Nothing)
    End Sub
    Private Sub ctlExternalStringKey_Change(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ctlExternalStringKey.Change
        RaiseEvent ExternalReferencesPriceDisplayChanged(Me, Nothing)
    End Sub
End Class
