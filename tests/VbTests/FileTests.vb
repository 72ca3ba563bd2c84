Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Velvotro

''' <summary>Files added to a project from the client: dropped on the main list, as a user drops them.</summary>
<Collection("VelvotroDatabase")>
Public Class FileTests
    ''' <summary>
    ''' Covers public and non-public, instance and static members, because the client's handlers,
    ''' controls and helpers used by these tests are reached through reflection.
    ''' </summary>
    Private Const All As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    ''' <summary>
    ''' The client assembly, found through one of its types, so that modPicOp can be looked up in it
    ''' by name.
    ''' </summary>
    Private Shared ReadOnly Client As Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>
    ''' Reads a property by name on the object's runtime type, public or not; GetProperty gives
    ''' Nothing for an unknown name, so a renamed member fails here with a NullReferenceException.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetProperty(name, All).GetValue(o)
    End Function

    <Fact>
    Public Sub FileDroppedOnTheMainListIsAddedToTheProject()
        Dim p As Project = f.NewProject(0, "files")
        ' A unique file name, so that looking up the file's name in the project finds only the
        ' entity this drop creates.
        Dim file As String = Path.Combine(Path.GetTempPath(), "drop_" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".txt")
        IO.File.WriteAllText(file, "tegning")
        Dim app As New ClientMain
        Dim main As Form = app.Form
        Try
            ' The project is the current item, as selecting it in the tree makes it.
            CType(Member(Member(main, "tlbMain"), "GUIObject"), GUI).CurrentItem = p
            ' The list sits two controls below the main view; its DragDrop handler is called
            ' directly, with the list's inner lvList as sender.
            Dim list As Object = Member(Member(Member(main, "ctlMainView"), "ctlResult"), "lstResult")
            Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {file}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
            list.GetType().GetMethod("lvList_DragDrop", All).Invoke(list, New Object() {Member(list, "lvList"), drop})
        Finally
            ' Disposal and deletion run even if the drop throws; the check below reads the project
            ' through the database, not through the closed window.
            app.Dispose()
            IO.File.Delete(file)
        End Try
        Dim found As Entities = VelvotroDatabase.Find(p, Path.GetFileName(file))
        Assert.Equal(1, found.Count)
        ' The content property holds the file's raw bytes; ASCII decoding gives back the text
        ' because the written text is plain ASCII.
        Assert.Equal("tegning", Text.Encoding.ASCII.GetString(CType(found.Item(1).Properties.Item("PROP_FILECONTENT").Value, Byte())))
    End Sub

    ''' <summary>
    ''' A file dropped on a project in the lower projects tree (the split folder view), as a user
    ''' drags it over the project and lets go, is added to that project.
    ''' </summary>
    <Fact>
    Public Sub FileDroppedOnAProjectInTheLowerProjectsTreeIsAddedToTheProject()
        Dim p As Project = f.NewProject(0, "nedre")
        Dim file As String = Path.Combine(Path.GetTempPath(), "drop_" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".txt")
        IO.File.WriteAllText(file, "nedre tegning")
        Dim app As New ClientMain
        Dim main As Form = app.Form
        ' The folder trees shown on a form of their own, since the main form shown asks for a licence.
        Dim host As New Form With {.Size = New Drawing.Size(300, 600)}
        Try
            ' ctlFolders is moved off the main form onto the host, so its trees get a shown window
            ' and real node bounds without the main form being shown.
            Dim folders As Control = main.Controls.Find("ctlFolders", True)(0)
            folders.Dock = DockStyle.Fill
            host.Controls.Add(folders)
            host.Show()
            Dim lower As Control = folders.Controls.Find("ctlFoldersControlProjects", True)(0)
            ' The split view roots the lower tree at the database whose projects it lists.
            lower.GetType().GetProperty("RootItem").SetValue(lower, f.Database)
            Dim tree As TreeView = CType(lower.Controls.Find("ctlTree_Renamed", True)(0), TreeView)
            ' The lower panel is opened, as the split view opens it.
            CType(lower.Parent.Parent, SplitContainer).Panel2Collapsed = False
            ' Lets the shown host lay out and fill the lower tree before its nodes are searched
            ' and measured.
            Application.DoEvents()
            ' Nodes are keyed by the entity's INode key, and the search covers every level of the
            ' tree.
            Dim node As TreeNode = tree.Nodes.Find(CType(p, NodeLib.INode).Key, True)(0)
            ' Scrolled into view, as the user sees it before dragging onto it.
            node.EnsureVisible()
            ' A point two pixels inside the node's top-left corner, converted to screen
            ' coordinates because DragEventArgs carries screen X and Y.
            Dim over As Drawing.Point = tree.PointToScreen(New Drawing.Point(node.Bounds.X + 2, node.Bounds.Y + 2))
            Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
            ' Copy is allowed and the effect starts as None, so the Copy asserted below can only
            ' come from the handler.
            Dim drag As New DragEventArgs(data, 0, over.X, over.Y, DragDropEffects.Copy, DragDropEffects.None)
            lower.GetType().GetMethod("ctlTree_OLEDragOver", All).Invoke(lower, New Object() {tree, drag})
            ' Dragging over the project node must both accept the copy and select that node, which
            ' the drop then uses as its target.
            Assert.Equal(DragDropEffects.Copy, drag.Effect)
            Assert.Same(p, tree.SelectedNode.Tag)
            ' New args with the effect already Copy, as a drop carries it after an accepted
            ' drag-over.
            lower.GetType().GetMethod("ctlTree_OLEDragDrop", All).Invoke(lower, New Object() {tree, New DragEventArgs(data, 0, over.X, over.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
        Finally
            host.Dispose()
            app.Dispose()
            IO.File.Delete(file)
        End Try
        Dim found As Entities = VelvotroDatabase.Find(p, Path.GetFileName(file))
        Assert.Equal(1, found.Count)
        Assert.Equal("nedre tegning", Text.Encoding.ASCII.GetString(CType(found.Item(1).Properties.Item("PROP_FILECONTENT").Value, Byte())))
    End Sub

    <Fact>
    Public Sub FileToBinReadsTheFileWhole()
        Dim file As String = Path.GetTempFileName()
        ' Six bytes written and then compared whole with what FileToBin returns, so any shortened
        ' read fails the check.
        IO.File.WriteAllBytes(file, New Byte() {65, 67, 49, 48, 49, 52})
        Try
            Dim read = Client.GetType("ObvaFen.modPicOp").GetMethod("FileToBin", All).Invoke(Nothing, New Object() {file, False})
            Assert.Equal(New Byte() {65, 67, 49, 48, 49, 52}, CType(read, Byte()))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub BinToFileOverAnOlderLongerFileLeavesOnlyTheNewBytes()
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllBytes(file, New Byte() {65, 67, 49, 48, 49, 52})
        Try
            ' The file starts six bytes long and is overwritten with two; any tail left from the
            ' old content would make ReadAllBytes return more than two bytes.
            Dim written = Client.GetType("ObvaFen.modPicOp").GetMethod("BinToFile", All).Invoke(Nothing, New Object() {New Byte() {66, 67}, file})
            Assert.True(CBool(written))
            Assert.Equal(New Byte() {66, 67}, IO.File.ReadAllBytes(file))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub FileDataPickedForAPropertyIsTheFileWhole()
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllBytes(file, New Byte() {65, 67, 49})
        Try
            Assert.Equal(New Byte() {65, 67, 49}, CType(f.Desktop.GetFileData(file), Byte()))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub FileOfTwoGigabytesOrMoreIsSizedInGb()
        Dim file As String = Path.GetTempFileName()
        Try
            ' Its length is set and nothing written, so the file takes no room on the disk.
            Using s As New FileStream(file, FileMode.Open)
                ' 2,500,000,000 is above 2,147,483,647, the largest Integer, so FileSize must
                ' return it as a Long and the size string must reach the Gb unit.
                s.SetLength(2500000000L)
            End Using
            Dim info As New CFileInfo(f.Desktop)
            ' x_Initialize is non-public; it is invoked on the file before FileSize and
            ' FileSizeString are read.
            GetType(CFileInfo).GetMethod("x_Initialize", All).Invoke(info, New Object() {file})
            Assert.Equal(2500000000L, info.FileSize())
            Assert.EndsWith(" Gb", info.FileSizeString())
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub ChapterImportReadsItsOwnFileWhileAnotherFileIsOpen()
        Dim doc As Document = CType(f.NewProject(0, "chapters").CreateRootEntity("ET_DOCUMENT"), Document)
        Dim other As String = Path.GetTempFileName()
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllText(other, "anden" & vbCrLf)
        IO.File.WriteAllText(file, "1,RL_DOCCHAPTER,ET_STATICCHAPTER,Omfang" & vbCrLf)
        ' The other file holds the first free number, so the import gets the next one.
        Dim n As Integer = FreeFile()
        FileOpen(n, other, OpenMode.Input)
        Try
            doc.ImportChapters(file)
            ' The other file must still be open under number n and still at its first line, which
            ' fails if the import took or closed that number.
            Assert.Equal("anden", LineInput(n))
        Finally
            FileClose(n)
            IO.File.Delete(other)
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub ChapterExportReportsSuccess()
        Dim doc As Document = CType(f.NewProject(0, "eksport").CreateRootEntity("ET_DOCUMENT"), Document)
        Dim file As String = Path.Combine(Path.GetTempPath(), "kapitler_" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".dsp")
        Try
            ' A new document with no chapters added is exported to a file that does not yet exist,
            ' and the call must still return True.
            Assert.True(doc.ExportChapters(file))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub FileTypeNameLookupReportsSuccess()
        Dim info As New modFileFunctions.SHFILEINFO
        ' A bare file name with no folder is passed; only the return value is checked, not the
        ' fields of the structure.
        Assert.True(modFileFunctions.GetSHFileInfo("plan.txt", info))
    End Sub
End Class
