''' <summary>
''' A user control for editing the document-level properties of one entity on two tabs. Tab 0 holds
''' the picture, comment, revision, extra, date, sign-off and enterprise fields, and tab 1 hands the
''' entity to the inner ctlEditDocument. SetEntity stores the entity and calls SetTabProperties to
''' fill whichever tab is selected. While SetTabProperties fills the controls it keeps mInit True,
''' so the change handlers do not write those values back; after that, each edit is written straight
''' into mEntity.Properties under its property key. ItemAction events from the inner editor are
''' raised again with this control's own argument type.
''' </summary>
Friend Class ctlEditDocumentInfo
    Inherits System.Windows.Forms.UserControl

    ''' #自定义事件参数
    <System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> _
    Public NotInheritable Class ItemActionEventArgs
        Inherits EventArgs
        ''' <summary>
        ''' The node the action applies to, copied unchanged from the inner editor's event.
        ''' </summary>
        Public refItem As NodeLib.INode
        ''' <summary>
        ''' The action code, carried as a plain Int32 so handlers can compare it with the
        ''' enmVelvotroFunctions values.
        ''' </summary>
        Public dwAction As Int32
        ''' # 事件参数的构造函数
        Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Integer)
            Me.refItem = refItem
            Me.dwAction = dwAction
        End Sub

    End Class

    ''' <summary>
    ''' Set only by SetEntity; the change handlers and tab 0 filling read it without checking it
    ''' again.
    ''' </summary>
    Private mEntity As Velvotro.IEntity
    ''' <summary>
    ''' True while SetTabProperties writes into controls. Setting control text raises the
    ''' Change/TextChanged handlers, and without this guard they would write each displayed
    ''' ValueText back into the entity as its new value.
    ''' </summary>
    Private mInit As Boolean


    '自定义事件
    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    ''' <summary>
    ''' Starts True and is cleared only after InitializeComponent in New. Until then
    ''' SetTabProperties returns at once, so a SelectedIndexChanged raised during designer setup
    ''' does not try to fill tabs.
    ''' </summary>
    Private mIsInitializing As Boolean = True

    ''' <summary>
    ''' The order matters: the controls are built first, then the guard is lifted, then captions are
    ''' loaded through UserControl_Initialize.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        mIsInitializing = False
        UserControl_Initialize()
    End Sub

    ''' <summary>
    ''' Passes straight through to the inner editor. Tab 0 controls read it only when
    ''' SetTabProperties or x_SetPictureData runs, so changing it does not re-enable them until the
    ''' next refresh.
    ''' </summary>
    Public Property ControlEnabled() As Boolean
        ''' # 公共属性 可用否
        Get
            ControlEnabled = Me.ctlEditDocument.ControlEnabled
        End Get
        Set(ByVal Value As Boolean)
            Me.ctlEditDocument.ControlEnabled = Value
        End Set
    End Property

    Public ReadOnly Property MinHeight() As Integer
        ''' # 公共属性 最小高度
        Get
            MinHeight = 5955
        End Get
    End Property

    ''' <summary>
    ''' Copies the stored AutoCAD file value into the picture control before running it.
    ''' x_SetPictureData enables this button only when that property is not empty.
    ''' </summary>
    Private Sub btnAutoCad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAutoCad.Click
        ''' # 调用autocad查看
        ctlPicture1.PictureDWG = mEntity.Properties.Item("PROP_AUTOCADFILE").Value
        ctlPicture1.RunAcad()
    End Sub

    Private Sub btnDelPic_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDelPic.Click
        ''' # 删除图片(文件及属性设为空) 
        On Error Resume Next
        mEntity.Properties.Item("PROP_AUTOCADFILE").Value = System.DBNull.Value
        mEntity.Properties.Item("PROP_PNGLARGE").Value = System.DBNull.Value
        mEntity.Properties.Item("PROP_PNGSMALL").Value = System.DBNull.Value
        mEntity.Properties.Item("PROP_PNGTHUMB").Value = System.DBNull.Value

        ctlPicture1.DeletePicture()
    End Sub

    Private Sub btnDWG_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDWG.Click
        ''' # import document node graphic
        Dim szFilename As String

        Try
            ' When the file dialog returns True, the chosen path in szFilename is browsed.
            ' Otherwise nothing changes.
            If cmdlg_OpenFile(Me.Handle.ToInt32, CurDir(), PIC_FILE_FORMATS, szFilename) Then
                ctlPicture1.Browse(szFilename)
                'drop preview
                frmPreview.Close()

                ' The AutoCAD property is set only for a dwg file, so importing another format
                ' keeps any earlier AutoCAD value. The three PNG properties are always overwritten
                ' from the picture control.
                If LCase(ctlPicture1.FileExtension2) = "dwg" Then mEntity.Properties.Item("PROP_AUTOCADFILE").Value = ctlPicture1.PictureDWG
                mEntity.Properties.Item("PROP_PNGLARGE").Value = ctlPicture1.PicturePNGhRes
                mEntity.Properties.Item("PROP_PNGSMALL").Value = ctlPicture1.PicturePNGlRes
                mEntity.Properties.Item("PROP_PNGTHUMB").Value = ctlPicture1.PicturePNGthumb

                ' Refills tab 0 under mInit so the buttons match the new picture data and nothing
                ' is written back.
                SetTabProperties(0)

            End If
        Catch ex As Exception
            ' Any failure in the import is shown through SHOWALERT instead of being passed to the
            ' caller.
            SHOWALERT(ex)
        End Try

    End Sub

    Private Sub ctlEditDocument_ItemAction(ByVal Sender As System.Object, ByVal e As ctlEditDocument.ItemActionEventArgs) Handles ctlEditDocument.ItemAction
        Dim refItem As NodeLib.INode = e.refItem
        ' The Int32 action passes through the enum type and back into Int32 when the new arguments
        ' are built, so its value is unchanged.
        Dim dwAction As Velvotro.Enums.enmVelvotroFunctions = e.dwAction
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(refItem, dwAction))
    End Sub

    Private Sub txtRevisionNo_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtRevisionNo.Change
        ' Same pattern as the other field handlers: write the control value into the named
        ' property unless the control is being filled.
        If Not mInit Then mEntity.Properties.Item("PROP_REVISIONNO").Value = Me.txtRevisionNo.Text
    End Sub

    Private Sub dtProject_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dtProject.ValueChanged
        If Not mInit Then
            ' An unchecked date picker stores DBNull, so clearing the check clears the revision
            ' date instead of keeping the shown date.
            If Me.dtProject.Checked Then
                mEntity.Properties.Item("PROP_REVISIONDATE").Value = Me.dtProject.Value
            Else
                mEntity.Properties.Item("PROP_REVISIONDATE").Value = System.DBNull.Value
            End If
        End If
    End Sub

    Private Sub txtExtra1_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtExtra1.Change
        If Not mInit Then mEntity.Properties.Item("PROP_EXTRAA").Value = Me.txtExtra1.Text
    End Sub

    Private Sub txtExtra2_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtExtra2.Change
        If Not mInit Then mEntity.Properties.Item("PROP_EXTRAB").Value = Me.txtExtra2.Text
    End Sub

    Private Sub cmbEnterprise_ItemSelected(ByVal Sender As System.Object, ByVal e As ObvaFen.ctlCombo.ItemSelectedEventArgs) Handles cmbEnterprise.ItemSelected
        ' Stores the selected item object itself as the enterprise value.
        If Not mInit Then mEntity.Properties.Item("PROP_ENTERPRISE").Value = e.refItem
    End Sub

    Private Sub tabMain_Switch(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TabMain.SelectedIndexChanged
        ''' # 标签页变化
        SetTabProperties(Me.TabMain.SelectedIndex)

    End Sub

    Private Sub txtComment_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles txtComment.Change
        If Not mInit Then mEntity.Properties.Item("PROP_COMMENT").Value = Me.txtComment.Text
    End Sub

    Private Sub SetLanguage()
        ''' # 设置页面语言
        Me.TabMain.Controls(0).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 182))
        Me.TabMain.Controls(1).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 170))
        Me.lblComments.Text = My.Resources.ResourceManager.GetString("str" & (251))
        Me.lblIllustration.Text = My.Resources.ResourceManager.GetString("str" & (252))
        Me.btnAutoCad.Text = My.Resources.ResourceManager.GetString("str" & (253)) & " >>"

        Me.btnDWG.Text = My.Resources.ResourceManager.GetString("str" & (254)) & "..."
        Me.btnDelPic.Text = My.Resources.ResourceManager.GetString("str" & (255))
    End Sub

    Private Sub UserControl_Initialize()
        ''' # 用户控件初始化
        Call SetLanguage()

    End Sub

    Public Sub OpenInNewPanel(ByVal link As Velvotro.Link)
        ''' # 外部接口 在新面板中以使用link表示的方式打开
        Call Me.ctlEditDocument.OpenInNewPanel(link)
    End Sub

    Public Sub SetEntity(ByVal refEntity As Velvotro.IEntity)
        ''' # 外部接口 设置输入参数
        mEntity = refEntity
        ' With no entity, tab 0 is disabled and the inner editor is cleared with an empty relation
        ' name. With an entity, only the current tab is filled and the other waits for a tab
        ' switch.
        Me.TabMain.Controls(0).Enabled = (refEntity IsNot Nothing)

        If refEntity Is Nothing Then
            ctlEditDocument.SetEntity(Nothing, "", True)
        Else
            SetTabProperties(Me.TabMain.SelectedIndex)
        End If

    End Sub

    Public Sub Redisplay()
        ''' # 外部接口 重新显示
        If Me.TabMain.SelectedIndex = 1 Then Call Me.ctlEditDocument.Redisplay()

    End Sub

    Public Sub DetachFromDeskTop()
        Me.ctlEditDocument.DetachFromDeskTop()
    End Sub

    Private Sub SetTabProperties(ByVal Newtab As Integer)
        ''' # 设置页面内容
        If mIsInitializing Then Return

        ' Set before any control is written, so every change event raised below is ignored by the
        ' write-back handlers.
        mInit = True

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Select Case Newtab
            Case 0
                ' Exit Select still reaches the cursor reset and the clearing of mInit at the end.
                If Me.mEntity Is Nothing Then Exit Select
                Call x_SetPictureData()
                '注释
                If Me.mEntity.DataBase.PropertyTypes.Item("PROP_COMMENT") IsNot Nothing Then
                    Me.txtComment.Text = Me.mEntity.Properties.Item("PROP_COMMENT").ValueText
                    Me.txtComment.Enabled = Me.ControlEnabled
                Else
                    Me.txtComment.Text = ""
                    Me.txtComment.Enabled = False
                End If

                If Me.mEntity.Properties.Item("PROP_REVISIONNO") IsNot Nothing Then
                    Me.txtRevisionNo.Text = Me.mEntity.Properties.Item("PROP_REVISIONNO").ValueText
                    Me.txtRevisionNo.Enabled = Me.ControlEnabled
                Else
                    Me.txtRevisionNo.Text = ""
                    Me.txtRevisionNo.Enabled = False
                End If

                If Me.mEntity.Properties.Item("PROP_EXTRAA") IsNot Nothing Then
                    Me.txtExtra1.Text = Me.mEntity.Properties.Item("PROP_EXTRAA").ValueText
                    Me.txtExtra1.Enabled = Me.ControlEnabled
                Else
                    Me.txtExtra1.Text = ""
                    Me.txtExtra1.Enabled = False
                End If

                '用户定义 --B
                If Me.mEntity.Properties.Item("PROP_EXTRAB") IsNot Nothing Then
                    Me.txtExtra2.Text = Me.mEntity.Properties.Item("PROP_EXTRAB").ValueText
                    Me.txtExtra2.Enabled = Me.ControlEnabled
                Else
                    Me.txtExtra2.Text = ""
                    Me.txtExtra2.Enabled = False
                End If

                ' A date is loaded only when the property exists and holds a value IsDate accepts.
                ' Otherwise the picker is just unchecked and keeps its previous Value.
                If Me.mEntity.Properties.Contains("PROP_REVISIONDATE") AndAlso IsDate(Me.mEntity.Properties.Item("PROP_REVISIONDATE").Value) Then
                    Me.dtProject.Value = CDate(Me.mEntity.Properties.Item("PROP_REVISIONDATE").Value)
                    Me.dtProject.Checked = True
                Else
                    Me.dtProject.Checked = False
                End If


                ' When the property is missing, the text is cleared but Enabled is left as it was;
                ' the same holds for the next two fields.
                If Me.mEntity.Properties.Contains("PROP_UDARBEJDET") Then
                    Me.tbUdarbejdet.Text = Me.mEntity.Properties.Item("PROP_UDARBEJDET").ValueText
                    Me.tbUdarbejdet.Enabled = Me.ControlEnabled
                Else
                    Me.tbUdarbejdet.Text = ""
                End If

                If Me.mEntity.Properties.Contains("PROP_GODKENDT") Then
                    Me.tbGodkendt.Text = Me.mEntity.Properties.Item("PROP_GODKENDT").ValueText
                    Me.tbGodkendt.Enabled = Me.ControlEnabled
                Else
                    Me.tbGodkendt.Text = ""
                End If

                If Me.mEntity.Properties.Contains("PROP_KONTROLERET") Then
                    Me.tbKontroleret.Text = Me.mEntity.Properties.Item("PROP_KONTROLERET").ValueText
                    Me.tbKontroleret.Enabled = Me.ControlEnabled
                Else
                    Me.tbKontroleret.Text = ""
                End If

                ' The blank first entry stands for no enterprise, so opening a work without one
                ' stores none, and the work stays out of the project's enterprises.
                Me.lblEnterprise.Visible = Me.mEntity.Properties.Contains("PROP_ENTERPRISE")
                Me.cmbEnterprise.Visible = Me.mEntity.Properties.Contains("PROP_ENTERPRISE")
                If Me.mEntity.Properties.Contains("PROP_ENTERPRISE") Then
                    ' Fills the combo from the sorted enterprise-types registry node and selects
                    ' the entity's current enterprise value.
                    Me.cmbEnterprise.SetRootItem(Me.mEntity.DataBase.RegistryNodes("REG_ENTERPRISETYPES").SortedNode, Me.mEntity.Properties.Item("PROP_ENTERPRISE").Value, True)
                    Me.cmbEnterprise.Enabled = Me.ControlEnabled
                End If

                If Me.ControlEnabled Then
                    Me.dtProject.Enabled = True
                Else
                    Me.dtProject.Enabled = False

                End If


            Case 1
                ' Tab 1 shows the entity through the inner editor under the "RL_DOCCHAPTER"
                ' relation.
                Call ctlEditDocument.SetEntity(Me.mEntity, "RL_DOCCHAPTER", True)
        End Select

        System.Windows.Forms.Cursor.Current = Cursors.Default

        mInit = False

    End Sub

    Private Sub x_SetPictureData()
        ''' # 设置图片数据
        Dim bIsIMG As Boolean = True 'always show picture

        ' All three buttons are disabled while the picture loads, then re-enabled below from the
        ' entity's data.
        Me.btnAutoCad.Enabled = False
        Me.btnDelPic.Enabled = False
        Me.btnDWG.Enabled = False

        Me.ctlPicture1.Loading(True)

        Dim p3 As Object = Me.mEntity.Properties().Item("PROP_PNGTHUMB").Value

        ' A DBNull thumbnail clears the display. Otherwise the stored thumbnail is assigned and
        ' the control is repainted.
        If IsDBNull(p3) Then
            Me.ctlPicture1.DeletePicture()
        Else

            Me.ctlPicture1.PicturePNGthumb = p3

            Me.ctlPicture1.Invalidate()

        End If

        ' Each button also needs ControlEnabled. AutoCAD view needs a non-empty AutoCAD property,
        ' delete needs a thumbnail, and import depends only on ControlEnabled because bIsIMG is
        ' always True.
        Me.btnAutoCad.Enabled = (Not Me.mEntity.Properties().Item("PROP_AUTOCADFILE").IsEmpty) And Me.ControlEnabled
        Me.btnDelPic.Enabled = (Not IsDBNull(Me.mEntity.Properties().Item("PROP_PNGTHUMB").Value)) And Me.ControlEnabled
        Me.btnDWG.Enabled = (bIsIMG) And Me.ControlEnabled

        Me.ctlPicture1.Loading(False)
    End Sub

    Private Sub tbUdarbejdet_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbUdarbejdet.TextChanged
        ' Same guarded write-back as the other fields. The tab 0 fill sets this text only when the
        ' property exists.
        If Not mInit Then Me.mEntity.Properties().Item("PROP_UDARBEJDET").Value = Me.tbUdarbejdet.Text
    End Sub

    Private Sub tbKontroleret_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbKontroleret.TextChanged
        If Not mInit Then Me.mEntity.Properties().Item("PROP_KONTROLERET").Value = Me.tbKontroleret.Text
    End Sub

    Private Sub tbGodkendt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbGodkendt.TextChanged
        If Not mInit Then Me.mEntity.Properties().Item("PROP_GODKENDT").Value = Me.tbGodkendt.Text
    End Sub

    Private Sub txtRevisionNo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRevisionNo.Load

    End Sub
End Class
