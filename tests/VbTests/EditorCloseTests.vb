Imports System.Reflection
Imports System.Windows.Forms
Imports Velvotro
Imports Xunit

''' <summary>An entity's window closed by its toolbar's Luk, as the user presses it.</summary>
<Collection("VelvotroDatabase")>
Public Class EditorCloseTests
    Private Const All As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
    Private Shared ReadOnly Client As Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    <Fact>
    Public Sub ToolbarCloseClosesTheEntityWindow()
        Dim part As IEntity = f.NewProject(0, "Lukprojekt").CreateRootEntity("ET_BUILDINGPART")
        Dim form = CType(Activator.CreateInstance(Client.GetType("ObvaFen.frmShowEntity"), True), Form)
        Try
            CallByName(form, "SetItem", CallType.Method, part)
            form.Show()
            Application.DoEvents()
            ' Saved first, as with Gem, so closing asks nothing.
            part.Save()
            Dim toolbar As Object = form.Controls.Find("tlbMain", False)(0)
            Dim strip As ToolStrip = toolbar.Controls.Find("tlbMain", False)(0)
            toolbar.GetType().GetMethod("tlbMain_ButtonClick", All).Invoke(toolbar, New Object() {strip, New ToolStripItemClickedEventArgs(strip.Items("CLOSE"))})
            Assert.False(form.Visible)
        Finally
            If Not form.IsDisposed Then CallByName(form, "FormHide", CallType.Method)
        End Try
    End Sub
End Class
