Imports System.Windows.Forms
Imports Xunit
Imports Velvotro

''' <summary>
''' Edits of a saved entity in its window reach the database: a chapter's text makes the building
''' part dirty, so its Gem stores it, each chapter keeps only its own text, a change of the entity
''' enables Gem in the window's toolbar, a work's enterprise picked in its window is stored, and a
''' chapter's auto-numbering mark is kept with it.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class ChapterSaveTests
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>The window's Gem in its toolbar.</summary>
    Private Shared Function GemButton(ByVal form As Form) As ToolStripItem
        Return CType(form.Controls.Find("tlbMain", False)(0).Controls.Find("tlbMain", False)(0), ToolStrip).Items("SAVE")
    End Function

    ''' <summary>Gem pressed, as the window's toolbar raises it.</summary>
    Private Shared Sub PressGem(ByVal form As Form)
        Dim toolbar As Object = form.Controls.Find("tlbMain", False)(0)
        toolbar.GetType().GetMethod("tlbMain_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(toolbar, New Object() {GemButton(form).Owner, New ToolStripItemClickedEventArgs(GemButton(form))})
    End Sub

    ''' <summary>The stored chapter text of an entity.</summary>
    Private Function StoredText(ByVal entityGuid As String) As String
        Return CStr(f.ReadForEntity("SELECT ValueTextBlob FROM EntityProperties WHERE EntityGUID=@guid AND PropertyTagCode='PROP_CHAPTERTEXT'", entityGuid))
    End Function

    ''' <summary>The chapter toolbar's button pressed, as the toolbar raises it.</summary>
    Private Shared Sub PressChapterButton(ByVal form As Form, ByVal name As String)
        Dim chapters = CType(form.Controls.Find("tlbChapters", True)(0), ToolStrip)
        GetType(ToolStrip).GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(chapters, New Object() {New ToolStripItemClickedEventArgs(chapters.Items(name))})
        Application.DoEvents()
    End Sub

    ''' <summary>A chapter picked in the window's chapter tree: the box of its pane.</summary>
    Private Shared Function AutoNumBox(ByVal form As Form, ByVal chapter As Link) As CheckBox
        CallByName(form.Controls.Find("ctlTree", True)(0), "SelectedItem", CallType.Let, chapter)
        Application.DoEvents()
        Return CType(form.Controls.Find("chkAutoNum", True)(0), CheckBox)
    End Function

    ''' <summary>
    ''' A building part named and saved in its window: text typed in a chapter of its work
    ''' description makes the part dirty, and its Gem stores the text.
    ''' </summary>
    <Fact>
    Public Sub cs_ChapterTextTypedInASavedPartIsStoredByGem()
        Dim part As IEntity = f.NewProject(0, "cs kapitler").CreateRootEntity("ET_BUILDINGPART")
        Dim chapter As Link = part.Children("RL_WORKDESCR").Item(1).ChildEntity.CreateChild("RL_CHAPTER")
        Dim app As New ClientMain
        Dim form = ClientTests.OpenInItsWindow(part)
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
        Assert.Contains("cs kapiteltekst", StoredText(chapter.ChildEntity.EntityGUID))
    End Sub

    ''' <summary>A saved entity renamed in its window's name box: Gem is enabled at once.</summary>
    <Fact>
    Public Sub cs_NameChangedInTheWindowEnablesGem()
        Dim room As IEntity = f.NewProject(0, "cs navn").CreateRootEntity("ET_ROOM")
        room.EntityName = "cs rum"
        Assert.True(room.Save())
        Dim form = ClientTests.OpenInItsWindow(room)
        Try
            Assert.False(GemButton(form).Enabled)
            form.Controls.Find("ctlEntityName", True)(0).Text = "cs rum omdøbt"
            Assert.True(GemButton(form).Enabled)
        Finally
            CallByName(form, "FormHide", CallType.Method)
        End Try
    End Sub

    ''' <summary>
    ''' Text typed in chapter 1, then a new chapter made with the toolbar while the pane keeps the
    ''' focus and text typed in it: Gem stores each chapter with only its own text.
    ''' </summary>
    <Fact>
    Public Sub cs_NewChapterPaneHoldsOnlyItsOwnText()
        Dim part As IEntity = f.NewProject(0, "nc kapitler").CreateRootEntity("ET_BUILDINGPART")
        Dim workDescr As IEntity = part.Children("RL_WORKDESCR").Item(1).ChildEntity
        Dim first As Link = workDescr.CreateChild("RL_CHAPTER")
        Dim form = ClientTests.OpenInItsWindow(part)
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
            PressChapterButton(form, "NEWCHAPTER")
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

    ''' <summary>
    ''' A new work named in its window, its enterprise picked in the combo of its first tab, then
    ''' Gem as the window's toolbar raises it.
    ''' </summary>
    <Fact>
    Public Sub cs_EnterprisePickedInAWorksWindowListsTheWorkUnderIt()
        Dim enterprise As RegistryNode = CType(f.Database.RegistryNodes("REG_ENTERPRISETYPES").ChildNodes.Item(1), RegistryNode)
        Dim work As IEntity = f.NewProject(0, "we entrepriser").CreateRootEntity("ET_WORK")
        Dim app As New ClientMain
        Dim form = ClientTests.OpenInItsWindow(work)
        Try
            form.Controls.Find("ctlEntityName", True)(0).Text = "we arbejde"
            CType(form.Controls.Find("TabMain", True)(0), TabControl).SelectedIndex = 0
            Dim combo As Control = form.Controls.Find("cmbEnterprise", True)(0)
            Assert.True(combo.Visible)
            CallByName(combo, "SelectedItem", CallType.Let, enterprise)
            PressGem(form)
        Finally
            CallByName(form, "FormHide", CallType.Method)
            app.Dispose()
        End Try
        f.Reconnect()
        Dim listed As NodeLib.INode = f.FindProject("we entrepriser").EnterprisesAndWorksAndTenderlists().Item(1)
        Assert.Equal(enterprise.Key, listed.Key)
        Assert.Equal("we arbejde", CType(listed.SubNodes("").Item(1), IEntity).EntityName)
    End Sub

    ''' <summary>
    ''' Three chapters of a saved part, two ticked 'Autonummerer' in the window, numbered from the
    ''' chapter toolbar and saved: after a reconnect the reopened window shows the boxes as stored,
    ''' and numbering again gives the same names.
    ''' </summary>
    <Fact>
    Public Sub cs_AutoNumberMarkIsKeptWithTheChapter()
        Dim part As IEntity = f.NewProject(0, "an kapitler").CreateRootEntity("ET_BUILDINGPART")
        Dim workDescr As IEntity = part.Children("RL_WORKDESCR").Item(1).ChildEntity
        For Each name As String In {"a", "b", "c"}
            workDescr.CreateChild("RL_CHAPTER").ChildEntity.EntityName = name
        Next
        part.EntityName = "an del"
        Assert.True(part.Save())
        Dim app As New ClientMain
        For Each ticked As Boolean In {True, False}
            If Not ticked Then
                f.Reconnect()
                part = VelvotroDatabase.Find(f.FindProject("an kapitler"), "an del").Item(1)
            End If
            Dim chapters As Links = part.Children("RL_WORKDESCR").Item(1).ChildEntity.Children("RL_CHAPTER")
            Dim form = ClientTests.OpenInItsWindow(part)
            Try
                For i As Integer = 1 To 3
                    ' Set as CheckState: Mono's Checked setter does not raise CheckStateChanged, a click does.
                    If ticked Then AutoNumBox(form, chapters.Item(i)).CheckState = If(i < 3, CheckState.Checked, CheckState.Unchecked)
                    Assert.Equal(i < 3, AutoNumBox(form, chapters.Item(i)).Checked)
                Next
                PressChapterButton(form, "STARTAUTONUM")
                PressGem(form)
            Finally
                CallByName(form, "FormHide", CallType.Method)
            End Try
            Assert.Equal({"1. a", "2. b", "c"}, (From l As Link In chapters Select l.ChildEntity.EntityName).ToArray())
        Next
        app.Dispose()
        Assert.Equal("1", f.ReadForEntity("SELECT ValueLong FROM EntityProperties WHERE EntityGUID=@guid AND PropertyTagCode='PROP_AUTONUMBERED'", part.Children("RL_WORKDESCR").Item(1).ChildEntity.Children("RL_CHAPTER").Item(2).ChildEntity.EntityGUID) & "")
    End Sub
End Class
