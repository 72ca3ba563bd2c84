Imports System.Windows.Forms
Imports Xunit
Imports Velvotro

''' <summary>
''' The editors of entities: the properties panel (cltProperties) that Kontakt and Rum are edited
''' in, and the chapter text editor. The client's controls are Friend, so they are reached through
''' reflection.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class EditorPropertiesTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase
    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>The panel's grid row of a property, by the property's name.</summary>
    Private Shared Function RowOf(ByVal grid As DataGridView, ByVal refProp As Property_Renamed) As DataGridViewRow
        Return grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = refProp.Name)
    End Function

    ''' <summary>
    ''' A contact's address typed and its type picked in the enabled panel are written to the
    ''' properties, so Save stores them; shown again after reconnecting, the panel lists them.
    ''' </summary>
    <Fact>
    Public Sub ep_PropertiesPanelWritesEditsThatSaveStores()
        Dim p As Project = f.NewProject(0, "ep kontakter")
        Dim contact As IEntity = p.CreateRootEntity("ET_CONTACT")
        contact.EntityName = "ep kontakt"
        Dim panel As Object = Activator.CreateInstance(Client.GetType("ObvaFen.cltProperties"), True)
        Try
            panel.Enabled = True
            panel.SetEntity(contact)
            Dim grid As DataGridView = CType(panel, Control).Controls.OfType(Of DataGridView)().Single()
            RowOf(grid, contact.Properties.Item("PROP_ADDRESS")).Cells(2).Value = "Vestergade 1"
            RowOf(grid, contact.Properties.Item("PROP_CONTACTTYPE")).Cells(2).Value = "Firma"
            Assert.True(contact.Save())

            f.Reconnect()
            contact = VelvotroDatabase.Find(f.FindProject("ep kontakter"), "ep kontakt").Item(1)
            Assert.Equal("Vestergade 1", contact.Properties.Item("PROP_ADDRESS").Value)
            Assert.Equal("CT_COMPANY", CType(contact.Properties.Item("PROP_CONTACTTYPE").Value, RegistryNode).Key)
            panel.SetEntity(contact)
            Assert.Equal("Vestergade 1", RowOf(grid, contact.Properties.Item("PROP_ADDRESS")).Cells(2).Value)
        Finally
            CType(panel, Control).Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Text typed in a chapter's project text, once its text field has the focus, is stored in
    ''' PROP_CHAPTERTEXT by Save and read back after reconnecting.
    ''' </summary>
    <Fact>
    Public Sub ep_ChapterTextTypedIsStored()
        Dim p As Project = f.NewProject(0, "ep kapitler")
        Dim doc As IEntity = p.CreateRootEntity("ET_DOCUMENT")
        doc.EntityName = "ep dokument"
        Dim chapter As Link = doc.CreateChild("RL_DOCCHAPTER")
        Dim host As New Form With {.Width = 900, .Height = 700}
        Dim editor As Object = Activator.CreateInstance(Client.GetType("ObvaFen.ctlEditChapter"), True)
        Try
            CType(editor, Control).Dock = DockStyle.Fill
            host.Controls.Add(CType(editor, Control))
            host.Show()
            editor.ControlEnabled = True
            editor.SetEntity(chapter)
            Application.DoEvents()
            Dim text As Control = ClientTests.AllControls(host).First(Function(c) c.Name.StartsWith("Projektspecifik beskrivelse;") AndAlso c.GetType().Name = "TextControl" AndAlso c.Visible)
            host.Activate()
            Assert.True(text.Focus())
            Application.DoEvents()
            text.Text = "ep kapiteltekst"
            Assert.True(doc.Save())
            editor.Terminate()
            host.Dispose()

            f.Reconnect()
            doc = VelvotroDatabase.Find(f.FindProject("ep kapitler"), "ep dokument").Item(1)
            Assert.Contains("ep kapiteltekst", CStr(doc.Children("RL_DOCCHAPTER").Item(1).ChildEntity.Properties.Item("PROP_CHAPTERTEXT").Value))
        Finally
            host.Dispose()
        End Try
    End Sub
End Class
