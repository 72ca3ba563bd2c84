' A user control that lists one entity's properties in grdProps, one row per visible property,
' with an editor suited to each field type. SetEntity, or SetProperties for a bare property set,
' stores the Properties and Database and calls Redraw to rebuild the grid. The grid handlers,
' SetDateValue and the file button write each edit straight back to the Property object named by
' the row's Tag. mInitMode is shared by all of them: it stays True while the control fills cells
' itself, so those changes are not written back. Search mode adds a compare-type column, whose
' choices GetCompareData returns.
Option Explicit On

Imports Velvotro
Imports NodeLib.modCommon
Imports NodeLib.modConvert
Imports Utility.modString
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class cltProperties

    '*****************************************************************************
    '*  private members
    '*****************************************************************************
    Private mEntity As IEntity
    ''' <summary>
    ''' Kept apart from the entity so SetProperties can show properties that have no entity behind
    ''' them.
    ''' </summary>
    Private mDatabase As Database
    Private mProperties As Properties
    Private mLanguage As Language
    ''' <summary>
    ''' Row and column of the date cell that dtCtrl lies over. CellEnter sets them and SetDateValue
    ''' reads them.
    ''' </summary>
    Private mEditRow As Integer
    Private mEditCol As Integer
    ''' <summary>
    ''' True only while dtCtrl is shown over an editable date cell. SetDateValue writes nothing
    ''' otherwise.
    ''' </summary>
    Private mEditMode As Boolean
    Private mSearchMode As Boolean
    Private mEnabled As Boolean
    ''' <summary>
    ''' Column indexes into grdProps, which must match the grid's column order. colSortOrder
    ''' receives PropertyType.SortOrder.
    ''' </summary>
    Private Enum enmPropColumns
        colProperty = 0
        colCompare = 1
        colValue = 2
        colUnit = 3
        colSortOrder = 4
    End Enum

    ''' <summary>
    ''' While True, the grid event handlers return at once, so cell values set by the control itself
    ''' are not taken as user edits.
    ''' </summary>
    Private mInitMode As Boolean
    Private mDontTriggerDateLostFocus As Boolean
    ''' <summary>
    ''' BuildRegistryCombo sets this node list, and SetComboCell then reads it. The "#pos" numbers
    ''' in the combo string are 1-based places in this list.
    ''' </summary>
    Private colItems As NodeLib.INodes


    '*****************************************************************************
    '*  events
    '*****************************************************************************
    Public Event SearchModeChange()
    Public Event EnabledChange()

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        UserControl_Initialize()
        ' Sets SearchMode and Enabled from settings. Both setters redraw, but Redraw leaves the
        ' grid empty because no properties are loaded yet.
        UserControl_ReadProperties()
    End Sub

    ''' <summary>
    ''' Delegates to the current Properties object, which collects the compare types chosen in
    ''' search mode.
    ''' </summary>
    Public Function GetCompareData() As Object
        'During search mode only
        GetCompareData = mProperties.GetCompareData
    End Function

    Public Shadows Property Enabled() As Boolean
        Get
            Enabled = mEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Setting the same value again neither redraws nor raises EnabledChange.
            If Value <> mEnabled Then
                mEnabled = Value
                ' Rebuilds the grid so its read-only state follows mEnabled. When no entity is
                ' held, SetEntity(Nothing) also clears mProperties and mDatabase.
                SetEntity(mEntity)
                RaiseEvent EnabledChange()
            End If
        End Set
    End Property

    Public Property SearchMode() As Boolean
        Get
            SearchMode = mSearchMode
        End Get
        Set(ByVal Value As Boolean)
            ' Unlike Enabled, this raises the event and redraws even when the value does not
            ' change.
            mSearchMode = Value
            RaiseEvent SearchModeChange()
            ' Recomputes the value column's width.
            cltProperties_Resize(Me, New System.EventArgs)
            Redraw()
        End Set
    End Property

    Public ReadOnly Property Database() As Database
        Get
            ' The entity's own database takes precedence over the one given through SetProperties.
            If mEntity Is Nothing Then
                Database = mDatabase
            Else
                Database = mEntity.DataBase
            End If
        End Get
    End Property

    ''' <summary>
    ''' One row a visible property: its name, its value with the editor its type calls for (a pick
    ''' list from the register or from the language's values, the date picker, a file, or text),
    ''' its unit; in search mode also its compare type.
    ''' </summary>
    Public Sub Redraw()
        Dim objProp As Property_Renamed
        Dim objRow As System.Windows.Forms.DataGridViewRow
        Dim strCombo As String
        Dim fInitMode As Boolean = mInitMode

        ' Clearing rows and hiding dtCtrl raise grid events, which mInitMode silences. The earlier
        ' value is restored afterwards rather than set to False, so a caller such as SetProperties
        ' keeps its own guard.
        mInitMode = True
        mEditMode = False
        dtCtrl.Visible = False
        grdProps.Rows.Clear()
        grdProps.Columns(enmPropColumns.colCompare).Visible = mSearchMode
        mInitMode = fInitMode

        ' Without properties or a database, the grid stays empty after clearing.
        If mProperties Is Nothing Then
            Exit Sub
        End If

        If mDatabase Is Nothing Then
            Exit Sub
        End If

        mInitMode = True
        ' A disabled control shows every cell read-only. CellEnter and CellContentClick also check
        ' mEnabled.
        grdProps.ReadOnly = Not mEnabled
        For Each objProp In mProperties
            If Not objProp.PropertyType.Hidden Then
                ' Rows.Add returns the new row's index. The value and compare cells are filled in
                ' below, and the unit cell is "" when the property has no UnitType.
                objRow = grdProps.Rows(grdProps.Rows.Add(objProp.Name, Nothing, Nothing, If(objProp.UnitType Is Nothing, "", objProp.UnitType.NodeName), objProp.PropertyType.SortOrder))
                ' The property key is how every handler finds this row's Property again through
                ' mProperties.item.
                objRow.Tag = objProp.Key
                Select Case objProp.PropertyType.FieldType.Key
                    Case "FT_NODEKEY", "FT_LANGUAGECODE", "FT_ENTITY"
                        ' Arguments are evaluated left to right, so BuildRegistryCombo has
                        ' refreshed colItems before colItems is passed. The "#pos" entries
                        ' therefore index into the right list.
                        SetComboCell(objRow, BuildRegistryCombo(objProp.PropertyType.DataType.Key, objProp.PropertyType.Required), colItems, objProp)
                    Case "FT_TEXTBLOB", "FT_BYTEBLOB"
                        ' Blob fields get a "..." button. CellContentClick handles a click on it
                        ' by loading a file.
                        objRow.Cells(enmPropColumns.colValue) = New System.Windows.Forms.DataGridViewButtonCell
                        objRow.Cells(enmPropColumns.colValue).Value = "..."
                    Case Else
                        ' Other fields become a pick list when the language lists values for them,
                        ' and plain text otherwise.
                        strCombo = BuildSpecialCombo(objProp)
                        If Len(strCombo) > 0 Then
                            SetComboCell(objRow, strCombo, Nothing, objProp)
                        Else
                            objRow.Cells(enmPropColumns.colValue).Value = objProp.ValueText
                        End If
                End Select
                ' Audit fields are kept by the entity itself and never saved from here.
                Select Case objProp.Key
                    Case "PROP_CREATEDBY", "PROP_CREATEDDATE", "PROP_CHANGEDBY", "PROP_CHANGEDDATE"
                        objRow.Cells(enmPropColumns.colValue).ReadOnly = True
                End Select
                If mSearchMode Then
                    objRow.Cells(enmPropColumns.colCompare) = New System.Windows.Forms.DataGridViewComboBoxCell
                    ' The compare cell's Tag maps each compare-type name to its node.
                    ' CellValueChanged looks the pick up there.
                    objRow.Cells(enmPropColumns.colCompare).Tag = ComboItems(objProp.PropertyType.FieldType.InfoList.GetValues("NROL_COMPARETYPES"), CType(objRow.Cells(enmPropColumns.colCompare), System.Windows.Forms.DataGridViewComboBoxCell))
                    ' The default compare type is stored on the property itself, so GetCompareData
                    ' returns it even when the user picks nothing.
                    If objProp.CompareType Is Nothing Then objProp.CompareType = objProp.DefaultCompareType
                    If Not objProp.CompareType Is Nothing Then objRow.Cells(enmPropColumns.colCompare).Value = objProp.CompareType.NodeName
                End If
            End If
        Next objProp
        mInitMode = fInitMode

    End Sub

    ''' <summary>
    ''' Makes the row's value cell a pick list of strCombo ("#pos;name|..."); pos is the item's
    ''' 1-based place in colNodes, whose node the cell's Tag keeps by name. Without colNodes the
    ''' names are the values themselves. The property's own value is always among the items.
    ''' </summary>
    Private Sub SetComboCell(ByVal objRow As System.Windows.Forms.DataGridViewRow, ByVal strCombo As String, ByVal colNodes As NodeLib.INodes, ByVal objProp As Property_Renamed)
        Dim objCell As New System.Windows.Forms.DataGridViewComboBoxCell
        Dim colPicked As New Dictionary(Of String, Object)
        Dim arrNodes As New List(Of Object)
        Dim n As Object
        Dim strItem As String
        Dim strName As String

        ' Copied into a list so that a 1-based "#pos" can be turned into a node by index.
        If Not colNodes Is Nothing Then
            For Each n In colNodes
                arrNodes.Add(n)
            Next n
        End If
        For Each strItem In Split(strCombo, "|")
            ' The name is the text after the first ";". An item with no ";" gives InStr 0, so the
            ' whole item becomes the name, as for "a|b|c" language lists.
            strName = Mid(strItem, InStr(strItem, ";") + 1)
            ' When a name repeats, the first item with it wins.
            If Not colPicked.ContainsKey(strName) Then
                ' "#3;Oak" picks arrNodes(2). The blank entry "#;" has its ";" at position 2, so
                ' it fails this test and falls through to the next branch.
                If Strings.Left(strItem, 1) = "#" And InStr(strItem, ";") > 2 And arrNodes.Count > 0 Then
                    colPicked.Add(strName, arrNodes(CInt(Mid(strItem, 2, InStr(strItem, ";") - 2)) - 1))
                ElseIf colNodes Is Nothing Or strName = "" Then
                    ' With a node list, only the blank name gets here, and it maps to Nothing so
                    ' picking it clears the value. Without a node list, every name maps to itself.
                    colPicked.Add(strName, IIf(colNodes Is Nothing, strName, Nothing))
                Else
                    Continue For
                End If
                objCell.Items.Add(strName)
            End If
        Next strItem
        ' The current value text is always offered, even when the list does not contain it. It
        ' maps to the property's current Value, or to its text when there is no node list.
        If Not colPicked.ContainsKey(objProp.ValueText) Then
            colPicked.Add(objProp.ValueText, If(colNodes Is Nothing, objProp.ValueText, objProp.Value))
            objCell.Items.Add(objProp.ValueText)
        End If
        objCell.Tag = colPicked
        objRow.Cells(enmPropColumns.colValue) = objCell
        ' Redraw holds mInitMode True here, so this does not write back to the property.
        objCell.Value = objProp.ValueText
    End Sub

    ''' <summary>
    ''' Fills the combo cell with the nodes' names and returns the nodes by name.
    ''' </summary>
    Private Function ComboItems(ByVal colNodes As NodeLib.INodes, ByVal objCell As System.Windows.Forms.DataGridViewComboBoxCell) As Dictionary(Of String, Object)
        Dim n As NodeLib.INode
        ComboItems = New Dictionary(Of String, Object)
        For Each n In colNodes
            ' A repeated name keeps the first node that has it.
            If Not ComboItems.ContainsKey(n.Name(False)) Then
                ComboItems.Add(n.Name(False), n)
                objCell.Items.Add(n.Name(False))
            End If
        Next n
    End Function

    ''' <summary>
    ''' An edit is written back to its property at once, so the entity's Save stores it; the cell
    ''' then shows the value as the property keeps it.
    ''' </summary>
    Private Sub grdProps_CellValueChanged(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdProps.CellValueChanged
        Dim objProp As Property_Renamed
        Dim objCell As System.Windows.Forms.DataGridViewCell

        ' Header-row events and changes made by the control itself are ignored.
        If mInitMode Or eventArgs.RowIndex < 0 Then Exit Sub
        objProp = mProperties.item(grdProps.Rows(eventArgs.RowIndex).Tag)
        objCell = grdProps.Rows(eventArgs.RowIndex).Cells(eventArgs.ColumnIndex)
        Select Case eventArgs.ColumnIndex
            Case enmPropColumns.colValue
                If TypeOf objCell Is System.Windows.Forms.DataGridViewComboBoxCell Then
                    ' & "" turns a Nothing cell value into "", which finds the blank entry. The
                    ' dictionary then gives a node, text or Nothing.
                    objProp.Value = CType(objCell.Tag, Dictionary(Of String, Object))(objCell.Value & "")
                Else
                    objProp.Value = objCell.Value & ""
                End If
                ' Shows the value as the property normalises it. The guard keeps this assignment
                ' from re-entering the handler.
                mInitMode = True
                objCell.Value = objProp.ValueText
                mInitMode = False
            Case enmPropColumns.colCompare
                objProp.CompareType = CType(objCell.Tag, Dictionary(Of String, Object))(objCell.Value & "")
        End Select
    End Sub

    Private Sub grdProps_CurrentCellDirtyStateChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles grdProps.CurrentCellDirtyStateChanged
        ' A pick is written back as soon as it is made, not when the cell is left.
        If grdProps.IsCurrentCellDirty And TypeOf grdProps.CurrentCell Is System.Windows.Forms.DataGridViewComboBoxCell Then
            ' Committing raises CellValueChanged straight away, so a combo pick reaches the
            ' property before the cell is left.
            grdProps.CommitEdit(System.Windows.Forms.DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' A date is edited in dtCtrl laid over its cell; any other cell takes dtCtrl away.
    ''' </summary>
    Private Sub grdProps_CellEnter(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdProps.CellEnter
        Dim objProp As Property_Renamed

        If mInitMode Or eventArgs.RowIndex < 0 Then Exit Sub
        mEditRow = eventArgs.RowIndex
        mEditCol = eventArgs.ColumnIndex
        objProp = mProperties.item(grdProps.Rows(mEditRow).Tag)
        ' The date editor is used only when the control is enabled, the cell is in the value
        ' column, the field type is FT_DATETIME and the cell is not read-only.
        mEditMode = mEnabled And mEditCol = enmPropColumns.colValue And objProp.PropertyType.FieldType.Key = "FT_DATETIME" And Not grdProps.Rows(mEditRow).Cells(mEditCol).ReadOnly
        If mEditMode Then
            mInitMode = True
            ' The cell rectangle is in grid coordinates. It goes to screen coordinates and then,
            ' on the next line, to this control's coordinates, because dtCtrl belongs to the
            ' control and not to the grid.
            dtCtrl.Bounds = grdProps.RectangleToScreen(grdProps.GetCellDisplayRectangle(mEditCol, mEditRow, False))
            dtCtrl.Bounds = RectangleToClient(dtCtrl.Bounds)
            ' mInitMode keeps the ValueChanged caused by this load from being written back. A
            ' value that is not a date shows today's date.
            If IsDate(objProp.Value) Then dtCtrl.Value = CDate(objProp.Value) Else dtCtrl.Value = Today
            mInitMode = False
            dtCtrl.BringToFront()
        End If
        dtCtrl.Visible = mEditMode
    End Sub

    Private Sub grdProps_CellContentClick(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdProps.CellContentClick
        Dim vData As Object

        ' Only value cells react to clicks, and only while enabled.
        If Not mEnabled Or eventArgs.RowIndex < 0 Or eventArgs.ColumnIndex <> enmPropColumns.colValue Then Exit Sub
        If TypeOf grdProps.Rows(eventArgs.RowIndex).Cells(eventArgs.ColumnIndex) Is System.Windows.Forms.DataGridViewButtonCell Then
            vData = GetFileData("Alle filer (*.*)|*.*")
            ' A cancelled dialog returns Nothing, and the property keeps its value.
            If Not vData Is Nothing Then mProperties.item(grdProps.Rows(eventArgs.RowIndex).Tag).Value = vData
        End If
    End Sub

    ''' <summary>
    ''' SetEntity passes False here so the entity it has just stored is kept. Callers that pass bare
    ''' properties use the default, which drops any earlier entity.
    ''' </summary>
    Public Sub SetProperties(ByVal refDatabase As Database, ByVal refProperties As Properties, Optional ByVal fRemoveOldEntity As Boolean = True)
        mInitMode = True
        If fRemoveOldEntity Then
            mEntity = Nothing
        End If
        mDatabase = refDatabase
        mProperties = refProperties
        Redraw()
        ' mInitMode ends up False regardless of its value before the call.
        mInitMode = False
    End Sub

    ''' <summary>
    ''' Passing Nothing clears the properties and the database, leaving the grid empty.
    ''' </summary>
    Public Sub SetEntity(ByVal refEntity As IEntity)

        mEntity = refEntity

        If refEntity Is Nothing Then
            mProperties = Nothing
            mDatabase = Nothing
        Else
            mProperties = refEntity.Properties
            mDatabase = refEntity.DataBase
        End If

        ' Set new value.
        SetProperties(mDatabase, mProperties, False)
    End Sub

    ''' <summary>
    ''' Writes dtCtrl's date to the property of the row it lies over, while it lies over one.
    ''' </summary>
    Private Sub SetDateValue()
        Dim objProp As Property_Renamed
        ' Acts only while dtCtrl lies over a date cell and the control is not filling cells
        ' itself.
        If mInitMode Or Not mEditMode Then Exit Sub
        objProp = mProperties.item(grdProps.Rows(mEditRow).Tag)
        With objProp
            .Value = dtCtrl.Value
            mInitMode = True
            ' The cell shows the property's own text for the date. The guard keeps
            ' CellValueChanged from writing it back as text.
            grdProps.Rows(mEditRow).Cells(enmPropColumns.colValue).Value = .ValueText
            mInitMode = False
        End With
    End Sub

    ''' <summary>
    ''' Each change in the picker reaches the property at once.
    ''' </summary>
    Private Sub dtCtrl_Change(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles dtCtrl.ValueChanged
        'built in validation, no validate event is generated
        SetDateValue()
    End Sub

    Private Sub dtCtrl_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles dtCtrl.Leave
        If GetKeyState(9) And &HFFFFFF00 Then
        End If
    End Sub

    ''' <summary>
    ''' The values the language lists for the property ("a|b|c"), or "" when it lists none.
    ''' </summary>
    Private Function BuildSpecialCombo(ByVal refProp As Property_Renamed) As String
        ' & "" turns a Nothing result into "", which Redraw takes to mean no list.
        BuildSpecialCombo = Database.CurrentLanguage.GetPropertyTypeValues(refProp.PropertyType) & ""
    End Function

    Private Function BuildRegistryCombo(ByVal strDataTypeKey As String, ByVal fRequired As Boolean) As String
        Dim intMax As Integer
        Dim i As Integer
        Dim V As Integer
        Dim n As NodeLib.INode
        Dim j As Integer
        Dim vItems() As Integer
        Dim vSortedItems() As String
        Dim strItems As String
        Dim strItem As String
        Dim t As String


        ' Maps a data-type key to the registry node holding its values. Any key not listed passes
        ' through unchanged and is used as the node key itself.
        Select Case strDataTypeKey
            Case "DT_ENTITYTYPE" : strDataTypeKey = "REG_ENTITYTYPES"
            Case "DT_LANGUAGE" : strDataTypeKey = "REG_LANGUAGES"
            Case "DT_CONTACTTYPE" : strDataTypeKey = "REG_CONTACTTYPES"
            Case "DT_ENTERPRISETYPE" : strDataTypeKey = "REG_ENTERPRISETYPES"
            Case "DT_KVALITETSTYPE" : strDataTypeKey = "REG_KVALITETSTYPER"
            Case "DT_DESCRIPTIONTYPE" : strDataTypeKey = "REG_DESCRIPTIONS"
            Case "DT_UNITCATEGORY" : strDataTypeKey = "REG_UNITCATEGORIES"
            Case "DT_UNITWEIGHTTYPE" : strDataTypeKey = "DT_WEIGHT"
            Case "DT_UNITLENGTHTYPE" : strDataTypeKey = "DT_LENGTH"
            Case "DT_UNITAREATYPE" : strDataTypeKey = "DT_AREA"
            Case "DT_UNITCURRENCYTYPE" : strDataTypeKey = "DT_CURRENCY"
            Case "DT_UNITVOLUMETYPE" : strDataTypeKey = "DT_VOLUME"
            Case "DT_PROJECTTYPE" : strDataTypeKey = "REG_PROJECTTYPES"
            Case "DT_MATERIAL" : strDataTypeKey = "REG_MATERIALTYPES"
            Case "DT_AIRBORNENOISE" : strDataTypeKey = "REG_AIRBORNENOISE"
            Case "DT_IMPACTNOISE" : strDataTypeKey = "REG_IMPACTNOISE"
            Case "DT_ACUSTICNOISE" : strDataTypeKey = "REG_ACUSTICNOISE"
            Case "DT_NOISELEVEL" : strDataTypeKey = "REG_NOISELEVEL"
            Case "DT_ISOLATION" : strDataTypeKey = "REG_ISOLATIONVALUES"
            Case "DT_BOOLEAN" : strDataTypeKey = "REG_BOOLEANTYPES"
            Case "DT_WORKTYPE" : strDataTypeKey = "REG_WORKTYPES"
            Case "DT_FIRECONSTR" : strDataTypeKey = "REG_FC_CONSTRUCTION"
            Case "DT_FIRESURFACE" : strDataTypeKey = "REG_FC_SURFACE"
            Case "DT_FIREMATERIAL" : strDataTypeKey = "REG_FC_MATERIAL"
        End Select

        If strDataTypeKey = "DT_QTYUNITTYPE" Then
            colItems = Database.RegistryNodes.Item("DT_QUANTITY").InfoList.GetValues("NROL_QTYUNITTYPES")
        ElseIf strDataTypeKey = "REG_WORKTYPES" Then
            ' Work types come from the project of the current entity, so this branch needs mEntity
            ' to be set.
            colItems = modClientMacros.MACRO_ITEMPROJECT(mEntity.EntityName).WorkNodes
        Else
            colItems = Database.RegistryNodes.Item(strDataTypeKey).ChildNodes
        End If

        If (Not fRequired Or mSearchMode) Then
            ' A leading blank entry lets the value be cleared, and lets a search leave it open.
            ' For a required field outside search mode, no blank entry is offered.
            strItems = "#;|"
        End If

        intMax = colItems.Count
        If intMax > 0 Then

            ' Both arrays are used from index 1; index 0 stays unused.
            ReDim vItems(colItems.Count)
            ReDim vSortedItems(colItems.Count)


            i = 0
            For Each n In colItems
                i = i + 1
                ' vItems keeps each node's original 1-based place. It is swapped together with the
                ' names, so after sorting "#pos" still points into colItems.
                vItems(i) = i
                vSortedItems(i) = n.Name(False)
            Next n

            ' Sort the entities:
            ' SKA EJ SORTERAS OM DET ÄR DATATYPEN Fire Construction
            ' Så ordningen i registret är viktig
            If strDataTypeKey <> "REG_FC_CONSTRUCTION" And strDataTypeKey <> "REG_FC_SURFACE" And strDataTypeKey <> "DT_QTYUNITTYPE" Then
                ' Exchange sort by name, ascending. For example, Pine(1), Oak(2) becomes Oak(2),
                ' Pine(1), which yields "#2;Oak|#1;Pine". i is reused as swap storage, which is
                ' harmless because the output loop sets it again.
                For V = 1 To intMax - 1
                    For j = V + 1 To intMax
                        If vSortedItems(j) < vSortedItems(V) Then
                            t = vSortedItems(V)
                            vSortedItems(V) = vSortedItems(j)
                            vSortedItems(j) = t
                            i = vItems(V)
                            vItems(V) = vItems(j)
                            vItems(j) = i
                        End If
                    Next j
                Next V
            End If

            For i = 1 To intMax
                strItems = strItems & _
                           "#" & _
                           Trim(CStr(vItems(i))) & _
                           ";" & _
                           vSortedItems(i) & _
                           "|"
            Next i

            ' Drops the trailing "|".
            If Len(strItems) > 0 Then strItems = Strings.Left(strItems, Len(strItems) - 1)

        End If

        BuildRegistryCombo = strItems
    End Function

    Private Sub dtCtrl_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles dtCtrl.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        ' Set new value.
        SetDateValue()
        ' Cancel is handed back unchanged, so leaving dtCtrl is never blocked. It only stores the
        ' date.
        eventArgs.Cancel = Cancel
    End Sub

    Private Function GetFileData(ByVal strFilter As String) As Object
        cdOpen.Filter = strFilter
        ' A cancelled dialog returns Nothing.
        If cdOpen.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Function
        End If
        GetFileData = Desktop.DefaultInstance.GetFileData(cdOpen.FileName)
    End Function

    Private Sub UserControl_Initialize()
    End Sub

    Private Sub cltProperties_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = CShort(eventArgs.KeyCode)
        Dim Shift As Short = CShort(eventArgs.KeyData \ &H10000)

    End Sub

    Private Sub cltProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cltProperties_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        Dim intValueColWidth As Integer

        ' Makes the value column half the control's width, converted to twips and back. For
        ' example, 400 pixels gives 200 pixels.
        intValueColWidth = CInt(VB6.PixelsToTwipsX(Width) / 2)
        grdProps.Columns(enmPropColumns.colValue).Width = VB6.TwipsToPixelsX(intValueColWidth)

    End Sub

    Private Sub UserControl_ReadProperties()

        ' Settings are applied through the property setters, so their events, resize and redraw
        ' all run here.
        SearchMode = My.Settings.ctlProperties_SearchMode
        Enabled = My.Settings.ctlProperties_Enabled

        If SearchMode Then
            ' Search mode draws a single border around the control.
            BorderStyle = BorderStyle.FixedSingle
        End If
    End Sub

    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)

        ' PropBag is late bound, so WriteProperty is resolved at run time. The names match the two
        ' settings read in UserControl_ReadProperties.
        With PropBag
            .WriteProperty("SearchMode", SearchMode)
            .WriteProperty("Enabled", Enabled)
        End With
    End Sub

End Class
