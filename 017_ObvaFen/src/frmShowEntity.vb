' Shows one entity in a child window: it holds a ctlEdit editor, a toolbar and a status bar, and
' it routes the user's actions either to this window or to the main form. SetItem binds an entity
' and builds the editor the first time it is called. Editor events, toolbar events and menu events
' all go through LocalAction. Closing runs the save prompt in FormClosing, which ends in FormHide.
' FormHide detaches the form from the desktop events, from the shared registries and from the
' editor, then closes the form.
Option Strict Off
Option Explicit On

Imports Velvotro
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmShowEntity
    ''' <summary>
    ''' Shared across all windows of this kind; FormHide removes the closing window from the list.
    ''' </summary>
    Public Shared EntityForms As IList(Of frmShowEntity) = New List(Of frmShowEntity)
    ''' <summary>
    ''' Shared map from an entity to a collection of strings; FormHide drops the entry for this
    ''' window's entity.
    ''' </summary>
    Public Shared MarkedForRevision As IDictionary(Of Velvotro.IEntity, Global.System.Collections.Generic.ICollection(Of String)) = New Dictionary(Of Velvotro.IEntity, Global.System.Collections.Generic.ICollection(Of String))

    Private mItem As Velvotro.IEntity
    Private WithEvents extCtl As ctlEdit
    ''' <summary>
    ''' True while SetItem sets WindowState, so that the Resize handler does not write that change
    ''' back into the MaximizeChildWindows setting.
    ''' </summary>
    Private mInit As Boolean

    Public Sub New()
        ' Subscribes to the long-lived desktop instance. FormHide must remove both handlers, or
        ' the desktop keeps calling into a closed form.
        AddHandler Velvotro.Desktop.DefaultInstance.EntityDeleted, AddressOf mDesktop_EntityDeleted
        AddHandler Velvotro.Desktop.DefaultInstance.RemoveEntityForm, AddressOf mDesktop_RemoveEntityForm
        InitializeComponent()
        SetLanguage()
    End Sub

    Public ReadOnly Property CurrentItem() As NodeLib.INode
        Get
            CurrentItem = mItem
        End Get
    End Property

    ''' <summary>
    ''' Binds refItem to the window and refreshes the title, toolbar, Print menu and status bar.
    ''' Passing Nothing clears the entity but still updates the toolbar.
    ''' </summary>
    Public Sub SetItem(ByVal refItem As NodeLib.INode)
        Dim strprojecttype As String
        Dim objctl As Control

        mItem = Nothing
        If Not refItem Is Nothing Then

            Select Case True
                Case TypeOf refItem Is Velvotro.Database
                Case TypeOf refItem Is Velvotro.Project
                Case TypeOf refItem Is Velvotro.Work
                Case TypeOf refItem Is Velvotro.Document
                Case TypeOf refItem Is Velvotro.BuildingPart
                Case TypeOf refItem Is Velvotro.Detail
                Case TypeOf refItem Is Velvotro.Room
                Case TypeOf refItem Is Velvotro.FileObject
                Case TypeOf refItem Is Velvotro.WorkDescr
            End Select

            ' A link whose child is a root entity is replaced by that child, so the window edits
            ' the entity itself and not the link.
            If TypeOf refItem Is Velvotro.Link Then
                Dim reflink As Velvotro.Link = refItem
                If reflink.ChildEntity.IsRoot Then
                    refItem = reflink.ChildEntity
                End If
            End If

            mItem = refItem
            ' The editor is created only on the first call with an entity and is reused
            ' afterwards. Its ReadOnly flag is therefore fixed by the first item: editing is
            ' allowed only when lfSaveEntity reports stEnabled.
            If extCtl Is Nothing Then
                objctl = modVelvotro.Reflection.CreateInstance("ObvaFen.ctlEdit")
                extCtl = objctl
                Me.Controls.Add(objctl)
                AddHandler extCtl.ItemAction, AddressOf ctlEdit_ItemAction
                AddHandler extCtl.NameChanged, AddressOf ctlEdit_NameChanged
                With extCtl
                    .SetBounds(0, ctlLine2.Bottom, Me.ClientRectangle.Width, sBar.Top - ctlLine2.Bottom)
                    .ReadOnly_Renamed = (refItem.QueryFunctionality(Velvotro.Enums.enmVelvotroFunctions.lfSaveEntity) <> NodeLib.Enums.enmButtonStatus.stEnabled)
                    .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                End With
            End If

            ' The window state follows the shared setting. mInit stops the explicit Resize call
            ' from flipping that setting in return.
            mInit = True
            If Desktop.DefaultInstance.Settings.MaximizeChildWindows Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
            frmShowEntity_Resize(Me, New EventArgs())
            mInit = False
            extCtl.SetItem(mItem)
            ' Projects take their type label from the registry node stored in PROP_PROJECTYPE;
            ' other entities use their entity type's node. A project of type X named Y gets the
            ' title "[X] - Y".
            If TypeOf refItem Is Velvotro.Project Then
                strprojecttype = CType(mItem.Properties.Item("PROP_PROJECTYPE").Value, Velvotro.RegistryNode).NodeName
            Else
                strprojecttype = mItem.EntityType.RegistryNode.NodeName
            End If
            Text = "[" & strprojecttype & "] - " & refItem.Name
            extCtl.Visible = True
        End If
        tlbMain.CurrentItem = refItem
        With tlbMain.GUIObject
            mnuFile.Item(3).Enabled = .CanPrint
            ' The status bar is only rewritten when the toolbar reports a current item. Otherwise
            ' the previous location, database and project texts stay.
            If Not .CurrentItem Is Nothing Then
                If Not .CurrentLocation Is Nothing Then
                    sBar.Items(1).Text = .CurrentLocation.LocationName
                Else
                    sBar.Items(1).Text = "Ukendt lokation"
                End If

                If Not .CurrentDatabase Is Nothing Then
                    sBar.Items(2).Text = .CurrentDatabase.Description
                Else
                    sBar.Items(2).Text = "Ukendt database"
                End If
                If Not .CurrentProject Is Nothing Then
                    sBar.Items(3).Text = .CurrentProject.ProjectName
                Else
                    sBar.Items(3).Text = ""
                End If
            End If
        End With
    End Sub

    Private Sub ctlEdit_ItemAction(ByVal sender As Object, ByVal args As ctlEdit.ItemActionEventArgs)
        LocalAction(args.refItem, args.dwAction, sender)
    End Sub

    ''' <summary>
    ''' Undo, close and the context menu act in this window (sender is the control the menu was
    ''' asked from); every other action goes to the main window's LocalAction.
    ''' </summary>
    Public Sub LocalAction(ByVal refItem As NodeLib.INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions, ByVal sender As Object)
        ' For undo, the entity is reset, the editor is reloaded, and the title is rebuilt from the
        ' restored EntityName.
        Select Case dwAction
            Case Velvotro.Enums.enmVelvotroFunctions.lfUndoEntity
                mItem.Reset_Renamed()
                extCtl.SetItem(mItem)
                ctlEdit_NameChanged(mItem.EntityName)
            Case Velvotro.Enums.enmVelvotroFunctions.lfCloseWindow
                ' The toolbar's Luk closes this window through the same prompt as its close box.
                Me.Close()
            Case Velvotro.Enums.enmVelvotroFunctions.LF_CONTEXTMENU
                ' The popup's chosen command is sent to the main form's LocalAction, not to this
                ' window.
                frmNewPopup.DefaultInstance.ShowPopup(refItem, AddressOf frmMain.DefaultInstance.LocalAction, Me, sender)
            Case Else
                frmMain.DefaultInstance.LocalAction(refItem, dwAction)
        End Select
    End Sub

    Private Sub ctlEdit_NameChanged(ByVal strNewName As String)
        ' Builds the same title format as SetItem, but always uses the entity type's node, even
        ' for projects.
        Text = "[" & mItem.EntityType.RegistryNode.NodeName & "] - " & strNewName
    End Sub

    ''' <summary>
    ''' Late-bound dispatch by event name, without regard to case; the event parameters are read by
    ''' position and passed to the typed handlers.
    ''' </summary>
    Private Sub extCtl_ObjectEvent(ByRef Info As Object)
        Select Case UCase(Info.Name)
            Case "NAMECHANGED" : ctlEdit_NameChanged(Info.EventParameters(0).Value)
            Case "ITEMACTION" : ctlEdit_ItemAction(Info.EventParameters(0).Value, Info.EventParameters(1).Value)
        End Select
    End Sub

    Private Sub SetLanguage()
        ' Menu captions are loaded from resource keys formed as "str" followed by a number.
        mnuMain(0).Text = My.Resources.ResourceManager.GetString("str" & CStr(149))
        mnuMain(1).Text = My.Resources.ResourceManager.GetString("str" & CStr(105))
        mnuFile.Item(3).Text = My.Resources.ResourceManager.GetString("str" & CStr(232))
        mnuFile.Item(7).Text = My.Resources.ResourceManager.GetString("str" & CStr(104))
        mnuHelp.Item(0).Text = My.Resources.ResourceManager.GetString("str" & CStr(162))
        mnuHelp.Item(2).Text = My.Resources.ResourceManager.GetString("str" & CStr(107)) & " " & My.Application.Info.ProductName
    End Sub

    Public Sub frmShowEntity_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim result As MsgBoxResult
        Dim msg As String

        ' Only a root entity that is in edit mode and dirty gets the save prompt; any other state
        ' closes the window at once.
        If mItem.EditMode Then
            If mItem.IsDirty And mItem.IsRoot Then
                msg = NOAMP(My.Resources.Resources.RES_SAVE_CHANGES_TO) & " " & mItem.EntityName & "?"
                result = MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore, _
                                My.Application.Info.ProductName)
                Select Case result
                    Case MsgBoxResult.Yes
                        Try
                            ' On a successful save, a project also redraws its MAIN query object
                            ' on the desktop before the window is hidden.
                            mItem.Save()
                            If TypeOf mItem Is Velvotro.Project Then
                                With mItem.Desktop
                                    .RedrawItem_Renamed(CType(mItem, Project).QueryObject("MAIN"), True, True, True, True, True, "")
                                End With
                            End If
                            FormHide()
                        Catch exSQL As SqlClient.SqlException
                            'NOTE: Errors can happen and must be handled here allso
                            'If we shall proceed closing the Database or
                            'Item must be handled for every Item
                            'Some cases will need one option, others an other.
                            modVelvotro.WriteLog(exSQL.ToString, Enums.enmLogGroup.LogErrors)
                            ' A SQL failure is logged and shown with %1 replaced by the entity
                            ' name. The close is cancelled, so the unsaved edits remain in the
                            ' open window.
                            MessageBox.Show(My.Resources.Resources.RES_ERROR_DURING_SAVE.Replace("%1", mItem.EntityName))
                            eventArgs.Cancel = True
                        Catch ex As Exception
                            modVelvotro.WriteLog(ex.ToString, Enums.enmLogGroup.LogErrors)
                            modErrorHandler.ERRORHANDLER(ex)
                            eventArgs.Cancel = True
                        End Try
                    Case MsgBoxResult.No
                        ' Discards the edits by resetting the entity before closing.
                        mItem.Reset_Renamed()
                        FormHide()
                        Exit Sub
                    Case MsgBoxResult.Cancel
                        eventArgs.Cancel = True
                        Exit Sub
                End Select
            Else
                FormHide()
                Exit Sub
            End If
        Else
            FormHide()
        End If
    End Sub

    ''' <summary>
    ''' Teardown order matters: handlers and registry entries are removed while mItem still refers
    ''' to the entity, and the editor is detached before its item is cleared.
    ''' </summary>
    Public Sub FormHide()
        RemoveHandler Velvotro.Desktop.DefaultInstance.EntityDeleted, AddressOf mDesktop_EntityDeleted
        RemoveHandler Velvotro.Desktop.DefaultInstance.RemoveEntityForm, AddressOf mDesktop_RemoveEntityForm
        ' Must run before SetItem(Nothing), which clears mItem and leaves nothing to remove.
        MarkedForRevision.Remove(mItem)
        SetItem(Nothing)
        mItem = Nothing
        EntityForms.Remove(Me)
        If Not extCtl Is Nothing Then
            RemoveHandler extCtl.ItemAction, AddressOf ctlEdit_ItemAction
            RemoveHandler extCtl.NameChanged, AddressOf ctlEdit_NameChanged
            Me.Controls.Remove(extCtl)
            extCtl.DetachFromDeskTop()
            extCtl.SetItem(Nothing)
            extCtl = Nothing
        End If
        ' Unhooked so that the Close below does not run the save prompt again.
        RemoveHandler Me.FormClosing, AddressOf frmShowEntity_FormClosing
        Me.Close()
    End Sub

    Private Sub mDesktop_EntityDeleted(ByVal refEntity As Velvotro.IEntity)
        ' Matches by reference, so only this exact entity object closes the window.
        If refEntity Is mItem Then
            FormHide()
        End If
    End Sub

    Private Sub mDesktop_RemoveEntityForm(ByVal refEntity As Velvotro.IEntity)
        ' Matches by Key instead of by reference, and skips a window whose entity is already
        ' cleared.
        If Not mItem Is Nothing AndAlso mItem.Key = refEntity.Key Then
            FormHide()
        End If
    End Sub

    Public Sub mnuFile_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuFile.Click
        Dim Index As Short = mnuFile.GetIndex(eventSender)

        Select Case Index
            Case 0 : LocalAction(mItem, Velvotro.Enums.enmVelvotroFunctions.lfSaveEntity, Nothing)
            Case 1 : LocalAction(mItem, Velvotro.Enums.enmVelvotroFunctions.lfUndoEntity, Nothing)
            Case 3 : LocalAction(mItem, Velvotro.Enums.enmVelvotroFunctions.lfPrintTender, Nothing)
            Case 5 : LocalAction(mItem, Velvotro.Enums.enmVelvotroFunctions.lfWebView, Nothing)
            ' Runs the same save prompt as the close box. Because the arguments are created here,
            ' a Cancel answer simply leaves the window open, since FormHide is never reached.
            Case 7 : frmShowEntity_FormClosing(Me, New FormClosingEventArgs(CloseReason.UserClosing, CBool(0)))
        End Select
    End Sub

    Public Sub mnuHelp_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles mnuHelp.Click
        Dim Index As Short = mnuHelp.GetIndex(eventSender)

        Select Case Index
            Case 0 : Utility.Shell.Open("http://support.example/")
            Case 2 : frmAbout.ShowDialog()
        End Select
    End Sub

    Private Sub frmShowEntity_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetLanguage()
        Me.Focus()
    End Sub

    Private Sub frmShowEntity_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ctlLine2.Width = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width)))
        tlbMain.Width = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width)))
        ' Handle maximized chilformWindows
        If mInit Then Exit Sub
        ' Keeps the shared setting in step with the user. Example: with the setting off,
        ' maximizing this window turns it on, so later windows open maximized; restoring turns it
        ' off again.
        If Not Desktop.DefaultInstance.Settings.MaximizeChildWindows And (Me.WindowState And _
                FormWindowState.Maximized) > 0 Then
            Desktop.DefaultInstance.Settings.MaximizeChildWindows = True
        ElseIf Desktop.DefaultInstance.Settings.MaximizeChildWindows And (Me.WindowState And _
                FormWindowState.Maximized) = 0 Then
            Desktop.DefaultInstance.Settings.MaximizeChildWindows = False
        End If
    End Sub

    Private Sub tlbMain_ItemAction(ByVal Sender As Object, ByVal e As ctlToolbar.ItemActionEventArgs) Handles tlbMain.ItemAction
        Dim refItem As NodeLib.INode
        Dim dwAction As Integer
        refItem = e.refItem
        dwAction = e.dwAction
        Select Case dwAction
            ' Action code 33 opens the support page; every other toolbar action goes to
            ' LocalAction with this window's entity, not the event's item.
            Case 33 : Utility.Shell.Open("http://support.example/")
            Case Else
                LocalAction(mItem, dwAction, Nothing)
        End Select
    End Sub

End Class
