' Builds a flat test node listing every database on the local computer, together with its main
' sub-nodes and, for projects, the results of their main query. SubNodes fills the list on first
' use. It connects as Admin to any database that is not yet connected and remembers those in
' disconnectable, so Disconnect later closes just those. Key, SecondaryKey and Name are all the
' fixed text TESTNODE.
Option Strict On
Option Explicit On

Public Class TestNode
	Implements NodeLib.INode
	Private nodes As New NodeLib.Nodes
	''' <summary>
	''' Holds only the databases this node connected itself, so Disconnect leaves connections made
	''' elsewhere alone.
	''' </summary>
	Private disconnectable As New List(Of Database)

	Public Sub Disconnect()
		For Each db As Database In disconnectable
			db.Disconnect()
		Next
	End Sub

    Private ReadOnly Property DefaultAction As Integer Implements NodeLib.INode.DefaultAction
        Get

        End Get
    End Property

    Private ReadOnly Property Key As String Implements NodeLib.INode.Key
        Get
            Key = "TESTNODE"
        End Get
    End Property

	Private ReadOnly Property SecondaryKey As String Implements NodeLib.INode.SecondaryKey
		Get
			SecondaryKey = "TESTNODE"
		End Get
	End Property

	Private ReadOnly Property Text(Optional ByVal UseLongName As Boolean = False) As String Implements NodeLib.INode.Name
		Get
			Text = "TESTNODE"
		End Get
	End Property

    Private Function QueryFunctionality(ByVal dwActionCode As Integer) As NodeLib.Enums.enmButtonStatus Implements NodeLib.INode.QueryFunctionality
		QueryFunctionality = NodeLib.Enums.enmButtonStatus.csDefault
	End Function

	Private ReadOnly Property SubNodes(Optional ByVal strRole As String = "") As NodeLib.INodes Implements NodeLib.INode.SubNodes
		Get
			' The list is built once and then reused. If no databases exist, it stays empty and
			' the build runs again on the next call.
			If nodes.Count = 0 Then
				disconnectable.Clear()
				For Each sub0Node As Velvotro.Database In Desktop.DefaultInstance.MyComputer.Databases

					nodes.Add(sub0Node)
					If Not Desktop.DefaultInstance.ConnectedDatabases.Contains(sub0Node.Key) Then
						sub0Node.Connect("Admin", "")
						disconnectable.Add(sub0Node)
					End If

					' This is checked again after Connect, so a database that is still not in
					' ConnectedDatabases adds only itself.
					If Desktop.DefaultInstance.ConnectedDatabases.Contains(sub0Node.Key) Then
                        For Each sub1Node As NodeLib.INode In CType(Desktop.DefaultInstance.ConnectedDatabases(sub0Node.Key), NodeLib.INode).SubNodes("MAIN")
							nodes.Add(sub1Node)

							If TypeOf sub1Node Is Project Then
								Dim objQuery As Query = DirectCast(DirectCast(sub1Node, Project).QueryObject("MAIN"), Query)
								' The project's query is initialised and searched here, and only
								' after that are its MAIN sub-nodes added to the list.
								objQuery.Initialize(False, True, Nothing, False)
								objQuery.Search()

                                For Each sub2Node As NodeLib.INode In CType(objQuery, NodeLib.INode).SubNodes("MAIN")
									nodes.Add(sub2Node)
								Next
							End If

						Next
					End If
				Next

			End If
			Return nodes
		End Get
	End Property

End Class
