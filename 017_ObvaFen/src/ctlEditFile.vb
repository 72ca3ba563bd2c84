' Shows a file entity's name, type, change date, size and comment, and lets the user edit the
' comment, open the file, save a copy or reload it from another file. SetEntity fills every field
' from the entity's properties, and mInit keeps the comment box's Change handler from writing that
' loaded text back. The Save As and Update buttons run a file dialog, act on the entity and then
' call SetEntity again to refresh the display. ControlEnabled should be set before SetEntity,
' because SetEntity reads the stored flag when it enables controls.
Imports System.Runtime.InteropServices

Imports NodeLib.Enums
Imports Velvotro
Imports Velvotro.Enums

Partial Friend Class ctlEditFile
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Raised by the Open button with luFuncOpen, so the handler of this event does the opening.
	''' </summary>
	Public Event ItemAction(Sender As Object, e As ItemActionEventArgs)

	''' <summary>
	''' Last value given to ControlEnabled; it is False until set, so SetEntity keeps both edit
	''' controls disabled until then.
	''' </summary>
	Private mEnabled As Boolean
	Private mEntity As Velvotro.FileObject
	''' <summary>
	''' True only while SetEntity loads fields, so txtComments_Change skips writing the comment
	''' back.
	''' </summary>
	Private mInit As Boolean

    Public Property ControlEnabled As Boolean
        Get
            ' Reads txtComments.Enabled rather than mEnabled, so it can return False after True
            ' was assigned if the entity lacks lfSave.
            ControlEnabled = txtComments.Enabled
        End Get
        Set(value As Boolean)
            Dim bEnabled As Boolean

            mEnabled = value
            bEnabled = value
            ' Enables the comment box without checking lfSave and leaves btnUpdate as it is.
            txtComments.Enabled = bEnabled
        End Set
    End Property

	Public ReadOnly Property MinHeight As Integer
		Get
			MinHeight = 4275
		End Get
	End Property

	''' <summary>
	''' refEntity must be a Velvotro.FileObject or Nothing, since it is stored in mEntity and cast
	''' below. Nothing clears mEntity, leaves the labels unchanged and stops the icon drawing.
	''' </summary>
	Public Sub SetEntity(refEntity As Velvotro.IEntity)
		mEntity = refEntity
		If refEntity Is Nothing Then Exit Sub
		
		' Set before txtComments.Text is assigned, because that assignment raises the Change
		' event.
		mInit = True
		
		' Both controls need lfSave (the user's write access) enabled and ControlEnabled set. They
		' are only recomputed here, so a later ControlEnabled change reaches btnUpdate only on the
		' next SetEntity.
		txtComments.Enabled = MACRO_GETITEM(mEntity).QueryFunctionality(enmVelvotroFunctions.lfSave) = enmButtonStatus.buttonEnabled And mEnabled
		btnUpdate.Enabled = MACRO_GETITEM(mEntity).QueryFunctionality(enmVelvotroFunctions.lfSave) = enmButtonStatus.buttonEnabled And mEnabled
		
		lblFileNameValue.Text = NOAMP(refEntity.Properties.Item("PROP_FILENAME").ValueText)
        Dim fo As Velvotro.FileObject = CType(refEntity, Velvotro.FileObject)
		lblFileTypeValue.Text = fo.GetFileInfo().TypeName_Renamed
		lblFileChangedValue.Text = refEntity.Properties.Item("PROP_FILECHANGEDDATE").ValueText
		txtComments.Text = refEntity.Properties.Item("PROP_COMMENT").ValueText
		lblFileSizeValue.Text = refEntity.Properties.Item("PROP_FILESIZE").ValueText
		
		' Forces a repaint so the Paint handler draws the new entity's icon.
		Me.Invalidate()
		
		mInit = False
		
	End Sub

    Private Sub btnOpen_Click(eventSender As Object, eventArgs As System.EventArgs) Handles btnOpen.Click
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mEntity, enmVelvotroFunctions.luFuncOpen))
    End Sub

    Private Sub btnSaveAs_Click(eventSender As Object, eventArgs As System.EventArgs) Handles btnSaveAs.Click
        ' Any error jumps to L0, which restores the cursor and reports the error.
        On Error GoTo L0
		
		Dim sFilename As String
		
		sFilename = MACRO_ENTITY(mEntity).Properties.Item("PROP_FILENAME").ValueText
		' The file name is passed in as the dialog's starting value; on cancel nothing is saved.
		If cmdlg_SaveFile(Me.Handle.ToInt32, CurDir(), "All Files (*.*)|*.*", sFilename, True) Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			mEntity.SaveAs(sFilename, True)
			' Reloads every field, which also resets the comment box from the entity.
			SetEntity(mEntity)
		End If
		
L0: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' Err.Number is zero here unless an error caused the jump to L0.
		If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Exclamation)
	End Sub

    Private Sub btnUpdate_Click(eventSender As Object, eventArgs As System.EventArgs) Handles btnUpdate.Click
        On Error GoTo L0

        Dim sFilename As String

        sFilename = MACRO_ENTITY(mEntity).Properties.Item("PROP_FILENAME").ValueText
        If cmdlg_OpenFile(Me.Handle.ToInt32, CurDir(), "All files (*.*)|*.*", sFilename) Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Rebuilds the entity from the chosen file, so the following SetEntity shows its new
            ' size, type and date.
            mEntity.InitFromFileName(sFilename)
            SetEntity(mEntity)
        End If

L0:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub
	
    Private Sub SetLanguage()
        ' Each resource key is "str" followed by a number.
        lblComments.Text = My.Resources.Resources.ResourceManager.GetString("str" & 251)
        lblFileChanged.Text = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 366))
        lblFilesize.Text = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 367))
        btnOpen.Text = My.Resources.Resources.ResourceManager.GetString("str" & 151)
        btnSaveAs.Text = My.Resources.Resources.ResourceManager.GetString("str" & 368) & "..."
        btnUpdate.Text = My.Resources.Resources.ResourceManager.GetString("str" & 200) & "..."
    End Sub

    Public Sub Redisplay()
    End Sub

	'UPGRADE_WARNING: Event txtComments.Change may fire when form is initialized.
	Private Sub txtComments_Change(Sender As Object, e As EventArgs) Handles txtComments.Change
		' Otherwise each edit is written to PROP_COMMENT as soon as it happens.
		If mInit = False Then
			CType(mEntity, Velvotro.IEntity).Properties.Item("PROP_COMMENT").Value = txtComments.Text
		End If
	End Sub
	
	Private Sub UserControl_Initialize()
		' SetLanguage is reached only through this method.
		SetLanguage()
	End Sub

    Private Sub ctlEditFile_Paint(eventSender As Object, eventArgs As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' With no entity set, nothing is drawn.
        If mEntity Is Nothing = False Then
            mEntity.GetFileInfo().RenderIcon(Me.Handle.ToInt32(), 56, 5, False, False, False, False)
        End If
    End Sub

    Private Sub ctlEditFile_Resize(eventSender As Object, eventArgs As System.EventArgs) Handles Me.Resize
    End Sub

	''' <summary>
	''' Carries the item and the requested action to ItemAction handlers; both fields are set once
	''' in the constructor.
	''' </summary>
	<System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
		Inherits System.EventArgs
		Public refItem As NodeLib.INode
		Public dwAction As Velvotro.Enums.enmVelvotroFunctions
		
		Public Sub New(refItem As NodeLib.INode, dwAction As Velvotro.Enums.enmVelvotroFunctions)
			MyBase.New()
			Me.refItem = refItem
			Me.dwAction = dwAction
		End Sub
	End Class

End Class
