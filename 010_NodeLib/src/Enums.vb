Option Strict On
<System.Runtime.InteropServices.ProgId("Enums_NET.Enums")> Public Class Enums

#Region "Enumerations"

    ''' <summary>
    ''' Every value except bsNoChange is a separate power of two, so states can be combined with Or
    ''' and tested with And.
    ''' </summary>
    Public Enum enmButtonStatus
        bsNoChange = 0
        bsHidden = 1
        bsVisible = 2
        bsEnabled = 4
        bsChecked = 8
        bsPressed = 16
        bsMixedState = 32
        ' The names the callers use for the same states.
        Enabled = bsEnabled
        btnEnabled = bsEnabled
        actEnabled = bsEnabled
        BUTTON_ENABLED = bsEnabled
        buttonEnabled = bsEnabled
        bsActive = bsEnabled
        stEnabled = bsEnabled
        stTRUE = bsEnabled
        BTS_ENABLED = bsEnabled
        actSubOptions = bsEnabled
        Visible = bsVisible
        Checked = bsChecked
        btnChecked = bsChecked
        actChecked = bsChecked
        btnHidden = bsHidden
        BTS_HIDDEN = bsHidden
        enmInvisibleNow = bsHidden
        actHidden = bsHidden
        ' Shown but not enabled.
        Disabled = bsVisible
        bsDisabled = bsVisible
        bsInactive = bsVisible
        BUTTON_DISABLE = bsVisible
        BTS_DISABLED = bsVisible
        csDefault = bsNoChange
    End Enum

#End Region

#Region "Structures"

    Public Structure udtNode
        Public Name As String
        Public Description As String
        Public Expanded As Boolean
        Public Parent As INode
        Public SubNodes As INodes
    End Structure

    Public Structure udtNodeContainer
        Public RootNode As INode
        Public SelectedNode As INode
        Public ShowRootNode As Boolean
    End Structure

#End Region

End Class
