Imports System.Windows.Forms
Imports Xunit
Imports Velvotro

''' <summary>
''' A work's enterprise chosen in its window: the choice is stored by Gem, and the project's
''' enterprises list the work under it.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class WorkEnterpriseTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>
    ''' A new work named in its window, its enterprise picked in the combo of its first tab, then
    ''' Gem as the window's toolbar raises it.
    ''' </summary>
    <Fact>
    Public Sub we_EnterprisePickedInAWorksWindowListsTheWorkUnderIt()
        Dim enterprise As RegistryNode = CType(f.Database.RegistryNodes("REG_ENTERPRISETYPES").ChildNodes.Item(1), RegistryNode)
        Dim work As IEntity = f.NewProject(0, "we entrepriser").CreateRootEntity("ET_WORK")
        Dim app As New ClientMain
        Dim form = CType(Activator.CreateInstance(Client.GetType("ObvaFen.frmShowEntity"), True), Form)
        Try
            CallByName(form, "SetItem", CallType.Method, work)
            form.Show()
            Application.DoEvents()
            form.Controls.Find("ctlEntityName", True)(0).Text = "we arbejde"
            CType(form.Controls.Find("TabMain", True)(0), TabControl).SelectedIndex = 0
            Dim combo As Control = form.Controls.Find("cmbEnterprise", True)(0)
            Assert.True(combo.Visible)
            CallByName(combo, "SelectedItem", CallType.Let, enterprise)
            Dim toolbar As Object = form.Controls.Find("tlbMain", False)(0)
            Dim gem As ToolStripItem = CType(CType(toolbar, Control).Controls.Find("tlbMain", False)(0), ToolStrip).Items("SAVE")
            toolbar.GetType().GetMethod("tlbMain_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(toolbar, New Object() {gem.Owner, New ToolStripItemClickedEventArgs(gem)})
        Finally
            CallByName(form, "FormHide", CallType.Method)
            app.Dispose()
        End Try
        f.Reconnect()
        Dim listed As NodeLib.INode = f.FindProject("we entrepriser").EnterprisesAndWorksAndTenderlists().Item(1)
        Assert.Equal(enterprise.Key, listed.Key)
        Assert.Equal("we arbejde", CType(listed.SubNodes("").Item(1), IEntity).EntityName)
    End Sub
End Class
