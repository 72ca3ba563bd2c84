' A dialog that lists the kinds of item that can be added beneath a node and creates the chosen
' one. SetItem must run first: it stores the node in mItem, fills lstNew and sets the caption, and
' btnOK_Click then reads lstNew's selected key to decide what to create. Projects and product
' banks are created on the node's database. Other entities go on the node itself if it is a
' Folder, otherwise on the root of its project. Database keys open frmDatabaseSelect instead, and
' a created entity is passed to ShowEntityForm after the dialog hides.
Imports Velvotro
Imports NodeLib
Imports Utility
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmNew
	Inherits System.Windows.Forms.Form
	'-- Holder styr på det item det nye item skal tilføjes --'
	Dim mItem As INode
	
	''' <summary>
	''' Cancel only hides and repaints the form, so it can be reused through another SetItem call.
	''' </summary>
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		SetVisibilty(Me, False)
		Me.Refresh()
	End Sub
	
	Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
		Utility.Shell.Open("http://helpdesk.example/")
	End Sub
	
	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
		Dim proDB As Database
		Dim objFile As Velvotro.FileObject
		Dim newEntity As IEntity
		Dim RequestedPath As String
		Dim objProject As Project
		
		proDB = MACRO_ITEMDATABASE(mItem)

		' Compares the first 11 characters, so the key ET_DATABASE and any longer key starting
		' with it take this branch.
		If Strings.Left(lstNew.SelectedItemKey, 11) = "ET_DATABASE" Then
			
			Me.HideMe()
			
			Call frmDatabaseSelect.Show()

		Else
			' newEntity stays Nothing when nothing was created, for example when the file picker
			' is cancelled, and then no entity form is shown.
			newEntity = Nothing

            Select Case lstNew.SelectedItemKey
                Case "PT_PROJECT"
                    newEntity = proDB.CreateProject(Global.Enums.enmProjectType.PROJECT)
                Case "PT_PRODUCTBANK"
                    newEntity = proDB.CreateProject(Global.Enums.enmProjectType.PRODUCTBANK)
                Case "ET_FILE"
                    ' The dialog is hidden before the file picker opens and stays hidden if the
                    ' picker is cancelled.
                    Me.HideMe()
                    If cmdlg_OpenFile(Me.Handle.ToInt32, CurDir, "All files (*.*)|*.*", RequestedPath) Then
                        If TypeOf mItem Is Folder Then
                            'Den er rod-node i folder
                            newEntity = CType(mItem, Folder).CreateRootEntity("ET_FILE")
                        Else
                            objProject = MACRO_ITEMPROJECT(mItem)
                            'Nye dokumenter skal altid tilføjes til rod.
                            newEntity = objProject.CreateRootEntity("ET_FILE")
                        End If
                        ' The entity created for ET_FILE is used as a FileObject and filled from
                        ' the chosen path.
                        objFile = newEntity
                        objFile.InitFromFileName(RequestedPath)
                    End If
                Case "ET_FOLDER"
                    If TypeOf mItem Is Folder Then
                        newEntity = CType(mItem, Folder).CreateRootEntity(lstNew.SelectedItemKey)
                    Else
                        objProject = MACRO_ITEMPROJECT(mItem)
                        newEntity = objProject.CreateRootEntity(lstNew.SelectedItemKey)
                    End If
                Case Else
                    If TypeOf mItem Is Folder Then
                        newEntity = CType(mItem, Folder).CreateRootEntity(lstNew.SelectedItemKey)
                    Else
                        objProject = MACRO_ITEMPROJECT(mItem)
                        newEntity = objProject.CreateRootEntity(lstNew.SelectedItemKey)
                    End If
            End Select

            ' Building parts get PROP_SFBREVISIONNO on their base entity reset to 0 before they
            ' are shown.
            If Not newEntity Is Nothing AndAlso newEntity.EntityType.Key = "ET_BUILDINGPART" Then
                newEntity.BaseEntity().Properties.Item("PROP_SFBREVISIONNO").Value = 0
            End If

            If Not newEntity Is Nothing Then
                Me.HideMe()
                Call ShowEntityForm(newEntity, True)
            End If

        End If

    End Sub
    ''' <summary>
    ''' DoEvents processes pending messages so the hidden form is repainted away before the next
    ''' window or lengthy step runs.
    ''' </summary>
    Public Sub HideMe()
        SetVisibilty(Me, False)
        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub
	Private Sub SetLanguage()
		
		Me.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 119))
		Me.btnOK.Text = My.Resources.ResourceManager.GetString("str" & 138)
		Me.btnCancel.Text = My.Resources.RES_CANCEL
        Me.btnHelp.Text = My.Resources.ResourceManager.GetString("str" & 105)
    End Sub
	
	Private Sub frmNew_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Call SetLanguage()
		' Running the resize handler once on load lays out the controls before the first display.
		Call frmNew_Resize(Me, New System.EventArgs())
	End Sub
	
	''' <summary>
	''' A project takes precedence over a database for the caption; if the node has neither, the
	''' resource caption from SetLanguage remains.
	''' </summary>
	Public Sub SetItem(ByVal refItem As INode)
		mItem = refItem
		Call lstNew.SetItem(refItem)
		
		If Not MACRO_ITEMPROJECT(refItem) Is Nothing Then
            If MACRO_ITEMPROJECT(refItem).IsProductBank Then
				Me.Text = "Tilføj til produktbank '" & MACRO_ITEMPROJECT(refItem).ProjectName & "'"
			Else
				Me.Text = "Tilføj til projekt '" & MACRO_ITEMPROJECT(refItem).ProjectName & "'"
			End If
		ElseIf Not MACRO_ITEMDATABASE(refItem) Is Nothing Then
			Me.Text = "Tilføj til database '" & MACRO_ITEMDATABASE(refItem).Name & "'"
		End If
		
	End Sub
	
	Private Sub frmNew_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		With lstNew
			
			' Sizes are converted to twips, adjusted and converted back. For example, a form 6000
			' twips wide with the list at left 120 gives a width of 6000 − 120 − 1464 = 4416
			' twips. Math.Abs keeps the result non-negative.
			.Width = CInt(VB6.TwipsToPixelsX(Math.Abs(VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(.Left) - 1464)))
			.Height = CInt(VB6.TwipsToPixelsY(Math.Abs(VB6.PixelsToTwipsY(Me.Height) - VB6.PixelsToTwipsY(.Top) - 890)))
			Me.frameButtons.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Left) + VB6.PixelsToTwipsX(.Width) + 64))
			
			' The background shape and label are hidden while their heights change, then shown
			' again.
			Me.shpBkg.Visible = False
			Me.lblDescription.Visible = False
			
			Me.shpBkg.Height = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Height) + 16))
			' The description height is the list height less the label's offset below the list top
			' and a further 64 twips.
			Me.lblDescription.Height = CInt(VB6.TwipsToPixelsY(Math.Abs(VB6.PixelsToTwipsY(.Height) - (VB6.PixelsToTwipsY(Me.lblDescription.Top) - VB6.PixelsToTwipsY(.Top) + 64))))
			
			Me.shpBkg.Visible = True
			Me.lblDescription.Visible = True
			
			Me.lblStatusBar.Top = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Top) + VB6.PixelsToTwipsY(.Height)))
			
		End With
		
		
	End Sub
	
	Private Sub imgParent_Click()
		
	End Sub
	
	
	''' <summary>
	''' Creating from inside the list takes the same path as pressing OK.
	''' </summary>
	Private Sub lstNew_NewItemCreate(ByVal Sender As Object, ByVal e As System.EventArgs) Handles lstNew.NewItemCreate
		Call btnOK_Click(btnOK, New System.EventArgs())
	End Sub
	
	
	
	Private Sub lstNew_NewItemSelected(ByVal Sender As Object, ByVal e As ObvaFen.ctlNewList.NewItemSelectedEventArgs) Handles lstNew.NewItemSelected
		Dim objProDBNode As Velvotro.RegistryNode
		Dim strEntityType As String

		strEntityType = e.strEntityType
		' OK is enabled only when the selected entry carries a non-empty entity type.
		btnOK.Enabled = Len(strEntityType) > 0
		lblStatusBar.Text = NOAMP(My.Resources.ResourceManager.GetString("str" & 119)) & " " & e.strName
		
		' A location has no database: its entries (new databases) have no registry node and are
		' shown by their name.
		If Not MACRO_ITEMDATABASE(mItem) Is Nothing Then
			objProDBNode = MACRO_ITEMDATABASE(mItem).RegistryNodes(strEntityType)
		Else
			lblName.Text = e.strName
			lblDescription.Text = ""
		End If

        ' Without a database, objProDBNode is Nothing, so the next two reads raise errors that are
        ' skipped, leaving the name taken from e.strName.
        On Error Resume Next
		lblName.Text = objProDBNode.NodeName
		lblDescription.Text = objProDBNode.NodeDescription
		
	End Sub
	
End Class
