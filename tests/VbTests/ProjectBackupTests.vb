Imports System.Windows.Forms
Imports Velvotro
Imports Xunit

''' <summary>Project backup (the project popup's Backup...): ProjectClass.ExportTo into another project.</summary>
<Collection("VelvotroDatabase")>
Public Class ProjectBackupTests
    ''' <summary>
    ''' The shared database fixture, which xUnit hands to each test of the "VelvotroDatabase"
    ''' collection; the tests create their own projects on it and never touch each other's.
    ''' </summary>
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub BackupKeepsThePartsLinkToItsWork()
        Dim source As Project = f.NewProject(0, "pb original")
        Dim work As IEntity = source.CreateRootEntity("ET_WORK")
        work.EntityName = "pb Tag"
        ' Gives the work an enterprise type taken from the REG_ENTERPRISETYPES registry node, so
        ' the work belongs to an enterprise as a work in the tender list does.
        work.Properties.Item("PROP_ENTERPRISE").Value = f.Database.RegistryNodes("REG_ENTERPRISETYPES").ChildNodes.Item(1)
        Assert.True(work.Save())
        Dim part As IEntity = source.CreateRootEntity("ET_BUILDINGPART")
        part.EntityName = "pb Tagflade"
        ' The part's first work description points at the work through PROP_WORKTYPE; the
        ' assertions below check that the copy's part points at the copy's work after the export.
        part("RL_WORKDESCR").Item(1).ChildEntity.Properties.Item("PROP_WORKTYPE").Value = work
        Assert.True(part.Save())

        Dim backup As Project = f.NewProject(0, "pb backup")
        source.ExportTo(backup)

        ' The tender list groups a work's parts by this link: the copy's work lists the copy's part.
        Dim copiedWork As IEntity = VelvotroDatabase.Find(backup, "pb Tag").Item(1)
        ' Looks up the parts attached to the copied work; finding the copied part there shows the
        ' link was carried into the backup.
        Dim attached As Entities = modVelvotroMACROS.MACRO_FINDATTACHED_BUILDINGPARTS(copiedWork)
        Assert.Equal(1, attached.Count)
        Assert.Equal("pb Tagflade", attached.Item(1).EntityName)
    End Sub

    ''' <summary>
    ''' Counts the "Søger" messages seen by CancelAtSearch; xUnit builds a new instance for each
    ''' test, so it starts at zero in every test.
    ''' </summary>
    Private mSearches As Integer

    ''' <summary>The progress handler cancels once, as the dialog's Cancel does, at the first "Søger" (the works).</summary>
    Private Sub CancelAtSearch(ByVal messageType As Velvotro.Enums.enmMessageType, ByVal message As String, ByVal percent As Short, ByRef canceled As Boolean)
        ' Only the text "Søger" is counted; every other message leaves canceled as it came, so the
        ' export runs on past them.
        If message = "Søger" Then
            mSearches += 1
            ' Only the first search is cancelled; the ByRef flag is how the handler's answer
            ' reaches the code that raised ProcessMessage.
            If mSearches = 1 Then canceled = True
        End If
    End Sub

    <Fact>
    Public Sub CancelWhileSearchingStopsTheBackup()
        Dim source As Project = f.NewProject(0, "pb cancel")
        Dim part As IEntity = source.CreateRootEntity("ET_BUILDINGPART")
        part.EntityName = "pb Tagrende"
        Assert.True(part.Save())
        Dim backup As Project = f.NewProject(0, "pb cancel backup")
        ' The handler is attached only around ExportTo and removed right after, so the event no
        ' longer holds this test instance.
        AddHandler source.ProcessMessage, AddressOf CancelAtSearch
        source.ExportTo(backup)
        RemoveHandler source.ProcessMessage, AddressOf CancelAtSearch

        ' No match in the backup means cancelling at the search stage stopped the export before
        ' the part was copied.
        Assert.Equal(0, VelvotroDatabase.Find(backup, "pb Tagrende").Count)
    End Sub

    ''' <summary>Luk, which reads Annuller while the backup runs, stops it: the parts are not copied.</summary>
    <Fact>
    Public Sub CancelDuringTheBackupStopsTheCopy()
        Dim source As Project = f.NewProject(0, "pb afbrudt")
        Dim part As IEntity = source.CreateRootEntity("ET_BUILDINGPART")
        part.EntityName = "pb afbrudt del"
        Assert.True(part.Save())
        Dim backup As Project = f.NewProject(0, "pb afbrudt kopi")
        ' The form is created by reflection from the client assembly, with True allowing a
        ' non-public constructor.
        Dim frm As Form = CType(Activator.CreateInstance(GetType(ObvaFen.LicenseReservedPersister).Assembly.GetType("ObvaFen.frmProjectBackup"), True), Form)
        CallByName(frm, "SetProject", CallType.Method, source, Desktop.DefaultInstance.WriteAccessProjects(source))
        frm.Show()
        CallByName(frm.Controls.Find("cmbDestProjects", True)(0), "SelectedNode", CallType.Let, backup)
        ' Luk is pressed at the export's first message; the cancel message that follows is closed.
        Dim pressed As Boolean = False
        ' ProcessMessage fires for each progress message; the flag makes the handler press Luk
        ' only at the first one.
        AddHandler source.ProcessMessage, Sub()
                                              If Not pressed Then
                                                  pressed = True
                                                  CType(frm.Controls.Find("btnClose", True)(0), Button).PerformClick()
                                              End If
                                          End Sub
        ' A Windows Forms timer ticks on the UI thread, and a modal message box keeps dispatching
        ' messages there, so the timer can close the box that btnStart's synchronous click would
        ' otherwise wait on forever.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name.Contains("MessageBox")).ToList()
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            CType(frm.Controls.Find("btnStart", True)(0), Button).PerformClick()
        Finally
            closer.Dispose()
            frm.Dispose()
        End Try
        ' Shows that the export raised at least one message, so the cancel path was really taken.
        Assert.True(pressed)
        Assert.Equal(0, VelvotroDatabase.Find(backup, "pb afbrudt del").Count)
    End Sub
End Class
