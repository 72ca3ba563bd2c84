' Passed to ListItemDoubleClick so a transformer can redraw the list or raise an action for the
' clicked node.
Imports NodeLib

Public Interface IRedrawListView
    Sub ReDrawList()
    Sub RaiseItemAction(ByVal refItem As INode)
End Interface
