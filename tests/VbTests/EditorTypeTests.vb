Imports System.Windows.Forms
Imports Velvotro
Imports Xunit

''' <summary>
''' The editor ctlEdit gives each kind of entity in its window (frmShowEntity.SetItem), used as the
''' user uses it: a name typed in the header, a picture taken in, then Gem (GlobalAction LFID_SAVE).
''' </summary>
<Collection("VelvotroDatabase")>
Public Class EditorTypeTests
    ''' <summary>
    ''' The client's assembly, found through one of its own types, so its non-public types can be
    ''' looked up by name.
    ''' </summary>
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>The name typed in the window's header, then Gem as the toolbar hands it on.</summary>
    Private Shared Sub NameAndSave(ByVal form As Form, ByVal item As IEntity, ByVal name As String)
        ' Find with True searches nested controls too, and the first match is taken as the
        ' header's name box.
        form.Controls.Find("ctlEntityName", True)(0).Text = name
        ' GlobalAction is shared, so it is invoked with Nothing as target; its Boolean result is
        ' asserted, so a failed save fails the calling test.
        Assert.True(CBool(Client.GetType("ObvaFen.modVelvotro").GetMethod("GlobalAction").Invoke(Nothing, New Object() {item, CInt(Velvotro.Enums.enmVelvotroFunctions.LFID_SAVE)})))
    End Sub

    ''' <summary>
    ''' The open dialog's file name typed and Open pressed, then the preview's OK; the dialog is
    ''' Mono's own form, reached through the fields of its FileDialog.
    ''' </summary>
    Private Shared Sub AnswerPictureDialogs(ByVal file As String, ByVal answer As Timer)
        Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' Called on each timer tick: every visible open form is checked until one of the two
        ' dialogs is found.
        For Each frm As Form In Application.OpenForms
            If Not frm.Visible Then Continue For
            If frm.Name = "frmPreview" Then
                ' The timer is stopped before OK is clicked, so no later tick answers anything
                ' after the preview closes.
                answer.Stop()
                CType(frm.Controls.Find("cmdOk", True)(0), Button).PerformClick()
                Exit For
            End If
            ' The open dialog's window is recognised by a private owner field that holds an
            ' OpenFileDialog.
            Dim owner = frm.GetType().GetField("owner", Hidden)
            If owner IsNot Nothing AndAlso TypeOf owner.GetValue(frm) Is OpenFileDialog Then
                Dim dlg As Object = owner.GetValue(frm)
                ' The file name box and the Open button are private fields of FileDialog, so they
                ' are read by reflection.
                CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dlg), ComboBox).Text = file
                CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dlg), Button).PerformClick()
                Exit For
            End If
        Next
    End Sub

    <Fact>
    Public Sub NewWorkOpensInItsEditorAndIsSavedWithItsName()
        Dim p As Project = f.NewProject(0, "et arbejder")
        Dim work As IEntity = p.CreateRootEntity("ET_WORK")
        Dim form = ClientTests.OpenInItsWindow(work)
        Try
            Assert.Single(form.Controls.Find("ctlEditDocumentInfo", True))
            NameAndSave(form, work, "et arbejde")
        Finally
            CallByName(form, "FormHide", CallType.Method)
        End Try
        Assert.Equal("ET_WORK", VelvotroDatabase.Find(p, "et arbejde").Item(1).EntityType.Key)
    End Sub

    <Fact>
    Public Sub DocumentsGeneralTabTakesInAPictureThatIsSaved()
        ' Eight hex characters of a new Guid give each run its own file.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "et_billede_" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".png")
        Using bmp As New Drawing.Bitmap(40, 30)
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim p As Project = f.NewProject(0, "et dokumenter")
        Dim doc As IEntity = p.CreateRootEntity("ET_DOCUMENT")
        Dim form = ClientTests.OpenInItsWindow(doc)
        Try
            Dim editor As Control = form.Controls.Find("ctlEditDocumentInfo", True)(0)
            ' Index 0 is the general tab, where the take-in button is looked for.
            CType(editor.Controls.Find("TabMain", True)(0), TabControl).SelectedIndex = 0
            Dim takeIn As Button = CType(editor.Controls.Find("btnDWG", True)(0), Button)
            Assert.True(takeIn.Enabled)
            ' PerformClick blocks while the modal dialogs are up, so only ticks running inside
            ' their message loop can answer them.
            Dim answer As New Timer With {.Interval = 100}
            AddHandler answer.Tick, Sub() AnswerPictureDialogs(file, answer)
            Try
                answer.Start()
                takeIn.PerformClick()
            Finally
                ' Disposing the timer also stops it when the click throws.
                answer.Dispose()
            End Try
            NameAndSave(form, doc, "et dokument")
        Finally
            CallByName(form, "FormHide", CallType.Method)
            ' The file is deleted only after the form is closed.
            IO.File.Delete(file)
        End Try
        ' Reconnecting makes the assertion read what was stored, not the entity still in memory.
        f.Reconnect()
        Dim found As IEntity = VelvotroDatabase.Find(f.FindProject("et dokumenter"), "et dokument").Item(1)
        ' A non-empty thumbnail shows that the picture taken in was saved with the document.
        Assert.NotEmpty(CType(found.Properties.Item("PROP_PNGTHUMB").Value, Byte()))
    End Sub
End Class
