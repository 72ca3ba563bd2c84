' Shows an entity's audit, database, location and project details in text boxes and shows the
' advanced tab only when the database's user security level is 2. The constructor records both tab
' pages so TabVisible can remove and later re-add them; SetEntity fills the boxes, then sets that
' tab's visibility.
Imports Microsoft.VisualBasic
Imports System
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Velvotro


Friend Class ctlEntityData
	Inherits System.Windows.Forms.UserControl
	
	Private mEnt As Velvotro.IEntity
	''' <summary>
	''' Keeps references to the pages outside vsTab, so a removed page can still be added back.
	''' </summary>
	Private mTabPages As List(Of TabPage)
	
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
		mTabPages = New List(Of TabPage)
		mTabPages.Add(vsElastic1)
		mTabPages.Add(vsElastic2)
	End Sub
	
	''' <summary>
	''' The index points into mTabPages; the Contains checks make repeated calls harmless, and a
	''' re-added page goes to the end.
	''' </summary>
	Private Sub TabVisible(ByVal index As Integer, ByVal visible As Boolean)
		If Not visible And vsTab.TabPages.Contains(mTabPages(index)) Then
			vsTab.TabPages.Remove(mTabPages(index))
		End If
		If visible And Not vsTab.TabPages.Contains(mTabPages(index)) Then
			vsTab.TabPages.Add(mTabPages(index))
		End If
	End Sub
	
	Public Sub SetEntity(ByVal refEnt As Velvotro.IEntity)
		mEnt = refEnt
		
		'Info fan
		txtChangedBy(0).Text = refEnt.ChangedBy
		txtChangedDate(0).Text = refEnt.ChangedDate
		txtCreatedBy(0).Text = refEnt.CreatedBy
		txtCreatedDate(0).Text = refEnt.CreatedDate
		txtDatabase(0).Text = refEnt.DataBase.Description
		txtDatabase(1).Text = refEnt.DataBase.DatabaseGUID
		txtEntityName(0).Text = refEnt.EntityName
		txtEntityName(1).Text = refEnt.EntityGUID
		txtLocation(0).Text = refEnt.Location.LocationName
		If refEnt.Location.IsRemote Then
			txtPhysicalDB.Text = "n/a"
			txtLocation(1).Text = refEnt.Location.UniqueID & ""
		Else
			txtLocation(1).Text = refEnt.Location.UniqueID & ""
			' An empty file name means a server database, so name and server are shown instead.
			If Len(refEnt.DataBase.FileName) = 0 Then
				txtPhysicalDB.Text = "'" & refEnt.DataBase.DatabaseName & "' på '" & refEnt.DataBase.ServerName & "'"
			Else
				txtPhysicalDB.Text = refEnt.DataBase.FileName
			End If
		End If
		' With no project, both boxes show "n/a".
		If Not refEnt.Project Is Nothing Then
			txtProject(0).Text = refEnt.Project.ProjectName
			txtProject(1).Text = refEnt.Project.ProjectGUID
		Else
			txtProject(0).Text = "n/a"
			txtProject(1).Text = "n/a"
		End If
		
		'avanceret fanen
		
		TabVisible(1, refEnt.DataBase.UserSecurityLevel = 2)
	End Sub
	
	''' <summary>
	''' Makes the control match the tab control's size whenever it is resized.
	''' </summary>
	Private Sub ctlEntityData_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		Me.Height = vsTab.Height
		Me.Width = vsTab.Width
	End Sub
End Class
