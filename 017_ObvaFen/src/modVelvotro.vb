' Connects the main form to the Velvotro object model. It covers a filtered text log in the temp
' folder guarded by one lock, a background error report to a remote service, small dialog helpers,
' and the GlobalAction dispatcher that runs a menu command on a tree node. It also holds recursive
' status and autonumbering changes, bookkeeping of entities marked for revision, and
' revision-number formatting. MainStart runs first: it fills mLogGroupState, which every WriteLog
' call consults, hooks library log events into the overloads here, builds the desktop through the
' splash and subscribes the event handlers. GlobalAction, ShowEntityForm and the revision helpers
' share frmShowEntity.MarkedForRevision, whose per-entity lists ShowEntityForm creates and the
' revision cases fill and read. Any exception in GlobalAction is logged, reported in the
' background and rethrown.
Imports Velvotro
Imports SolveRa
Imports ObvaFen.modClientMacros
Imports Microsoft.VisualBasic.Compatibility.VB6


Module modVelvotro

    ''' <summary>
    ''' Holds the splash form's default instance from MainStart onward; GlobalAction closes
    ''' frmSplash itself, so the splash disappears at the first menu action.
    ''' </summary>
    Public gfrmSplash As frmSplash

    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    'If new log groups are created they must be added to the end of LogGroup in KernelData\Structures.vb
    Public mLogGroupState As New Dictionary(Of Enums.enmLogGroup, Boolean)


    ''' <summary>
    ''' Lock shared by every call of the three-argument WriteLog, so lines from thread-pool work
    ''' such as SendErrorWorker and from the UI thread never open the log file at the same time.
    ''' </summary>
    Private mFileSynchObject As New Object

    ''' <summary>
    ''' The #If block fixes the result at compile time from the DEBUG constant, so a debug build
    ''' returns True and any other build returns False.
    ''' </summary>
    <Diagnostics.Conditional("DEBUG")> Private Function IsDebug() As Boolean

#If DEBUG Then
        Dim blnIsInDebugMode As Boolean = True
#Else
        Dim blnIsInDebugMode As Boolean = False
