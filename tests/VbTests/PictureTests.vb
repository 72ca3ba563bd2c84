Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>A drawing added through a picture button, as ctlPicture.Browse takes it in.</summary>
Public Class PictureTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly

    <Theory>
    <InlineData("AC1027 tegning")>
    <InlineData("AC1014 tegning")>
    Public Sub DrawingBrowsedIsKeptWithItsPictures(ByVal header As String)
        Dim file As String = Path.Combine(Path.GetTempPath(), "tegning_" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".dwg")
        IO.File.WriteAllBytes(file, Text.Encoding.ASCII.GetBytes(header))
        Dim picture As Object = Activator.CreateInstance(Client.GetType("ObvaFen.ctlPicture"))
        ' Presses OK in the import preview once it is up, as the user does.
        Dim pressOk As New Timer With {.Interval = 100}
        AddHandler pressOk.Tick, Sub()
                                     For Each frm As Form In Application.OpenForms
                                         If frm.Name = "frmPreview" AndAlso frm.Visible Then
                                             pressOk.Stop()
                                             CType(frm.Controls.Find("cmdOk", True)(0), Button).PerformClick()
                                             Exit For
                                         End If
                                     Next
                                 End Sub
        Try
            ' A drawing's picture is its own, not one an earlier drawing left in the temp folder.
            IO.File.Delete(Path.Combine(picture.TempDir, "lConstr50-model.png"))
            pressOk.Start()
            picture.Browse((file))
            Assert.Equal(IO.File.ReadAllBytes(file), CType(picture.PictureDWG, Byte()))
            Assert.NotEmpty(CType(picture.PicturePNGhRes, Byte()))
            ' The preview shows the picture the drawing was rasterised to, and OK hands it over.
            Assert.NotNull(picture.Picture)
        Finally
            pressOk.Dispose()
            picture.Dispose()
            IO.File.Delete(file)
        End Try
    End Sub
End Class

''' <summary>The drawing a building part's picture button takes in, kept when the part is saved.</summary>
<Collection("VelvotroDatabase")>
Public Class DrawingTests
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub BuildingPartKeepsItsDrawing()
        Dim p As Velvotro.Project = f.NewProject(0, "Tegningsprojekt")
        Dim part As Velvotro.IEntity = p.CreateRootEntity("ET_BUILDINGPART")
        part.EntityName = "Tegnet del"
        Dim drawing As Byte() = Text.Encoding.ASCII.GetBytes("AC1027 tegning")
        part.Properties.Item("PROP_AUTOCADFILE").Value = drawing
        Assert.True(part.Save())
        Dim found As Velvotro.Entities = VelvotroDatabase.Find(p, "Tegnet del")
        Assert.Equal(drawing, CType(found.Item(1).Properties.Item("PROP_AUTOCADFILE").Value, Byte()))
    End Sub
End Class
