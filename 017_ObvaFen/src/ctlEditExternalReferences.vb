' A user control that links an external XML file and a repository project, chosen from a tree,
' into one reference. Picking a project node fills the database, server and project name boxes and
' a hidden GUID. Removing the reference clears all four values. A selection, a removal or a change
' to the XML path each raise ExternalReferencesDisplayChanged so the host can react. SetDesktop
' must be called to give the tree its content.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Friend Class ctlEditExternalReferences
	Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' The project GUID is held only in this field and is never displayed. It is set together with
    ''' the three name boxes on selection and cleared with them on removal.
    ''' </summary>
    Private mRepProjectGUID As String

    Event ExternalReferencesDisplayChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

	Property ExternalXMLLocation() As String
		Get
			ExternalXMLLocation = ctlExternalXMLLocation.Text
		End Get
		Set(ByVal Value As String)
			ctlExternalXMLLocation.Text = Value
		End Set
	End Property
	
    Property RepDatabaseName() As String
        Get
            RepDatabaseName = ctlRepDatabaseName.Text
        End Get
        Set(ByVal Value As String)
            ctlRepDatabaseName.Text = Value
        End Set
    End Property
	
    Property RepServerName() As String
		Get
			RepServerName = ctlRepServerName.Text
		End Get
		Set(ByVal Value As String)
			ctlRepServerName.Text = Value
		End Set
	End Property
	
    Property RepProjectGUID() As String
		Get
			RepProjectGUID = mRepProjectGUID
		End Get
		Set(ByVal Value As String)
			mRepProjectGUID = Value
		End Set
	End Property
	
    Property RepProjectName() As String
		Get
			RepProjectName = ctlRepProjectName.Text
		End Get
		Set(ByVal Value As String)
			ctlRepProjectName.Text = Value
		End Set
	End Property
	
	''' <summary>
	''' The loop enables or disables only labels, ctlTextBox and Button children, and the tree is
	''' hidden when this is False. The three repository boxes are forced to disabled afterwards in
	''' both cases, so they can only change through a tree selection or a removal.
	''' </summary>
	WriteOnly Property ControlEnabled() As Boolean
		Set(ByVal Value As Boolean)
			Dim c As Control
			For Each c In Me.Controls
				If TypeOf c Is Label Or TypeOf c Is ctlTextBox Or TypeOf c Is Button Then
					c.Enabled = Value
				End If
			Next c
			ctlTreeView.Visible = Value
			If Not Value Then
                lblCADCaption.Text = "CAD Integrationsmodulet er udløbet eller er ikke omfattet af licensen"
                lblCADCaption.ForeColor = System.Drawing.Color.Red
				' Set after the loop so the red message isn't left disabled along with the other
				' labels.
				lblCADCaption.Enabled = True
			Else
                lblCADCaption.Text = "CAD projektudveksling"
                lblCADCaption.ForeColor = System.Drawing.Color.Black
			End If
			ctlRepDatabaseName.Enabled = False
			ctlRepServerName.Enabled = False
			ctlRepProjectName.Enabled = False
		End Set
	End Property
	
	Private Sub btnBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBrowse.Click
		Dim strExternalXMLLocation As String
        Dim strFilter As String = "Supporterede formater (*.xml)|*.xml|XML filer (*.xml)|*.xml"

		' The path is validated only when the dialog returns True. A file that fails validation
		' leaves the current path box unchanged and shows a warning instead.
		If cmdlg_OpenFile(Me.Handle.ToInt32, CurDir(), strFilter, strExternalXMLLocation) Then
			If ValidXMLFile(strExternalXMLLocation) Then
                ctlExternalXMLLocation.Text = strExternalXMLLocation
            Else
                MsgBox("Filen """ & strExternalXMLLocation & """ er ikke baseret på det korrekte XMLSchema: ""http://www.velvotro.com DataExchange.xsd""", MsgBoxStyle.Exclamation)
            End If
		End If
	End Sub
	
	Private Sub cmdRemoveReference_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRemoveReference.Click
		' All four values are cleared together so a GUID never stays behind once its names are
		' gone.
		ctlRepDatabaseName.Text = ""
		ctlRepServerName.Text = ""
		ctlRepProjectName.Text = ""
        RepProjectGUID = ""
		
		RaiseEvent ExternalReferencesDisplayChanged(Me, Nothing)
	End Sub

    Private Sub ctlExternalXMLLocation_Change(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles ctlExternalXMLLocation.Change
        RaiseEvent ExternalReferencesDisplayChanged(Me, Nothing)
    End Sub
	
	Private Sub ctlTreeView_ItemSelected(ByVal Sender As Object, ByVal e As ObvaFen.ctlTreeView.ItemSelectedEventArgs, ByVal filter As ctlFolders.ShowNodeFilter) Handles ctlTreeView.ItemSelected
		
		Dim prj As Velvotro.Project
		Dim itm As NodeLib.INode = e.refItem
		' Only Project nodes are used. Other node types change nothing and raise no event.
		If TypeOf itm Is Velvotro.Project Then
			prj = itm
            ctlRepDatabaseName.Text = prj.DataBase.DatabaseName
			ctlRepServerName.Text = prj.DataBase.ServerName
			ctlRepProjectName.Text = prj.ProjectName
			RepProjectGUID = prj.ProjectGUID
			RaiseEvent ExternalReferencesDisplayChanged(Me, Nothing)
		End If
		
	End Sub

    ''' <summary>
    ''' Fills the tree from the given root node and hides its search panel.
    ''' </summary>
    Public Sub SetDesktop(ByVal refItem As NodeLib.INode)
        ctlTreeView.SetDesktop(refItem, False)
        ctlTreeView.HideSearchPanel = True
    End Sub
	
	Private Function ValidXMLFile(ByVal strExternalXMLLocation As String) As Boolean
        ' Validation is delegated to the item at index 1 of the default desktop's Locations.
        ValidXMLFile = Velvotro.Desktop.DefaultInstance.Locations.Item(1).ValidXMLFile(strExternalXMLLocation)
	End Function
	
	Private Sub ctlEditExternalReferences_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		
		'Forcing SplitContainer1 to show only the treeview
		ctlTreeView.SplitContainer1.SplitterDistance = ctlTreeView.Height

	End Sub
End Class
