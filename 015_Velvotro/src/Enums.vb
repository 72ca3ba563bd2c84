' Collects Velvotro's shared constants as enums nested in one COM-visible class. The one method,
' RoleKeyCollection, turns an enmRoleType bitmask into role key strings. Several enums give one
' value many names, so code written with different vocabularies compares equal on the same number.
' In three enums the numbers carry nothing; the member names themselves are keys, read through
' ToString. The VB6 alias serves only CopyArray in RoleKeyCollection.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

<System.Runtime.InteropServices.ProgId("Enums_NET.Enums")> _
Public Class Enums
    'PURPOSE:    Defines constants specific for Velvotro
    'TAGS:       CLASS, CONSTANT
    '------------------------------------------------------------------


    'PURPOSE: Builds a collection (certain roles for certain NodeKeys)
    Public Function RoleKeyCollection(ByVal dwRole As enmRoleType) As Object
        'declare variables
        Dim ItemCounter As Integer = 0
        ' Filled from index 1 upward and grown by one slot per set bit. Index 0 is never assigned,
        ' and the upper bound equals the number of roles found.
        Dim roleArray() As String
        ' Position n here answers to bit n of dwRole, in the same order as rlChapter through
        ' rlChildPart in enmRoleType. The two lists must be kept in step.
        Dim roleKeys As Object = New Object() {"RL_CHAPTER", "RL_DOCCHAPTER", "RL_PRICE", _
                                                "RL_CONTACT", "RL_CHILDPART"}
        Dim TheCounter As Integer
        For TheCounter = 0 To 4
            ' Only bits 0 to 4 are tested. Example: rlChapter Or rlPrice is 5. Bit 0 (5 And 1 = 1)
            ' stores RL_CHAPTER at index 1, bit 1 (5 And 2 = 0) adds nothing, and bit 2 (5 And 4 =
            ' 4) stores RL_PRICE at index 2.
            If (dwRole And CLng(Math.Pow(2, TheCounter))) > 0 Then 'if current item is set
                ItemCounter += 1
                ReDim Preserve roleArray(ItemCounter)
                roleArray(ItemCounter) = roleKeys(TheCounter) 'add current key
            End If
        Next TheCounter
        ' rlNone, or a mask of reserved bits only such as rlReserved1 (32), yields Nothing rather
        ' than an empty array, so callers must test for Nothing.
        If ItemCounter = 0 Then 'if no items were added
            RoleKeyCollection = Nothing
        Else
            'return result
            RoleKeyCollection = VB6.CopyArray(roleArray)
        End If
    End Function
