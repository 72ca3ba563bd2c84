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


    ' The action codes the items' QueryFunctionality switches on, under the names each item uses.
    ' They are the client's function numbers (Velvotro enmVelvotroFunctions: 1 New, 8 Connect,
    ' 10 Disconnect, 11 Cleanup, 12 Backup, 14 Collapse, 15 Open, 16 Save, 22 Import, 24 Copy,
    ' 25 Duplicate, 26 Paste, 27 Delete, 36 Copy to target, 38 Edit security, 39 Edit password,
    ' 40 Set private, 41 Set public, 43 Unregister, 44 Properties, 48 Show in Word, 53 Show
    ' revisions, 57 Revise description); actions with no client function number get numbers from
    ' 100 up, which no client function asks for.
    Public Enum enmButtonActions
        btnNewProject = 1
        btnConnect = 8
        btnDisconnectFromInternet = 9
        btnDisconnect = 10
        btnTranslationReview = 11
        btnCacheDocument = 12
        btnCommitTransaction = 16
        btnCopyDatabase = 24
        btnDeleteProject = 27
        btnViewEditCustomerBank = 38
        btnDisplayLanguage = 39
        btnDisableEditDatabaseInternetShared = 40
        btnEditDatabaseInternetShared = 41
        btnDisconnectDatabase = 43
        btnEditDatabase = 44
    End Enum

    Public Enum enmDocumentActions
        actExport = 12
        actOpen = 15
        actImport = 22
        actCopy = 24
        actDuplicate = 25
        actPaste = 26
        actDelete = 27
        actSend = 36
        actRemoveFromInternet = 40
        actShareOnInternet = 41
        actProperties = 44
    End Enum

    Public Enum enmActionCode
        ACTION_CREATE_FILE = 1
        ACTION_DELETE = 27
        ACTION_CONTROL_OPTIONS = 38
        ACTION_PRIVATE_ACCESS = 40
        ACTION_VIEW_ACTIVE = 44
        ACTIONCODE_TEXT_PROPERTIES = 44
        ACTION_SAVEAS = 100
        ACTION_CREATE_CONCRETE = 101
        ACTION_CANCEL_ACTION = 102
    End Enum

    Public Enum enmObjectActions
        aQueryCollapsed = 14
        aPublishWork = 48
        aViewRevision = 53
        aCompareRevisions = 57
        aShowNotices = 100
        aPublishDetail = 101
    End Enum

    Public Enum enmNodeAction
        enaOpen = 15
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
