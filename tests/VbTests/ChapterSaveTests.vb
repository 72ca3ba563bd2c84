Imports System.Windows.Forms
Imports Xunit
Imports Velvotro

''' <summary>
''' Edits of a saved entity in its window reach the database: a chapter's text makes the building
''' part dirty, so its Gem stores it, and a change of the entity enables Gem in the window's toolbar.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class ChapterSaveTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>The entity in its window, as ShowEntityForm shows it.</summary>
    Private Function OpenInItsWindow(ByVal entity As IEntity) As Form
        Dim form = CType(Activator.CreateInstance(Client.GetType("ObvaFen.frmShowEntity"), True), Form)
        CallByName(form, "SetItem", CallType.Method, entity)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>The window's Gem in its toolbar.</summary>
    Private Shared Function GemButton(ByVal form As Form) As ToolStripItem
        Return CType(form.Controls.Find("tlbMain", False)(0).Controls.Find("tlbMain", False)(0), ToolStrip).Items("SAVE")
    End Function

    ''' <summary>Gem pressed, as the window's toolbar raises it.</summary>
    Private Shared Sub PressGem(ByVal form As Form)
        Dim toolbar As Object = form.Controls.Find("tlbMain", False)(0)
        toolbar.GetType().GetMethod("tlbMain_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(toolbar, New Object() {GemButton(form).Owner, New ToolStripItemClickedEventArgs(GemButton(form))})
    End Sub

    ''' <summary>
    ''' A building part named and saved in its window: text typed in a chapter of its work
    ''' description makes the part dirty, and its Gem stores the text.
    ''' </summary>
    <Fact>
    Public Sub cs_ChapterTextTypedInASavedPartIsStoredByGem()
        Dim part As IEntity = f.NewProject(0, "cs kapitler").CreateRootEntity("ET_BUILDINGPART")
        Dim chapter As Link = part.Children("RL_WORKDESCR").Item(1).ChildEntity.CreateChild("RL_CHAPTER")
        Dim app As New ClientMain
        Dim form = OpenInItsWindow(part)
        Try
            form.Controls.Find("ctlEntityName", True)(0).Text = "cs bygningsdel"
            PressGem(form)
            Assert.False(part.IsDirty)
            Dim text As Control = ClientTests.AllControls(form).First(Function(c) c.Name = "Projektspecifik beskrivelse;" & chapter.Key AndAlso c.Visible)
            form.Activate()
            Assert.True(text.Focus())
            Application.DoEvents()
            text.Text = "cs kapiteltekst"
            Assert.True(part.IsDirty)
            PressGem(form)
        Finally
            CallByName(form, "FormHide", CallType.Method)
            app.Dispose()
        End Try
        Using conn As Data.Common.DbConnection = modVelvotroMACROS.MACRO_GETCONNECTION(, "127.0.0.1", f.Name, , "velvotro", "velvotro", "MYSQL")
            conn.Open()
            Dim read As Data.Common.DbCommand = conn.CreateCommand()
            read.CommandText = "SELECT ValueTextBlob FROM EntityProperties WHERE EntityGUID=@guid AND PropertyTagCode='PROP_CHAPTERTEXT'"
            Dim guid As Data.Common.DbParameter = read.CreateParameter()
            guid.ParameterName = "@guid"
            guid.Value = chapter.ChildEntity.EntityGUID
            read.Parameters.Add(guid)
            Assert.Contains("cs kapiteltekst", CStr(read.ExecuteScalar()))
        End Using
    End Sub

    ''' <summary>A saved entity renamed in its window's name box: Gem is enabled at once.</summary>
    <Fact>
    Public Sub cs_NameChangedInTheWindowEnablesGem()
        Dim room As IEntity = f.NewProject(0, "cs navn").CreateRootEntity("ET_ROOM")
        room.EntityName = "cs rum"
        Assert.True(room.Save())
        Dim form = OpenInItsWindow(room)
        Try
            Assert.False(GemButton(form).Enabled)
            form.Controls.Find("ctlEntityName", True)(0).Text = "cs rum omdøbt"
            Assert.True(GemButton(form).Enabled)
        Finally
            CallByName(form, "FormHide", CallType.Method)
        End Try
    End Sub
End Class