#Region "Enumerator definitions"
    ''' <summary>
    ''' Numbered implicitly from 0, so Default_Renamed is 0, the value an unset variable of this
    ''' type holds.
    ''' </summary>
    Public Enum enmFunctionAccess
        Default_Renamed
        Disabled
        Hidden
    End Enum
    ''' <summary>
    ''' A user function no client function number asks for.
    ''' </summary>
    Public Enum enmUserFunctionality
        enmluMudlts = 100
    End Enum
    ''' <summary>
    ''' Groups 0 to 11 are distinct, and every name after Licens reuses one of them: Errors,
    ''' LogErrors and grpError are all 10, and DataAccess is 9. ERROR needs brackets because Error
    ''' is a VB keyword.
    ''' </summary>
    Public Enum enmLogGroup
        lgProfile = 0
        lgSql = 1
        ' The client's log groups.
        LG_ANY_MESSAGE = 2
        LG_DEBUG = 3
        LG_VELVOTRO = 4
        LG_EXPORT = 5
        LG_IMPORT = 6
        LG_INDEX_MESSAGE = 7
        LG_TIMING = 8
        LG_DATABASE = 9
        [ERROR] = 10
        Licens = 11
        Errors = [ERROR]
        LogErrors = [ERROR]
        grpError = [ERROR]
        INFO = LG_ANY_MESSAGE
        ENTRY_HANDLER = LG_DEBUG
        DataAccess = LG_DATABASE
    End Enum
    ''' <summary>
    ''' The lf members count from 0 with no gaps, so lfFunctionCount is 61, the number of lf members
    ''' before it. Adding, removing or reordering an lf member shifts every later value and every
    ''' alias built on it.
    ''' </summary>
    Public Enum enmVelvotroFunctions
        lfShowProjectTree
        lfNew
        lfSelect
        lfOpenWindow
        lfUndelete
        lfToggleMark
        lfToggleMarks
        lfToggleMarkAutoNum
        lfConnect
        lfConnectAs
        lfDisconnect
        lfCleanupDatabase
        lfProjectBackup
        lfExpandNode
        lfCollapseNode
        lfOpen
        lfSave
        lfCloseWindow
        lfGoBack
        lfGoForward
        lfUndo
        lfPrint
        lfImport
        lfSearch
        lfCopy
        lfDuplicate
        lfPaste
        lfDelete
        lfDeleteLink
        lfCascadeWindows
        lfTileWindowsHorizontally
        lfTileWindowsVertically
        lfGotoVelvotroInternetPortal
        lfShowHelpContents
        lfShowHelpIndex
        lfChangeListViewStyle
        lfCopyToTarget
        lfRefresh
        lfEditSecurity
        lfEditPassword
        lfSetPrivate
        lfSetPublic
        lfCopyToParent
        lfUnregister
        lfProperties
        lfPropertiesModal
        lfShowPopupMenu
        lfDisplaySearchResult
        lfShowWord
        lfShowPreview
        lfShowFrmOptions
        lfOpenInNewPanel
        lfMakeRevision
        lfShowRevisions
        lfDeleteRegNode
        lfMarkForRevision
        lfReviseMarked
        lfReviseDescription
        lfUnMarkForRevision
        lfImportDatabase
        lfExportTenderlist
        lfFunctionCount
        ' The client's names: NAME_NN is function NN (the numbers frmNewPopup's captions follow),
        ' LFID_NAME is the NAME_NN of the same function, the other names are the function they
        ' stand for. Client functions with no number above get numbers from 100 up.
        NEW_1 = 1
        SELECT_ITEM_2 = 2
        OPEN_ITEM_3 = 3
        DATABASE_OPEN_5 = 5
        DATABASE_CLOSE_6 = 6
        DATABASE_DELETE_7 = 7
        INTERNET_START_8 = 8
        INTERNET_END_9 = 9
        OFFLINE_WORK_10 = 10
        PROJECT_SECURITY_12 = 12
        PROJECT_PASSWORD_13 = 13
        PROJECT_INTERNET_14 = 14
        DISPLAY_RIGHTS_14 = 14
        OPEN_15 = 15
        CLOSE_16 = 16
        DELETE_17 = 17
        BROWSE_BACK_18 = 18
        BROWSE_FORW_19 = 19
        BROWSE_21 = 21
        BROWSE_22 = 22
        SELECT_22 = 22
        COPY_24 = 24
        PASTE_26 = 26
        PURGE_27 = 27
        BROWSE_27 = 27
        BROWSE_28 = 28
        PROJECT_TOOLS_29 = 29
        PROJECT_TOOLS_30 = 30
        PRINT_GUI_31 = 31
        HELP_SUPPORT_33 = 33
        DATABASE_UPDATE_34 = 34
        BROWSE_36 = 36
        BROWSE_37 = 37
        DATABASE_SECURITY_38 = 38
        DATABASE_PASSWORD_39 = 39
        DATABASE_INTERNET_40 = 40
        PROJECT_INTERNET_41 = 41
        ZIP_DOCUMENTATION_42 = 42
        UNZIP_DOCUMENTATION_43 = 43
        EDIT_SETTINGS_44 = 44
        UPDATE_CHECK_45 = 45
        ADD_DESKTOP_46 = 46
        GOTO_ITEM_47 = 47
        TIP_BROWSE_48 = 48
        PRINT_PREVIEW_GUI_49 = 49
        GLOBAL_SETTING_50 = 50
        DATABASE_MESSAGE_55 = 55
        BUILDING_NEW_56 = 56
        PROJECT_OFFER_57 = 57
        EDIT_TENDERLIST_REPORT_60 = 60
        ''' <summary>
        ''' Whether an LFID_ name points at a NAME_NN member or straight at an lf member, the number
        ''' is the same. For example, LFID_SAVE is CLOSE_16, which is 16, the value of lfSave.
        ''' </summary>
        LFID_NEW = NEW_1
        LFID_UNDELETE = lfUndelete
        LFID_STATUS = lfToggleMark
        LFID_BRANCHSTATUS = lfToggleMarks
        LFID_AUTONUMBERED = lfToggleMarkAutoNum
        LFID_CONNECT = INTERNET_START_8
        LFID_DBLOGOFF = INTERNET_END_9
        LFID_DISCONNECT = OFFLINE_WORK_10
        LFID_CLEANUP = lfCleanupDatabase
        LFID_PROJECTBACKUP = PROJECT_SECURITY_12
        LFID_OPEN_FILE = OPEN_15
        LFID_SAVE = CLOSE_16
        LFID_PRINT = BROWSE_21
        LFID_IMPORT = SELECT_22
        LFID_SEARCH_DB = lfSearch
        LFID_COPY = COPY_24
        LFID_DUPLIKER = lfDuplicate
        LFID_PASTE = PASTE_26
        LFID_DELETE_MULTI = PURGE_27
        LFID_DB_ADMIN = DATABASE_SECURITY_38
        LFID_USER = DATABASE_PASSWORD_39
        LFID_UNSHARE = DATABASE_INTERNET_40
        LFID_SHARE = PROJECT_INTERNET_41
        LFID_DBUNREGISTER = UNZIP_DOCUMENTATION_43
        LFID_GLOBAL_PROPERTIES = EDIT_SETTINGS_44
        LFID_OPTIONS = lfProperties
        LFID_SHOWREVISIONS = lfShowRevisions
        LDCM_DELETE_ENTERPRISETYPE = lfDeleteRegNode
        LFID_MARK_LINK_REVISION = DATABASE_MESSAGE_55
        LFID_VIEW_REVISION = BUILDING_NEW_56
        LFID_VIEW_DETAIL_LINK_REVISION = PROJECT_OFFER_57
        LFID_UNMARK_LINK_REVISION = lfUnMarkForRevision
        LFID_IMPORTROOT = lfImportDatabase
        ''' <summary>
        ''' OpenItem, enmluShowEntity, luFuncOpen and luFuncRead all resolve to lfOpen (15). NEXT is
        ''' bracketed because Next is a keyword.
        ''' </summary>
        ConnectDatabase = lfConnect
        OpenDatabase = DATABASE_OPEN_5
        OpenItem = lfOpen
        OpenQuery = GOTO_ITEM_47
        VelvotroAction_Query_Opening = GOTO_ITEM_47
        DEL = lfDelete
        VELVOTRO_INFO_DELETEENTITY = lfDelete
        PREVIOUS = lfGoBack
        [NEXT] = lfGoForward
        lfSaveEntity = lfSave
        lfUndoEntity = lfUndo
        lfPrintTender = lfExportTenderlist
        lfWebView = lfShowPreview
        FUNC_SHOW_PROPERTIES = lfProperties
        PROJECTPROPERTIES = lfProperties
        enmluEditEntity = lfProperties
        enmluShowEntity = lfOpen
        luFuncOpen = lfOpen
        luFuncRead = lfOpen
        LF_CONTEXTMENU = lfShowPopupMenu
        folEinstellungen = lfShowFrmOptions
        CAN_CREATE_LINK = lfDeleteLink
        ''' <summary>
        ''' Values from 100 up sit above lfFunctionCount (61), so they collide with no lf member.
        ''' LFID_CUT, though placed in this block, is lfCopyToTarget, 36.
        ''' </summary>
        LFID_SINGLESTATUS = 100
        LFID_DELETE_MARKED = 101
        LFID_CUT = lfCopyToTarget
        LFID_PASTELINKED = 103
        LFID_RENAME = 104
        LFID_ADVANCED_SEACRH = 105
        ACTION_CONNECTIONS = 106
        VELVOTRO_INFO_FINALGROUP = 107
        VELVOTRO_RENDER_CALCULATEEXCLUSION = 108
    End Enum
    ''' <summary>
    ''' Property keys that the client names by enum; ToString gives the key.
    ''' </summary>
    Public Enum enmPropertyKey
        ''' <summary>
        ''' The declared order gives values 0 to 8, but the name is the key, so renaming a member
        ''' changes what its ToString returns.
        ''' </summary>
        PROP_QTYMIN
        PROP_QTYMAX
        PROP_PRICE
        PROP_DG
        PROP_MFACTOR
        PROP_KFACTOR
        PROP_WORKTYPE
        PROP_PRISBAERENDE
        PROP_KVALITET
    End Enum
    ''' <summary>
    ''' Registry node keys that the client names by enum; ToString gives the key.
    ''' </summary>
    Public Enum enmRegistryNodeKey
        ''' <summary>
        ''' As with enmPropertyKey, spelling and case of each member must match the key exactly.
        ''' </summary>
        PT_PROJECT
        PT_PRODUCTBANK
        BOOL_YES
    End Enum
    ''' <summary>
    ''' Role keys that the client names by enum; ToString gives the key.
    ''' </summary>
    Public Enum enmRoleKey
        ''' <summary>
        ''' RL_WORKDESCR is the role key that DefaultBuildingpartIterator also reads as a literal
        ''' string.
        ''' </summary>
        RL_PRICE
        RL_WORKDESCR
    End Enum
    Public Enum enmMessageType
        mtNormal = 0
        mtCreating = 1
        mtDeleting = 2
        mtStructuring = 3
        mtCopying = 4
        mtError = 5
        mtExecuting = 6
        mtReading = 7
        mtDebug = 8
        ' The names the callers use for the same kinds.
        enmOK = mtNormal
        Message = mtNormal
        Default_Renamed = mtNormal
        Info = mtNormal
        Information = mtNormal
        msgInformation = mtNormal
        MSG_TYPE_INFO = mtNormal
        MESSAGE_INFORMATION = mtNormal
        msgStatus = mtNormal
        enmStatus = mtNormal
        MT_STATUS = mtNormal
        MESSAGE_STATUS = mtNormal
        SystemInfo = mtNormal
        Prolog = mtNormal
        VelvotroMessageType_System = mtNormal
        MessageBox = mtNormal
        VistaLog = mtNormal
        RemoteServerCall = mtNormal
        ''' <summary>
        ''' Warnings share mtError's value 5, so a warning cannot be told apart from an error by
        ''' value. Likewise every status and info alias above is 0.
        ''' </summary>
        enmError = mtError
        enmWarning = mtError
        Critical = mtError
        cMsgCriticalInformation = mtError
        Debug = mtDebug
        enmDevelopment = mtDebug
        MT_PROGRESS = mtExecuting
        enmProgress = mtExecuting
        mtProgress = mtExecuting
    End Enum
    ''' <summary>
    ''' Each role is a single bit, so roles combine with Or and are tested with And, as
    ''' RoleKeyCollection does for the first five.
    ''' </summary>
    Public Enum enmRoleType
        rlNone = 0
        rlChapter = 2 ^ 0
        rlDocChapter = 2 ^ 1
        rlPrice = 2 ^ 2
        rlContact = 2 ^ 3
        rlChildPart = 2 ^ 4
        rlReserved1 = 2 ^ 5
        rlReserved2 = 2 ^ 6
        rlReserved3 = 2 ^ 7
        rlReserved4 = 2 ^ 8
        rlReserved5 = 2 ^ 9
        rlReserved6 = 2 ^ 10
        rlReserved7 = 2 ^ 11
        ''' <summary>
        ''' This is 4095, with bits 0 to 11 all set. Passed to RoleKeyCollection, it yields all five
        ''' role keys, since the reserved bits are not read.
        ''' </summary>
        rlAllRoles = (2 ^ 12) - 1
    End Enum
#End Region

End Class
