' Fills a Windows Forms ListView with search results, one row per node, under nine fixed-width
' columns sized in twips. DrawListViewItem uses AddListViewItem to reuse the row already keyed by
' the node and fills its cells by node type, entity status and the role key given to the
' constructor. Status decides the row colour and a deleted flag that each cell's font is passed
' through. ListItemDoubleClick runs the node's default action while Updateable reads False, then
' asks the owner to redraw the list.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Denne klasse bruges ved tegning af valgte søgeforslag i søgeresultatlistetab.
''' </summary>
''' <remarks>
''' Denne klasses tegnemetode DrawListViewItem foråger at det aktuelle element giver
''' anledning til én linje i søgeforslagslisten eller søgeresultatlisten.
''' Hvis det er tilfældet, indsættes en passende mængde data i forslaglistens elementer.
''' </remarks>
Public Class SearchEntityToListViewTransformer
    Implements IEntityToListViewTransformer
    ''' <summary>
    ''' Role name that selects the cell layout in DrawListViewItem: a value equal to the RL_PRICE
    ''' enum member name gives the price columns, and anything else gives the general layout.
    ''' </summary>
    Private mRoleKey As String
    ''' <summary>
    ''' Reported through Updateable; it starts True and is False only while ListItemDoubleClick runs
    ''' the item action.
    ''' </summary>
    Private mUpdateable As Boolean = True

    ''' <summary>
    ''' Kalder tilføjelse til listviewet af data for nodelisten.
    ''' </summary>
    '''<param name="lv">Det relevante Windows-listwiev.</param>
    '''<param name="listItemNode">Det relevante nodeliste-node.</param>
    '''<returns>Det tilføjede Windows-listViewItem.</returns>
    Private Function AddListViewItem(ByVal lv As ListView, ByVal listItemNode As NodeLib.INode) As ListViewItem
        Dim lvi As ListViewItem

        If lv.Items.ContainsKey(listItemNode.Key) Then
            lvi = lv.Items(listItemNode.Key)
            lvi.SubItems.Clear()
        Else
            lvi = lv.Items.Add(listItemNode.Key, "", "")
        End If
        lvi.Selected = False

        Return lvi
    End Function
    Public Sub New(ByVal roleKey As String)
        ' A Nothing role key behaves like any non-price role, because VB string comparison in
        ' Select Case treats Nothing as an empty string.
        mRoleKey = roleKey
    End Sub
    ''' <summary>
    ''' Tegner de kolonnehovedet til de enkelte kolonnehoveder.
    ''' </summary>
    ''' <param name="lv">Det aktuelle listView.</param>
    ''' <param name="listItemNode">Det relevante nodelistenode.</param>
    Public Sub DrawColumnHeaders(ByVal lv As System.Windows.Forms.ListView, ByVal listItemNode As NodeLib.INode, ByVal listViewWidth As Integer) Implements IEntityToListViewTransformer.DrawColumnHeaders
        ' Nine columns are appended in the order DrawListViewItem's sub-item indexes expect: 2
        ' Tilhører, 3 Færdig, 4 Prisbærende and 8 Struktur, with columns 0, 1 and 5 to 7 titled
        ' from resource strings. Existing columns are not removed, so a second call adds nine
        ' more. Widths are fixed twip counts converted to pixels; at 96 DPI, 15 twips make one
        ' pixel, so 5000 twips give about 333 pixels.
        lv.Columns.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(122))), CInt(VB6.TwipsToPixelsX(5000)))
        lv.Columns.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(326))), CInt(VB6.TwipsToPixelsX(1500)))
        lv.Columns.Add("", "Tilhører", CInt(VB6.TwipsToPixelsX(2400)))
        ' This overload takes text, width and alignment, so these two centred columns get no key;
        ' the other lines use the key, text, width overload with an empty key.
        lv.Columns.Add("Færdig", CInt(VB6.TwipsToPixelsX(900)), HorizontalAlignment.Center)
        lv.Columns.Add("Prisbærende", CInt(VB6.TwipsToPixelsX(900)), HorizontalAlignment.Center)
        lv.Columns.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(278))), CInt(VB6.TwipsToPixelsX(1400)))
        lv.Columns.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(323))), CInt(VB6.TwipsToPixelsX(1800)))
        lv.Columns.Add("", NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(123))), CInt(VB6.TwipsToPixelsX(1500)))
        lv.Columns.Add("", "Struktur", CInt(VB6.TwipsToPixelsX(2400)))
    End Sub
    ''' <summary>
    ''' Håndterer listView-elementdobbeltklik.
    ''' </summary>
    ''' <param name="refItem">Det node der skal håndteres.</param>
    Public Sub ListItemDoubleClick(ByVal refItem As NodeLib.INode, ByVal iRedrawListView As IRedrawListView) Implements IEntityToListViewTransformer.ListItemDoubleClick
        ' With no Try/Finally here, an exception from RaiseItemAction leaves the flag False and
        ' skips ReDrawList.
        mUpdateable = False
        If Not refItem Is Nothing Then
            ' DefaultAction is an Integer code, and VB treats any nonzero value as True here, so
            ' only a node whose default action is 0 is skipped.
            If refItem.DefaultAction Then
                iRedrawListView.RaiseItemAction(refItem)
            End If
        End If
        ' The flag is restored before ReDrawList, so the redraw already sees Updateable as True.
        ' The redraw also runs when refItem is Nothing.
        mUpdateable = True
        iRedrawListView.ReDrawList()
    End Sub

    Public ReadOnly Property Updateable As Boolean Implements IEntityToListViewTransformer.Updateable
        Get
            Return mUpdateable
        End Get
    End Property

    ''' <summary>
    ''' Indsætter en passende mængde information i det nødvendige gruppeelement i listviewet.
    ''' </summary>
    ''' <param name="lv">Det relevante listviews-element.</param>
    ''' <param name="listItemNode">Det relevante nodelistenode.</param>
    Public Sub DrawListViewItem(ByVal lv As System.Windows.Forms.ListView, ByVal listItemNode As NodeLib.INode, ByVal hideHeader As Boolean) Implements IEntityToListViewTransformer.DrawListViewItem
        ' Outcome by node: an IEntity on a connected database gets a full row, and an IEntity on a
        ' disconnected database gets a short row only if it is itself a Database. Any other
        ' IEntity draws nothing, and a node that is not an IEntity shows only its name. deleted
        ' starts False and is set only by the status check below.
        Dim deleted As Boolean

        If TypeOf listItemNode Is Velvotro.IEntity Then
            Dim refEnt As Velvotro.IEntity = listItemNode
            ' Status, properties and registry names are read only when the node's database reports
            ' Connected; the disconnected case falls to the ElseIf further down.
            If MACRO_ITEMDATABASE(listItemNode).Connected Then
                Dim newitem As ListViewItem
                Dim prodBank As Velvotro.Database
                newitem = AddListViewItem(lv, listItemNode)

                'tilføj tooltip
                If TypeOf listItemNode Is Velvotro.IEntityBase Then
                    Dim refVal As Velvotro.IEntityBase = listItemNode
                    If Not refVal.ToolTip.Equals("") Then
                        newitem.ToolTipText = refVal.ToolTip
                    End If
                Else
                    newitem.ToolTipText = MACRO_ENTITYTYPENAME(listItemNode) & " '" & MACRO_ENTITY(listItemNode).EntityName & "'"
                End If
                ' Databases and projects are listed by name, and every other entity by its
                ' description.
                If TypeOf listItemNode Is Velvotro.Database Or TypeOf listItemNode Is Velvotro.Project Then
                    newitem.Text = refEnt.EntityName
                Else
                    newitem.Text = refEnt.EntityDescription
                End If

                ' Any status other than STATUS_OK counts as deleted. STATUS_DELETED rows turn red
                ' (QBColor 12). Any other non-OK status stays black (QBColor 0) but is still
                ' marked deleted, so its cells go through FontChangeBold with True.
                deleted = refEnt.StatusType.Key <> "STATUS_OK"

                'sæt item-fodnotefarven
                Select Case refEnt.StatusType.Key
                    Case "STATUS_OK"
                        newitem.ForeColor = ColorTranslator.FromOle(QBColor(0))
                        deleted = False
                    Case "STATUS_DELETED"
                        newitem.ForeColor = ColorTranslator.FromOle(QBColor(12))
                        deleted = True
                    Case Else
                        newitem.ForeColor = ColorTranslator.FromOle(QBColor(0))
                        deleted = True
                End Select

                'tegn de relevante attributter afhængig af database eller mængdetype
                If TypeOf refEnt Is Velvotro.Database Then 'placer typenavn i det andet felt for databaser
                    ' Database rows put the resource type name in column 1 and blank columns 2 to
                    ' 6; columns 7 and 8 are not written.
                    prodBank = listItemNode

                    ' Every column follows the same pattern: Count > n means index n already
                    ' exists and is overwritten, otherwise a new sub-item is inserted at n.
                    ' Inserting at n needs Count to be at least n, which holds because the
                    ' previous step has already made index n - 1 exist.
                    If newitem.SubItems.Count > 1 Then
                        newitem.SubItems(1).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(115)))
                    Else
                        newitem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(115)))))
                    End If

                    If newitem.SubItems.Count > 2 Then
                        newitem.SubItems(2).Text = ""
                    Else
                        newitem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, ""))
                    End If
                    If newitem.SubItems.Count > 3 Then
                        newitem.SubItems(3).Text = ""
                    Else
                        newitem.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, ""))
                    End If
                    If newitem.SubItems.Count > 4 Then
                        newitem.SubItems(4).Text = ""
                    Else
                        newitem.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, ""))
                    End If
                    If newitem.SubItems.Count > 5 Then
                        newitem.SubItems(5).Text = ""
                    Else
                        newitem.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, ""))
                    End If
                    If newitem.SubItems.Count > 6 Then
                        newitem.SubItems(6).Text = ""
                    Else
                        newitem.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, ""))
                    End If
                Else
                    Dim proj As Velvotro.Project

                    ' Price role: columns 1 to 7 hold the changed date, minimum and maximum
                    ' quantity, price and three Val-converted values, each prefixed with a space.
                    ' Val reads the leading number with a period as the decimal point, so "12.5
                    ' kr" gives 12.5, "12,5" gives 12 and non-numeric text gives 0. These cells
                    ' get no per-cell bold or colour.
                    Select Case mRoleKey
                        Case Velvotro.Enums.enmRoleKey.RL_PRICE.ToString
                            If newitem.SubItems.Count > 1 Then
                                newitem.SubItems(1).Text = " " & refEnt.ChangedDate
                            Else
                                newitem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, " " & refEnt.ChangedDate))
                            End If
                            If newitem.SubItems.Count > 2 Then
                                newitem.SubItems(2).Text = " " & refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_QTYMIN.ToString).ValueText
                            Else
                                newitem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, " " & refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_QTYMIN.ToString).ValueText))
                            End If
                            If newitem.SubItems.Count > 3 Then
                                newitem.SubItems(3).Text = " " & refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_QTYMAX.ToString).ValueText
                            Else
                                newitem.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, " " & refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_QTYMAX.ToString).ValueText))
                            End If
                            If newitem.SubItems.Count > 4 Then
                                newitem.SubItems(4).Text = " " & refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_PRICE.ToString).ValueText
                            Else
                                newitem.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, " " & refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_PRICE.ToString).ValueText))
                            End If
                            If newitem.SubItems.Count > 5 Then
                                newitem.SubItems(5).Text = " " & Val(refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_DG.ToString).ValueText)
                            Else
                                newitem.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, " " & Val(refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_DG.ToString).ValueText)))
                            End If
                            If newitem.SubItems.Count > 6 Then
                                newitem.SubItems(6).Text = " " & Val(refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_MFACTOR.ToString).ValueText)
                            Else
                                newitem.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, " " & Val(refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_MFACTOR.ToString).ValueText)))
                            End If
                            If newitem.SubItems.Count > 7 Then
                                newitem.SubItems(7).Text = " " & Val(refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_KFACTOR.ToString).ValueText)
                            Else
                                newitem.SubItems.Insert(7, New ListViewItem.ListViewSubItem(Nothing, " " & Val(refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_KFACTOR.ToString).ValueText)))
                            End If
                        Case Else
                            If TypeOf refEnt Is Velvotro.Project Then
                                proj = refEnt

                                ' Projects name their kind in column 1 from the database registry:
                                ' the PT_PRODUCTBANK node name when IsProductBank is set,
                                ' otherwise the PT_PROJECT node name.
                                If proj.IsProductBank Then
                                    If newitem.SubItems.Count > 1 Then
                                        newitem.SubItems(1).Text = refEnt.DataBase.RegistryNodes.Item(Velvotro.Enums.enmRegistryNodeKey.PT_PRODUCTBANK.ToString).NodeName
                                    Else
                                        newitem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, refEnt.DataBase.RegistryNodes.Item(Velvotro.Enums.enmRegistryNodeKey.PT_PRODUCTBANK.ToString).NodeName))
                                    End If
                                Else
                                    If newitem.SubItems.Count > 1 Then
                                        newitem.SubItems(1).Text = refEnt.DataBase.RegistryNodes.Item(Velvotro.Enums.enmRegistryNodeKey.PT_PROJECT.ToString).NodeName
                                    Else
                                        newitem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, refEnt.DataBase.RegistryNodes.Item(Velvotro.Enums.enmRegistryNodeKey.PT_PROJECT.ToString).NodeName))
                                    End If
                                End If
                                ' Unlike the other branches, this always inserts at index 2
                                ' instead of overwriting, so any sub-item already at 2 moves one
                                ' place to the right.
                                newitem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, ""))
                            ElseIf TypeOf refEnt Is Velvotro.BuildingPart Or TypeOf refEnt Is Velvotro.Detail Then
                                If newitem.SubItems.Count > 1 Then
                                    newitem.SubItems(1).Text = refEnt.EntityType.RegistryNode.NodeName
                                Else
                                    newitem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, refEnt.EntityType.RegistryNode.NodeName))
                                End If
                                If Not refEnt.Children(Velvotro.Enums.enmRoleKey.RL_WORKDESCR.ToString).Item(1).ChildEntity.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_WORKTYPE.ToString).Value Is Nothing Then
                                    If newitem.SubItems.Count > 2 Then
                                        newitem.SubItems(2).Text = refEnt.Children(Velvotro.Enums.enmRoleKey.RL_WORKDESCR.ToString).Item(1).ChildEntity.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_WORKTYPE.ToString).Value.Name
                                    Else
                                        newitem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, refEnt.Children(Velvotro.Enums.enmRoleKey.RL_WORKDESCR.ToString).Item(1).ChildEntity.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_WORKTYPE.ToString).Value.Name))
                                    End If
                                Else
                                    If newitem.SubItems.Count > 2 Then
                                        newitem.SubItems(2).Text = ""
                                    Else
                                        newitem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, ""))
                                    End If
                                End If
                            Else
                                ' All other entity types get the type name in column 1 and a blank
                                ' column 2.
                                If newitem.SubItems.Count > 1 Then
                                    newitem.SubItems(1).Text = refEnt.EntityType.RegistryNode.NodeName
                                Else
                                    newitem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, refEnt.EntityType.RegistryNode.NodeName))
                                End If
                                If newitem.SubItems.Count > 2 Then
                                    newitem.SubItems(2).Text = ""
                                Else
                                    newitem.SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, ""))
                                End If
                            End If
                            newitem.SubItems(1).Font = FontChangeBold(newitem.SubItems(1).Font, deleted)
                            If newitem.SubItems.Count > 3 Then
                                newitem.SubItems(3).Text = ""
                            Else
                                newitem.SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, ""))
                            End If
                            ' tmpSub is the same sub-item object as SubItems(3), so setting its
                            ' text and colour changes the Færdig cell: "OK" in green (QBColor 2)
                            ' when not deleted, and blank otherwise.
                            Dim tmpSub As ListViewItem.ListViewSubItem = newitem.SubItems(3)
                            newitem.SubItems(3).Font = FontChangeBold(newitem.SubItems(3).Font, deleted)
                            If Not deleted Then
                                tmpSub.Text = "OK"
                                tmpSub.ForeColor = ColorTranslator.FromOle(QBColor(2))  'Audited OK = successColor = 2
                            End If
                            If newitem.SubItems.Count > 4 Then
                                newitem.SubItems(4).Text = ""
                            Else
                                newitem.SubItems.Insert(4, New ListViewItem.ListViewSubItem(Nothing, ""))
                            End If
                            tmpSub = newitem.SubItems(4)
                            newitem.SubItems(4).Font = FontChangeBold(newitem.SubItems(4).Font, deleted)
                            ' Prisbærende shows Ja when the property text equals the name of the
                            ' database's BOOL_YES registry node, Nej for any other text, and n/a
                            ' when the entity has no such property.
                            If refEnt.Properties.Contains(Velvotro.Enums.enmPropertyKey.PROP_PRISBAERENDE.ToString) Then
                                If refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_PRISBAERENDE.ToString).ValueText = refEnt.DataBase.RegistryNodes.Item(Velvotro.Enums.enmRegistryNodeKey.BOOL_YES.ToString).NodeName Then
                                    tmpSub.Text = "Ja"
                                Else
                                    tmpSub.Text = "Nej"
                                End If
                            Else
                                tmpSub.Text = "n/a"
                            End If
                            ' Columns 5 to 7 hold who changed the entity, when it changed, and its
                            ' guaranty stamp; the stamp is always shown in green.
                            If newitem.SubItems.Count > 5 Then
                                newitem.SubItems(5).Text = refEnt.ChangedBy
                            Else
                                newitem.SubItems.Insert(5, New ListViewItem.ListViewSubItem(Nothing, refEnt.ChangedBy))
                            End If
                            newitem.SubItems(5).Font = FontChangeBold(newitem.SubItems(5).Font, deleted)
                            If newitem.SubItems.Count > 6 Then
                                newitem.SubItems(6).Text = refEnt.ChangedDate
                            Else
                                newitem.SubItems.Insert(6, New ListViewItem.ListViewSubItem(Nothing, refEnt.ChangedDate))
                            End If
                            newitem.SubItems(6).Font = FontChangeBold(newitem.SubItems(6).Font, deleted)
                            If newitem.SubItems.Count > 7 Then
                                newitem.SubItems(7).Text = refEnt.GuarantyStamp
                            Else
                                newitem.SubItems.Insert(7, New ListViewItem.ListViewSubItem(Nothing, refEnt.GuarantyStamp))
                            End If
                            newitem.SubItems(7).Font = FontChangeBold(newitem.SubItems(7).Font, deleted)
                            newitem.SubItems(7).ForeColor = ColorTranslator.FromOle(QBColor(2)) 'Auditation OK - successColor = 2
                            ' The Struktur column is written only when the entity has a
                            ' PROP_KVALITET property; otherwise a new row ends with eight
                            ' sub-items and that column stays empty.
                            If refEnt.Properties.Contains(Velvotro.Enums.enmPropertyKey.PROP_KVALITET.ToString) Then
                                If newitem.SubItems.Count > 8 Then
                                    newitem.SubItems(8).Text = refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_KVALITET.ToString).ValueText
                                Else
                                    newitem.SubItems.Insert(8, New ListViewItem.ListViewSubItem(Nothing, refEnt.Properties.Item(Velvotro.Enums.enmPropertyKey.PROP_KVALITET.ToString).ValueText))
                                End If
                                newitem.SubItems(8).Font = FontChangeBold(newitem.SubItems(8).Font, deleted)
                                newitem.SubItems(8).ForeColor = ColorTranslator.FromOle(QBColor(2)) 'Auditation OK - successColor = 2
                            End If
                    End Select
                End If
                ' These lines run for every connected entity, price role included: Tag stores the
                ' node so it can be recovered from the row, and the row font goes through
                ' FontChangeBold with the deleted flag.
                newitem.Tag = listItemNode
                newitem.ImageIndex = NodeIcon(listItemNode)
                newitem.Font = FontChangeBold(newitem.Font, deleted)
            ElseIf TypeOf listItemNode Is Velvotro.Database Then
                'afledt datatype som findes i grupper samt i Mængdedatabasen
                Dim newitem = AddListViewItem(lv, listItemNode)
                ' Disconnected database: only the name, tooltip, tag, icon and the resource type
                ' name in column 1 are set. Status is never read here, so deleted stays False.
                newitem.Selected = False
                newitem.ToolTipText = MACRO_ENTITYTYPENAME(listItemNode) & " '" & MACRO_ENTITY(listItemNode).EntityName & "'"
                newitem.Text = refEnt.EntityName
                newitem.Tag = listItemNode
                newitem.ImageIndex = NodeIcon(listItemNode)
                newitem.Font = FontChangeBold(newitem.Font, deleted)

                If newitem.SubItems.Count > 1 Then
                    'placer typenavn i det andet felt
                    newitem.SubItems(1).Text = NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(115)))
                Else
                    newitem.SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, NOAMP(My.Resources.ResourceManager.GetString("str" & CStr(115)))))
                End If
            End If
        Else
            ' Nodes that are not entities show their Name as text and tooltip. No Tag or image
            ' index is set, so a new row keeps the empty image key it got from AddListViewItem.
            Dim newItem = AddListViewItem(lv, listItemNode)
            newItem.Selected = False
            newItem.ToolTipText = listItemNode.Name
            newItem.Text = listItemNode.Name
            deleted = False
        End If

        ' This runs after each drawn node when hideHeader is set. ColumnContent sizes each column
        ' to its widest cell rather than its header text, replacing the fixed widths set in
        ' DrawColumnHeaders.
        If hideHeader Then
            lv.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
        End If
    End Sub
End Class
