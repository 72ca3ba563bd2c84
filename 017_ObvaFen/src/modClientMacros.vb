' Shared client helpers: type tests and casts over NodeLib nodes and Velvotro entities, tidying of
' text for the UI, building of file paths, and memory and screen queries through Win32
' declarations. Helpers such as MACRO_ENTITY, MACRO_ISENTITY and MACRO_ITEMGUID return the default
' Nothing or False when the node is Nothing or of another type. MACRO_ITEMDATABASE and
' MACRO_ITEMPROJECT first replace an Entities collection with its first item. MACRO_ENTITYTYPENAME
' and MACRO_ISCONNECTED both read the connection state through MACRO_ITEMDATABASE. The module
' keeps no state of its own.
Imports Velvotro

Module modClientMacros

    ''' <summary>
    ''' Layout passed to GlobalMemoryStatus; every field is a 32-bit Integer, so byte counts above
    ''' Integer.MaxValue cannot be held here.
    ''' </summary>
    Public Structure MEMORYSTATUS
        Public dwLength As Integer
        Public dwMemoryLoad As Integer
        Public dwTotalPhys As Integer
        Public dwAvailPhys As Integer
        Public dwTotalPageFile As Integer
        Public dwAvailPageFile As Integer
        Public dwTotalVirtual As Integer
        Public dwAvailVirtual As Integer
    End Structure

    Public Declare Sub GlobalMemoryStatus Lib "kernel32" (ByRef lpBuffer As MEMORYSTATUS)

    ''' <summary>
    ''' Layout for GlobalMemoryStatusEx, with 64-bit ULong byte counts; the field order must match
    ''' the kernel32 structure because it is marshalled by position.
    ''' </summary>
    Private Structure MEMORYSTATUSEX
        Public dwLength As Integer
        Public dwMemoryLoad As Integer
        Public ullTotalPhys As ULong
        Public ullAvailPhys As ULong
        Public ullTotalPageFile As ULong
        Public ullAvailPageFile As ULong
        Public ullTotalVirtual As ULong
        Public ullAvailVirtual As ULong
        Public ullAvailExtendedVirtual As ULong
    End Structure

    Private Declare Function GlobalMemoryStatusEx Lib "kernel32" (ByRef lpBuffer As MEMORYSTATUSEX) As Boolean
    Public Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer

    Public Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
    Public Const PLANES As Short = 14

    ''' <summary>
    ''' The hdc argument is not used; the result is the primary screen's bits per pixel, for example
    ''' 32 on a true-colour display.
    ''' </summary>
    Public Function MACRO_COLORDEPTH(ByVal hdc As Integer) As Integer
        MACRO_COLORDEPTH = Screen.PrimaryScreen.BitsPerPixel
    End Function

    ''' <summary>
    ''' Link is tested before Entity, so a node that passes both tests is keyed through Link; any
    ''' other INode uses its own Key, and Nothing gives an empty string.
    ''' </summary>
    Public Function MACRO_GETITEMKEY(ByVal refItem As NodeLib.INode) As String
        'Macro containing the specific logic to determine the key of an object
        Dim refEntity As Velvotro.Entity
        Dim refLink As Velvotro.Link
        If refItem Is Nothing Then
            MACRO_GETITEMKEY = ""
        ElseIf TypeOf refItem Is Link Then
            refLink = refItem
            MACRO_GETITEMKEY = refLink.Key
        ElseIf TypeOf refItem Is Entity Then
            refEntity = refItem
            MACRO_GETITEMKEY = refEntity.Key
        Else
            MACRO_GETITEMKEY = refItem.Key
        End If
    End Function

    ''' <summary>
    ''' Non-link input, including Nothing, is returned unchanged.
    ''' </summary>
    Public Function MACRO_LINKENTITY(ByVal refEntity As Velvotro.IEntity) As Velvotro.IEntity
        'Macro to calculate the referenced Entity from a link. Returns refEntity when it is no link
        If TypeOf refEntity Is Link Then
            Dim refLink As Link
            refLink = refEntity
            MACRO_LINKENTITY = refLink.ChildEntity
        Else
            MACRO_LINKENTITY = refEntity
        End If
    End Function

    ''' <summary>
    ''' Every link is checked with no early exit, so when several chapter nodes share strKey the
    ''' last one wins; with no match the result is Nothing.
    ''' </summary>
    Public Function MACRO_STATICCHAPTER(ByVal refLinks As Velvotro.Links, ByVal strKey As String) As Velvotro.Link
        Dim refEntity As IEntity
        Dim refNode As RegistryNode
        For Each refEntity In refLinks
            refNode = refEntity.Properties.Item("PROP_CHAPTERNODEREF").Value
            If refNode.Key = strKey Then
                MACRO_STATICCHAPTER = refEntity
            End If
        Next
    End Function

    ''' <summary>
    ''' Nothing input leaves the result Nothing.
    ''' </summary>
    Public Function MACRO_ENTITYTYPENAME(ByVal refItem As NodeLib.INode) As String
        If refItem IsNot Nothing Then
            If TypeOf refItem Is IEntity Then
                If MACRO_ITEMDATABASE(refItem).Connected Then
                    MACRO_ENTITYTYPENAME = MACRO_ENTITY(refItem).EntityType.RegistryNode.NodeName
                Else
                    ' The disconnected label comes from resource key "str115", with accelerator
                    ' ampersands removed by NOAMP.
                    MACRO_ENTITYTYPENAME = NOAMP(My.Resources.ResourceManager.GetString("str" & 115))
                End If
            Else
                ' Non-entity nodes are named by their runtime class name.
                MACRO_ENTITYTYPENAME = TypeName(refItem)
            End If
        End If
    End Function
    ''' <summary>
    ''' A Nothing project gives False.
    ''' </summary>
    Public Function MACRO_PROJECTWRITEABLE(ByVal refProject As Velvotro.Project) As Boolean
        If Not refProject Is Nothing Then
            MACRO_PROJECTWRITEABLE = refProject.WriteAccess
        End If
    End Function

    ''' <summary>
    ''' Puts a space after each character and trims the last one, for example "ABC" becomes "A B C";
    ''' an empty string gives "".
    ''' </summary>
    Public Function DBLWIDTH(ByVal str_Renamed As String) As String
        Dim teller As Integer
        Dim str2 As String
        For teller = 1 To Len(str_Renamed)
            str2 = str2 & Mid(str_Renamed, teller, 1) & " "
        Next
        DBLWIDTH = Trim(str2)
    End Function

    Public Function MACRO_ENTITY(ByVal refItem As NodeLib.INode) As Velvotro.IEntity
        If Not refItem Is Nothing Then
            If TypeOf refItem Is IEntity Then
                Return refItem
            End If
        End If
    End Function
    ''' <summary>
    ''' True only when both are non-Nothing, share the same Database and Project instances, and have
    ''' equal EntityGUIDs; otherwise False.
    ''' </summary>
    Public Function MACRO_SAMEENTITY(ByVal refE1 As Velvotro.IEntity, ByVal refE2 As Velvotro.IEntity) As Boolean
        If Not refE1 Is Nothing And Not refE2 Is Nothing Then
            If refE1.DataBase Is refE2.DataBase Then
                If refE1.Project Is refE2.Project Then
                    If refE1.EntityGUID = refE2.EntityGUID Then
                        Return True
                    End If

                End If
            End If
        End If
    End Function
    Function NOAMP(ByVal strTekst As String) As String
        'Function to prevent ampersand (&) being used as an accelerator in the UI
        strTekst = Replace(strTekst, "&&", Chr(94))
        strTekst = Replace(strTekst, "&", vbNullString)
        strTekst = Replace(strTekst, Chr(94), "&")
        NOAMP = strTekst
    End Function
    Function NOSPLIT(ByVal strTekst As String) As String

        ' The spaced form goes first so both spaces go with the dash; "Wall - Floor" becomes
        ' "WallFloor" and "A -B" becomes "AB".
        strTekst = Replace(strTekst, " - ", vbNullString)
        strTekst = Replace(strTekst, " -", vbNullString)
        strTekst = Replace(strTekst, "- ", vbNullString)
        NOSPLIT = strTekst
    End Function

    Public Function MACRO_GETFREEMEM(Optional ByVal fShowPercent As Boolean = True) As Integer
        Dim strtmem As MEMORYSTATUSEX
        ' dwLength must hold the structure size (64 bytes) before the call.
        strtmem.dwLength = System.Runtime.InteropServices.Marshal.SizeOf(strtmem)
        GlobalMemoryStatusEx(strtmem)
        If fShowPercent Then
            ' The Double percentage is narrowed to the Integer result, so 3.2 GB free of 8 GB
            ' gives 40.
            MACRO_GETFREEMEM = CDbl(strtmem.ullAvailPhys / strtmem.ullTotalPhys * 100)
        Else
            ' Free physical bytes are capped at Integer.MaxValue so the Integer result cannot
            ' overflow.
            MACRO_GETFREEMEM = CInt(Math.Min(strtmem.ullAvailPhys, CULng(Integer.MaxValue)))
        End If
    End Function
    ''' <summary>
    ''' Walks up the parents until a node keyed "SFB" or the root, then writes the names from the
    ''' highest ancestor down, each on its own line and indented 4 spaces per level.
    ''' </summary>
    Function MACRO_SFBTEXT(ByVal refNode As RegistryNode) As String
        Dim strtext() As String
        Dim teller As Integer
        Dim teller2 As Integer
        Dim fKlaar As Boolean
        Dim strRes As String
        Do While fKlaar = False
            ' The "SFB" node itself is not listed; slot 1 holds the starting node and higher slots
            ' hold its ancestors.
            If refNode.Key <> "SFB" Then
                teller2 = teller2 + 1
                ReDim Preserve strtext(teller2)
                strtext(teller2) = refNode.NodeName & vbCrLf & strRes
            End If
            ' Example: C under B under an "SFB" node fills slots "C" and "B" and gives "B" then "
            ' C"; starting on the "SFB" node gives "".
            fKlaar = refNode.Key = "SFB" Or refNode.ParentNode Is Nothing
            refNode = refNode.ParentNode
        Loop
        For teller = teller2 To 1 Step -1
            strRes = strRes & Space(4 * (teller2 - teller)) & strtext(teller)
        Next
        MACRO_SFBTEXT = strRes
    End Function
    ''' <summary>
    ''' Trims and ensures one trailing backslash: "C:\App " becomes "C:\App\", and an empty string
    ''' becomes "\".
    ''' </summary>
    Function MACRO_FIXPATH(ByVal strPath As String) As String
        strPath = Trim(strPath)
        If Right(strPath, 1) <> "\" Then
            strPath = strPath & "\"
        End If
        MACRO_FIXPATH = strPath
    End Function

    ''' <summary>
    ''' Only a collection of exactly one gives its Item(1); a collection of any other size, or any
    ''' other node, is returned as given.
    ''' </summary>
    Public Function MACRO_GETITEM(ByVal refItem As NodeLib.INode) As NodeLib.INode
        'Macro to get the unique referenced item. If the item is a Collection, returns the first entity
        'in the collection when Collection contains 1 Entity. Otherwise returns nothing.

        If refItem IsNot Nothing Then
            If TypeOf refItem Is NodeLib.INodes Then
                Dim refChildren As NodeLib.INodes
                refChildren = refItem
                If refChildren.Count = 1 Then
                    refItem = refChildren.Item(1)
                End If
            End If
        End If
        MACRO_GETITEM = refItem
    End Function

    Public Function MACRO_LOCALAPPFILE(ByVal strFileName As String) As String
        'Returns a filepath relative to the Application Folder
        'All files generated by Velvotro are written to the Application Folder (Readonly), except the
        'files written by this free replacement for App.Path 

        Dim strAppDir As String
        Dim strTempDir As String
        strAppDir = My.Application.Info.DirectoryPath

        ' Creates LocalApplicationData/velvotro/ on first use; Windows accepts the mixed separators.
        strTempDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "/velvotro/"

        If Not System.IO.Directory.Exists(strTempDir) Then
            System.IO.Directory.CreateDirectory(strTempDir)
        End If
        ' The file name is appended as given; nothing checks that the file exists.
        MACRO_LOCALAPPFILE = strTempDir & strFileName
    End Function

    Public Function MACRO_APPFILE(ByVal strFileName As String) As String
        'Macro to create the AppPath (The Velvotro AppPath does ends with a backslash,
        'while the long distributions don't. This macro normalizes this.: does allways end
        'with a backslash.

        'READONLY!!!
        'use MACRO_LOCALAPPFILE for storing data files!!!
        Dim strAppDir As String
        strAppDir = My.Application.Info.DirectoryPath
        ' MACRO_FIXPATH adds the backslash only when the folder path lacks one.
        MACRO_APPFILE = MACRO_FIXPATH(My.Application.Info.DirectoryPath) & strFileName
    End Function

    Public Function MACRO_ITEMDATABASE(ByVal refItem As NodeLib.INode) As Database
        'Macro to get the Database form a node.
        If refItem IsNot Nothing Then
            ' A collection stands for its first item, so its database is the database of Item(1).
            If TypeOf refItem Is Velvotro.Entities Then
                Dim refChildren As Entities
                refChildren = refItem
                refItem = refChildren.item(1)
            End If
            If TypeOf refItem Is IEntity Then
                Dim refEntity As IEntity
                refEntity = refItem
                ' Nodes that are not entities give Nothing.
                MACRO_ITEMDATABASE = refEntity.DataBase
            End If
        End If
    End Function

    Public Function MACRO_ITEMPROJECT(ByVal refItem As NodeLib.INode) As Project
        'Macro to get the Project from a node.
        If Not refItem Is Nothing Then

            ' A collection stands for its first item; nodes that are not entities give Nothing.
            If TypeOf refItem Is Velvotro.Entities Then
                Dim refChildren As Entities
                refChildren = refItem
                refItem = refChildren.Item(1)
            End If

            If TypeOf refItem Is IEntity Then
                Dim refEntity As IEntity
                refEntity = refItem
                MACRO_ITEMPROJECT = refEntity.Project
            End If


        End If
    End Function


    Public Function MACRO_ITEMGUID(ByVal refItem As NodeLib.INode) As String
        If Not refItem Is Nothing Then
            ' Only the Entity class is tested, not IEntity, so other implementations of the
            ' interface give Nothing.
            If TypeOf refItem Is Velvotro.Entity Then
                Dim refEntity As Entity
                refEntity = refItem
                MACRO_ITEMGUID = refEntity.EntityGUID
            End If
        End If

    End Function


    Public Function MACRO_ISENTITY(ByVal refItem As NodeLib.INode) As Boolean
        'Does this item represent an entity
        If Not refItem Is Nothing Then
            ' Tests the Entity class; any other node, or Nothing, gives False.
            If TypeOf refItem Is Velvotro.Entity Then
                Return True
            End If
        End If
    End Function


    ''' <summary>
    ''' No return type is declared, so this returns Object: the database's Connected value, or
    ''' Nothing when the node has no database.
    ''' </summary>
    Public Function MACRO_ISCONNECTED(ByVal refItem As NodeLib.INode)
        Dim refDatabase As Database
        refDatabase = MACRO_ITEMDATABASE(refItem)
        If Not refDatabase Is Nothing Then
            MACRO_ISCONNECTED = refDatabase.Connected
        End If
    End Function

    Public Function MACRO_GETHELPIDFROMOBJECT(ByVal refItem As NodeLib.INode) As Short
        If Not refItem Is Nothing Then
            ' Cases are tried top to bottom and the first type that matches wins, so the order
            ' matters for overlapping types; unmatched or Nothing input gives 0.
            Select Case True
                Case TypeOf refItem Is Database
                    MACRO_GETHELPIDFROMOBJECT = 1009
                Case TypeOf refItem Is Project
                    Dim refProject As Project
                    refProject = refItem
                    ' Projects get one of two help IDs depending on whether they are product
                    ' banks.
                    If refProject.IsProductBank Then
                        MACRO_GETHELPIDFROMOBJECT = 1013
                    Else
                        MACRO_GETHELPIDFROMOBJECT = 1041
                    End If
                Case TypeOf refItem Is BuildingPart
                    MACRO_GETHELPIDFROMOBJECT = 1042
                Case TypeOf refItem Is Detail
                    MACRO_GETHELPIDFROMOBJECT = 1043
                Case TypeOf refItem Is Contact
                    MACRO_GETHELPIDFROMOBJECT = 1053
                Case TypeOf refItem Is Document
                    MACRO_GETHELPIDFROMOBJECT = 1044
                Case TypeOf refItem Is Room
                    MACRO_GETHELPIDFROMOBJECT = 1051
                Case TypeOf refItem Is FileObject
                    MACRO_GETHELPIDFROMOBJECT = 1055
                Case TypeOf refItem Is Company
                    MACRO_GETHELPIDFROMOBJECT = 1054
            End Select
        End If
    End Function

    ''' <summary>
    ''' The client's controls, as error-code sources.
    ''' </summary>
    Public Enum eObvaFenControls
        ''' <summary>
        ''' Only member, so its value is 0.
        ''' </summary>
        ctlProjectPanel
    End Enum
End Module
