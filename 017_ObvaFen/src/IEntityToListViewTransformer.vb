Imports Velvotro
Imports System.Windows.Forms

''' <summary> 
'''         Formålet er at omskrive entiteter (Velvotro.Entity) til entrelinier, som understøtter oprettelse af kolonne-headers samt generering af indhold
''' </summary>
Public Interface IEntityToListViewTransformer
    Sub DrawColumnHeaders(ByVal lv As ListView, ByVal listItemNode As NodeLib.INode, ByVal listViewWidth As Integer)
    Sub DrawListViewItem(ByVal lv As ListView, ByVal listItemNode As NodeLib.INode, ByVal hideHeader As Boolean)
    ''' <summary>
    ''' The IRedrawListView argument lets the double-click handler redraw the list or raise an item
    ''' action afterwards.
    ''' </summary>
    Sub ListItemDoubleClick(ByVal refItem As NodeLib.INode, ByVal iRedrawListView As IRedrawListView)
    ReadOnly Property Updateable() As Boolean
End Interface
