Imports System.Windows.Forms
Imports Velvotro
Imports Xunit

''' <summary>
''' An entity's window as the client opens and closes it (frmShowEntity.SetItem, FormHide), and
''' what its chapter editors leave behind or show.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class EntityWindowTests
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>A saved building part with one chapter of the given text.</summary>
    Private Function SavedPart(ByVal projectName As String, ByVal chapterText As String) As IEntity
        Dim part As IEntity = f.NewProject(0, projectName).CreateRootEntity("ET_BUILDINGPART")
        part.EntityName = projectName & " del"
        part.Children("RL_WORKDESCR").Item(1).ChildEntity.CreateChild("RL_CHAPTER").ChildEntity.Properties.Item("PROP_CHAPTERTEXT").Value = chapterText
        Assert.True(part.Save())
        Return part
    End Function

    ''' <summary>
    ''' Closed windows leave no chapter editor on the desktop, so disconnecting the database
    ''' afterwards runs to its end.
    ''' </summary>
    <Fact>
    Public Sub DisconnectRunsToItsEndAfterEntityWindowsWereClosed()
        For Each name As String In New String() {"ew luk 1", "ew luk 2"}
            CallByName(ClientTests.OpenInItsWindow(SavedPart(name, "Kapiteltekst")), "FormHide", CallType.Method)
        Next
        ' A document's and a work's chapters are edited in the document editor's second tab.
        For Each type As String In New String() {"ET_DOCUMENT", "ET_WORK"}
            Dim entity As IEntity = f.NewProject(0, "ew luk " & type).CreateRootEntity(type)
            entity.EntityName = "ew " & type
            entity.CreateChild("RL_DOCCHAPTER")
            Assert.True(entity.Save())
            CallByName(ClientTests.OpenInItsWindow(entity), "FormHide", CallType.Method)
        Next
        Try
            Assert.True(f.Database.Disconnect())
        Finally
            If Not f.Database.Connected Then f.Database.Connect(VelvotroDatabase.Admin, VelvotroDatabase.Password)
        End Try
    End Sub

    ''' <summary>
    ''' The first entity window of a run shows its chapter's stored text: the client is started
    ''' anew, as My.Application starts it, in an application domain of its own.
    ''' </summary>
    <Fact>
    Public Sub FirstWindowOfARunShowsTheStoredChapterText()
        SavedPart("ew første", "Gemt kapiteltekst")
        ' The new run reads the registered database from the registry's files, as a restart does.
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Velvotro\Databases\" & f.Database.DatabaseGUID).Flush()
        Dim run As AppDomain = AppDomain.CreateDomain("ew run", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            run.SetData("database", f.Database.DatabaseGUID)
            run.DoCallBack(AddressOf OpenTheFirstWindow)
            Assert.Equal("Gemt kapiteltekst", run.GetData("shown"))
        Finally
            AppDomain.Unload(run)
        End Try
    End Sub

    ''' <summary>In the new run: logs on, opens the part and keeps the text its chapter pane shows.</summary>
    Private Shared Sub OpenTheFirstWindow()
        Using New ClientMain
            Dim db As Database = Desktop.DefaultInstance.MyComputer.Databases(AppDomain.CurrentDomain.GetData("database"))
            db.Connect(VelvotroDatabase.Admin, VelvotroDatabase.Password)
            Dim p As Project = db.Projects.Cast(Of IEntity)().First(Function(e) e.EntityName = "ew første")
            Dim form = ClientTests.OpenInItsWindow(VelvotroDatabase.Find(p, "ew første del").Item(1))
            AppDomain.CurrentDomain.SetData("shown", ClientTests.AllControls(form).First(Function(c) c.GetType().Name = "TextControl" AndAlso c.Visible).Text)
            CallByName(form, "FormHide", CallType.Method)
            db.Disconnect()
        End Using
    End Sub
End Class
