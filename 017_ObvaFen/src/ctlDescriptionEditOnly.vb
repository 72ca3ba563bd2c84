' Edits one entity's picture and floor number on the first tab, and hands the second tab to an
' embedded document editor. SetEntity stores the entity and fills whichever tab is selected.
' Switching tabs refills the newly selected tab through SetTabProperties. While fields are being
' filled from the entity, mInit stays raised so that text changes are not written back as edits.
' Picture actions copy a DWG reference and three PNG renderings between the picture control and
' the entity's properties.
Option Strict Off
Option Explicit On 

Imports Velvotro

Friend Class ctlDescriptionEditOnly
    Inherits System.Windows.Forms.UserControl

    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)

    ''' <summary>
    ''' Entity whose properties both tabs read and write; set by SetEntity.
    ''' </summary>
    Private mEntity As IEntity
    ''' <summary>
    ''' True while SetTabProperties fills controls from the entity, so txtFloor_Change ignores the
    ''' resulting text changes.
    ''' </summary>
    Private mInit As Boolean

    Private Sub btnAutoCad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Loads the stored AutoCAD file reference into the picture control before asking it to
        ' open AutoCAD.
        ctlPicture1.PictureDWG = mEntity.Properties.Item("PROP_AUTOCADFILE").Value
        ctlPicture1.RunAcad()
    End Sub
    Private Sub btnDelPic_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Clears the DWG reference and all three PNG sizes together so no stale image remains,
        ' then blanks the displayed picture.
        mEntity.Properties.Item("PROP_AUTOCADFILE").Value = System.DBNull.Value
        mEntity.Properties.Item("PROP_PNGLARGE").Value = System.DBNull.Value
        mEntity.Properties.Item("PROP_PNGSMALL").Value = System.DBNull.Value
        mEntity.Properties.Item("PROP_PNGTHUMB").Value = System.DBNull.Value
        ctlPicture1.DeletePicture()
    End Sub
    Private Sub btnDWG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDWG.Click
        Dim strFilename As String
        Try
            ' Proceeds only when the user confirms a file; strFilename receives the chosen path.
            If modCommonDialogs.cmdlg_OpenFile(Me.Handle.ToInt32, CurDir(), PIC_FILE_FORMATS, strFilename) Then
                Call ctlPicture1.Browse(strFilename)
                Call frmPreview.Close()
                ' The DWG reference is overwritten only for .dwg files, compared
                ' case-insensitively; the three PNG renderings are replaced for any format.
                If LCase(ctlPicture1.FileExtension2) = "dwg" Then mEntity.Properties.Item("PROP_AUTOCADFILE").Value = ctlPicture1.PictureDWG
                mEntity.Properties.Item("PROP_PNGLARGE").Value = ctlPicture1.PicturePNGhRes
                mEntity.Properties.Item("PROP_PNGSMALL").Value = ctlPicture1.PicturePNGlRes
                mEntity.Properties.Item("PROP_PNGTHUMB").Value = ctlPicture1.PicturePNGthumb
                ' Refreshes tab 0 so the thumbnail and buttons reflect the new picture.
                SetTabProperties(0)
            End If
        Catch ex As System.Exception
            SHOWALERT(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The getter reports the document editor's state, and the setter also toggles the floor box;
    ''' x_SetPictureData combines this value into the picture buttons' enabled state.
    ''' </summary>
    Public Property ControlEnabled() As Boolean
        Get
            Return ctlEditDocument.ControlEnabled
        End Get
        Set(ByVal Value As Boolean)
            ctlEditDocument.ControlEnabled = Value
            txtFloor.Enabled = Value
        End Set
    End Property
    Public ReadOnly Property MinHeight() As Integer
        Get
            MinHeight = 5910
        End Get
    End Property
    Private Sub tabMain_Switch(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabMain.SelectedIndexChanged
        ' SetTabProperties dereferences mEntity, so tab switches before SetEntity are ignored.
        If mEntity Is Nothing Then Exit Sub
        SetTabProperties(tabMain.SelectedIndex)
    End Sub
    Private Sub SetLanguage()
        ' Captions come from resources keyed "str" plus a number; only the tab captions pass
        ' through NOAMP.
        tabMain.TabPages(0).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 182))
        tabMain.TabPages(1).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 250))
        lblComments.Text = My.Resources.ResourceManager.GetString("str" & 251)
        lblIllustration.Text = My.Resources.ResourceManager.GetString("str" & 252)
        btnAutoCad.Text = My.Resources.ResourceManager.GetString("str" & 253) & " >>"
        btnDWG.Text = My.Resources.ResourceManager.GetString("str" & 254) & "..."
        btnDelPic.Text = My.Resources.ResourceManager.GetString("str" & 255)
    End Sub
    Private Sub txtFloor_Change(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' A blank or whitespace-only box stores DBNull; otherwise Val stores the leading number,
        ' so "3b" stores 3 and "abc" stores 0.
        If Not (mInit) Then
            If Len(Trim(txtFloor.Text)) = 0 Then
                mEntity.Properties.Item("PROP_FLOOR").Value = System.DBNull.Value
            Else
                mEntity.Properties.Item("PROP_FLOOR").Value = Val(txtFloor.Text)
            End If
            UpdateFloorName()
        End If
    End Sub
    Private Sub UpdateFloorName()
        Dim iFloor As Integer

        If Len(Trim(txtFloor.Text)) > 0 Then
            ' For example, "-2" shows "Kælder 2", "0" shows "Stuen" and "4" shows "4. sal".
            iFloor = CInt(Val(txtFloor.Text))
            If iFloor = 0 Then
                lblFloorname.Text = "Stuen"
            ElseIf iFloor < 0 Then
                lblFloorname.Text = "Kælder " & CStr(System.Math.Abs(iFloor))
            Else
                lblFloorname.Text = CStr(iFloor) & ". sal"
            End If
        Else
            lblFloorname.Text = ""
        End If
    End Sub
    Private Sub txtFloor_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Len(Trim(txtFloor.Text)) > 0 Then
            ' Normalises the text to Val's number, so " 07 " becomes "7".
            txtFloor.Text = CStr(Val(txtFloor.Text))
        End If
    End Sub
    Private Sub UserControl_Initialize()
        SetLanguage()
    End Sub
    Private Sub ctlDescriptionEditOnly_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UserControl_Initialize()
    End Sub
    Private Sub ctlDescriptionEditOnly_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        tabMain.Width = Me.Width
        tabMain.Height = Me.Height
    End Sub
    Public Sub SetEntity(ByVal refEntity As IEntity)

        mEntity = refEntity
        ' Nothing is forwarded to the document editor so it drops its entity; the tab 0 controls
        ' keep their last content.
        If refEntity Is Nothing Then
            ' This makes it possible to get the DBEntity set to nothing
            ctlEditDocument.SetEntity(Nothing, "", True)
        Else
            ' Only the visible tab is filled now; the other tab is filled when it is switched to.
            SetTabProperties(tabMain.SelectedIndex)
        End If
    End Sub
    Private Sub SetTabProperties(ByVal Newtab As Integer)

        mInit = True
        Select Case Newtab
            Case 0
                'DESC: Tab0 is selected
                Call x_SetPictureData()

                If ((mEntity.DataBase.PropertyTypes.Item("PROP_COMMENT") IsNot Nothing)) Then
                End If
                If mEntity.DataBase.PropertyTypes.Item("PROP_FLOOR") IsNot Nothing Then
                    Label1.Visible = True
                    lblFloorname.Visible = True
                    txtFloor.Visible = True
                    ' Concatenating with "" turns a DBNull floor into a blank box; the LostFocus
                    ' call then normalises the number before the label is refreshed.
                    txtFloor.Text = mEntity.Properties.Item("PROP_FLOOR").Value & ""
                    txtFloor_LostFocus(txtFloor, Nothing)
                    UpdateFloorName()
                Else
                    ' Floor controls are hidden when the database defines no floor property type.
                    Label1.Visible = False
                    lblFloorname.Visible = False
                    txtFloor.Visible = False
                End If
            Case 1
                ' Tab 1 passes the entity, the key "RL_CHAPTER" and True to the document editor.
                Call ctlEditDocument.SetEntity(mEntity, "RL_CHAPTER", True)
        End Select
        mInit = False

    End Sub
    Private Sub x_SetPictureData()
        Dim fBool As Boolean = True
        Dim pxPicture As Object

        ' Resume Next lets a missing property show up in Err.Number rather than as an exception;
        ' an unreadable thumbnail disables all three picture buttons.
        On Error Resume Next
        pxPicture = mEntity.Properties.Item("PROP_PNGTHUMB").Value
        If Not (Err.Number = 0) Then
            btnAutoCad.Enabled = False
            btnDelPic.Enabled = False
            btnDWG.Enabled = False
        Else
            If IsDBNull(pxPicture) Then
                ctlPicture1.DeletePicture()
            Else
                ctlPicture1.PicturePNGthumb = pxPicture
                ctlPicture1.Invalidate()
            End If
            ' Err is cleared before each probe so each check sees only its own failure.
            Err.Clear()
            btnAutoCad.Enabled = (Not mEntity.Properties.Item("PROP_AUTOCADFILE").IsEmpty) And ControlEnabled
            If Not (Err.Number = 0) Then
                btnAutoCad.Enabled = False
            End If

            Err.Clear()
            ' Delete needs a thumbnail; if this read fails, browsing is disabled as well,
            ' otherwise browsing follows ControlEnabled.
            btnDelPic.Enabled = Not IsDBNull(mEntity.Properties.Item("PROP_PNGTHUMB").Value) And ControlEnabled
            If Not (Err.Number = 0) Then
                btnDelPic.Enabled = False
                btnDWG.Enabled = False
            Else
                btnDWG.Enabled = fBool And ControlEnabled
            End If
        End If

    End Sub

    Private Sub UserControl_Terminate()

        mEntity = Nothing

    End Sub

    ''' <summary>
    ''' Event data carrying a node and an integer action code, exposed to COM under the given
    ''' ProgId.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> _
    Public NotInheritable Class ItemActionEventArgs
        Inherits System.EventArgs

        Public refItem As NodeLib.INode
        Public dwAction As Integer

        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Integer)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub
    End Class
End Class
