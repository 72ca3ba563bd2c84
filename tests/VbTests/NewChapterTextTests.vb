Imports System.Windows.Forms
Imports Xunit
Imports Velvotro

''' <summary>
''' A new chapter made with the chapter toolbar while a chapter's text pane has the focus: the pane
''' shows the new chapter's own text, so each chapter keeps only the text typed in it.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class NewChapterTextTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>Gem pressed, as the window's toolbar raises it.</summary>
    Private Shared Sub PressGem(ByVal form As Form)
        Dim toolbar As Object = form.Controls.Find("tlbMain", False)(0)
        Dim gem As ToolStripItem = CType(toolbar.Controls.Find("tlbMain", False)(0), ToolStrip).Items("SAVE")
        toolbar.GetType().GetMethod("tlbMain_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(toolbar, New Object() {gem.Owner, New ToolStripItemClickedEventArgs(gem)})
    End Sub

    ''' <summary>The stored chapter text of an entity.</summary>
    Private Function StoredText(ByVal entityGuid As String) As String
        Using conn As Data.Common.DbConnection = modVelvotroMACROS.MACRO_GETCONNECTION(, "127.0.0.1", f.Name, , "velvotro", "velvotro", "MYSQL")
            conn.Open()
            Dim read As Data.Common.DbCommand = conn.CreateCommand()
            read.CommandText = "SELECT ValueTextBlob FROM EntityProperties WHERE EntityGUID=@guid AND PropertyTagCode='PROP_CHAPTERTEXT'"
            Dim guid As Data.Common.DbParameter = read.CreateParameter()
            guid.ParameterName = "@guid"
            guid.Value = entityGuid
            read.Parameters.Add(guid)
            Return CStr(read.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' Text typed in chapter 1, then a new chapter made with the toolbar while the pane keeps the
    ''' focus and text typed in it: Gem stores each chapter with only its own text.
    ''' </summary>
    <Fact>
    Public Sub nc_NewChapterPaneHoldsOnlyItsOwnText()
        Dim part As IEntity = f.NewProject(0, "nc kapitler").CreateRootEntity("ET_BUILDINGPART")
        Dim workDescr As IEntity = part.Children("RL_WORKDESCR").Item(1).ChildEntity
        Dim first As Link = workDescr.CreateChild("RL_CHAPTER")
        Dim form = CType(Activator.CreateInstance(Client.GetType("ObvaFen.frmShowEntity"), True), Form)
        CallByName(form, "SetItem", CallType.Method, part)
        form.Show()
        Application.DoEvents()
        ' The main window comes after the part's window, whose chapter tree hears the part's desktop.
        Dim app As New ClientMain
        Dim second As Link = Nothing
        Try
            form.Controls.Find("ctlEntityName", True)(0).Text = "nc bygningsdel"
            PressGem(form)
            Dim text = CType(ClientTests.AllControls(form).First(Function(c) c.Name = "Projektspecifik beskrivelse;" & first.Key AndAlso c.Visible), TextBoxBase)
            form.Activate()
            Assert.True(text.Focus())
            Application.DoEvents()
            text.SelectedText = "nc tekst et"
            Dim chapters = CType(form.Controls.Find("tlbChapters", True)(0), ToolStrip)
            GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(chapters, New Object() {New ToolStripItemClickedEventArgs(chapters.Items("NEWCHAPTER"))})
            Application.DoEvents()
            For Each l As Link In workDescr.Children("RL_CHAPTER")
                If l.Key <> first.Key Then second = l
            Next
            text = CType(ClientTests.AllControls(form).First(Function(c) c.Name = "Projektspecifik beskrivelse;" & second.Key AndAlso c.Visible), TextBoxBase)
            text.SelectedText = "nc tekst to"
            PressGem(form)
        Finally
            CallByName(form, "FormHide", CallType.Method)
            app.Dispose()
        End Try
        Assert.Contains("nc tekst et", StoredText(first.ChildEntity.EntityGUID))
        Assert.DoesNotContain("nc tekst to", StoredText(first.ChildEntity.EntityGUID))
        Assert.Contains("nc tekst to", StoredText(second.ChildEntity.EntityGUID))
        Assert.DoesNotContain("nc tekst et", StoredText(second.ChildEntity.EntityGUID))
    End Sub
End Class
