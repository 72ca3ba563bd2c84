' Holds the display settings of one subitem: caption, width, alignment, text colour and bold. The
' constructor first gives it defaults. x_Initialize then overwrites them, and CSubItems.Add calls
' it on every subitem it creates. After that, only Width can be changed; the other values are
' read-only.
Option Explicit On
Option Strict On

Imports System.Drawing
Imports NodeLib.modCommon
Imports Utility.modString
Imports Utility.modGeneral
Imports NodeLib.Messages

Friend Class CSubItem

    '*****************************************************************************
    '*  private members
    '*****************************************************************************
    Private Structure udtCSubItem
        Dim Caption As String
        Dim Width As Integer
        Dim Alignment As ContentAlignment
        Dim ForeColor As Color
        Dim Bold As Boolean
    End Structure
    ''' <summary>
    ''' All state sits in this one structure. Each property reads a field of it, and only the Width
    ''' setter and x_Initialize write to it.
    ''' </summary>
    Private m As udtCSubItem

    '*****************************************************************************
    '*  Caption
    '*****************************************************************************
    Public ReadOnly Property Caption() As String
        Get
            Caption = m.Caption
        End Get
    End Property

    '*****************************************************************************
    '*  Bold
    '*****************************************************************************
    Public ReadOnly Property Bold() As Boolean
        Get
            Bold = m.Bold
        End Get
    End Property

    '*****************************************************************************
    '*  Width
    '*****************************************************************************
    Public Property Width() As Integer
        Get
            Width = m.Width
        End Get
        Set(ByVal Value As Integer)
            ' The value is stored as given, so a negative width can be set here, whereas
            ' x_Initialize stores the absolute value.
            m.Width = Value
        End Set
    End Property

    '*****************************************************************************
    '*  Alignment
    '*****************************************************************************
    Public ReadOnly Property Alignment() As ContentAlignment
        Get
            Alignment = m.Alignment
        End Get
    End Property

    '*****************************************************************************
    '*  ForeColor
    '*****************************************************************************
    Public ReadOnly Property ForeColor() As Color
        Get
            ForeColor = m.ForeColor
        End Get
    End Property

    '*****************************************************************************
    '*  Initialize; set up caption, alignment, width and color
    '*****************************************************************************
    Friend Sub x_Initialize(Optional ByRef initCaption As Object = Nothing, Optional ByRef initWidth As Integer = 1000, Optional ByRef initAlignment As ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft, Optional ByRef initForeColor As Integer = &H80000008, Optional ByRef initFontBold As Boolean = False)

        ' initCaption is ByRef, so these placeholders also overwrite the caller's variable. A
        ' DBNull becomes "(Null)" and Nothing becomes "(Empty)". An empty string stays empty.
        If IsDBNull(initCaption) Then initCaption = "(Null)"
        If IsNothing(initCaption) Then initCaption = "(Empty)"
        ' Any other object goes through CStr. An object with no string conversion throws here.
        m.Caption = CStr(initCaption)
        m.Alignment = initAlignment
        ' The sign is dropped, so a width of -1500 is stored as 1500.
        m.Width = Math.Abs(initWidth)
        ' FromOle reads the OLE colour value. The default, with the high bit set, names the system
        ' window text colour, which Mono's FromOle does not map.
        m.ForeColor = If(initForeColor = &H80000008, SystemColors.WindowText, ColorTranslator.FromOle(initForeColor))
        m.Bold = initFontBold
    End Sub

    '*****************************************************************************
    '*  New instance
    '*****************************************************************************
    Private Sub Class_Initialize_Renamed()
        ' These defaults apply until x_Initialize runs. Bold keeps the structure's default of
        ' False. The "<empty>" caption differs from the "(Empty)" placeholder that x_Initialize
        ' uses.
        m.Caption = "<empty>"
        m.Width = 1000
        m.Alignment = System.Drawing.ContentAlignment.MiddleLeft
        m.ForeColor = SystemColors.WindowText
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
End Class
