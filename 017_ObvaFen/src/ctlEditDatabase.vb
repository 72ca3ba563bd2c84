' Provides an editor panel for a Velvotro database entity with two tabs: a general tab showing the
' version and a diagram picture, and a document tab. SetEntity is the entry point. It stores the
' entity, shows or hides the tabs based on connection and security level, and then calls
' SetTabProperties. SetTabProperties fills only the currently selected tab, so changing tabs
' triggers another call to it. Picture selection and deletion write the PROP_PNGORG and
' PROP_PNGORGTHUMB properties, which SetTabProperties reads back later.
Imports Velvotro
Imports System.Windows.Forms

Friend Class ctlEditDatabase
    Inherits System.Windows.Forms.UserControl


    Private mEntity As IEntity
    Private mTabPages As List(Of TabPage)

    ''' <summary>
    ''' Hides a tab by removing its page from tabMain and shows it by re-adding the page kept in
    ''' mTabPages. The Contains checks stop a page from being added twice or removed when it is
    ''' absent.
    ''' </summary>
    Private Sub TabVisible(ByVal index As Integer, ByVal visible As Boolean)
        If visible And Not tabMain.TabPages.Contains(mTabPages(index)) Then
            tabMain.TabPages.Add(mTabPages(index))
        End If
        If Not visible And tabMain.TabPages.Contains(mTabPages(index)) Then
            tabMain.TabPages.Remove(mTabPages(index))
        End If
    End Sub

    Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
    ''' <summary>
    ''' Clears both the full-resolution and thumbnail properties to DBNull, which SetTabProperties
    ''' then treats as having no picture.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDelete.Click
        mEntity.Properties.item("PROP_PNGORG").Value = DBNull.Value
        mEntity.Properties.item("PROP_PNGORGTHUMB").Value = DBNull.Value
        ctlPicture1.DeletePicture()
    End Sub

    Public ReadOnly Property MinHeight() As Integer
        Get
            MinHeight = 6300
        End Get
    End Property
    Public Property ControlEnabled() As Boolean
        Get
            ' The getter reads btnUpgrade.Visible as the stored state, because the setter assigns
            ' the same value to it.
            ControlEnabled = btnUpgrade.Visible
        End Get
        Set(ByVal Value As Boolean)
            btnDelete.Enabled = Value
            btnUpgrade.Visible = Value
            btnSelect.Enabled = Value
            ctlEditDocument.ControlEnabled = Value
        End Set
    End Property
    Private Sub btnSecurity_Click()
        frmDatabaseAdmin.SetDatabase(CType(mEntity, Velvotro.Database))
        frmDatabaseAdmin.ShowDialog()
    End Sub
    Private Sub btnSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelect.Click
        Dim strFile As String
        Try
            ' When the dialog returns False, such as on cancel, nothing is changed.
            If Not cmdlg_OpenFile(Me.Handle.ToInt32, CurDir(), PIC_FILE_FORMATS, strFile) Then
            Else
                ctlPicture1.Browse(strFile)
                frmPreview.Close()
                mEntity.Properties.item("PROP_PNGORG").Value = ctlPicture1.PicturePNGhRes
                mEntity.Properties.item("PROP_PNGORGTHUMB").Value = ctlPicture1.PicturePNGthumb
                ' Refreshes the selected tab so that it shows the thumbnail just stored.
                SetTabProperties()
            End If
        Catch ex As System.Exception
            SHOWALERT(ex)
        End Try
    End Sub
    Private Sub btnConnect_Click()
        RaiseEvent ItemAction(Me, New ItemActionEventArgs(mEntity, 8))
    End Sub
    ''' <summary>
    ''' Tab content is loaded only when a tab is selected, and the wait cursor covers that load.
    ''' </summary>
    Private Sub tabMain_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles tabMain.SelectedIndexChanged
        Cursor.Current = Cursors.WaitCursor
        SetTabProperties()
        Cursor.Current = Cursors.Default

    End Sub
    Private Sub SetLanguage()

        ' Resource keys are built as "str" plus a number. Only the tab titles pass through NOAMP.
        tabMain.TabPages(0).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 182))
        tabMain.TabPages(1).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 268))
        lblDBVersion.Text = My.Resources.ResourceManager.GetString("str" & 270)
        lblMaintanence.Text = My.Resources.ResourceManager.GetString("str" & 271)
        btnUpgrade.Text = My.Resources.ResourceManager.GetString("str" & 272)
        btnCodes.Text = My.Resources.ResourceManager.GetString("str" & 139) & "..."
        lblDiagram.Text = My.Resources.ResourceManager.GetString("str" & 274)
        btnSelect.Text = My.Resources.ResourceManager.GetString("str" & 254) & "..."
        btnDelete.Text = My.Resources.ResourceManager.GetString("str" & 255)

    End Sub
    Private Sub UserControl_Initialize()
        SetLanguage()
        tabMain.Visible = False


    End Sub


    Private Sub ctlEditDatabase_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        tabMain.Width = Me.Width
        tabMain.Height = Me.Height
    End Sub


    ''' <summary>
    ''' Passing Nothing clears the document editor. Any other entity is cast to Velvotro.Database.
    ''' </summary>
    Public Sub SetEntity(ByVal refEntity As IEntity)

        mEntity = refEntity
        If refEntity Is Nothing Then
            ctlEditDocument.SetEntity(Nothing, "", True)
        Else
            ' For a disconnected database, both views are hidden and the method returns before
            ' SetTabProperties runs, but mEntity is still replaced.
            If Not CType(mEntity, Velvotro.Database).Connected Then
                ctlEditDocument.Visible = False
                tabMain.Visible = False
                Exit Sub
            Else
                TabVisible(0, True)
                ' The second tab is shown only when UserSecurityLevel equals 2.
                TabVisible(1, CType(mEntity, Velvotro.Database).UserSecurityLevel = 2)
                tabMain.Visible = True
                ctlEditDocument.Visible = True
            End If

            With tabMain
                SetTabProperties()
            End With
        End If
    End Sub

    Private Sub SetTabProperties()
        If Not mEntity Is Nothing Then

            With tabMain
                Select Case tabMain.SelectedIndex
                    Case 0
                        Dim imgSource As Object
                        ' From this point, On Error Resume Next stays in effect for the rest of
                        ' the procedure, so failed property reads set Err instead of throwing.
                        On Error Resume Next
                        ' Joins the three version parts with dots. For example, 3, 1 and 7 become
                        ' "3.1.7". If any read fails, the fallback text is used instead.
                        txtVersion.Text = mEntity.Properties.item("PROP_VER_MAJOR").Value & "." & mEntity.Properties.item("PROP_VER_MINOR").Value & "." & mEntity.Properties.item("PROP_VER_REVISION").Value
                        If Err.Number Then
                            txtVersion.Text = "ukendt version"
                        End If
                        txtVersion.Enabled = False
                        imgSource = mEntity.Properties.item("PROP_PNGORGTHUMB").Value
                        ' A DBNull thumbnail clears the picture. Any other value is assigned to
                        ' the picture control and redrawn.
                        If IsDBNull(imgSource) Then
                            ctlPicture1.DeletePicture()
                        Else
                            ctlPicture1.PicturePNGthumb = imgSource
                            ctlPicture1.Invalidate()
                        End If
                    Case 1
                        ' The document tab passes the entity to ctlEditDocument with the
                        ' "RL_CHAPTER" argument.
                        ctlEditDocument.SetEntity(mEntity, "RL_CHAPTER", True)
                End Select
            End With
        End If
    End Sub

    ''' <summary>
    ''' Carries the item and an integer action code to ItemAction handlers. btnConnect_Click raises
    ''' it with code 8.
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
