' Serves as the root node of the navigation tree and as the point where data-layer calls become
' events for listeners. It owns the location list (seeded with the local computer), the entity
' clipboard and drag-drop buffer, settings and a GUI helper, all kept in the udtDesktop state.
' Progress reporting runs through a stack of process names: x_ProcessStart pushes and x_ProcessEnd
' pops. Only the outermost start raises ProcessStarted, and only the final end raises ProcessHide
' and ProcessEnded. Percent updates count only at depth one. RedrawEnabled gates RedrawItem, and
' ProcessEnabled gates the process, disconnect and deletion events.
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports KernelData
Imports Velvotro.modFileFunctions
Imports Velvotro.modVelvotroMACROS
Imports Velvotro.modError
Imports NodeLib.Enums
Imports Utility
Imports Velvotro.modVelvotro

<ProgIdAttribute("Desktop_NET.Desktop")> _
Public Class Desktop
    Implements NodeLib.INode
    Implements IDesktop
    Dim mEventManager As EventManager

    Private Shared WithEvents mInstance As Desktop
    ''' <summary>
    ''' Main is called on every read of this property. The instance itself is built only while
    ''' mInstance is Nothing. The setter lets a caller replace the shared instance.
    ''' </summary>
    Public Shared Property DefaultInstance() As Desktop
        Get
            ' Created lazily on first access with the global application version and the default
            ' event manager, which Main sets up with the data services.
            Main()
            If mInstance Is Nothing Then mInstance = New Desktop(gApplicationVersion, New RegistryServices, EventManager.DefaultInstance, New PublicServiceProvider(EventManager.DefaultInstance))
            Return mInstance
        End Get
        Set(ByVal value As Desktop)
            mInstance = value
        End Set
    End Property

    Public Event RequestConnect(ByVal refDatabase As Database, ByRef fCanceled As Boolean)
    Public Event RequestDisconnect(ByVal refDatabase As Database, ByRef fCanceled As Boolean)

    Public Event RedrawItem(ByRef refItem As NodeLib.INode, ByVal fRedrawView As Boolean, ByVal fRedrawName As Boolean, ByVal fRedrawIcon As Boolean, ByVal fRedrawToolbar As Boolean, ByVal fRedrawSubTree As Boolean, ByVal strRedrawRoleKey As String)
    Public Event RemoveEntityForm(ByVal refEntity As IEntity)
    Public Event EntityDeleted(ByVal refEntity As IEntity)
    Public Event TreeNodeSelected(ByVal refItem As NodeLib.INode)
    Public Event ChildsAdded(ByVal refRoot As IEntity, ByVal strRole As String)
    Public Event ItemDeletedDebug(ByVal str As String)
    Public Event QueryUser(ByVal strQuestion As String, ByRef fCancel As Boolean)
    Public Event RequestOverwrite(ByVal refEntity As IEntity, ByVal dtChangedDate As System.DateTime, ByRef fOverwrite As Boolean, ByRef fDontAsk As Boolean)
    Public Event ProcessStarted()
    Public Event ProcessShow(ByVal strProcessName As String, ByVal fMessageListMode As Boolean, ByVal fShowPercent As Boolean)
    Public Event ProcessMessage(ByVal refMessage As SystemMessage)
    Public Event ProcessPercent(ByVal iPercent As Short)
    Public Event ProcessHide(ByVal fAutoHide As Boolean)
    Public Event ProcessEnded()
    Public Event SuspendLayout()
    Public Event ResumeLayout()
    Public Event ClipboardChanged()
    Public Event ConvertHTML(ByVal strMessage As String)

    ''' <summary>
    ''' Holds all mutable desktop state in one structure. Fields are read and written in place
    ''' through m, so no copy of the structure is ever taken.
    ''' </summary>
    Private m As udtDesktop
    Private mClipItem As NodeLib.INode
    Private mCutMode As Boolean

    Private WithEvents mEntityServices As EntityServices
    Private mApplicationVersion As ApplicationVersion
    Private mRegistryService As IRegistryServices
    Private mPublicServiceProvider As PublicServiceProvider

    ''' <summary>
    ''' Answers only for BuildingPart and Detail entities whose revision number is not DBNull. The
    ''' check itself is delegated to the entity's location, passing the key of the registry node
    ''' stored in the class property. Every other case falls out of the function and returns False,
    ''' the Boolean default.
    ''' </summary>
    Public Function SfbRevisionExists(ByVal refEntity As Velvotro.IEntity) As Boolean
        Dim refRegistry As RegistryNode

        If (TypeOf refEntity Is BuildingPart) Or (TypeOf refEntity Is Detail) Then
            If Not (IsDBNull(refEntity.Properties.Item("PROP_SFBREVISIONNO").Value)) Then
                refRegistry = refEntity.Properties.Item("PROP_SFBCLASS").Value
                Return refEntity.Location.ExistsSfbRevision(refEntity, refRegistry.Key, refEntity.Properties.Item("PROP_SFBREVISIONNO").ValueText)
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds a fresh collection on each read. It walks every location and database, skips
    ''' databases whose Projects is Nothing, and keeps writable projects. The excluded project is
    ''' compared by reference, so a different object for the same project would still be included.
    ''' </summary>
    Default Public ReadOnly Property WriteAccessProjects(ByVal refExcludeProject As Project) As Velvotro._Entities
        Get
            Dim refEntities As New Entities(Me, mEventManager)

            For Each refLocation As Location In Locations
                For Each refDatabase As Database In refLocation.Databases
                    If refDatabase.Projects IsNot Nothing Then
                        For Each refProject As Project In refDatabase.Projects
                            If (Not refProject Is refExcludeProject) And (refProject.WriteAccess) Then
                                refEntities.Add(refProject)
                            End If
                        Next
                    End If
                Next
            Next

            Return refEntities
        End Get
    End Property

    ReadOnly Property ClipboardData() As EntityClipboard
        Get
            Return m.Clipboard
        End Get
    End Property

    ReadOnly Property GUIObject() As GUI
        Get
            If m.GUIObject Is Nothing Then m.GUIObject = New GUI
            Return m.GUIObject
        End Get
    End Property

    ''' <summary>
    ''' Returns a new Databases collection holding only connected databases. Locations whose
    ''' Databases is Nothing are skipped.
    ''' </summary>
    ReadOnly Property ConnectedDatabases() As Databases Implements IDesktop.ConnectedDatabases
        Get
            Dim refDatabases As New Databases(mRegistryService, mEventManager)

            For Each refLocation As Location In Locations
                If refLocation.Databases IsNot Nothing Then
                    For Each refDatabase As Database In refLocation.Databases
                        If refDatabase.Connected Then
                            refDatabases.x_Add(refDatabase)
                        End If
                    Next
                End If
            Next

            Return refDatabases
        End Get
    End Property

    ''' <summary>
    ''' Collects the projects of every database returned by ConnectedDatabases into a new collection
    ''' each time it is read.
    ''' </summary>
    ReadOnly Property ConnectedProjects() As Velvotro._Entities
        Get
            Dim refDatabases As Databases = ConnectedDatabases()
            Dim refProjects As New Entities(Me, mEventManager)

            For Each refDatabase As Database In refDatabases
                For Each refProject As Project In refDatabase.Projects
                    refProjects.Add(refProject)
                Next
            Next

            Return refProjects
        End Get
    End Property

    ''' <summary>
    ''' Created on first read, and MyComputer is added immediately. This is why x_AddRef never adds
    ''' the local location a second time.
    ''' </summary>
    ReadOnly Property Locations() As Locations
        Get
            If m.Locations_Renamed Is Nothing Then
                m.Locations_Renamed = New Locations

                m.Locations_Renamed.x_Add(MyComputer())
            End If

            Return m.Locations_Renamed
        End Get
    End Property

    Property ChildClip() As Link
        Get
            Return m.ChildClip
        End Get
        Set(ByVal value As Link)
            m.ChildClip = value
        End Set
    End Property

    ReadOnly Property Settings() As Settings Implements IDesktop.Settings
        Get
            If m.Settings_Renamed Is Nothing Then m.Settings_Renamed = New Settings
            Return m.Settings_Renamed
        End Get
    End Property

    Private ReadOnly Property Key() As String Implements NodeLib.INode.Key
        Get
            Return "DESKTOP"
        End Get
    End Property

    Private ReadOnly Property SecondaryKey() As String Implements NodeLib.INode.SecondaryKey
        Get
            Return ""
        End Get
    End Property

    Private ReadOnly Property Text(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
        Get
            Text = My.Resources.ResourceManager.GetString("str" & 126)
        End Get
    End Property

    ''' <summary>
    ''' The default action code returned here is the same code QueryFunctionality reports as
    ''' enabled.
    ''' </summary>
    Private ReadOnly Property DefaultAction() As Integer Implements NodeLib.INode.DefaultAction
        Get
            DefaultAction = 44
        End Get
    End Property

    ''' <summary>
    ''' The role argument is ignored. The desktop's child nodes are always its locations.
    ''' </summary>
    Private ReadOnly Property Children(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
        Get
            Return Locations
        End Get
    End Property

    ''' <summary>
    ''' Enumerates user objects of the given computer through the WinNT directory provider bound
    ''' with GetObject. Filter restricts the enumeration to user entries.
    ''' </summary>
    Function ImportUsersFromDomain(ByVal refDest As Database, ByVal strDomainServer As String) As Users
        Dim objContainer As Object
        objContainer = GetObject("WinNT://" & strDomainServer & ",computer")

        'NB. Det er kun muligt at tage dem man har magt til.

        With objContainer
            .Filter = New Object() {"user"}
        End With

        Dim objDomain As Object
        Dim strName As String
        Dim refUser As User

        ' Only users that did not already exist in the destination database end up in the returned
        ' collection.
        ImportUsersFromDomain = New Users

        For Each objDomain In objContainer
            ' A blank or whitespace-only full name is replaced by a placeholder, so x_Init always
            ' receives a non-empty display name.
            If Len(Trim(objDomain.Fullname)) > 0 Then
                strName = objDomain.Fullname
            Else
                strName = "#Ukendt navn#"
            End If

            ' GetUser is looked up by account name. IsNew tells whether the user is new to this
            ' database, and existing users are left untouched.
            refUser = refDest.GetUser(objDomain.Name)

            If refUser.IsNew Then
                refUser.x_Init(refDest, refUser.UserGUID, objDomain.Name, "", strName)

                ImportUsersFromDomain.x_Add(refUser)
            End If
        Next
    End Function

    ''' <summary>
    ''' Each call pushes one entry, and each push must be matched by one x_ProcessEnd. An empty name
    ''' is still pushed to keep the pairing, but it shows nothing.
    ''' </summary>
    Sub x_ProcessStart(Optional ByVal strProcessName As String = "", Optional ByRef fMultipleMessages As Boolean = False, Optional ByRef dwIcon As Integer = 0)
        If m.ProcessEnabled Then
            ' Only the outermost start resets the percentage and raises ProcessStarted. Nested
            ' starts just stack their names.
            If m.ProcessStack.Count = 0 Then
                m.ProcessPercent = 0
                RaiseEvent ProcessStarted()
            End If

            m.ProcessStack.Push(strProcessName)

            If Len(strProcessName) > 0 Then
                ' Message-list mode, once switched on, stays on until something else resets
                ' ShowProcessMessages.
                If fMultipleMessages Then m.ShowProcessMessages = True
                RaiseEvent ProcessShow(m.ProcessStack.Peek, m.ShowProcessMessages, m.ProcessPercent > 0)
                x_ProcessMessage(m.ProcessStack.Peek, 6)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The first message switches the display into message-list mode, raising ProcessShow with an
    ''' empty name. The message itself is then wrapped in a SystemMessage and raised.
    ''' </summary>
    Function x_ProcessMessage(ByVal strMessage As String, ByVal dwIcon As Enums.enmMessageType, Optional ByRef vTag As Object = Nothing) Implements IDesktop.x_ProcessMessage
        If m.ProcessEnabled Then
            If Not m.ShowProcessMessages Then
                m.ShowProcessMessages = True
                RaiseEvent ProcessShow("", m.ShowProcessMessages, m.ProcessPercent > 0)
            End If

            RaiseEvent ProcessMessage(x_CreateMessage(strMessage, dwIcon, vTag))
        End If
    End Function

    Function x_ProcessPercent(ByVal iPercent As Short)
        If m.ProcessEnabled Then
            ' Percent changes are honoured only at depth one, so nested sub-processes cannot move
            ' the outer bar. The value only rises: at 40, a call with 30 is ignored and a call
            ' with 60 raises 60.
            If m.ProcessStack.Count = 1 Then
                If iPercent > m.ProcessPercent Then
                    m.ProcessPercent = iPercent
                    RaiseEvent ProcessPercent(iPercent)
                End If
            End If
        End If
    End Function

    Function x_IncreasePercent(ByVal iPercent As Short)
        If m.ProcessEnabled Then
            If m.ProcessStack.Count = 1 Then
                ' Increments are capped at 95. For example, 90 plus 10 gives 95, so reaching 100
                ' needs x_ProcessPercent or x_ResetPercent.
                m.ProcessPercent = Math.Min(m.ProcessPercent + iPercent, 95)
                RaiseEvent ProcessPercent(m.ProcessPercent)
            End If
        End If
    End Function

    ''' <summary>
    ''' Unlike x_ProcessPercent, this may lower the value, which is how a top-level process restarts
    ''' its bar.
    ''' </summary>
    Function x_ResetPercent(ByVal iPercent As Short)
        If m.ProcessEnabled Then
            If m.ProcessStack.Count = 1 Then
                m.ProcessPercent = iPercent
                RaiseEvent ProcessPercent(iPercent)
            End If
        End If
    End Function

    Sub x_ProcessEnd(ByVal fAutoHide As Boolean)
        If m.ProcessEnabled Then
            m.ProcessStack.Pop()

            ' When still nested, the enclosing process's name is shown again if it has one. Only
            ' after the last pop is the percentage cleared and ProcessHide and ProcessEnded
            ' raised.
            If (m.ProcessStack.Count > 0) Then
                If Len(m.ProcessStack.Peek & "") > 0 Then RaiseEvent ProcessShow(m.ProcessStack.Peek, m.ShowProcessMessages, m.ProcessPercent > 0)
            Else
                m.ProcessPercent = 0
                RaiseEvent ProcessHide(fAutoHide)
                RaiseEvent ProcessEnded()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the previous setting in both branches. On a change, Not NewVal equals the old value;
    ''' otherwise NewVal already equals it. Callers can pass the result back to restore.
    ''' </summary>
    Function EnableRedrawEvents(ByVal NewVal As Boolean) As Boolean
        If NewVal <> m.RedrawEnabled Then
            m.RedrawEnabled = NewVal
            EnableRedrawEvents = Not NewVal
        Else
            EnableRedrawEvents = NewVal
        End If
    End Function

    ''' <summary>
    ''' Returns the previous flag so the caller can restore it. While the flag is False, process,
    ''' RequestDisconnect and EntityDeleted events are all suppressed.
    ''' </summary>
    Friend Function x_EnableProcessEvents(ByVal NewVal As Boolean) As Boolean
        x_EnableProcessEvents = m.ProcessEnabled
        m.ProcessEnabled = NewVal
    End Function

    ''' <summary>
    ''' Nothing is raised while redraw is disabled. The NodeTimer is disposed once all handlers have
    ''' returned.
    ''' </summary>
    Sub RedrawItem_Renamed(ByRef refItem As NodeLib.INode, Optional ByVal fRedrawView As Boolean = False, Optional ByVal fRedrawName As Boolean = False, Optional ByVal fRedrawIcon As Boolean = False, Optional ByVal fRedrawToolbar As Boolean = False, Optional ByVal fRedrawSubTree As Boolean = False, Optional ByVal strRedrawRoleKey As String = "")
        If m.RedrawEnabled Then
            Using New NodeTimer
                RaiseEvent RedrawItem(refItem, fRedrawView, fRedrawName, fRedrawIcon, fRedrawToolbar, fRedrawSubTree, strRedrawRoleKey)
            End Using
        End If
    End Sub

    Friend Sub x_RequestDisconnect(ByVal refDatabase As Database, ByRef fCanceled As Boolean)
        If m.ProcessEnabled Then RaiseEvent RequestDisconnect(refDatabase, fCanceled)
    End Sub

    ''' <summary>
    ''' MyComputer is already seeded into Locations, so only other locations are added. The
    ''' desktop's subtree is then redrawn.
    ''' </summary>
    Friend Sub x_AddRef(ByVal refLocation As Location)
        If Not refLocation Is MyComputer() Then
            Locations.x_Add(refLocation)
            RedrawItem_Renamed(Me, False, False, False, False, True, "")
        End If
    End Sub

    Private Sub IDesktop_x_AddRef(ByVal refLocation As Velvotro.Location) Implements Velvotro.IDesktop.x_AddRef
        x_AddRef(refLocation)
    End Sub

    ''' <summary>
    ''' Only remote locations are released. Each of their databases drops its location reference
    ''' before the location is removed by key.
    ''' </summary>
    Friend Sub x_Release(ByVal refLocation As Location)
        If refLocation.IsRemote Then
            For Each refDatabase As Database In refLocation.Databases
                refDatabase.x_KillLocationRef()
            Next

            Locations.x_Remove(refLocation.Key)

            RedrawItem_Renamed(Me, False, False, False, False, True, "")
        End If
    End Sub

    Private Sub IDesktop_x_Release(ByVal refLocation As Velvotro.Location) Implements Velvotro.IDesktop.x_Release
        x_Release(refLocation)
    End Sub

    Private Function x_CreateMessage(ByVal strMessage As String, ByVal dwMessageType As Enums.enmMessageType, ByVal vTag As Object) As SystemMessage
        Dim obj As New SystemMessage

        obj.x_Init(strMessage, vTag, CShort(dwMessageType))

        Return obj
    End Function

    Function CreateMessage(ByVal strMessage As String, ByVal dwMessageType As Enums.enmMessageType, ByVal vTag As Object) As SystemMessage
        Return x_CreateMessage(strMessage, dwMessageType, vTag)
    End Function

    Function CreateDocument(ByVal reflection As Utility.Reflection, Optional ByVal refEntity As IEntity = Nothing) As EntityDocument
        Dim obj As New EntityDocument(reflection, mEventManager)

        obj.x_Init(Me)
        obj.Entity = refEntity

        Return obj
    End Function

    Friend Sub x_ClipboardChanged()
        RaiseEvent ClipboardChanged()
    End Sub

    ''' <summary>
    ''' The clipboard is cleared only when its content came from the disconnected project.
    ''' ClipboardChanged is raised only if something was actually removed.
    ''' </summary>
    Friend Sub x_ProjectDisconnected(ByVal refProject As Project)
        If m.Clipboard.OriginProject Is refProject Then
            If Not m.Clipboard.IsEmpty Then
                m.Clipboard.Clear()
                RaiseEvent ClipboardChanged()
            End If
        End If
    End Sub

    'alias problem med else (else bnever able to run) -> rename to query user.
    Function QueryUser_Renamed(ByVal strQuestion As String) As Boolean
        ' fCancel starts False, so with no handler attached the answer is True and the caller
        ' proceeds.
        Dim fCancel As Boolean

        RaiseEvent QueryUser(strQuestion, fCancel)
        QueryUser_Renamed = Not fCancel
    End Function

    Friend Sub x_RemoveEntityForm(ByVal refEntity As IEntity)
        RaiseEvent RemoveEntityForm(refEntity)
    End Sub

    Friend Sub x_TreeNodeSelected(ByVal refItem As NodeLib.INode)
        RaiseEvent TreeNodeSelected(refItem)
    End Sub

    Private Sub IDesktop_x_TreeNodeSelected(ByVal refItem As NodeLib.INode) Implements Velvotro.IDesktop.x_TreeNodeSelected
        x_TreeNodeSelected(refItem)
    End Sub

    Friend Sub x_ItemDeletedDebug(ByVal str_Renamed As String)
        RaiseEvent ItemDeletedDebug(str_Renamed)
    End Sub

    Friend Sub x_EntityDeleted(ByVal refEntity As IEntity)
        If m.ProcessEnabled Then RaiseEvent EntityDeleted(refEntity)
    End Sub

    'hvorfor skal den være en variant og ikke en byte()?
    'godt spm..
    Function GetFileData(ByVal strFilename As String)
        Dim h As Integer
        Dim bReadIn() As Byte

        ' On any error the handle is closed and the function returns Nothing, since Hell is
        ' reached only through the error jump.
        On Error GoTo Hell

        'Get the next free file no.
        h = FreeFile()

        'Open up the source file
        FileOpen(h, strFilename, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)

        'Redim the read in variable to be the same size as the source file (-1 forhh det aktuelle skriver/position)
        ReDim bReadIn(LOF(h) - 1)

        'Store the contents of the file to the variable
        FileGet(h, bReadIn)

        'Close the source file
        Call FileClose(h)

        Return VB6.CopyArray(bReadIn)

Hell:
        Call FileClose(h)
    End Function

    Function SaveTempFile(ByVal strFilename As String, ByRef bData() As Byte) As String
        'NB Fjern path'en -> bliver istedet til temp-mappen.
        strFilename = MACRO_REMOVEFOLDERS(strFilename)

        ' The resulting path is also the return value, so callers learn where the data was
        ' written.
        strFilename = MACRO_FIXPATH(Settings.TempPath) & strFilename

        'Get the next free file no.
        Dim h As Integer = FreeFile()

        'Open up the destination file
        If System.IO.File.Exists(strFilename) Then System.IO.File.Delete(strFilename)
        ' Any existing file is deleted first. Binary mode does not truncate, so a shorter payload
        ' would otherwise leave old trailing bytes.
        FileOpen(h, strFilename, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)

        FilePut(h, bData)

        'Close the dest- file
        Call FileClose(h)

        Return strFilename
    End Function

    ''' <summary>
    ''' Created once with an empty address. This matches BrowseLocation, which maps an empty address
    ''' to this same location.
    ''' </summary>
    Function MyComputer() As Location Implements IDesktop.MyComputer
        If m.MyComputer Is Nothing Then
            m.MyComputer = New Location(Me, mApplicationVersion, mRegistryService, mPublicServiceProvider, mEventManager)
            m.MyComputer.x_Initialize("")
        End If

        Return m.MyComputer
    End Function

    Function CreateURL(ByVal strURL As String) As URL
        Dim obj As New URL

        obj.Address = strURL

        Return obj
    End Function

    ''' <summary>
    ''' The address is passed ByRef and trimmed in place, so the caller sees the trimmed text.
    ''' Errors are routed to ERR_ENDPROCESS instead of reaching the usual x_ProcessEnd call.
    ''' </summary>
    Function BrowseLocation(ByRef strAddress As String) As Location
        Try
            x_ProcessStart("Tilslutter adresse '" & strAddress & "'", True)

            strAddress = Trim(strAddress)

            Select Case True
                Case Len(strAddress) = 0
                    'No Local Desktop
                    BrowseLocation = MyComputer()

                Case Else
                    Dim refLocation As New Location(Me, gApplicationVersion, mRegistryService, mPublicServiceProvider, mEventManager)

                    refLocation.x_Initialize(strAddress)

                    ' Initialization computes the key. If a location with that key is already
                    ' listed, the existing instance is returned and the new one is discarded. A
                    ' new location is not added to Locations here.
                    If Locations().Contains(refLocation.Key) Then
                        If Not Locations().Item(refLocation.Key) Is Nothing Then
                            refLocation = Locations.Item(refLocation.Key)
                        End If
                    End If

                    BrowseLocation = refLocation
            End Select

            x_ProcessEnd(True)
        Catch exc As Exception
            ERR_ENDPROCESS(exc, "Desktop::BrowseLocation")
        End Try
    End Function

    Function Quit()
        m.Clipboard.Clear()
        m.DragDropData.Clear()

        'This location etc is still used by Me and MyComputer. 
        'Must not turn it into a remote db when fetching reference
        For Each refDatabase As Database In MyComputer.Databases
            refDatabase.x_KillLocationRef()
        Next
    End Function

    ''' <summary>
    ''' Must run after mEventManager is set, because both clipboards are built with it. It also
    ''' creates ProcessStack, which every process method relies on.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        Dim strPath As String = Settings.TempPath

        m.Clipboard = New EntityClipboard(mEventManager)
        m.DragDropData = New EntityClipboard(mEventManager)
        m.RedrawEnabled = True
        m.ProcessEnabled = True

        mEntityServices = gEntityServices

        m.ProcessStack = New Stack
    End Sub

    Public Sub New(ByVal applicationVersion As ApplicationVersion, ByVal registryService As IRegistryServices, ByVal eventManager As EventManager, ByVal publicServiceProvider As PublicServiceProvider)
        MyBase.New()

        mApplicationVersion = applicationVersion
        mRegistryService = registryService
        mPublicServiceProvider = publicServiceProvider

        ' Every service field is stored before initialization, because Class_Initialize_Renamed
        ' and lazily created members such as MyComputer use them.
        Me.mEventManager = eventManager

        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Only the desktop's default action code is reported as enabled. Any other code falls through
    ''' and returns the enum's zero value.
    ''' </summary>
    Private Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
        Select Case dwActionCode
            Case 44
                QueryFunctionality = NodeLib.Enums.enmButtonStatus.bsEnabled
        End Select
    End Function

    Private Sub Desktop_ChildsAdded(ByVal refRoot As IEntity, ByVal strRole As String) Handles Me.ChildsAdded

    End Sub

    ''' <summary>
    ''' MyComputer, Locations_Renamed, Settings_Renamed and GUIObject stay Nothing until their
    ''' properties first create them.
    ''' </summary>
    Private Structure udtDesktop
        Dim MyComputer As Location
        Dim Locations_Renamed As Locations
        Dim Settings_Renamed As Settings
        Dim Clipboard As EntityClipboard
        Dim DragDropData As EntityClipboard
        Dim ChildClip As Link
        Dim RedrawEnabled As Boolean
        Dim ProcessEnabled As Boolean
        Dim ProcessStack As Stack
        Dim ProcessPercent As Integer
        Dim ShowProcessMessages As Boolean

        'Used in GUI
        Dim GUIObject As GUI
    End Structure
End Class
