Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>A drawing added through a picture button, as ctlPicture.Browse takes it in.</summary>
Public Class PictureTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly

    <Fact>
    Public Sub DrawingBrowsedIsKeptWithItsPictures()
        Dim file As String = Path.Combine(Path.GetTempPath(), "tegning_" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".dwg")
        IO.File.WriteAllBytes(file, Text.Encoding.ASCII.GetBytes("AC1027 tegning"))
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
            pressOk.Start()
            picture.Browse((file))
            Assert.Equal(IO.File.ReadAllBytes(file), CType(picture.PictureDWG, Byte()))
            Assert.NotEmpty(CType(picture.PicturePNGhRes, Byte()))
        Finally
            pressOk.Dispose()
            picture.Dispose()
            IO.File.Delete(file)
        End Try
    End Sub
End Class
