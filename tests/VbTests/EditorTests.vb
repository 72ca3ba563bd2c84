Imports System.Windows.Forms
Imports Velvotro
Imports Xunit

''' <summary>
''' Entity editors as the client opens them: frmShowEntity.SetItem hosts the entity's editor in
''' ctlEdit and its toolbar's Luk closes it; and a modal dialog that ends by hiding itself gives its owner back.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class EditorTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub BuildingPartOpensInItsEditor()
        Dim form = ClientTests.OpenInItsWindow(f.NewProject(0, "Editorprojekt").CreateRootEntity("ET_BUILDINGPART"))
        Try
            Assert.Single(form.Controls.Find("ctlEditBuildingPart", True))
            Assert.Equal("[Bygningsdel] - Bygningsdel (ny)", form.Text)
        Finally
            ' As the client closes it: the editor is taken off the form, then the form closes.
            CallByName(form, "FormHide", CallType.Method)
        End Try
    End Sub

    ''' <summary>The entity's window closed by its toolbar's Luk, as the user presses it.</summary>
    <Fact>
    Public Sub ToolbarCloseClosesTheEntityWindow()
        Dim part As IEntity = f.NewProject(0, "Lukprojekt").CreateRootEntity("ET_BUILDINGPART")
        Dim form = ClientTests.OpenInItsWindow(part)
        Try
            ' Saved first, as with Gem, so closing asks nothing.
            part.Save()
            Dim toolbar As Object = form.Controls.Find("tlbMain", False)(0)
            Dim strip As ToolStrip = toolbar.Controls.Find("tlbMain", False)(0)
            toolbar.GetType().GetMethod("tlbMain_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(toolbar, New Object() {strip, New ToolStripItemClickedEventArgs(strip.Items("CLOSE"))})
            Assert.False(form.Visible)
        Finally
            If Not form.IsDisposed Then CallByName(form, "FormHide", CallType.Method)
        End Try
    End Sub

    ''' <summary>A detail's child list: its duplicate button (CLONELINK) adds a copy of the selected part to the detail.</summary>
    <Fact>
    Public Sub DetailChildListDuplicatesTheSelectedPart()
        Dim p As Project = f.NewProject(0, "Kopiprojekt")
        Dim part As IEntity = p.CreateRootEntity("ET_BUILDINGPART")
        part.EntityName = "Kopidel"
        Assert.True(part.Save())
        Dim detail As IEntity = p.CreateRootEntity("ET_DETAIL")
        detail.AddChild(part)
        Dim list = CType(Activator.CreateInstance(Client.GetType("ObvaFen.ctlChildEntities"), True), UserControl)
        ' The copy opens in its window, which the main window owns.
        Using New ClientMain
            Dim host As New Form
            host.Controls.Add(list)
            host.Show()
            CallByName(list, "SetEntity", CallType.Method, detail, "RL_CHILDPART")
            CType(list.Controls.Find("lvList", True)(0), ListView).Items(0).Selected = True
            Dim strip As ToolStrip = list.Controls.Find("tlbChapters", True)(0)
            list.GetType().GetMethod("tlbChapters_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, New Object() {strip, New ToolStripItemClickedEventArgs(strip.Items("CLONELINK"))})
            Assert.Equal(2, detail.Children("RL_CHILDPART").Count)
        End Using
    End Sub

    <Fact>
    Public Sub DialogEndedByHidingGivesItsOwnerBack()
        Dim owner As New Form
        Dim mainWindow As New Form
        Dim dialog = CType(Activator.CreateInstance(Client.GetType("ObvaFen.frmUserInfo"), True), Form)
        ' Presses the dialog's Gem once it is up (it hides the dialog, so the caller can read it).
        Dim pressSave As New Timer With {.Interval = 100}
        AddHandler pressSave.Tick, Sub()
                                         If dialog.Visible Then
                                             pressSave.Stop()
                                             CType(dialog.Controls.Find("btnSave", True)(0), Button).PerformClick()
                                         End If
                                     End Sub
        Try
            mainWindow.Show()
            owner.Show()
            pressSave.Start()
            dialog.ShowDialog(owner)
            Assert.True(owner.Enabled)
            Assert.True(mainWindow.Enabled)
        Finally
            pressSave.Dispose()
            dialog.Dispose()
            owner.Dispose()
            mainWindow.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The editor of an addition shows one and then another whose unit text is longer than its
    ''' box takes: showing it leaves the text as stored.
    ''' </summary>
    <Fact>
    Public Sub TenderEntityShownAfterAnotherKeepsItsUnitText()
        Dim p As Project = f.NewProject(0, "Tilbudsprojekt")
        Dim first As IEntity = p.CreateRootEntity("ET_TILLAEGFRADRAG")
        Dim second As IEntity = p.CreateRootEntity("ET_TILLAEGFRADRAG")
        second.Properties.Item("PROP_ENHED").Value = "løbende meter stillads"
        Dim editor As Object = Activator.CreateInstance(Client.GetType("ObvaFen.ctlEditTilbudsentitet"), True)
        Try
            editor.SetEntity(first)
            editor.SetEntity(second)
            Assert.Equal("løbende meter stillads", second.Properties.Item("PROP_ENHED").Value)
        Finally
            CType(editor, Control).Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A product bank, which has no general tab, opens in its editor on its comments tab with its
    ''' comment shown.
    ''' </summary>
    <Fact>
    Public Sub ProductBankOpensOnItsCommentsTab()
        Dim bank As IEntity = f.NewProject(1, "Kommentarbank")
        bank.Properties.Item("PROP_COMMENT").Value = "Bankens kommentar"
        Assert.True(bank.Save())
        Dim form = ClientTests.OpenInItsWindow(bank)
        Try
            Dim editor As Control = form.Controls.Find("ctlEditProject", True)(0)
            Assert.Equal("Projekt kommentarer", CType(editor.Controls.Find("tabMain", False)(0), TabControl).SelectedTab.Text)
            Assert.Equal("Bankens kommentar", editor.Controls.Find("txtComments", True)(0).Text)
        Finally
            CallByName(form, "FormHide", CallType.Method)
        End Try
    End Sub

    ''' <summary>A comment typed on a product bank's comments tab is stored by Gem.</summary>
    <Fact>
    Public Sub ProductBankCommentTypedIsStored()
        Dim bank As IEntity = f.NewProject(1, "Kommentarbank 2")
        Dim form = ClientTests.OpenInItsWindow(bank)
        Try
            Dim editor As Control = form.Controls.Find("ctlEditProject", True)(0)
            editor.Controls.Find("txtComments", True)(0).Controls.Find("txtCtrl", False)(0).Text = "Bankens nye kommentar"
            Assert.True(bank.Save())
        Finally
            CallByName(form, "FormHide", CallType.Method)
        End Try
        f.Reconnect()
        Assert.Equal("Bankens nye kommentar", CType(f.FindProject("Kommentarbank 2"), IEntity).Properties.Item("PROP_COMMENT").Value)
    End Sub

    ''' <summary>A project editor given no entity after a product bank hides its tabs, so nothing is typed for no entity.</summary>
    <Fact>
    Public Sub ProjectEditorWithNoEntityHidesItsTabs()
        Dim host As New Form
        Dim editor As Object = Activator.CreateInstance(Client.GetType("ObvaFen.ctlEditProject"), True)
        Try
            host.Controls.Add(editor)
            host.Show()
            editor.SetEntity(f.NewProject(1, "Tom bank"))
            editor.SetEntity(Nothing)
            Assert.False(CType(editor, Control).Controls.Find("tabMain", False)(0).Visible)
        Finally
            host.Dispose()
        End Try
    End Sub

    ''' <summary>A project after a product bank in the same editor has its external references page back.</summary>
    <Fact>
    Public Sub ProjectAfterAProductBankShowsItsExternalReferences()
        ' The page's folder tree shows the whole desktop: here the client's own, where only this database is connected.
        Using New ClientMain
            Dim db As Velvotro.Database = Velvotro.Desktop.DefaultInstance.MyComputer.Databases.Cast(Of Velvotro.Database)().First(Function(d) d.DatabaseGUID = f.Database.DatabaseGUID)
            db.Connect(VelvotroDatabase.Admin, VelvotroDatabase.Password)
            Dim host As New Form
            Dim editor As Object = Activator.CreateInstance(Client.GetType("ObvaFen.ctlEditProject"), True)
            host.Controls.Add(editor)
            host.Show()
            editor.SetEntity(db.CreateProject(1))
            editor.SetEntity(db.CreateProject(0))
            Dim tabs = CType(CType(editor, Control).Controls.Find("tabMain", False)(0), TabControl)
            Dim references As Control = CType(editor, Control).Controls.Find("ctlEditExternalReferences", True)(0)
            Assert.True(tabs.TabPages.Contains(CType(references.Parent, TabPage)))
        End Using
    End Sub

    ''' <summary>
    ''' A unit price typed the Danish way, with a decimal comma, is read as kroner and øre when the
    ''' field is left: 12,75 becomes 13, not 1275.
    ''' </summary>
    <Fact>
    Public Sub PriceTypedWithADecimalCommaKeepsItsSize()
        Dim host As New Form
        Dim panel = CType(Activator.CreateInstance(Client.GetType("ObvaFen.ctlEditPrice"), True), UserControl)
        Try
            host.Controls.Add(panel)
            host.Show()
            host.Activate()
            Dim unitPrice As Control = panel.Controls.Find("ctlUnitPrice", False)(0).Controls.Find("txtCtrl", False)(0)
            Assert.True(unitPrice.Focus())
            unitPrice.Text = "12,75"
            Assert.True(panel.Controls.Find("ctlQuantity", False)(0).Controls.Find("txtCtrl", False)(0).Focus())
            Application.DoEvents()
            Assert.Equal("13", CallByName(panel, "UnitPrice", CallType.Get))
        Finally
            host.Dispose()
        End Try
    End Sub
End Class
