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
        ' The array starts unallocated, and ItemCounter is raised before each ReDim, so slot 0 is
        ' never filled. For example, dwRole = 5 (rlChapter Or rlPrice) gives {Nothing,
        ' "RL_CHAPTER", "RL_PRICE"}.
        Dim roleArray() As String
        ' The order must follow the enmRoleType bits: index n belongs to the flag 2^n.
        Dim roleKeys As Object = New Object() {"RL_CHAPTER", "RL_DOCCHAPTER", "RL_PRICE", _
                                                "RL_CONTACT", "RL_CHILDPART"}
        Dim TheCounter As Integer
        ' Only bits 0 to 4 are mapped, and the reserved bits are ignored, so rlAllRoles yields the
        ' same five keys.
        For TheCounter = 0 To 4
            If (dwRole And CLng(Math.Pow(2, TheCounter))) > 0 Then 'if current item is set
                ItemCounter += 1
                ReDim Preserve roleArray(ItemCounter)
                roleArray(ItemCounter) = roleKeys(TheCounter) 'add current key
            End If
        Next TheCounter
        ' Returns Nothing rather than an empty array when no mapped bit is set, for example for
        ' rlNone.
        If ItemCounter = 0 Then 'if no items were added
            RoleKeyCollection = Nothing
        Else
            'return result
            RoleKeyCollection = VB6.CopyArray(roleArray)
        End If
    End Function
#Region "Enumerator definitions"
    Public Enum enmFunctionAccess
        Default_Renamed
        Disabled
        Hidden
    End Enum
    Public Enum enmLogGroup
        lgProfile = 0
        lgSql = 1
    End Enum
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
        ''' <summary>
        ''' Keep this member last. Its value, 61, equals the number of functions listed before it.
        ''' </summary>
        lfFunctionCount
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
    End Enum
    ''' <summary>
    ''' The values are powers of two so that they can be combined with Or.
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
        ''' Equals 4095, which has all twelve bits 0 to 11 set.
        ''' </summary>
        rlAllRoles = (2 ^ 12) - 1
    End Enum
#End Region

End Class
