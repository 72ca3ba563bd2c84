' Shows a modal-style picker over a tree of registry nodes, where the user either selects a node
' beneath a given root or picks the radio option meaning "no reference", which maps to the
' database's node keyed "NULLREF". The caller sets RootItem first, because the SelectedItem getter
' reaches the database through the tree's root, and may then preset SelectedItem. After the form
' hides itself, the caller reads CancelError and SelectedItem. The mInit flag is raised while code
' changes the options or tree, so the selection and option handlers do not treat those changes as
' user choices.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6.Support
Imports NodeLib
Imports Velvotro

Friend Class frmTreeSelect
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' True after Cancel or a user close, and false after OK; exposed through CancelError.
	''' </summary>
	Private mCancel As Boolean
	Private mInit As Boolean
	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		
		mCancel = True
        ' Hiding rather than closing keeps the form and its controls alive, so the caller can
        ' still read the properties.
        SetVisibilty(Me, False)
		
	End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click

        Utility.Shell.Open("http://support.helpdesk.example/")

    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click

        mCancel = False

        SetVisibilty(Me, False)

    End Sub

    Private Sub ctlTree_ItemAction(ByVal Sender As Object, ByVal e As ctlTree.ItemActionEventArgs) Handles ctlTree.ItemAction

        Dim iNode As INode
        Dim iAc As Velvotro.Enums.enmVelvotroFunctions

        iNode = e.refItem
        iAc = e.dwAction

    End Sub
	
	Private Sub ctlTree_ItemSelected(ByVal Sender As Object, ByVal e As ctlTree.ItemSelectedEventArgs) Handles ctlTree.ItemSelected

		Dim XMLOBJECT As INode
		
		XMLOBJECT = e.refItem
		
		' User picks switch to the "selected classification" option. Checking it fires
		' optClass_CheckedChanged, which disables OK, so OK must be re-enabled after that line.
		If Not mInit Then
			optClass(1).Checked = True 
			btnOK.Enabled = True
		End If
		
	End Sub
	
	Private Sub SetLanguage()
	
		btnOK.Text = My.Resources.Resources.ResourceManager.GetString("str" & 198)
		btnCancel.Text = My.Resources.Resources.RES_CANCEL
		btnHelp.Text = My.Resources.Resources.ResourceManager.GetString("str" & 105)
		Me.Text = NOAMP(My.Resources.Resources.ResourceManager.GetString("str" & 233))
		
	End Sub
	
	Private Sub frmTreeSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SetLanguage()
        ' OK stays disabled until a node is picked or the "no reference" option is chosen.
        btnOK.Enabled = False
        ctlTree.ShowRoot = False
    End Sub

    Public Property RootItem() As INode

        Get
            Return ctlTree.RootItem
        End Get

        Set(ByVal Value As INode)

            Dim iRefNode As Velvotro.RegistryNode
            ' Value must be a Velvotro.RegistryNode; its database supplies the NULLREF node.
            iRefNode = Value

            ' Without a NULLREF node, "no reference" cannot be returned, so that option is
            ' disabled and option 1 is forced.
            If iRefNode.DataBase.RegistryNodes.Item("NULLREF") Is Nothing Then
                optClass(0).Enabled = False
                optClass(1).Checked = True
            End If

            optClass(0).Text = "&Ingen reference til " & Value.Name(False)
            optClass(1).Text = "&Valgt klassifikation"

            ctlTree.RootItem = Value

        End Set

    End Property

    Public Property SelectedItem() As INode
        Get

            Dim BaseNode As Velvotro.RegistryNode
            Dim ReturnNode As INode

            ' Option 0 returns the database's NULLREF node rather than anything in the tree.
            If optClass(0).Checked Then

                BaseNode = ctlTree.RootItem
                ReturnNode = BaseNode.DataBase.RegistryNodes.Item("NULLREF")

            Else
                ReturnNode = ctlTree.SelectedItem

            End If

            Return ReturnNode

        End Get

        Set(ByVal Value As INode)

            ' Suppresses the handlers while the options and tree are set from code.
            mInit = True
            ' Disable treeselection
            If Value.Key = "NULLREF" Then

                optClass(0).Checked = True
                ctlTree.ControlEnabled = False
                ctlTree.SelectedItem = Nothing

            Else
                optClass(1).Checked = True
                ctlTree.ControlEnabled = True
                ctlTree.SelectedItem = Value

            End If

            mInit = False

        End Set
    End Property

    Public ReadOnly Property CancelError() As Boolean
        Get
            Return mCancel
        End Get
    End Property

    Private Sub frmTreeSelect_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A user close is turned into a Cancel click, and the close is cancelled so the form is
        ' only hidden and stays usable by the caller.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            Call btnCancel_Click(btnCancel, New System.EventArgs())
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub frmTreeSelect_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        Dim lFrameLeft As Integer
        Dim mCtlTree As ctlTree

        mCtlTree = ctlTree

        ' Work is done in twips. For a form 6000 wide with a 1500-wide button frame, the frame's
        ' left edge is 6000 - 1500 - 200 = 4300, clamped to at least 32.
        lFrameLeft = PixelsToTwipsX(Me.Width) - PixelsToTwipsX(frameButtons.Width) - 200

        If lFrameLeft < 32 Then lFrameLeft = 32

        lFrameLeft = TwipsToPixelsX(lFrameLeft)

        frameButtons.Left = lFrameLeft

        With mCtlTree
            ' Abs keeps the sizes non-negative when the form is shrunk below the tree's offset
            ' plus margins. The button frame then sits 64 twips below the tree.
            .Width = TwipsToPixelsX(System.Math.Abs(PixelsToTwipsX(Me.Width) - 120 - PixelsToTwipsX(mCtlTree.Left)))
            .Height = TwipsToPixelsY(System.Math.Abs(PixelsToTwipsY(Me.Height) - 1100 - PixelsToTwipsY(mCtlTree.Top)))
            frameButtons.Top = TwipsToPixelsY(PixelsToTwipsY(.Top) + PixelsToTwipsY(.Height) + 64)
        End With

        mCtlTree = Nothing

    End Sub

    Private Sub optClass_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optClass.CheckedChanged

        Dim Index As Short = optClass.GetIndex(eventSender)

        If eventSender.Checked Then
            If Not mInit Then
                ' Choosing "no reference" clears the tree selection under mInit, so ItemSelected
                ' does not flip back to option 1, and it allows OK at once.
                If Index = 0 Then
                    mInit = True
                    ctlTree.SelectedItem = Nothing
                    btnOK.Enabled = True
                    mInit = False
                Else
                    ' Choosing option 1 re-enables the tree, but OK waits until ItemSelected
                    ' reports a node.
                    ctlTree.ControlEnabled = True
                    btnOK.Enabled = False
                End If
            End If
        End If

    End Sub
End Class
