' Slices three resource bitmaps into grids of cells and copies the cells into the large, small and
' toolbar image lists, with one lazily created shared form holding them.
#Region "Imports"
Imports AxPicClip
Imports ObvaFen.modControls

#End Region

Partial Friend Class frmImages
    Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
        InitializeComponent()
		'Add any initialization after the InitializeComponent() call
        Init()

	End Sub

    Private Shared mInstance As frmImages

    Public Shared ReadOnly Property DefaultInstance() As frmImages
        Get
            ' The first read creates the form, and later reads return that same form.
            If mInstance Is Nothing Then mInstance = New frmImages
            Return mInstance
        End Get
    End Property

    Private Sub Init()
        Dim i As Object
        With picClip
            .Picture = My.Resources.bmpLARGEICONS

            'add large icons
            .Cols = 6
            .Rows = 5
            ' Only cells 0 to 25 of this 6 by 5 grid's 30 cells are taken.
            For i = 0 To 25
                imgLargeIcons.Images.Add(.GraphicCell(i))
            Next i

            'small icons
            .Picture = My.Resources.bmpSMALLICONS
            .Cols = 6
            .Rows = 9
            For i = 0 To enmNodeIcons.viWorkDescr_MarkedForRevision
                imgSmallIcons.Images.Add(.GraphicCell(i))
            Next i

            'toolbar icons
            .Picture = My.Resources.bmpTOOLBARICONS
            .Rows = 9
            .Cols = 4
            For i = 0 To enmToolbarIcons.tbMax
                imgToolbarIcons.Images.Add(.GraphicCell(i))
            Next i
        End With
    End Sub

End Class
