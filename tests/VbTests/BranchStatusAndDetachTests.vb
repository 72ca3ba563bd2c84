Imports System.Windows.Forms
Imports Velvotro
Imports Xunit

''' <summary>
''' The list popup's status mark for a whole branch is stored, and a closed document or work
''' window leaves no chapter editor on the desktop.
''' </summary>
<Collection("VelvotroDatabase")>
Public Class BranchStatusAndDetachTests
    Private Shared ReadOnly Client As Reflection.Assembly = GetType(ObvaFen.LicenseReservedPersister).Assembly
    Private ReadOnly f As VelvotroDatabase

    Public Sub New(ByVal fixture As VelvotroDatabase)
        f = fixture
    End Sub

    ''' <summary>The status stored in the database for an entity.</summary>
    Private Function StoredStatus(ByVal entity As IEntity) As String
        Using conn As Data.Common.DbConnection = modVelvotroMACROS.MACRO_GETCONNECTION(, "127.0.0.1", f.Name, , "velvotro", "velvotro", "MYSQL")
            conn.Open()
            Dim read As Data.Common.DbCommand = conn.CreateCommand()
            read.CommandText = "SELECT StatusType FROM Entities WHERE EntityGUID=@guid"
            Dim guid As Data.Common.DbParameter = read.CreateParameter()
            guid.ParameterName = "@guid"
            guid.Value = entity.EntityGUID
            read.Parameters.Add(guid)
            Return CStr(read.ExecuteScalar())
        End Using
    End Function

    ''' <summary>
    ''' Markér som færdigbehandlet, samt underpunkter is stored at once for the building part and
    ''' the chapter of its work description.
    ''' </summary>
    <Fact>
    Public Sub bs_BranchStatusMarkFromTheListPopupIsStored()
        Dim part As IEntity = f.NewProject(0, "bs gren").CreateRootEntity("ET_BUILDINGPART")
        part.EntityName = "bs del"
        Dim chapter As Link = part.Children("RL_WORKDESCR").Item(1).ChildEntity.CreateChild("RL_CHAPTER")
        Assert.True(part.Save())
        Client.GetType("ObvaFen.modVelvotro").GetMethod("GlobalAction").Invoke(Nothing, New Object() {part, CInt(Velvotro.Enums.enmVelvotroFunctions.LFID_BRANCHSTATUS)})
        Assert.Equal("STATUS_OK", StoredStatus(part))
        Assert.Equal("STATUS_OK", StoredStatus(chapter.ChildEntity))
    End Sub

    ''' <summary>
    ''' A saved document and a saved work, each with a chapter and opened in its window and closed:
    ''' disconnecting the database afterwards runs to its end.
    ''' </summary>
    <Fact>
    Public Sub bs_DisconnectRunsToItsEndAfterDocumentAndWorkWindowsWereClosed()
        Dim p As Project = f.NewProject(0, "bs dokument")
        For Each type As String In New String() {"ET_DOCUMENT", "ET_WORK"}
            Dim entity As IEntity = p.CreateRootEntity(type)
            entity.EntityName = "bs " & type
            entity.CreateChild("RL_DOCCHAPTER")
            Assert.True(entity.Save())
            Dim form = CType(Activator.CreateInstance(Client.GetType("ObvaFen.frmShowEntity"), True), Form)
            CallByName(form, "SetItem", CallType.Method, entity)
            form.Show()
            Application.DoEvents()
            CallByName(form, "FormHide", CallType.Method)
        Next
        Try
            Assert.True(f.Database.Disconnect())
        Finally
            If Not f.Database.Connected Then f.Database.Connect(VelvotroDatabase.Admin, VelvotroDatabase.Password)
        End Try
    End Sub
End Class