#End If
        Return blnIsInDebugMode

    End Function



    ''' <summary>
    ''' Wraps IsDebug so WriteLog can let LG_DEBUG lines through in a debug build even though
    ''' MainStart switches that group off.
    ''' </summary>
    Private Function IsDebugMode() As Boolean

        Dim blnIsInDebugMode As Boolean = False
        blnIsInDebugMode = IsDebug()
        Return blnIsInDebugMode

    End Function

    ''' <summary>
    ''' The trailing separator lets callers append file names directly.
    ''' </summary>
    Public Function GetTempPath() As String
        Return My.Computer.FileSystem.SpecialDirectories.Temp & IO.Path.DirectorySeparatorChar
    End Function


    ''' <summary>
    ''' Called once from MainStart after the group states are set, so the LG_ANY_MESSAGE lines it
    ''' writes pass the filter. A log file at or under the size limit is kept and appended to.
    ''' </summary>
    Public Function ClearLog()
        If System.IO.File.Exists(GetLogFile) Then
            'Delete logfile when larger than 10 MB
            If My.Computer.FileSystem.GetFileInfo(GetLogFile).Length > 10485760 Then
                ' A failed delete, for instance while another process holds the file, is logged
                ' and ignored so startup goes on.
                Try
                    My.Computer.FileSystem.DeleteFile(GetLogFile)
                    ' The append-mode open in WriteLog creates a new file, so this line becomes
                    ' the first entry of the fresh log.
                    WriteLog("Logfile deleted succesfully", Enums.enmLogGroup.LG_ANY_MESSAGE)
                Catch ex As Exception
                    WriteLog("Delete of logfile failed with error" & ex.ToString, Enums.enmLogGroup.LG_ANY_MESSAGE)
                    WriteLog("The error is ignored", Enums.enmLogGroup.LG_ANY_MESSAGE)
                End Try
            End If
        End If
    End Function
    ''' <summary>
    ''' Single place that names the log file; ClearLog and WriteLog both call it on every use rather
    ''' than caching the path.
    ''' </summary>
    Public Function GetLogFile() As String
        Return My.Computer.FileSystem.SpecialDirectories.Temp & IO.Path.DirectorySeparatorChar & "_VelvotroLog.txt"
    End Function
    ''' <summary>
    ''' The Conditional attribute removes calls to this Sub from builds compiled without DEBUG, so
    ''' release code pays nothing for debug logging.
    ''' </summary>
    <Diagnostics.Conditional("DEBUG")> Public Sub WriteDebugLog(ByVal logText As String)
        WriteLog(logText, Enums.enmLogGroup.LG_DEBUG)
    End Sub

    ''' <summary>
    ''' Two-argument form used by most callers; write errors are swallowed because throwAllowed is
    ''' passed as False.
    ''' </summary>
    Public Sub WriteLog(ByVal sLogText As String, ByVal group As Enums.enmLogGroup)
        WriteLog(sLogText, group, False)
    End Sub

    ''' <summary>
    ''' Event-handler signature for the license library's log event; the group is taken from the
    ''' event arguments instead of being fixed here.
    ''' </summary>
    Public Sub WriteLogBPas(sender As Object, args As SolveRa.BPasLicens.LogEventArgs)
        WriteLog(args.message, args.group, False)
    End Sub

    ''' <summary>
    ''' All other overloads end here. A line is written only if its group is enabled in
    ''' mLogGroupState, or if it is LG_DEBUG in a debug build. Each line is "&lt;current
    ''' time&gt;:&lt;text&gt;". The file is opened and closed for every line, so nothing stays open
    ''' between calls. Errors are rethrown only when throwAllowed is True. The return value is
    ''' always Nothing.
    ''' </summary>
    Public Function WriteLog(ByVal sLogText As String, ByVal group As Enums.enmLogGroup, ByVal throwAllowed As Boolean) As Object
        SyncLock mFileSynchObject
            Dim fOut As System.IO.StreamWriter
            Dim sLogFilename As String
            Dim ex As Exception
            sLogFilename = ""
            fOut = Nothing

            Try
                ' A group missing from the dictionary counts as disabled, so before MainStart
                ' fills it only debug-build LG_DEBUG lines are written.
                If (mLogGroupState.ContainsKey(group) AndAlso mLogGroupState.Item(group)) Or (IsDebugMode() AndAlso group = Enums.enmLogGroup.LG_DEBUG) Then

                    sLogFilename = GetLogFile()

                    'Open textfile for append
                    fOut = New System.IO.StreamWriter(System.IO.File.Open(sLogFilename, System.IO.FileMode.Append))

                    'Write line
                    fOut.WriteLine(Now.ToString & ":" & sLogText)
                End If

                'Close file
            Catch e As Exception
                ' With throwAllowed False the exception is dropped here, so logging can never
                ' break the caller.
                ex = e
                If throwAllowed Then
                    Throw ex
                End If
            Finally
                ' Runs whether the write succeeded or not, releasing the file handle before the
                ' lock is left.
                If fOut IsNot Nothing Then
                    fOut.Close()
                End If
            End Try
            Return Nothing
        End SyncLock
    End Function

    ''' <summary>
    ''' Both parameters are ByRef and bOverwrite has no effect; whatever is passed, the text goes to
    ''' the LG_VELVOTRO group.
    ''' </summary>
    Public Sub WriteLog(ByRef sLogText As String, Optional ByRef bOverwrite As Boolean = False)
        WriteLog(sLogText, Enums.enmLogGroup.LG_VELVOTRO)
    End Sub
    ''' <summary>
    ''' ByVal counterpart of the overload above, used as the handler for the Velvotro library's log
    ''' event in MainStart.
    ''' </summary>
    Public Sub WriteLogVelvotro(ByVal sLogText As String)
        WriteLog(sLogText, Enums.enmLogGroup.LG_VELVOTRO)
    End Sub

    ''' <summary>
    ''' Handler for the DOCX and PDF parsers' log events; everything they report lands in LG_EXPORT.
    ''' </summary>
    Public Sub WriteExportLog(ByVal sLogText As String)
        WriteLog(sLogText, Enums.enmLogGroup.LG_EXPORT)
    End Sub


    ''' <summary>
    ''' Subscribed to LogEvent in MainStart; because LG_DEBUG is disabled there, these messages
    ''' reach the file only in a debug build.
    ''' </summary>
    Public Sub WriteMessage(ByVal e As LogEvent)
        WriteLog(e.mMessage, Enums.enmLogGroup.LG_DEBUG)
    End Sub

    ''' <summary>
    ''' Same path as WriteMessage, for indexing progress messages.
    ''' </summary>
    Public Sub WriteIndexMessage(ByVal e As Velvotro.IndexingMessageEvent)
        WriteLog(e.message, Enums.enmLogGroup.LG_DEBUG)
    End Sub

    ''' <summary>
    ''' Returns Nothing so it matches Func(Of String, Object), the logger shape the indexer
    ''' constructors and DatabaseManager take.
    ''' </summary>
    Public Function WriteIndexLog(ByVal sLogText As String)
        WriteLog(sLogText, Enums.enmLogGroup.LG_INDEX_MESSAGE)
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs on a thread-pool thread. The exception is sent as the description of a Log record
    ''' through the remote ControllerService; any failure of the call is only logged, never thrown,
    ''' since nothing on this thread would catch it.
    ''' </summary>
    Private Sub SendErrorWorker(err As Object)
        Try
            Dim service As New dk.pelvitor.www.ControllerService()
            Dim l As New dk.pelvitor.www.Log()
            l.type = 1
            l.description = CType(err, System.Exception).ToString()

            service.setLog(l)
        Catch comme As Exception
            WriteLog(comme.ToString(), Enums.enmLogGroup.LG_ANY_MESSAGE, False)
        End Try
    End Sub
    ''' <summary>
    ''' Queues the report so the UI thread does not wait for the remote call; the exception object
    ''' is the work item's state.
    ''' </summary>
    Public Sub SendError(err As System.Exception)
        System.Threading.ThreadPool.QueueUserWorkItem(New System.Threading.WaitCallback(AddressOf SendErrorWorker), err)
    End Sub

    ''' <summary>
    ''' Parameter order matches KernelData's message event (group first), which MainStart attaches
    ''' it to.
    ''' </summary>
    Private Sub DoLogging(ByVal group As Enums.enmLogGroup, ByVal message As String)
        WriteLog(message, group)
    End Sub

    ''' <summary>
    ''' Receives the report NodeTimer raises; GlobalAction wraps each action in a NodeTimer, so
    ''' action timings land in LG_TIMING.
    ''' </summary>
    Private Sub DoTimeLogging(ByVal message As String)
        WriteLog(message, Enums.enmLogGroup.LG_TIMING)
    End Sub
    ''' <summary>
    ''' Shows the warning only while the ShowDatabaseIndexWarning setting is on; the dialog gets the
    ''' settings object.
    ''' </summary>
    Public Sub DatabaseCannotBeIndexed(ByVal ev As VelvotroIndexer.DatabaseCannotBeIndexed)
        If Desktop.DefaultInstance.Settings.ShowDatabaseIndexWarning Then
            Dim dialog = New frmDatabaseCannotBeIndexed(ev.mDatabase.DatabaseName, Desktop.DefaultInstance.Settings)
            dialog.ShowDialog()
        End If
    End Sub


    ''' <summary>
    ''' Lets the user choose a target project among those with write access, excluding the given
    ''' one. It returns Nothing when there is no such project or the dialog is cancelled.
    ''' </summary>
    Public Function VerifyDestination(ByVal refExcludeProject As Project) As Velvotro.Project
        Dim tmpEntities As Velvotro.Entities

        'items are all unlocked since the locked constraint is checked in the paste method
        tmpEntities = Desktop.DefaultInstance.WriteAccessProjects(refExcludeProject)

        ' With no candidate the dialog is never shown, so callers cannot tell "none available"
        ' from "cancelled".
        If tmpEntities.Count > 0 Then
            With frmProjectVerify
                ' Item(1) is the first entry of the 1-based collection; it is offered as the
                ' initial selection.
                .SetNodes(tmpEntities, tmpEntities.Item(1))

                .ShowDialog()

                If Not .CancelError Then
                    VerifyDestination = frmProjectVerify.SelectedItem
                Else
                    VerifyDestination = Nothing
                End If
            End With
        Else
            VerifyDestination = Nothing
        End If


    End Function

    ''' <summary>
    ''' Key match ignores case because of UCase, e.g. "rl_contact" gives "ET_CONTACT". An unlisted
    ''' key leaves the result unassigned, so the function returns Nothing.
    ''' </summary>
    Public Function RoleTypeToEntityType(ByVal strRoleTypeKey As String) As String

        Select Case UCase(strRoleTypeKey)
            Case "RL_CONTACT"
                RoleTypeToEntityType = "ET_CONTACT"
            Case "RL_CHILDPART"
                RoleTypeToEntityType = "ET_BUILDINGPART"
            Case "RL_PRICE"
                ' RL_PRICE maps to an empty string, which a caller can tell apart from the Nothing
                ' returned for unknown keys.
                RoleTypeToEntityType = ""
        End Select
    End Function

    ''' <summary>
    ''' Chooses where related entities are searched for a role: the entity's database for contacts,
    ''' its project for child parts. Any other key returns Nothing.
    ''' </summary>
    Public Function RoleTypeToSource(ByVal refEntity As Entity, ByVal strRoleTypeKey As String) As Velvotro._IQueryObject

        Select Case UCase(strRoleTypeKey)
            Case "RL_CONTACT"
                RoleTypeToSource = refEntity.DataBase
            Case "RL_CHILDPART"
                RoleTypeToSource = refEntity.Project
        End Select
    End Function

    ''' <summary>
    ''' Shows the tree picker rooted at refItemRoot with refSelectedItem preselected; on cancel the
    ''' original selection is returned, so the result is never Nothing just because the user backed
    ''' out.
    ''' </summary>
    Public Function SelectTreeNode(ByVal refItemRoot As NodeLib.INode, ByVal refSelectedItem As NodeLib.INode) As NodeLib.INode

        With frmTreeSelect
            .RootItem = refItemRoot
            .SelectedItem = refSelectedItem

            .ShowDialog()

            If Not .CancelError Then
                SelectTreeNode = .SelectedItem
            Else
                SelectTreeNode = refSelectedItem
            End If

        End With

    End Function
    ''' <summary>
    ''' True when the user confirms in frmSeriousCheck. The form is closed after reading
    ''' CancelError, so the next call starts fresh.
    ''' </summary>
    Public Function SeriousCheck(ByVal strMessage As String) As Boolean
        frmSeriousCheck.SetMessage(strMessage)
        frmSeriousCheck.ShowDialog()
        SeriousCheck = Not frmSeriousCheck.CancelError
        frmSeriousCheck.Close()
    End Function

    ''' <summary>
    ''' Central command dispatcher for tree and menu actions. The result defaults to False, and
    ''' cases that never assign it, such as LFID_NEW, LFID_IMPORT or LFID_PASTELINKED, return False.
    ''' Each case expects refItem to be the node type it casts to; a wrong type throws, which the
    ''' outer Catch logs, reports and rethrows.
    ''' </summary>
    Public Function GlobalAction(ByVal refItem As NodeLib.INode, ByVal dwActionCode As Velvotro.Enums.enmVelvotroFunctions) As Boolean
        ' Closes the splash the first time any action runs, so it never stays over a dialog opened
        ' from here.
        frmSplash.Close()

        Dim refMain As frmMain
        Dim blnChanged As Boolean
        Try
            ' This single-argument call resolves to the overload that logs in LG_VELVOTRO.
            WriteLog("GlobalAction " & CInt(dwActionCode))
            ' Disposing the timer at the end of the block reports the elapsed time, which
            ' MainStart routes to LG_TIMING.
            Using timer As New Utility.NodeTimer()
                'First test if item on which the action is taken can be found
                refItem = MACRO_GETITEM(refItem)

                'Test if location action is seleceted
                If TypeOf (refItem) Is Velvotro.Location AndAlso dwActionCode = Velvotro.Enums.enmVelvotroFunctions.LFID_RENAME Then
                    'Change action to global properties on the location object
                    dwActionCode = Velvotro.Enums.enmVelvotroFunctions.LFID_GLOBAL_PROPERTIES
                End If

                Select Case dwActionCode

                    ' Imports an XML file into the selected database. The file is parsed twice: a
                    ' counting pass gets the total number of nodes, then the real pass reports
                    ' progress against it.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_IMPORTROOT

                        Dim refDatabase As Database = refItem
                        Dim fileDialog As New OpenFileDialog

                        If fileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                            Dim dbp As Databaseparser.DatabaseXmlParser

                            ' The count visitor forwards to a sink that does nothing, so the first
                            ' pass only counts.
                            Dim countVisitor As New Utility.VisitorCounter(New Utility.VisitorSink)

                            ' A fresh reader is needed for each pass, since an XmlReader is
                            ' forward-only and the first pass consumes it.
                            dbp = New Databaseparser.DatabaseXmlParser(Xml.XmlReader.Create(fileDialog.FileName))
                            dbp.visit(countVisitor)

                            Try
                                Desktop.DefaultInstance.x_ProcessStart("Importerer...", True, 0)
                                Desktop.DefaultInstance.EnableRedrawEvents(False)

                                ' This visitor writes the parsed nodes into refDatabase and raises
                                ' VisitNode with the node name and its running number.
                                Dim visitor = New Utility.VisitorEvent(New VelvotroXmlParser.DatabaseVisitorClass(refDatabase))
                                dbp = New Databaseparser.DatabaseXmlParser(Xml.XmlReader.Create(fileDialog.FileName))
                                AddHandler visitor.VisitNode, Sub(n As String, v As Integer) Desktop.DefaultInstance.x_ProcessMessage(n, Velvotro.Enums.enmMessageType.MT_STATUS, Nothing)
                                ' Progress is the running number over the counted total, e.g. node
                                ' 50 of 200 gives 25; Math.Min keeps it at 100 at most.
                                AddHandler visitor.VisitNode, Sub(n As String, v As Integer) Desktop.DefaultInstance.x_ProcessPercent(Math.Min(v / countVisitor.Count() * 100, 100))
                                AddHandler visitor.VisitNode, Sub(n As String, v As Integer) WriteLog("" & v.ToString() & ":" & n, Enums.enmLogGroup.LG_IMPORT, False)
                                dbp.visit(visitor)
                            Finally
                                Desktop.DefaultInstance.EnableRedrawEvents(True)
                                Desktop.DefaultInstance.x_ProcessEnd(True)
                            End Try
                            ' Once the import is done the database node is redrawn so the imported
                            ' content shows in the tree.
                            Dim tmNode As NodeLib.INode = refDatabase
                            Desktop.DefaultInstance.RedrawItem_Renamed(tmNode, True, False, False, False, True, "")
                            refDatabase = tmNode
                        End If
                        ' True even when the user cancels the file dialog.
                        GlobalAction = True


                    ' Databases and projects are the two node types this case handles; any other
                    ' type fails the Project cast.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_UNSHARE
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        If TypeOf (refItem) Is Velvotro.Database Then
                            Dim db As Velvotro.Database = refItem

                            db.InternetShared = False
                        Else
                            Dim p As Project = refItem

                            p.InternetShared = False
                        End If

                        Cursor.Current = System.Windows.Forms.Cursors.Default

                        GlobalAction = True


                    ' A database goes through the domain dialog when domains are configured, which
                    ' then decides the sharing itself; otherwise it, or a project, is shared
                    ' directly.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_SHARE
                        'Test if database
                        If TypeOf (refItem) Is Velvotro.Database Then
                            Dim db = DirectCast(refItem, Velvotro.Database)
                            'Test if domain access is needed
                            If Desktop.DefaultInstance.Settings.Domains.Count > 0 Then
                                frmDomainShare.SetDatabase(CType(refItem, Database))
                                frmDomainShare.ShowDialog()
                            Else
                                db.InternetShared = True
                            End If

                        Else
                            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                            Dim p As Project = refItem

                            p.InternetShared = True

                        End If

                        Cursor.Current = System.Windows.Forms.Cursors.Default

                        GlobalAction = True

                    ' The new-item dialog is modal to the main form; the action's result stays
                    ' False whatever the dialog did.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_NEW
                        With New frmNew
                            .SetItem(refItem)
                            .ShowDialog(frmMain.DefaultInstance)
                        End With

                    ' Only XML files are offered; the parse into refItem starts only if a file was
                    ' chosen.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_IMPORT

                        Dim dialog = New OpenFileDialog()
                        dialog.Filter = "XML filer|*.xml"
                        If (Windows.Forms.DialogResult.OK = dialog.ShowDialog()) Then
                            Dim frmImport = New frmImport()
                            frmImport.Parse(dialog.FileName(), refItem)
                        End If
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_SAVE

                        ' Saving is refused for an empty or all-blank name, e.g. "  " trims to
                        ' length 0. The result is then False, otherwise it is whatever Save
                        ' returns.
                        With DirectCast(refItem, Velvotro.IEntity)
                            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                            If Len(Trim(.EntityName)) > 0 Then
                                GlobalAction = .Save
                                Cursor.Current = System.Windows.Forms.Cursors.Default
                            Else
                                Cursor.Current = System.Windows.Forms.Cursors.Default
                                MsgBox("Navn SKAL angives", MsgBoxStyle.Exclamation, My.Application.Info.ProductName)
                            End If
                        End With

                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_SEARCH_DB

                        With frmDatabaseSelect.DefaultInstance
                            .ShowDialog(frmMain.DefaultInstance)
                        End With

                    ' Duplicates the entity and opens the copy in an entity form without saving
                    ' it; non-entity nodes are ignored.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_DUPLIKER
                        If TypeOf refItem Is Velvotro.IEntity Then
                            Dim refEntity As Velvotro.IEntity = refItem
                            Dim baseName As String

                            refEntity = refEntity.Duplicate
                            'Find newname
                            baseName = refEntity.EntityName
                            ' Appends " (kopi)" until the name is free in the project for that
                            ' entity type, e.g. with "A" and "A (kopi)" both taken the copy
                            ' becomes "A (kopi) (kopi)".
                            While (refEntity.Project.EntityExists(refEntity.EntityType.Key, baseName))
                                baseName = baseName & " (kopi)"
                            End While

                            refEntity.Properties.Item("PROP_NAME").Value = baseName
                            ShowEntityForm(refEntity)
                        End If

                    ' Backup is offered only when at least one other project with write access
                    ' exists; those projects are passed to the dialog.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_PROJECTBACKUP

                        Dim refActiveProject As Project = refItem

                        If Desktop.DefaultInstance.WriteAccessProjects(refActiveProject).Count > 0 Then
                            frmProjectBackup.SetProject(refActiveProject, Desktop.DefaultInstance.WriteAccessProjects(refActiveProject))
                            frmProjectBackup.ShowDialog()
                            GlobalAction = True
                        Else
                            GlobalAction = False
                        End If

                    ' Copying only fills the desktop clipboard; nothing is removed from refItem.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_COPY

                        Desktop.DefaultInstance.ClipboardData.Copy(refItem)
                        GlobalAction = True

                    ' Pastes into the project that contains the selected node, not into the node
                    ' itself.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_PASTE

                        Dim refActiveProject As Project
                        refActiveProject = MACRO_ITEMPROJECT(refItem)

                        Desktop.DefaultInstance.ClipboardData.Paste(refActiveProject, False, False)

                        GlobalAction = True

                    ' Returns False without doing anything.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_PASTELINKED

                        Exit Select

                    ' Shows the connect dialog for the item unless it is already open. The With
                    ' block adds nothing; the form is used by name.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_CONNECT

                        With frmConnect

                            frmConnect.SetItem(refItem)
                            If Not frmConnect.Visible Then
                                frmConnect.ShowDialog(refMain)
                            End If
                        End With

                        ' The result is the database's connection state after this step, whether
                        ' or not the dialog was shown. A connected database's node is drawn anew
                        ' with its projects.
                        GlobalAction = MACRO_ITEMDATABASE(refItem).Connected
                        If GlobalAction Then Desktop.DefaultInstance.RedrawItem_Renamed(MACRO_ITEMDATABASE(refItem), True)

                    ' After a successful disconnect the method calls itself with LFID_CONNECT, so
                    ' the connect dialog opens again. The result is the connection state that
                    ' follows.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_DISCONNECT

                        If (MACRO_ITEMDATABASE(refItem)).Disconnect() Then
                            GlobalAction = GlobalAction(refItem, Velvotro.Enums.enmVelvotroFunctions.LFID_CONNECT)
                        Else
                            'Do Nothing

                            GlobalAction = False
                        End If

                    ' The print dialog is owned by the entity form that currently shows refItem,
                    ' if there is one, so it opens over that window; otherwise the main form owns
                    ' it.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_PRINT


                        Dim entity As Velvotro.IEntity = refItem

                        Dim frmPrint As New frmPrint
                        frmPrint.SetEntity(entity, True)
                        Dim parent As System.Windows.Forms.Form = frmMain.DefaultInstance

                        'Test if item is shown on screen and use correct window as parent
                        For Each form In frmShowEntity.EntityForms
                            If refItem Is form.CurrentItem Then
                                parent = form
                                Exit For
                            End If
                        Next

                        frmPrint.ShowDialog(parent)


                    ' Copies the item, asks for a destination project other than the current one,
                    ' and pastes there. A cancelled choice leaves the item only on the clipboard
                    ' and returns False.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_CUT

                        Desktop.DefaultInstance.ClipboardData.Copy(refItem)

                        If Not Desktop.DefaultInstance.ClipboardData.IsEmpty Then

                            refItem = VerifyDestination(MACRO_ITEMPROJECT(refItem))

                            If Not refItem Is Nothing Then

                                Desktop.DefaultInstance.ClipboardData.Paste(refItem, False, False)

                                GlobalAction = True
                            End If

                        End If


                    ' Deletes a multi-selection (NodeLib.Nodes or Velvotro.Entities) after one
                    ' confirmation, or a single entity after its own confirmation.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_DELETE_MULTI

                        ' For a Nodes selection the result is True even when the user declines the
                        ' question.
                        If TypeOf refItem Is NodeLib.Nodes Then

                            Dim refSelectedItems As NodeLib.Nodes = refItem

                            'query sure before deleting.
                            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


                            If Desktop.DefaultInstance.QueryUser_Renamed(My.Resources.ResourceManager.GetString("str154") & " " & refItem.Name(False) & "?") Then

                                'Delete all entities
                                Dim Entity As Velvotro.IEntity
                                ' Projects in the selection go back through this case one by one,
                                ' landing in the single-entity branch below, so each project asks
                                ' its own stronger confirmation.
                                For Each Entity In refSelectedItems
                                    If TypeOf (Entity) Is Velvotro.Project Then
                                        GlobalAction(Entity, Velvotro.Enums.enmVelvotroFunctions.LFID_DELETE_MULTI)
                                    Else
                                        Entity.Delete()
                                    End If
                                Next

                            End If
                            Cursor.Current = System.Windows.Forms.Cursors.Default


                            GlobalAction = True

                        ElseIf TypeOf (refItem) Is Velvotro.Entities Then
                            ' Unlike the Nodes branch, an Entities selection returns True only
                            ' when the user confirmed.
                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            'query sure before deleting.
                            If Desktop.DefaultInstance.QueryUser_Renamed(My.Resources.ResourceManager.GetString("str154") & " " & refItem.Name(False) & "?") Then

                                Dim refSelectedItems As Velvotro.Entities = refItem

                                'query sure before deleting.
                                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                                'Delete all entities
                                Dim Entity As Velvotro.IEntity
                                For Each Entity In refSelectedItems
                                    If TypeOf (Entity) Is Velvotro.Project Then
                                        GlobalAction(Entity, Velvotro.Enums.enmVelvotroFunctions.LFID_DELETE_MULTI)
                                    Else
                                        Entity.Delete()
                                    End If
                                Next

                                Cursor.Current = System.Windows.Forms.Cursors.Default
                                GlobalAction = True
                            End If

                        Else
                            Dim refEntity As Velvotro.IEntity = refItem

                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            'Is project reference node - delete reference and leave project
                            If TypeOf refEntity Is Velvotro.Project AndAlso Not TypeOf (refEntity) Is Velvotro.Folder Then
                                ' A project that is not a Folder uses SeriousCheck, a stronger
                                ' confirmation than QueryUser_Renamed used for other entities.
                                If SeriousCheck(My.Resources.ResourceManager.GetString("str241") & " " & refEntity.EntityName & "?") Then
                                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                                    refEntity.Delete()
                                    Cursor.Current = System.Windows.Forms.Cursors.Default
                                    GlobalAction = True
                                End If
                            Else

                                Cursor.Current = System.Windows.Forms.Cursors.Default

                                'Confirm before delete
                                If Desktop.DefaultInstance.QueryUser_Renamed(My.Resources.ResourceManager.GetString("str154") & " " & refEntity.EntityName & "?") Then
                                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                                    refEntity.Delete()
                                    Cursor.Current = System.Windows.Forms.Cursors.Default
                                    GlobalAction = True
                                End If
                            End If
                        End If

                    ' Deletes one entity after a confirmation naming it; False when declined.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_DELETE_MARKED

                        Dim refEntity As Velvotro.IEntity = refItem

                        'hvis slet markeret kode vælgs skal der spørges ilke vist, om opgaven skal slettes
                        With refEntity

                            If Desktop.DefaultInstance.QueryUser_Renamed(My.Resources.ResourceManager.GetString("str154") & " " & refEntity.EntityName & "?") Then
                                With refEntity
                                    .Delete()
                                    GlobalAction = True
                                End With
                            End If
                        End With


                    ' Project admin opens only at project security level exactly 4 and database
                    ' admin only at user security level exactly 2; at any other level nothing
                    ' happens.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_DB_ADMIN

                        If TypeOf (refItem) Is Velvotro.Project Then
                            If MACRO_ITEMPROJECT(refItem).ProjectUser.SecurityLevel = 4 Then
                                frmProjectAdmin.DefaultInstance.SetProject(refItem)
                                frmProjectAdmin.DefaultInstance.ShowDialog()
                            End If
                        ElseIf TypeOf (refItem) Is Velvotro.Database Then
                            If MACRO_ITEMDATABASE(refItem).UserSecurityLevel = 2 Then

                                frmDatabaseAdmin.SetDatabase(refItem)
                                frmDatabaseAdmin.ShowDialog()

                            End If

                        End If


                    ' Opens the current user's edit form only for a database found for the item
                    ' and a security level above 0.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_USER
                        Dim refDatabase As Velvotro.Database
                        refDatabase = MACRO_ITEMDATABASE(refItem)

                        If Not refDatabase Is Nothing Then
                            If refDatabase.UserSecurityLevel > 0 Then

                                frmUserEdit.SetUser(refDatabase.CurrentUser())


                                Support.ShowForm(frmUserEdit, 0, refMain)
                            End If
                        End If

                    ' The result is Disconnect's own result; no dialog follows, unlike
                    ' LFID_DISCONNECT.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_DBLOGOFF
                        Dim refDatabase As Database = MACRO_ITEMDATABASE(refItem)

                        GlobalAction = refDatabase.Disconnect


                    ' Asks first; on decline the result stays False, otherwise it is Unregister's
                    ' result.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_DBUNREGISTER

                        'confirm before unregistering
                        If Desktop.DefaultInstance.QueryUser_Renamed(My.Resources.ResourceManager.GetString("str242")) Then

                            GlobalAction = MACRO_ITEMDATABASE(refItem).Unregister

                        End If

                    ' The desktop node opens the options dialog on the shared settings object; an
                    ' entity opens its entity form. The result is True in every case.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_OPTIONS

                        If TypeOf refItem Is Desktop Then

                            With frmOptions.DefaultInstance
                                .Settings = Desktop.DefaultInstance.Settings
                                .ShowDialog(frmMain.DefaultInstance)
                            End With
                        ElseIf TypeOf refItem Is Velvotro.IEntity Then
                            ShowEntityForm(refItem)
                        End If

                        GlobalAction = True


                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_ADVANCED_SEACRH
                        Support.ShowForm(frmAdvancedSearch, 0, refMain)

                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_OPEN_FILE

                        Dim files As Velvotro.FileObject
                        If TypeOf (refItem) Is Velvotro.FileObject Then
                            files = refItem

                            ' With CheckVirus on, the user must accept the warning, and cancelling
                            ' returns False before the file is touched.
                            If Desktop.DefaultInstance.Settings.CheckVirus Then

                                'warn
                                frmVirusWarning.ShowDialog()

                                If frmVirusWarning.CancelError Then
                                    Return False
                                End If

                            End If

                            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                            ' Opening errors are not rethrown: the user sees the copy-failed
                            ' message with %1 replaced by the file name.
                            Try
                                files.OpenFile()

                            Catch ex As Exception
                                MessageBox.Show(My.Resources.RES_COPY_FAILED.Replace("%1", files.FileName))

                            End Try

                            Cursor.Current = System.Windows.Forms.Cursors.Default

                        ElseIf TypeOf refItem Is Velvotro.IEntity Then
                            ShowEntityForm(refItem)
                        End If


                    ' Shows how many items CleanUp removed from the item's database.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_CLEANUP
                        MsgBox(MACRO_ITEMDATABASE(refItem).CleanUp & " enheder blev fjernet")

                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_UNDELETE

                        Dim refEntity As Velvotro.IEntity = refItem

                        If MessageBox.Show(My.Resources.RES_UNDELETE_ENTITY & refEntity.EntityName & "?", My.Resources.RES_UNDELETE_ENTITY_TITEL, MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then
                            ' Undeleting means setting the status back to STATUS_DRAFT, stored at once.
                            refEntity.StatusType = refEntity.DataBase.RegistryNodes("STATUS_DRAFT")
                            refEntity.Save()
                        End If

                    ' Toggles between STATUS_OK and STATUS_DRAFT: OK becomes DRAFT, any other
                    ' status becomes OK. Then saves and redraws the database node.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_STATUS
                        Dim refEntity As Velvotro.IEntity = refItem

                        If refEntity.StatusType.Key = "STATUS_OK" Then
                            refEntity.StatusType = refEntity.DataBase.RegistryNodes("STATUS_DRAFT")
                        Else
                            refEntity.StatusType = refEntity.DataBase.RegistryNodes("STATUS_OK")
                        End If
                        refEntity.Save()

                        refEntity.Desktop.RedrawItem_Renamed(refEntity.DataBase, True, False, False, False, True, "")

                    ' The item is passed as both arguments, so ChangeAutonumberedBranch treats it
                    ' as the root and toggles it. Nothing is saved here, only redrawn.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_AUTONUMBERED

                        Dim refEntity As Velvotro.IEntity = refItem
                        ChangeAutonumberedBranch(refItem, refItem)
                        refEntity.Desktop.RedrawItem_Renamed(refEntity.DataBase, True, False, False, False, True, "")

                    ' Same toggle as LFID_STATUS, but without saving or redrawing.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_SINGLESTATUS

                        Dim refEntity As Velvotro.IEntity = refItem

                        If refEntity.StatusType.Key = "STATUS_OK" Then
                            refEntity.StatusType = refEntity.DataBase.RegistryNodes("STATUS_DRAFT")
                        Else
                            refEntity.StatusType = refEntity.DataBase.RegistryNodes("STATUS_OK")
                        End If

                    ' The branch is toggled as a whole from the root's new status, but only the
                    ' root entity is saved here.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_BRANCHSTATUS

                        Dim refEntity As Velvotro.IEntity = refItem
                        ' The item is passed as both arguments, so ChangeStatusBranch toggles it
                        ' and copies the result down the subtree.
                        ChangeStatusBranch(refItem, refItem)
                        refEntity.Save()
                        refEntity.Desktop.RedrawItem_Renamed(refEntity.DataBase, True, False, False, False, True, "")

                    ' Passing Nothing as the second argument shows the entity's revisions without
                    ' a list of marked keys.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_SHOWREVISIONS
                        Dim refEntity As Velvotro.IEntity = refItem

                        Dim showRevisions = New frmShowRevisions()
                        showRevisions.SetEntity(refEntity, Nothing)
                        showRevisions.ShowDialog()

                    ' Deletes a registry node of the enterprise type after confirmation. Only keys
                    ' starting with "TMP" may be deleted.
                    Case Velvotro.Enums.enmVelvotroFunctions.LDCM_DELETE_ENTERPRISETYPE
                        If TypeOf (refItem) Is Velvotro.RegistryNode Then
                            Dim node As Velvotro.RegistryNode = refItem

                            If MessageBox.Show(My.Resources.RES_DELETE_ENTREPRISETYPE.Replace("%1", node.NodeName), My.Resources.RES_DELETE_ENTREPRISETYPE.Replace("%1", node.NodeName), MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK Then

                                'Her tjekkes der for om det er en "illegal" ENTREPRISETYPE, Key starter alle med tmp.
                                'Disse entrepristyper må kun slettes fra koden, ellers kan den danne indfrastruktur være startet forkert
                                If node.Key.Substring(0, 3) = "TMP" Then
                                    ' The tree is redrawn only after DeleteRegNode returned; if it
                                    ' throws CannotDeleteRegNode the user gets a message and the
                                    ' result stays False.
                                    Try
                                        GlobalAction = node.DataBase.DeleteRegNode(node)
                                        Desktop.DefaultInstance.RedrawItem_Renamed(refItem, False, False, False, False, False, "")
                                    Catch ex As KernelData.CannotDeleteRegNode
                                        MessageBox.Show(My.Resources.RES_ERROR_ON_ENTREPRISE_TYPE_DELETE)
                                    End Try
                                Else
                                    ' Keys not starting with "TMP" are refused with a message, and
                                    ' nothing is deleted.
                                    MessageBox.Show(My.Resources.RES_CANNOT_DELETE_ENTREPRISETYPE)
                                End If
                            End If
                        End If

                    ' Marks the link's child entity for revision and records its key in the
                    ' per-entity lists of MarkedForRevision. Those lists exist only for entities
                    ' whose form ShowEntityForm has opened, so each lookup depends on such a form.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_MARK_LINK_REVISION
                        Dim refLink As Velvotro.Link = refItem

                        'Get entity
                        Dim entity = refLink.ChildEntity

                        'Mark entity
                        entity.MarkedForRevision = True

                        ' A work description is recorded twice: its base entity's parent key goes
                        ' into the list of the matching open work, and the entity owning the
                        ' parent link gets this description's key.
                        If entity.EntityType.Key = "ET_WORKDESCR" Then
                            Dim work As Velvotro.IEntity = FindWork(entity.BaseEntity)
                            frmShowEntity.MarkedForRevision.Item(work).Add(entity.BaseEntity.GetParent.Key)
                            Dim descriptionEntity As Velvotro.IEntity = DirectCast(refLink.Parent, Link).ChildEntity
                            frmShowEntity.MarkedForRevision.Item(descriptionEntity.BaseEntity.GetParent).Add(descriptionEntity.Key)
                        Else
                            ' Any other entity's key goes into the list of its base entity's
                            ' parent.
                            frmShowEntity.MarkedForRevision.Item(entity.BaseEntity.GetParent).Add(entity.Key)
                        End If

                        ' The link itself is saved as an IEntity so the marking is stored.
                        CType(refItem, Velvotro.IEntity).Save()

                    ' Reverses LFID_MARK_LINK_REVISION with the same lookups, removing the keys
                    ' that marking added.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_UNMARK_LINK_REVISION

                        Dim refLink As Velvotro.Link = refItem

                        'Get entity
                        Dim entity = refLink.ChildEntity

                        'Unmark entity
                        entity.MarkedForRevision = False

                        If entity.EntityType.Key = "ET_WORKDESCR" Then
                            Dim parentWork As Velvotro.IEntity = FindWork(entity.BaseEntity)
                            frmShowEntity.MarkedForRevision.Item(parentWork).Remove(entity.BaseEntity.GetParent.Key)
                            Dim descriptionEntity As Velvotro.IEntity = DirectCast(refLink.Parent, Link).ChildEntity
                            frmShowEntity.MarkedForRevision.Item(descriptionEntity.BaseEntity.GetParent).Remove(descriptionEntity.Key)
                        Else
                            frmShowEntity.MarkedForRevision.Item(entity.BaseEntity.GetParent).Remove(entity.Key)
                        End If


                        CType(refItem, Velvotro.IEntity).Save()


                    ' Shows revisions for the root of the linked entity: the matching work for a
                    ' work description, otherwise the base entity's parent.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_VIEW_DETAIL_LINK_REVISION
                        Dim refLink As Velvotro.Link = refItem

                        'Get entity
                        Dim entity = refLink.ChildEntity

                        Dim showRevisions = New frmShowRevisions()

                        Dim rootEntity As Velvotro.IEntity
                        If entity.EntityType.Key = "ET_WORKDESCR" Then
                            rootEntity = FindWork(entity.BaseEntity)
                        Else
                            rootEntity = entity.BaseEntity.GetParent
                        End If

                        ' Chapters of the root whose name contains that literal text are added to
                        ' its marked list before the dialog, so they appear among the revisions
                        ' shown.
                        For Each l As Link In rootEntity.Children("RL_DOCCHAPTER")
                            If l.ChildEntity.EntityName.Contains("Indholdsfortegnelse") Then
                                frmShowEntity.MarkedForRevision.Item(rootEntity).Add(l.ChildEntity.Key)
                            End If
                        Next


                        showRevisions.SetEntity(rootEntity, frmShowEntity.MarkedForRevision.Item(rootEntity))
                        showRevisions.ShowDialog()

                    ' Shows the revisions of the entity's base parent with no marked list.
                    Case Velvotro.Enums.enmVelvotroFunctions.LFID_VIEW_REVISION
                        Dim entity As Velvotro.IEntity = refItem

                        Dim showRevisions = New frmShowRevisions()
                        showRevisions.SetEntity(entity.BaseEntity.GetParent, Nothing)
                        showRevisions.ShowDialog()

                End Select
            End Using

        Catch err As Exception

            ' Every failure is logged, sent in the background and then rethrown as a new exception
            ' with the same message and the original as inner exception.
            WriteLog(err.ToString(), Enums.enmLogGroup.LG_ANY_MESSAGE)
            SendError(err)
            Throw New Exception(err.Message, err)
        End Try
    End Function

    ''' <summary>
    ''' Two modes. With refItemRoot set, the root's status toggles between OK and DRAFT and the
    ''' method recurses into each sub node with the root as refRootStatus. Without it, the node
    ''' copies refRootStatus's status and recurses the same way. The whole subtree ends with the
    ''' root's new status.
    ''' </summary>
    Private Sub ChangeStatusBranch(ByRef refItem As NodeLib.INode, Optional ByRef refItemRoot As NodeLib.INode = Nothing, Optional ByRef refRootStatus As NodeLib.INode = Nothing)
        Dim lngLoop As Short
        Dim refEntity As Velvotro.IEntity
        Dim refRootEntity As Velvotro.IEntity

        If Not refItemRoot Is Nothing Then
            refRootEntity = refItemRoot
            If refRootEntity.StatusType.Key = "STATUS_OK" Then
                refRootEntity.StatusType = refRootEntity.DataBase.RegistryNodes("STATUS_DRAFT")
            Else
                refRootEntity.StatusType = refRootEntity.DataBase.RegistryNodes("STATUS_OK")
            End If
            ' SubNodes("") is 1-based; the recursive call leaves refItemRoot empty, so every
            ' deeper call runs in copy mode.
            For lngLoop = 1 To refItemRoot.SubNodes("").Count
                ChangeStatusBranch(refItemRoot.SubNodes("").Item(lngLoop), , refItemRoot)
            Next lngLoop
        Else
            refEntity = refItem
            refRootEntity = refRootStatus
            ' Copies from the root rather than the immediate parent, so the root's status is the
            ' one copied at every depth.
            refEntity.StatusType = refRootEntity.StatusType
            For lngLoop = 1 To refItem.SubNodes("").Count
                ChangeStatusBranch(refItem.SubNodes("").Item(lngLoop), , refRootStatus)
            Next lngLoop
            ' A work description holds its chapters as links of its own; they copy the status too.
            If TypeOf refItem Is Velvotro.Link AndAlso TypeOf CType(refItem, Velvotro.Link).ChildEntity Is Velvotro.WorkDescr Then ChangeStatusBranch(CType(refItem, Velvotro.Link).ChildEntity, , refRootStatus)
        End If

    End Sub

    ''' <summary>
    ''' Same two-mode recursion as ChangeStatusBranch, for the AutoNumbered flag. The root toggles
    ''' only if it is a chapter or static chapter, and a node copies the flag only when both it and
    ''' the root are chapter types. With a non-chapter root the subtree is walked but nothing
    ''' changes.
    ''' </summary>
    Private Sub ChangeAutonumberedBranch(ByRef refItem As NodeLib.INode, Optional ByRef refItemRoot As NodeLib.INode = Nothing, Optional ByRef refRootStatus As NodeLib.INode = Nothing)
        Dim lngLoop As Short
        Dim refEntity As Velvotro.IEntity
        Dim refRootEntity As Velvotro.IEntity

        If Not refItemRoot Is Nothing Then
            refRootEntity = refItemRoot
            If refRootEntity.EntityType.Key = "ET_CHAPTER" Or refRootEntity.EntityType.Key = "ET_STATICCHAPTER" Then
                If refRootEntity.AutoNumbered Then
                    refRootEntity.AutoNumbered = False
                Else
                    refRootEntity.AutoNumbered = True
                End If

            End If
            ' The recursion goes on through non-chapter nodes, so chapters nested under other node
            ' types still take the root's flag.
            For lngLoop = 1 To refItemRoot.SubNodes("").Count
                ChangeAutonumberedBranch(refItemRoot.SubNodes("").Item(lngLoop), , refItemRoot)
            Next lngLoop
        Else
            refEntity = refItem
            refRootEntity = refRootStatus
            ' Both checks are needed: a chapter below a non-chapter root would otherwise take a
            ' flag the root never toggled.
            If (refEntity.EntityType.Key = "ET_CHAPTER" Or refEntity.EntityType.Key = "ET_STATICCHAPTER") And (refRootEntity.EntityType.Key = "ET_CHAPTER" Or refRootEntity.EntityType.Key = "ET_STATICCHAPTER") Then

                refEntity.AutoNumbered = refRootEntity.AutoNumbered

            End If
            For lngLoop = 1 To refItem.SubNodes("").Count
                ChangeAutonumberedBranch(refItem.SubNodes("").Item(lngLoop), , refRootStatus)
            Next lngLoop

        End If
    End Sub

    ''' <summary>
    ''' Opens or brings forward the single entity form for refItem. Non-root entities and modal
    ''' requests are shown modally over the main form; a root entity opens modeless and only gets
    ''' focus if its form is already visible.
    ''' </summary>
    Public Function ShowEntityForm(ByVal refItem As NodeLib.INode,
                         Optional modal As Boolean = False)
        Dim frmX As frmShowEntity = Nothing
        Dim excludeEntities = New List(Of frmShowEntity)()
        Dim refEntity = DirectCast(refItem, Velvotro.IEntity)

        ' MACRO_SAMEENTITY decides whether an open form already shows this entity, so two forms
        ' never exist for the same entity.
        For Each checkForm In frmShowEntity.EntityForms
            If MACRO_SAMEENTITY(checkForm.CurrentItem, refEntity) Then
                frmX = checkForm
                Exit For
            End If
        Next

        ' A new form is registered in EntityForms and given an empty marked-for-revision list; the
        ' revision cases of GlobalAction rely on that entry.
        If frmX Is Nothing Then
            frmX = New frmShowEntity()
            frmShowEntity.EntityForms.Add(frmX)
            frmX.SetItem(refItem)
            frmShowEntity.MarkedForRevision.Add(refEntity, New LinkedList(Of String))
        End If
        ' Work descriptions, building parts, documents and works open maximized, including when an
        ' existing form is reused.
        If TypeOf refItem Is WorkDescr Or TypeOf refItem Is BuildingPart Or TypeOf refItem Is Document Or TypeOf refItem Is Work Then
            frmX.WindowState = FormWindowState.Maximized
        End If

        If Not refEntity.IsRoot Or modal Then
            frmX.ShowDialog(frmMain.DefaultInstance)
        Else
            If frmX.Visible Then
                frmX.Focus()
            Else
                frmX.Show(frmMain.DefaultInstance)
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds the numeral place by place: thousands as repeated M, then hundreds, tens and ones
    ''' through AddRomanDigits. For example 1994 gives M, CM, XC and IV, so "MCMXCIV".
    ''' </summary>
    Private Function ArabicToRoman(arabicInt As Int32) As String
        ' start with an empty string that represents
        ' the Roman numeral equivalent of the number
        Dim equivInt As Long
        Dim result As String = ""

        ' this code will only work properly for 
        ' numbers that are between 1 and 3999
        ' for example, you can't represent the number
        ' zero in Roman numerals

        equivInt = arabicInt \ 1000
        ' Keeps only the remainder below 1000 for the next place, e.g. 1994 leaves 994.
        arabicInt = arabicInt - equivInt * 1000

        ' add an M for each thousand
        result = result.PadRight(result.Length + equivInt, "M")


        ' examine the 100s position of the number
        equivInt = arabicInt \ 100
        arabicInt = arabicInt - equivInt * 100

        ' For each place the letter of the next higher place serves as the "ten" letter, which
        ' forms numerals such as CM for 900.
        result = AddRomanDigits(result, equivInt, "M", "D", "C")

        ' examine the 10s position of the number
        equivInt = arabicInt \ 10
        arabicInt = arabicInt - equivInt * 10

        result = AddRomanDigits(result, equivInt, "C", "L", "X")

        ' examine the 1s position of the number
        equivInt = arabicInt
        result = AddRomanDigits(result, equivInt, "X", "V", "I")
        Return (result)
    End Function

    ''' <summary>
    ''' Appends one decimal digit with the place's letters: 1–3 repeat the one letter, 4 is
    ''' one+five, 5 is five, 6–8 are five then repeats, 9 is one+ten. Zero or any value outside 1–9
    ''' adds nothing.
    ''' </summary>
    Private Function AddRomanDigits(result As String, arabic_digit As Integer, ten_letter As String, five_letter As String, one_letter As String) As String

        Select Case (arabic_digit)
            Case 1, 2, 3
                ' 1 to 3 -> I, II, III
                result = result.PadRight(result.Length + arabic_digit, GetChar(one_letter, 1))
            Case 4
                ' 4 -> IV
                result &= one_letter & five_letter
            Case 5
                ' 5 -> V
                result &= five_letter
            Case 6, 7, 8
                ' 6 to 8 -> VI, VII, VIII
                result &= five_letter
                ' PadRight needs a Char, hence GetChar(one_letter, 1); e.g. digit 7 adds V then
                ' two I's.
                result = result.PadRight(result.Length + arabic_digit - 5, GetChar(one_letter, 1))
            ' 9 → IX, using the one letter before the next place's letter.
            Case 9
                result &= one_letter & ten_letter
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Maps 1–26 to A–Z, and larger numbers to a letter plus how many full 26-cycles came before
    ''' it. For example 27 gives "A1", 26 gives "Z" and 52 gives "Z1".
    ''' </summary>
    Private Function NumberToLetterSeq(no As Integer) As String
        Dim divideBy26 = no \ 26
        Dim modulus = no Mod 26
        ' A remainder of 0 means the letter Z of the previous cycle, e.g. 26 is 0 remainder with
        ' one cycle, adjusted to Z with none. Input 0 also ends as "Z".
        If modulus = 0 Then
            modulus = 26
            divideBy26 -= 1
        End If
        ' 64 + 1 is the code of "A", so 1..26 map onto A..Z.
        Dim result = CStr(Chr(modulus + 64))

        ' The cycle count is appended only when above zero, so numbers up to 26 are single
        ' letters.
        If divideBy26 > 0 Then
            result = result + divideBy26.ToString()
        End If

        Return result
    End Function

    ''' <summary>
    ''' Formats a number per the three format names it knows: plain digits, Roman numerals or letter
    ''' sequence. Any other format name gives an empty string.
    ''' </summary>
    Private Function GetGUINumber(format As String, no As Integer,
        Optional subNo As Boolean = False) As String

        Dim no_str = ""

        Select Case format
            Case "Tal"
                no_str = no.ToString
            Case "Romertal"
                no_str = ArabicToRoman(no)
            Case "Bogstaver"
                no_str = NumberToLetterSeq(no)
        End Select
        Return no_str
    End Function

    ''' <summary>
    ''' Revision numbers follow the user's RevisionNoFormat setting, e.g. version 4 shows as "IV"
    ''' under the Roman format.
    ''' </summary>
    Public Function GetGUIRevisionNo(versionNo As Integer) As String
        Return GetGUINumber(Desktop.DefaultInstance.Settings.RevisionNoFormat, versionNo)
    End Function

    ''' <summary>
    ''' Finds, among the entities that have a marked-for-revision list, the one whose Key equals the
    ''' key of the entity's PROP_WORKTYPE value; Nothing when no such list exists.
    ''' </summary>
    Private Function FindWork(ByVal refEntity As Velvotro.Entity) As Velvotro.IEntity
        Dim tmpWork As NodeLib.INode = refEntity.Properties.Item("PROP_WORKTYPE").Value
        For Each work In frmShowEntity.MarkedForRevision.Keys

            ' Matching is by Key, not by object identity, so a different instance of the same work
            ' still matches.
            If tmpWork.Key = work.Key Then
                Return work
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets parent to the entity with a marked list whose key equals refEntityKey. If none matches,
    ''' parent keeps whatever the caller passed in.
    ''' </summary>
    Private Sub IsEntityGloballyRevided(ByVal refEntityKey As String, ByRef parent As IEntity)
        Dim work As IEntity
        For Each work In frmShowEntity.MarkedForRevision.Keys

            If refEntityKey = work.Key Then
                parent = work
            End If
        Next


    End Sub

    ''' <summary>
    ''' Reports through the ByRef flag whether the list that revision marks for this entity go into
    ''' is non-empty.
    ''' </summary>
    Private Sub HasEntitiesMarkedForRevision(ByVal refEntity As Velvotro.Entity, ByRef hasEntitiesMarkedForRevision As Boolean)

        Dim tmpWork As NodeLib.INode
        Dim parent As IEntity

        ' For a work description the list of its work type is checked; if no matching work has a
        ' list, the flag is left as the caller set it.
        If refEntity.EntityType.Key = "ET_WORKDESCR" Then
            tmpWork = refEntity.Properties.Item("PROP_WORKTYPE").Value
            For Each work In frmShowEntity.MarkedForRevision.Keys
                If tmpWork.Key = work.Key Then
                    hasEntitiesMarkedForRevision = frmShowEntity.MarkedForRevision.Item(work).Count > 0
                End If
            Next
            Return
        End If

        ' Any other entity uses its parent's list, and a parent without a list counts as no marks.
        If Not frmShowEntity.MarkedForRevision.ContainsKey(refEntity.GetParent) Then
            hasEntitiesMarkedForRevision = False
            Return
        End If
        hasEntitiesMarkedForRevision = frmShowEntity.MarkedForRevision.Item(refEntity.GetParent).Count > 0
    End Sub


    ''' <summary>
    ''' Sets a tooltip on an EnprepriseNode only when none of its sub nodes is a Work; finding one
    ''' work returns early and leaves the tooltip unchanged.
    ''' </summary>
    Private Sub ToolTipCreator(ByVal e As Velvotro.NodeToolTipEvent)
        If TypeOf (e.Node) Is EnprepriseNode Then
            Dim subNode As Velvotro.IEntity
            For Each subNode In e.Node.SubNodes("")
                If TypeOf (subNode) Is Velvotro.Work Then
                    'Do nothing - work was found
                    Return
                End If
            Next
            ' The text says a tender list cannot be made because the enterprise has no work
            ' descriptions.
            e.ToolTip = "Der kan ikke laves en tilbudsliste da der ikke eksisterer nogle arbejdsbeskrivelser i entreprisen"
        End If
    End Sub


    ''' <summary>
    ''' Creates the indexer for a path and version, logging through WriteIndexLog into
    ''' LG_INDEX_MESSAGE.
    ''' </summary>
    Private Function IndexFactory(ByVal path As String, ByVal version As Integer) As Indexing.Indexer
        Return New Indexing.XapianIndexer(path, version, New Func(Of String, Object)(AddressOf WriteIndexLog))
    End Function

    ''' <summary>
    ''' Builds the index table from the database GUID alone, with the same index logger; MainStart
    ''' passes this as DatabaseManager's table factory.
    ''' </summary>
    Private Function DatabaseFactory(ByVal path As String, ByVal databaseGUID As String) As Indexing.IndexTable
        Return New Indexing.IndexTable(databaseGUID, New Func(Of String, Object)(AddressOf WriteIndexLog))
    End Function

    ''' <summary>
    ''' Runs first in the main form's constructor, before its controls are built: starts the log,
    ''' sets the version the desktop is made with, shows the splash, makes the desktop, hands the
    ''' form its search manager and subscribes the handlers of the events that the desktop, the data
    ''' layer, the document parsers and the indexer raise.
    ''' </summary>
    Public Sub MainStart(ByVal mainForm As frmMain)
        ' Every group is written except debugging lines (which IsDebugMode lets through in a debug
        ' build) and SQL lines, which follow the setting.
        For Each group As Enums.enmLogGroup In [Enum].GetValues(GetType(Enums.enmLogGroup))
            mLogGroupState(group) = (group <> Enums.enmLogGroup.LG_DEBUG)
        Next
        ' SQL logging alone follows the user setting instead of the default above.
        mLogGroupState(Enums.enmLogGroup.lgSql) = My.Settings.enmLogGroup_lgSQL
        ' Runs after the group states are set, so its own LG_ANY_MESSAGE lines are written.
        ClearLog()
        ' From here the log events of the Velvotro, KernelData, NodeTimer and export parser
        ' libraries all end in WriteLog, each under its own group.
        AddHandler Velvotro.modVelvotro.mLogEvent, AddressOf WriteLogVelvotro
        AddHandler KernelData.LogCallback.DefaultInstance.mMessage, AddressOf DoLogging
        AddHandler Utility.NodeTimer.mReport, AddressOf DoTimeLogging
        AddHandler AlvaLor.DocxXMLParser.mLogEvent, AddressOf WriteExportLog
        AddHandler AlvaLor.PdfXmlParser.mLogEvent, AddressOf WriteExportLog
        WriteLog("MainStart " & My.Application.Info.Version.ToString, Enums.enmLogGroup.LG_ANY_MESSAGE)

        With My.Application.Info.Version
            ' The version object takes Major, Minor and Revision, leaving out Build, plus the
            ' ProjectImportAllowed setting.
            gApplicationVersion = New ApplicationVersion(.Major, .Minor, .Revision, My.Settings.ProjectImportAllowed)
        End With

        ' The splash is the form's default instance, which LocalAction closes if it is still up.
        ' Showing it makes the desktop, which takes gApplicationVersion, so only once that is set.
        gfrmSplash = frmSplash
        gfrmSplash.Show()
        gfrmSplash.SetProgress(10)
        gfrmSplash.SetDesktop()
        gfrmSplash.SetProgress(40)

        ' Handlers subscribed here stay for the life of the process; some go to this module's log
        ' and dialog helpers, the rest to the main form passed in.
        Dim events As IEventManager = EventManager.DefaultInstance
        events.Subscribe(Of LogEvent)(AddressOf WriteMessage)
        events.Subscribe(Of IndexingMessageEvent)(AddressOf WriteIndexMessage)
        events.Subscribe(Of VelvotroIndexer.DatabaseCannotBeIndexed)(AddressOf DatabaseCannotBeIndexed)
        events.Subscribe(Of NodeToolTipEvent)(AddressOf ToolTipCreator)
        events.Subscribe(Of AlertEvent)(AddressOf mainForm.DisplayAlert)
        events.Subscribe(Of DisplaySearchEvent)(AddressOf mainForm.DisplaySearchPanelResult)
        events.Subscribe(Of DisplayProjectDblClickEvent)(AddressOf mainForm.DisplayProjectDblClick)
        events.Subscribe(Of TenderList.ExportStartRequestedEvent)(AddressOf mainForm.StartTenderListExport)

        mainForm.SearchManager = New VelvotroIndexer.SearchManager()
        If My.Settings.IndexDatabases Then
            ' The manager empties its index folder when it is made. An indexing failure is logged
            ' by the event manager and does not stop the action that raised the event.
            Dim indexManager As New VelvotroIndexer.DatabaseManager(CType(events, EventManager), AddressOf DatabaseFactory, GetTempPath() & "VelvotroIndex", AddressOf New KernelData.DBConnectionProvider(False).GetConnection, mainForm.SearchManager, Function(value As IndexDocData) True, AddressOf WriteIndexLog)
            ' Each data event is passed on to the index manager so the search index follows
            ' registrations, deletions and entity saves.
            events.Subscribe(Of DatabaseRegistered)(AddressOf indexManager.RegisterDatabase, False)
            events.Subscribe(Of DatabaseDeleted)(AddressOf indexManager.UnregisterDatabase, False)
            events.Subscribe(Of EntityStartSaveEvent)(AddressOf indexManager.StartEntitySave, False)
            events.Subscribe(Of EntityEndSaveEvent)(AddressOf indexManager.EndEntitySave, False)
            events.Subscribe(Of EntityCreatedEvent)(AddressOf indexManager.AddToIndex, False)
            events.Subscribe(Of EntityUpdatedEvent)(AddressOf indexManager.UpdateIndex, False)
            events.Subscribe(Of EntityDeletedEvent)(AddressOf indexManager.DeleteFromIndex, False)
            ' The databases registered before this start are indexed as a new registration is.
            For Each refDatabase As Velvotro.Database In Desktop.DefaultInstance.MyComputer.Databases
                events.Raise(New DatabaseRegistered(refDatabase))
            Next
        End If
        ' Progress stops at 70 here; the remaining steps are up to the caller.
        gfrmSplash.SetProgress(70)
    End Sub

    ''' <summary>
    ''' Builds objects from a type name at run time.
    ''' </summary>
    Public Class Reflection

        ''' <summary>
        ''' Type.GetType finds a type only by an assembly-qualified name or in the calling assembly
        ''' and mscorlib. A name it cannot resolve gives Nothing, and Activator.CreateInstance then
        ''' throws. The type needs a public parameterless constructor.
        ''' </summary>
        Public Shared Function CreateInstance(ByVal typeName_ As String) As Object
            'Find type in Assemblies
            Dim tp As Type = Type.GetType(typeName_)
            'Create instance in Process
            Return Activator.CreateInstance(tp)
        End Function
    End Class

End Module
