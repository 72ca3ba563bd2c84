Imports System.Windows.Forms
Imports Xunit
Imports Velvotro

''' <summary>
''' Entities opened, copied, undone and listed as the client does it: its GlobalAction, which the
''' lists, menus and toolbars hand their function numbers to, and the answers the entity gives.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class EntityUiTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    Private Shared Sub GlobalAction(ByVal item As NodeLib.INode, ByVal action As Integer)
        ' A main form that another test made and disposed is no owner for the forms opened here.
        Dim mainForm = Client.GetType("ObvaFen.frmMain").GetField("mInstance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        If mainForm.GetValue(Nothing) IsNot Nothing AndAlso CType(mainForm.GetValue(Nothing), Form).IsDisposed Then mainForm.SetValue(Nothing, Nothing)
        Client.GetType("ObvaFen.modVelvotro").GetMethod("GlobalAction").Invoke(Nothing, New Object() {item, action})
    End Sub

    Private Function SavedRoom(ByVal p As Project, ByVal name As String) As IEntity
        Dim e As IEntity = p.CreateRootEntity("ET_ROOM")
        e.EntityName = name
        Assert.True(e.Save())
        Return e
    End Function

    ''' <summary>A double-click in a list sends the entity's default action: its form opens, editable.</summary>
    <Fact>
    Public Sub eu_DoubleClickInAListOpensTheEntityFormForEditing()
        Dim e As IEntity = SavedRoom(f.NewProject(0, "eu åbn"), "eu rum")
        GlobalAction(e, CType(e, NodeLib.INode).DefaultAction)
        Dim forms As IEnumerable = Client.GetType("ObvaFen.frmShowEntity").GetField("EntityForms").GetValue(Nothing)
        Dim shown As Object = forms.Cast(Of Object)().FirstOrDefault(Function(x) x.CurrentItem Is e)
        Assert.NotNull(shown)
        Try
            Dim editor As Object = CType(shown, Form).Controls.Cast(Of Control)().First(Function(c) c.GetType().Name = "ctlEdit")
            Assert.False(editor.ReadOnly_Renamed)
        Finally
            shown.FormHide()
        End Try
    End Sub

    ''' <summary>Kopier til (toolbar COPY) shows the projects to copy into and copies into the one chosen.</summary>
    <Fact>
    Public Sub eu_CopyToShowsTheTargetPickerAndCopiesIntoTheChosenProject()
        Dim e As IEntity = SavedRoom(f.NewProject(0, "eu kilde"), "eu kopieres")
        Dim target As Project = f.NewProject(0, "eu mål")
        Dim pressOk As New Timer With {.Interval = 100}
        AddHandler pressOk.Tick, Sub()
                                     Dim picker = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Name = "frmProjectVerify" AndAlso x.Visible)
                                     If picker IsNot Nothing Then
                                         pressOk.Stop()
                                         Dim list As Object = picker.Controls.Find("ctlList", True)(0)
                                         list.SelectedItem = target
                                         CType(picker.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                     End If
                                 End Sub
        Try
            pressOk.Start()
            GlobalAction(e, CInt(ObvaFen.enmDoActions.DoCopyTo))
        Finally
            pressOk.Dispose()
        End Try
        Assert.Equal(1, VelvotroDatabase.Find(target, "eu kopieres").Count)
    End Sub

    ''' <summary>What a new and a saved entity offer, in the values the editor and the toolbar test for.</summary>
    <Fact>
    Public Sub eu_QueryFunctionalityFollowsTheEntityState()
        Dim p As Project = f.NewProject(0, "eu tilstand")
        Dim e As NodeLib.INode = p.CreateRootEntity("ET_ROOM")
        Assert.Equal(NodeLib.Enums.enmButtonStatus.bsEnabled, e.QueryFunctionality(Velvotro.Enums.enmVelvotroFunctions.lfSave))
        Assert.Equal(NodeLib.Enums.enmButtonStatus.bsNoChange, e.QueryFunctionality(Velvotro.Enums.enmVelvotroFunctions.lfDelete))
        CType(e, IEntity).EntityName = "eu tilstand rum"
        Assert.True(CType(e, IEntity).Save())
        Assert.Equal(NodeLib.Enums.enmButtonStatus.bsEnabled, e.QueryFunctionality(Velvotro.Enums.enmVelvotroFunctions.lfDelete))
        Assert.Equal(NodeLib.Enums.enmButtonStatus.bsEnabled, e.QueryFunctionality(Velvotro.Enums.enmVelvotroFunctions.lfDuplicate))
        Assert.Equal(NodeLib.Enums.enmButtonStatus.bsNoChange, e.QueryFunctionality(Velvotro.Enums.enmVelvotroFunctions.lfUndelete))
        CType(e, IEntity).StatusType = f.Database.RegistryNodes("STATUS_DELETED")
        Assert.Equal(NodeLib.Enums.enmButtonStatus.bsEnabled, e.QueryFunctionality(Velvotro.Enums.enmVelvotroFunctions.lfUndelete))
    End Sub

    ''' <summary>Undo brings back the name, a property and the status as last saved.</summary>
    <Fact>
    Public Sub eu_UndoRestoresWhatWasLastSaved()
        Dim e As IEntity = SavedRoom(f.NewProject(0, "eu fortryd"), "eu før")
        e.Properties.Item("PROP_FLOOR").Value = "gemt"
        Assert.True(e.Save())
        e.EntityName = "eu efter"
        e.Properties.Item("PROP_FLOOR").Value = "ændret"
        e.StatusType = f.Database.RegistryNodes("STATUS_OK")
        e.Reset_Renamed()
        Assert.Equal("eu før", e.EntityName)
        Assert.Equal("gemt", e.Properties.Item("PROP_FLOOR").Value)
        Assert.Equal("STATUS_DRAFT", e.StatusType.Key)
        Assert.False(e.IsDirty)
    End Sub

    ''' <summary>The lists' Navn column: an entity's name, and a database's also when it is not connected.</summary>
    <Fact>
    Public Sub eu_DescriptionIsTheNameAlsoOfAnUnconnectedDatabase()
        Assert.Equal("eu navn", SavedRoom(f.NewProject(0, "eu navne"), "eu navn").EntityDescription)
        f.Database.Disconnect()
        Try
            Assert.Equal(f.Name, CType(f.Database, IEntity).EntityDescription)
        Finally
            f.Reconnect()
        End Try
    End Sub

    ''' <summary>Slet on a project asks for OOPS; the warning closed by its close box deletes nothing.</summary>
    <Fact>
    Public Sub eu_ProjectDeleteWarningClosedByItsCloseBoxDeletesNothing()
        Dim p As Project = f.NewProject(0, "eu slettes ikke")
        Dim closeWarning As New Timer With {.Interval = 100}
        AddHandler closeWarning.Tick, Sub()
                                          Dim warning = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Name = "frmSeriousCheck" AndAlso x.Visible)
                                          If warning IsNot Nothing Then
                                              closeWarning.Stop()
                                              warning.Close()
                                          End If
                                      End Sub
        Try
            closeWarning.Start()
            GlobalAction(p, CInt(Velvotro.Enums.enmVelvotroFunctions.LFID_DELETE_MULTI))
        Finally
            closeWarning.Dispose()
        End Try
        f.Reconnect()
        Assert.NotNull(f.FindProject("eu slettes ikke"))
    End Sub
End Class
