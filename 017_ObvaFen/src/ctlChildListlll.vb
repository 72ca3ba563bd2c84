' Wraps a child-entities control, choosing which child role of a root entity it lists and passing
' on its item actions. SetEntity rescans the entity type's NROL_CHILDROLES registry nodes for a
' role key, but only when the root is first set or its type key changes. It hands the entity and
' key to the inner control. Item actions are re-raised with this control as sender, and resizes
' stretch the inner control to the right edge.
Partial Friend Class ctlChildListlll
#Region " Declarations "
	Public Event ItemAction(ByVal Sender As Object, ByVal e As ItemActionEventArgs)
#End Region
#Region " Enabled "
	Dim mEnabled As Boolean

    Public Property ControlEnabled() As Boolean
        Get

            ControlEnabled = mEnabled

        End Get
        Set(ByVal Value As Boolean)


            ' Only a real change is passed down, so assigning the same value again leaves the
            ' inner control untouched.
            If Value <> mEnabled Then
                mEnabled = Value
                

                ctlChildEntities.ControlEnabled = mEnabled

            End If

        End Set
    End Property
#End Region
#Region " SetEntity "
	Dim mRootEntity As Velvotro.IEntity
	Dim mRoleKey As String
	Public Sub SetEntity(ByVal refEntity As Velvotro.IEntity)
		
		Dim pChanged As Boolean
        Dim pRootNode As Velvotro.RegistryNode
		
		If mRootEntity Is Nothing Then
			pChanged = True
        ElseIf mRootEntity.EntityType.Key <> refEntity.EntityType.Key Then
			pChanged = True
		End If
		
        
		
		mRootEntity = refEntity
		
		If pChanged Then
			
			mRoleKey = ""

            ' The last node whose key is not one of the three excluded roles wins; for example,
            ' keys RL_CHAPTER, RL_X, RL_Y give RL_Y, and only excluded keys leave mRoleKey empty.
            For Each pRootNode In refEntity.EntityType.RegistryNode.InfoList.GetValues("NROL_CHILDROLES")

                Select Case pRootNode.Key

                    Case "RL_CHAPTER", "RL_PICTURE", "RL_WORKDESCR"

                    Case Else
                        mRoleKey = pRootNode.Key
                End Select

            Next

		End If
		
        ' An empty role key clears the inner control instead of showing the entity without a role.
        If Len(mRoleKey) > 0 Then
            ctlChildEntities.SetEntity(mRootEntity, mRoleKey)

        Else
            ctlChildEntities.SetEntity(Nothing, "")

        End If
		
	End Sub
#End Region
#Region " btnAdd_Click "
	Private Sub btnAdd_Click()
		Dim pEntityType As Velvotro.EntityType
		
		pEntityType = mRootEntity.DataBase.EntityTypes.Item(RoleTypeToEntityType(mRoleKey))
		
		
	End Sub
#End Region
#Region " ctlChildEntities_ItemAction "
	Private Sub ctlChildEntities_ItemAction(ByVal Sender As Object, ByVal e As ctlChildEntities.ItemActionEventArgs) Handles ctlChildEntities.ItemAction
		' Copies the inner arguments into this class's own event-args type, so listeners need not
		' reference the inner control's type.
		RaiseEvent ItemAction(Me, New ItemActionEventArgs(e.refItem, e.dwAction))
	End Sub
#End Region
#Region " ctlSplitterVer_MoveRelative "
	Private Sub ctlSplitterVer_MoveRelative(ByVal Sender As Object, ByVal e As ctlSplitterVer.MoveRelativeEventArgs) Handles ctlSplitterVer.MoveRelative
		Dim X As Integer = e.X
		' A splitter move reuses the resize logic so the inner control refits its width.
		ctlChildList_Resize(Me, New System.EventArgs())
	End Sub
#End Region
#Region " UserControl_ReadProperties "
	Private Sub UserControl_ReadProperties()
		
		Dim i As Integer
		
		If Not Me.DesignMode Then
			
			For i = 1 To 26
				
			Next 
			
		End If
		
	End Sub
#End Region
#Region " ctlChildList_Resize "
	Private Sub ctlChildList_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        With ctlChildEntities
            ' Works in twips and converts back; the width becomes the distance from the inner
            ' control's left edge to this control's right edge.
            .Width = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(System.Math.Abs(Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(Me.Width) - Microsoft.VisualBasic.Compatibility.VB6.PixelsToTwipsX(.Left)))
		End With
	End Sub
#End Region
#Region " ItemActionEventArgs "
	<System.Runtime.InteropServices.ProgId("ItemActionEventArgs_NET.ItemActionEventArgs")> Public NotInheritable Class ItemActionEventArgs
		Inherits System.EventArgs
		Public refItem As NodeLib.INode
		Public dwAction As Velvotro.Enums.enmVelvotroFunctions
		
		Public Sub New(ByVal refItem As NodeLib.INode, ByVal dwAction As Velvotro.Enums.enmVelvotroFunctions)
			MyBase.New()
			Me.refItem = refItem
			Me.dwAction = dwAction
		End Sub
    End Class
#End Region
End Class
