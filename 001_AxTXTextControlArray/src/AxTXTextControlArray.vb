''' <summary>
''' Makes the designer show an Index property on every AxTXTextControl of the form. The designer
''' finds the accessors by name, so GetIndex and SetIndex must keep exactly these names and take the
''' type given here. ShouldSerializeIndex and ResetIndex follow the same naming rule.
''' </summary>
<System.ComponentModel.ProvideProperty("Index",GetType(AxTx4oleLib.AxTXTextControl))>  _
Public Class AxTXTextControlArray
    Inherits Microsoft.VisualBasic.Compatibility.VB6.BaseOcxArray
    Implements System.ComponentModel.IExtenderProvider

    
#Region " Web Form Designer Generated Code "

	''' <summary>
	''' Both constructors only forward to BaseOcxArray. The class keeps no state of its own beyond
	''' the backing fields that its Event declarations create, so nothing has to be set up here
	''' before SetIndex or HookUpControlEvents can run.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub 'New

	''' <summary>
	''' Designer-generated forms pass their components container to this constructor.
	''' </summary>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		' Container is handed on unchanged and is not checked for Nothing here. What a missing
		' container leads to is decided in BaseOcxArray, not in this class.
		MyBase.New(Container)
	End Sub 'New

#End Region

#Region " Component Designer Generated Code "

    ''' <summary>
    ''' Anything that is not an AxTXTextControl reaches End Function without a Return, so Visual
    ''' Basic returns the Boolean default, False. For text controls, the base class makes the final
    ''' decision.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> Public Function CanExtend(ByVal target As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
            ' TypeOf ... Is yields False for Nothing, so CanExtend(Nothing) falls through to the
            ' default False without calling the base. The test also passes for classes derived
            ' from AxTXTextControl, which then get the same Index property. For example, a Button
            ' on the form gets False here, while a text control gets whatever
            ' BaseCanExtend(target) answers.
            If TypeOf target Is AxTx4oleLib.AxTXTextControl Then
                ' Only text controls reach this point. The base class decides whether this one can
                ' take an Index.
                Return BaseCanExtend(target)
            End If
    End Function

    ''' <summary>
    ''' Short keeps the Visual Basic 6 control-array index type, so indexes range from -32768 to
    ''' 32767. Pass the sender of a forwarded event here to find which member raised it.
    ''' </summary>
    Public Function GetIndex(ByVal o As AxTx4oleLib.AxTXTextControl) As Short
		' The result is the index that the base class holds for o, the one recorded for it through
		' SetIndex. No lookup or range check is done in this class, so a control that never
		' received an index gets whatever the base reports for it.
		Return BaseGetIndex(o)
    End Function

    ''' <summary>
    ''' EditorBrowsable only hides this from IntelliSense. Designer-generated form code still calls
    ''' it to give each control its index.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> Public Sub SetIndex(ByVal o As AxTx4oleLib.AxTXTextControl, ByVal Index As Short)
            ' Index is Short, so a value outside -32768 to 32767 fails in the caller's conversion
            ' to Short, before this method runs. Giving a second control an index that is already
            ' in use is left to BaseSetIndex, because this method makes no check of its own.
            BaseSetIndex(o, Index)
    End Sub

    ''' <summary>
    ''' The designer calls this while writing the form's code. When it returns False, no SetIndex
    ''' call is written for that control.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> Public Function ShouldSerializeIndex(ByVal o As AxTx4oleLib.AxTXTextControl) As Boolean
		' The answer comes straight from the base class, and this class adds no condition of its
		' own. To change which controls get a SetIndex line in generated code, a maintainer would
		' have to override here, not in SetIndex.
		Return BaseShouldSerializeIndex(o)
    End Function

    ''' <summary>
    ''' The designer calls this when Reset is chosen for the Index property in the Properties
    ''' window.
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> Public Sub ResetIndex(ByVal o As AxTx4oleLib.AxTXTextControl)
		' This method only hands o to the base. What Reset changes for o, and what
		' ShouldSerializeIndex reports for it afterwards, is decided entirely in BaseOcxArray.
		BaseResetIndex(o)
	End Sub

    ''' <summary>
    ''' As the default property, this lets form code write arr(2) the same way as with a Visual
    ''' Basic 6 control array.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Short) As AxTx4oleLib.AxTXTextControl
        Get
            ' CType throws InvalidCastException if the base returns an object of another type.
            ' Nothing passes through as Nothing.
            Return CType(BaseGetItem(Index), AxTx4oleLib.AxTXTextControl)
        End Get
    End Property

    ''' <summary>
    ''' The base class uses this type for the controls it manages. Keep it the same as the type in
    ''' ProvideProperty and in the casts in Item and HookUpControlEvents.
    ''' </summary>
    Protected Overrides Function GetControlInstanceType() As System.Type
		' If this returned another type while ProvideProperty, Item and the cast in
		' HookUpControlEvents still named AxTXTextControl, the parts would disagree, and a CType
		' cast would throw InvalidCastException at run time.
		Return GetType(AxTx4oleLib.AxTXTextControl)
	End Function

	''' <summary>
	'''   Adds the event handler for every event in the control/event mapper arrays.
	''' </summary>
	''' <param name="o">
	'''   The control on which the events are to be defined.
	''' </param>
    Protected Overrides Sub HookUpControlEvents(ByVal o As Object)
        ' CType throws InvalidCastException if o is not an AxTXTextControl. To forward a new
        ' control event, add three things: its Event declaration, its Handle method, and an If
        ' block here. Without the block, the array's event never fires.
        Dim ctl As AxTx4oleLib.AxTXTextControl = CType(o, AxTx4oleLib.AxTXTextControl)
			' The base class hooks its own handlers first. The lines below add only the events
			' declared in this class.
			MyBase.HookUpControlEvents(o)
            ' ChangeEvent is the backing field Visual Basic creates for the Change event declared
            ' below. It is Nothing while the array's Change event has no handler. A control is
            ' therefore wired only for events that already have a handler when this method runs. A
            ' handler added afterwards gets nothing from this control until this method runs again
            ' for it.
            If Not(ChangeEvent Is Nothing) Then
				' AddHandler appends a delegate every time it runs. If this method runs twice for
				' the same control, HandleChange is attached twice, and every Change from that
				' control reaches the array's subscribers twice.
				AddHandler ctl.Change, New System.EventHandler(AddressOf HandleChange)
			End If
            If Not(DblClickEvent Is Nothing) Then
				' Example: a form subscribes to the array's Change and DblClick before this method
				' runs for a control. Exactly those two handlers are then attached to that
				' control, and the other 62 blocks are skipped.
				AddHandler ctl.DblClick, New System.EventHandler(AddressOf HandleDblClick)
			End If
            If Not(HScrollEvent Is Nothing) Then
				' HScroll and VScroll are separate events with separate fields. A subscriber for
				' HScroll alone wires only HScroll on each control that passes through here.
				AddHandler ctl.HScroll, New System.EventHandler(AddressOf HandleHScroll)
			End If
            If Not(VScrollEvent Is Nothing) Then
				AddHandler ctl.VScroll, New System.EventHandler(AddressOf HandleVScroll)
			End If
            If Not(PosChangeEvent Is Nothing) Then
				AddHandler ctl.PosChange, New System.EventHandler(AddressOf HandlePosChange)
			End If
            ' The field name doubles "Event" because the event itself is called MoveEvent. The
            ' same holds for SizeEvent, the key and mouse events, ClickEvent and
            ' StyleChangedEvent.
            If Not(MoveEventEvent Is Nothing) Then
				AddHandler ctl.MoveEvent, New System.EventHandler(AddressOf HandleMoveEvent)
			End If
            If Not(SizeEventEvent Is Nothing) Then
				AddHandler ctl.SizeEvent, New System.EventHandler(AddressOf HandleSizeEvent)
			End If
            If Not(KeyDownEventEvent Is Nothing) Then
				' The delegate type must be the control's own handler type for this event, and
				' HandleKeyDownEvent must take the matching event-argument type.
				AddHandler ctl.KeyDownEvent, New AxTx4oleLib._DTX4OLEEvents_KeyDownEventHandler(AddressOf HandleKeyDownEvent)
			End If
            If Not(KeyPressEventEvent Is Nothing) Then
				AddHandler ctl.KeyPressEvent, New AxTx4oleLib._DTX4OLEEvents_KeyPressEventHandler(AddressOf HandleKeyPressEvent)
			End If
            If Not(KeyUpEventEvent Is Nothing) Then
				AddHandler ctl.KeyUpEvent, New AxTx4oleLib._DTX4OLEEvents_KeyUpEventHandler(AddressOf HandleKeyUpEvent)
			End If
            If Not(MouseDownEventEvent Is Nothing) Then
				' Mouse events, like key events, carry the control's own argument objects. The
				' array forwards those same objects, so a subscriber reads the event data from e
				' exactly as a handler on the single control would.
				AddHandler ctl.MouseDownEvent, New AxTx4oleLib._DTX4OLEEvents_MouseDownEventHandler(AddressOf HandleMouseDownEvent)
			End If
            If Not(MouseMoveEventEvent Is Nothing) Then
				AddHandler ctl.MouseMoveEvent, New AxTx4oleLib._DTX4OLEEvents_MouseMoveEventHandler(AddressOf HandleMouseMoveEvent)
			End If
            If Not(MouseUpEventEvent Is Nothing) Then
				AddHandler ctl.MouseUpEvent, New AxTx4oleLib._DTX4OLEEvents_MouseUpEventHandler(AddressOf HandleMouseUpEvent)
			End If
            If Not(FieldChangedEvent Is Nothing) Then
				' Each Field block from here to FieldSetCursor is wired only when the array has a
				' subscriber for that one event. Subscribing to FieldClicked alone leaves
				' FieldChanged, FieldCreated and the rest unhooked on each control handled here.
				AddHandler ctl.FieldChanged, New AxTx4oleLib._DTX4OLEEvents_FieldChangedEventHandler(AddressOf HandleFieldChanged)
			End If
            If Not(FieldClickedEvent Is Nothing) Then
				AddHandler ctl.FieldClicked, New AxTx4oleLib._DTX4OLEEvents_FieldClickedEventHandler(AddressOf HandleFieldClicked)
			End If
            If Not(FieldCreatedEvent Is Nothing) Then
				AddHandler ctl.FieldCreated, New AxTx4oleLib._DTX4OLEEvents_FieldCreatedEventHandler(AddressOf HandleFieldCreated)
			End If
            If Not(FieldDblClickedEvent Is Nothing) Then
				AddHandler ctl.FieldDblClicked, New AxTx4oleLib._DTX4OLEEvents_FieldDblClickedEventHandler(AddressOf HandleFieldDblClicked)
			End If
            If Not(FieldDeletedEvent Is Nothing) Then
				AddHandler ctl.FieldDeleted, New AxTx4oleLib._DTX4OLEEvents_FieldDeletedEventHandler(AddressOf HandleFieldDeleted)
			End If
            If Not(FieldSetCursorEvent Is Nothing) Then
				AddHandler ctl.FieldSetCursor, New AxTx4oleLib._DTX4OLEEvents_FieldSetCursorEventHandler(AddressOf HandleFieldSetCursor)
			End If
            If Not(ObjectClickedEvent Is Nothing) Then
				AddHandler ctl.ObjectClicked, New AxTx4oleLib._DTX4OLEEvents_ObjectClickedEventHandler(AddressOf HandleObjectClicked)
			End If
            If Not(ObjectMovedEvent Is Nothing) Then
				AddHandler ctl.ObjectMoved, New AxTx4oleLib._DTX4OLEEvents_ObjectMovedEventHandler(AddressOf HandleObjectMoved)
			End If
            If Not(ObjectSizedEvent Is Nothing) Then
				AddHandler ctl.ObjectSized, New AxTx4oleLib._DTX4OLEEvents_ObjectSizedEventHandler(AddressOf HandleObjectSized)
			End If
            If Not(ClickEventEvent Is Nothing) Then
				' ClickEvent uses System.EventHandler, unlike ObjectClicked above, which has its
				' own argument type. Each delegate type must match both the control's event and
				' the Handle method, so the two kinds cannot be swapped when these blocks are
				' edited.
				AddHandler ctl.ClickEvent, New System.EventHandler(AddressOf HandleClickEvent)
			End If
            If Not(ObjectDblClickedEvent Is Nothing) Then
				AddHandler ctl.ObjectDblClicked, New AxTx4oleLib._DTX4OLEEvents_ObjectDblClickedEventHandler(AddressOf HandleObjectDblClicked)
			End If
            If Not(ErrorEvent Is Nothing) Then
				' The control's event is reached as ctl.Error without brackets, because a reserved
				' word is allowed as a member name after a dot. The array's own declaration and
				' its RaiseEvent still need the brackets.
				AddHandler ctl.Error, New AxTx4oleLib._DTX4OLEEvents_ErrorEventHandler(AddressOf HandleError)
			End If
            If Not(ObjectDeletedEvent Is Nothing) Then
				AddHandler ctl.ObjectDeleted, New AxTx4oleLib._DTX4OLEEvents_ObjectDeletedEventHandler(AddressOf HandleObjectDeleted)
			End If
            If Not(ObjectCreatedEvent Is Nothing) Then
				AddHandler ctl.ObjectCreated, New AxTx4oleLib._DTX4OLEEvents_ObjectCreatedEventHandler(AddressOf HandleObjectCreated)
			End If
            If Not(ConnectToolsEvent Is Nothing) Then
                AddHandler ctl.ConnectTools, New System.EventHandler(AddressOf HandleConnectTools)
            End If
            If Not (ObjectSetZoomEvent Is Nothing) Then
                ' ObjectSetZoom, ObjectGetZoom, ObjectGetData and ObjectGethWnd each pass an
                ' argument object. The forwarders hand on that same object, so any value a
                ' subscriber sets on it, where its members allow that, is visible to the later
                ' subscribers of the array's event.
                AddHandler ctl.ObjectSetZoom, New AxTx4oleLib._DTX4OLEEvents_ObjectSetZoomEventHandler(AddressOf HandleObjectSetZoom)
            End If
            If Not (ObjectGetZoomEvent Is Nothing) Then
                AddHandler ctl.ObjectGetZoom, New AxTx4oleLib._DTX4OLEEvents_ObjectGetZoomEventHandler(AddressOf HandleObjectGetZoom)
            End If
            If Not (ObjectPrintEvent Is Nothing) Then
                AddHandler ctl.ObjectPrint, New AxTx4oleLib._DTX4OLEEvents_ObjectPrintEventHandler(AddressOf HandleObjectPrint)
            End If
            If Not (ObjectGetDataEvent Is Nothing) Then
                AddHandler ctl.ObjectGetData, New AxTx4oleLib._DTX4OLEEvents_ObjectGetDataEventHandler(AddressOf HandleObjectGetData)
            End If
            If Not (ObjectSetDataEvent Is Nothing) Then
                AddHandler ctl.ObjectSetData, New AxTx4oleLib._DTX4OLEEvents_ObjectSetDataEventHandler(AddressOf HandleObjectSetData)
            End If
            If Not (ObjectGethWndEvent Is Nothing) Then
                AddHandler ctl.ObjectGethWnd, New AxTx4oleLib._DTX4OLEEvents_ObjectGethWndEventHandler(AddressOf HandleObjectGethWnd)
            End If
            If Not (ObjectScrollOutEvent Is Nothing) Then
                AddHandler ctl.ObjectScrollOut, New AxTx4oleLib._DTX4OLEEvents_ObjectScrollOutEventHandler(AddressOf HandleObjectScrollOut)
            End If
            ' From AutoLink onward the blocks follow the same pattern, and only the handler type
            ' differs. Events declared below with System.EventArgs use System.EventHandler, and
            ' the others use the control's generated type, so that the Handle method, the delegate
            ' and the Event declaration all agree.
            If Not (AutoLinkEvent Is Nothing) Then
				AddHandler ctl.AutoLink, New System.EventHandler(AddressOf HandleAutoLink)
			End If
            If Not(FieldEnteredEvent Is Nothing) Then
				AddHandler ctl.FieldEntered, New AxTx4oleLib._DTX4OLEEvents_FieldEnteredEventHandler(AddressOf HandleFieldEntered)
			End If
            If Not(FieldLeftEvent Is Nothing) Then
				AddHandler ctl.FieldLeft, New AxTx4oleLib._DTX4OLEEvents_FieldLeftEventHandler(AddressOf HandleFieldLeft)
			End If
            If Not (HExpandEvent Is Nothing) Then
                AddHandler ctl.HExpand, New System.EventHandler(AddressOf HandleHExpand)
            End If
            If Not (VExpandEvent Is Nothing) Then
                AddHandler ctl.VExpand, New System.EventHandler(AddressOf HandleVExpand)
            End If
            If Not (ZoomedEvent Is Nothing) Then
                AddHandler ctl.Zoomed, New System.EventHandler(AddressOf HandleZoomed)
            End If
            If Not (CharFormatChangeEvent Is Nothing) Then
                AddHandler ctl.CharFormatChange, New System.EventHandler(AddressOf HandleCharFormatChange)
            End If
            If Not (PageFormatChangeEvent Is Nothing) Then
                AddHandler ctl.PageFormatChange, New System.EventHandler(AddressOf HandlePageFormatChange)
            End If
            If Not (ParagraphChangeEvent Is Nothing) Then
                AddHandler ctl.ParagraphChange, New System.EventHandler(AddressOf HandleParagraphChange)
            End If
            If Not (ParagraphFormatChangeEvent Is Nothing) Then
                AddHandler ctl.ParagraphFormatChange, New System.EventHandler(AddressOf HandleParagraphFormatChange)
            End If
	        If Not(CaretOutEvent Is Nothing) Then
				' The five caret events are separate events with separate fields. A subscriber for
				' CaretOut alone does not cause CaretOutLeft, CaretOutTop, CaretOutRight or
				' CaretOutBottom to be hooked on any control.
				AddHandler ctl.CaretOut, New System.EventHandler(AddressOf HandleCaretOut)
			End If
            If Not(CaretOutLeftEvent Is Nothing) Then
				AddHandler ctl.CaretOutLeft, New System.EventHandler(AddressOf HandleCaretOutLeft)
			End If
            If Not(CaretOutTopEvent Is Nothing) Then
				AddHandler ctl.CaretOutTop, New System.EventHandler(AddressOf HandleCaretOutTop)
			End If
            If Not(CaretOutRightEvent Is Nothing) Then
				AddHandler ctl.CaretOutRight, New System.EventHandler(AddressOf HandleCaretOutRight)
			End If
            If Not(CaretOutBottomEvent Is Nothing) Then
				AddHandler ctl.CaretOutBottom, New System.EventHandler(AddressOf HandleCaretOutBottom)
			End If
            If Not (AutoScrollEvent Is Nothing) Then
                AddHandler ctl.AutoScroll, New System.EventHandler(AddressOf HandleAutoScroll)
            End If
            If Not(KeyStateChangeEvent Is Nothing) Then
				AddHandler ctl.KeyStateChange, New System.EventHandler(AddressOf HandleKeyStateChange)
			End If
            If Not(ViewClickedEvent Is Nothing) Then
				AddHandler ctl.ViewClicked, New AxTx4oleLib._DTX4OLEEvents_ViewClickedEventHandler(AddressOf HandleViewClicked)
			End If
            If Not(ViewWordDblClickedEvent Is Nothing) Then
				AddHandler ctl.ViewWordDblClicked, New AxTx4oleLib._DTX4OLEEvents_ViewWordDblClickedEventHandler(AddressOf HandleViewWordDblClicked)
			End If
            If Not (TableCreatedEvent Is Nothing) Then
                ' TableCreated and TableDeleted carry their own argument classes, while
                ' TableFormatChanged further down is a plain EventHandler event. Each is tested
                ' and wired on its own.
                AddHandler ctl.TableCreated, New AxTx4oleLib._DTX4OLEEvents_TableCreatedEventHandler(AddressOf HandleTableCreated)
            End If
            If Not (TableDeletedEvent Is Nothing) Then
                AddHandler ctl.TableDeleted, New AxTx4oleLib._DTX4OLEEvents_TableDeletedEventHandler(AddressOf HandleTableDeleted)
            End If
            If Not (HeaderFooterActivatedEvent Is Nothing) Then
                AddHandler ctl.HeaderFooterActivated, New AxTx4oleLib._DTX4OLEEvents_HeaderFooterActivatedEventHandler(AddressOf HandleHeaderFooterActivated)
            End If
            If Not (HeaderFooterDeactivatedEvent Is Nothing) Then
                AddHandler ctl.HeaderFooterDeactivated, New AxTx4oleLib._DTX4OLEEvents_HeaderFooterDeactivatedEventHandler(AddressOf HandleHeaderFooterDeactivated)
            End If
            If Not (FieldLinkClickedEvent Is Nothing) Then
                AddHandler ctl.FieldLinkClicked, New AxTx4oleLib._DTX4OLEEvents_FieldLinkClickedEventHandler(AddressOf HandleFieldLinkClicked)
            End If
            If Not (StyleListChangedEvent Is Nothing) Then
                AddHandler ctl.StyleListChanged, New System.EventHandler(AddressOf HandleStyleListChanged)
            End If
            If Not (StyleChangedEventEvent Is Nothing) Then
                AddHandler ctl.StyleChangedEvent, New System.EventHandler(AddressOf HandleStyleChangedEvent)
            End If
            If Not (TableFormatChangedEvent Is Nothing) Then
                AddHandler ctl.TableFormatChanged, New System.EventHandler(AddressOf HandleTableFormatChanged)
            End If
            If Not (XMLNotWellFormedEvent Is Nothing) Then
                AddHandler ctl.XMLNotWellFormed, New AxTx4oleLib._DTX4OLEEvents_XMLNotWellFormedEventHandler(AddressOf HandleXMLNotWellFormed)
            End If
            If Not (XMLInvalidEvent Is Nothing) Then
                ' This class contains no RemoveHandler. A handler attached here therefore stays on
                ' the control even after every subscriber has left the array's event, and the
                ' control keeps calling the forwarder, whose RaiseEvent then reaches nobody.
                AddHandler ctl.XMLInvalid, New AxTx4oleLib._DTX4OLEEvents_XMLInvalidEventHandler(AddressOf HandleXMLInvalid)
            End If
        End Sub

#End Region

#Region " Delegate declarations for events defined on the constituent controls "

    ''' <summary>
    ''' Each declaration makes Visual Basic generate a delegate type and a private field named after
    ''' the event plus "Event". HookUpControlEvents tests that field, so renaming an event here also
    ''' renames the field it must test.
    ''' </summary>
    Event Change(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' DblClick and the events after it keep the control's own event names and argument types. A
    ''' handler moved from a single AxTXTextControl to the array therefore keeps the same parameter
    ''' list.
    ''' </summary>
    Event DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event HScroll(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event VScroll(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event PosChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event MoveEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event SizeEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' A handler for the array's KeyDownEvent receives the control's own KeyDown argument class,
    ''' not a Windows Forms KeyEventArgs, because the array declares the same type that the control
    ''' passes.
    ''' </summary>
    Event KeyDownEvent(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_KeyDownEvent)
    Event KeyPressEvent(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_KeyPressEvent)
    Event KeyUpEvent(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_KeyUpEvent)
    Event MouseDownEvent(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_MouseDownEvent)
    Event MouseMoveEvent(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_MouseMoveEvent)
    Event MouseUpEvent(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_MouseUpEvent)
    Event FieldChanged(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldChangedEvent)
    Event FieldClicked(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldClickedEvent)
    Event FieldCreated(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldCreatedEvent)
    Event FieldDblClicked(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldDblClickedEvent)
    Event FieldDeleted(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldDeletedEvent)
    Event FieldSetCursor(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldSetCursorEvent)
    Event ObjectClicked(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectClickedEvent)
    Event ObjectMoved(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectMovedEvent)
    Event ObjectSized(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectSizedEvent)
    ''' <summary>
    ''' ClickEvent carries only EventArgs, like the plain Change and DblClick events, even though
    ''' the Object and Field click events above and below carry their own argument classes.
    ''' </summary>
    Event ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event ObjectDblClicked(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectDblClickedEvent)
    ''' <summary>
    ''' The brackets are required because Error is a reserved word in Visual Basic.
    ''' </summary>
    Event [Error](ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ErrorEvent)
    Event ObjectDeleted(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectDeletedEvent)
    Event ObjectCreated(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectCreatedEvent)
    Event ConnectTools(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event ObjectSetZoom(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectSetZoomEvent)
    Event ObjectGetZoom(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectGetZoomEvent)
    Event ObjectPrint(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectPrintEvent)
    Event ObjectGetData(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectGetDataEvent)
    Event ObjectSetData(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectSetDataEvent)
    Event ObjectGethWnd(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectGethWndEvent)
    Event ObjectScrollOut(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectScrollOutEvent)
    Event AutoLink(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event FieldEntered(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldEnteredEvent)
    Event FieldLeft(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldLeftEvent)
    ''' <summary>
    ''' Brackets around a name that is not a reserved word change nothing. HExpand is declared,
    ''' raised and subscribed exactly as without them, and its backing field is still HExpandEvent.
    ''' </summary>
    Event [HExpand](ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event [VExpand](ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event Zoomed(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event CharFormatChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event PageFormatChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event [ParagraphChange](ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event [ParagraphFormatChange](ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event [CaretOut](ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event [CaretOutLeft](ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event [CaretOutTop](ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event [CaretOutRight](ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event [CaretOutBottom](ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event AutoScroll(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event KeyStateChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' The view and table events carry the control's generated argument classes. Their forwarders
    ''' pass these on unchanged, just as they do for the key, mouse, field and object events.
    ''' </summary>
    Event ViewClicked(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ViewClickedEvent)
    Event ViewWordDblClicked(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ViewWordDblClickedEvent)
    Event TableCreated(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_TableCreatedEvent)
    Event TableDeleted(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_TableDeletedEvent)
    Event HeaderFooterActivated(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_HeaderFooterActivatedEvent)
    Event HeaderFooterDeactivated(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_HeaderFooterDeactivatedEvent)
    Event FieldLinkClicked(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldLinkClickedEvent)
    Event StyleListChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event StyleChangedEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event TableFormatChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Event XMLNotWellFormed(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_XMLNotWellFormedEvent)
    Event XMLInvalid(ByVal sender As System.Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_XMLInvalidEvent)

#End Region

#Region " Control/Event mapper "

    ''' <summary>
    ''' Every forwarder passes on the original control as sender, not the array itself. A subscriber
    ''' can cast sender to AxTXTextControl and call GetIndex to learn which member raised the event.
    ''' The e object is handed on as received.
    ''' </summary>
    Private Sub HandleChange(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent Change(sender, e)
    End Sub

    Private Sub HandleDblClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' RaiseEvent does nothing when the array's DblClick has no subscriber. A forwarder that is
        ' still attached after every subscriber has left therefore just returns.
        RaiseEvent DblClick(sender, e)
    End Sub

    Private Sub HandleHScroll(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent HScroll(sender, e)
    End Sub

    Private Sub HandleVScroll(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent VScroll(sender, e)
    End Sub

    Private Sub HandlePosChange(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent PosChange(sender, e)
    End Sub

    Private Sub HandleMoveEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent MoveEvent(sender, e)
    End Sub

    Private Sub HandleSizeEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent SizeEvent(sender, e)
    End Sub

    Private Sub HandleKeyDownEvent(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_KeyDownEvent)
        ' e is the control's own KeyDown argument instance. RaiseEvent calls the array's
        ' subscribers one after another on the same thread, and an exception thrown by any of them
        ' propagates back through this method into the control's event call.
        RaiseEvent KeyDownEvent(sender, e)
    End Sub

    Private Sub HandleKeyPressEvent(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_KeyPressEvent)
        RaiseEvent KeyPressEvent(sender, e)
    End Sub

    Private Sub HandleKeyUpEvent(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_KeyUpEvent)
        RaiseEvent KeyUpEvent(sender, e)
    End Sub

    Private Sub HandleMouseDownEvent(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_MouseDownEvent)
        RaiseEvent MouseDownEvent(sender, e)
    End Sub

    Private Sub HandleMouseMoveEvent(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_MouseMoveEvent)
        RaiseEvent MouseMoveEvent(sender, e)
    End Sub

    Private Sub HandleMouseUpEvent(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_MouseUpEvent)
        RaiseEvent MouseUpEvent(sender, e)
    End Sub

    Private Sub HandleFieldChanged(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldChangedEvent)
        RaiseEvent FieldChanged(sender, e)
    End Sub

    Private Sub HandleFieldClicked(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldClickedEvent)
        RaiseEvent FieldClicked(sender, e)
    End Sub

    Private Sub HandleFieldCreated(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldCreatedEvent)
        RaiseEvent FieldCreated(sender, e)
    End Sub

    Private Sub HandleFieldDblClicked(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldDblClickedEvent)
        RaiseEvent FieldDblClicked(sender, e)
    End Sub

    Private Sub HandleFieldDeleted(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldDeletedEvent)
        RaiseEvent FieldDeleted(sender, e)
    End Sub

    Private Sub HandleFieldSetCursor(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldSetCursorEvent)
        RaiseEvent FieldSetCursor(sender, e)
    End Sub

    Private Sub HandleObjectClicked(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectClickedEvent)
        RaiseEvent ObjectClicked(sender, e)
    End Sub

    Private Sub HandleObjectMoved(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectMovedEvent)
        RaiseEvent ObjectMoved(sender, e)
    End Sub

    Private Sub HandleObjectSized(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectSizedEvent)
        RaiseEvent ObjectSized(sender, e)
    End Sub

    Private Sub HandleClickEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ClickEvent(sender, e)
    End Sub

    Private Sub HandleObjectDblClicked(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectDblClickedEvent)
        RaiseEvent ObjectDblClicked(sender, e)
    End Sub

    Private Sub HandleError(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ErrorEvent)
        ' The brackets are needed here too, because Error is a reserved word.
        RaiseEvent [Error](sender, e)
    End Sub

    Private Sub HandleObjectDeleted(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectDeletedEvent)
        RaiseEvent ObjectDeleted(sender, e)
    End Sub

    Private Sub HandleObjectCreated(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectCreatedEvent)
        RaiseEvent ObjectCreated(sender, e)
    End Sub

    ''' <summary>
    ''' The file has no Imports line, so the unqualified EventArgs here and in the other forwarders
    ''' resolves to System.EventArgs through the project's imports. That keeps it identical to the
    ''' type in the ConnectTools declaration.
    ''' </summary>
    Private Sub HandleConnectTools(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ConnectTools(sender, e)
    End Sub

    Private Sub HandleObjectSetZoom(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectSetZoomEvent)
        ' Subscribers run in the order in which they were added to the array's ObjectSetZoom. If
        ' several of them set values on e, the values left in e when this method returns are the
        ' last subscriber's.
        RaiseEvent ObjectSetZoom(sender, e)
    End Sub

    Private Sub HandleObjectGetZoom(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectGetZoomEvent)
        RaiseEvent ObjectGetZoom(sender, e)
    End Sub

    Private Sub HandleObjectPrint(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectPrintEvent)
        RaiseEvent ObjectPrint(sender, e)
    End Sub

    Private Sub HandleObjectGetData(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectGetDataEvent)
        RaiseEvent ObjectGetData(sender, e)
    End Sub

    Private Sub HandleObjectSetData(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectSetDataEvent)
        RaiseEvent ObjectSetData(sender, e)
    End Sub

    Private Sub HandleObjectGethWnd(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectGethWndEvent)
        RaiseEvent ObjectGethWnd(sender, e)
    End Sub

    Private Sub HandleObjectScrollOut(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ObjectScrollOutEvent)
        RaiseEvent ObjectScrollOut(sender, e)
    End Sub

    Private Sub HandleAutoLink(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent AutoLink(sender, e)
    End Sub

    Private Sub HandleFieldEntered(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldEnteredEvent)
        RaiseEvent FieldEntered(sender, e)
    End Sub

    Private Sub HandleFieldLeft(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldLeftEvent)
        RaiseEvent FieldLeft(sender, e)
    End Sub

    Private Sub HandleHExpand(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The bracketed name raises the same HExpand event declared above. It is not a separate
        ' event, and the field that HookUpControlEvents tests is unaffected by the brackets.
        RaiseEvent [HExpand](sender, e)
    End Sub

    Private Sub HandleVExpand(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent [VExpand](sender, e)
    End Sub

    Private Sub HandleZoomed(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent Zoomed(sender, e)
    End Sub

    Private Sub HandleCharFormatChange(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent CharFormatChange(sender, e)
    End Sub

    Private Sub HandlePageFormatChange(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent PageFormatChange(sender, e)
    End Sub

    Private Sub HandleParagraphChange(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent [ParagraphChange](sender, e)
    End Sub

    Private Sub HandleParagraphFormatChange(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent [ParagraphFormatChange](sender, e)
    End Sub

    Private Sub HandleCaretOut(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Each caret forwarder raises only its own event. A CaretOutLeft from the control reaches
        ' subscribers of CaretOutLeft, and no subscriber of CaretOut sees it through this class.
        RaiseEvent [CaretOut](sender, e)
    End Sub

    Private Sub HandleCaretOutLeft(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent [CaretOutLeft](sender, e)
    End Sub

    Private Sub HandleCaretOutTop(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent [CaretOutTop](sender, e)
    End Sub

    Private Sub HandleCaretOutRight(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent [CaretOutRight](sender, e)
    End Sub

    Private Sub HandleCaretOutBottom(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent [CaretOutBottom](sender, e)
    End Sub

    Private Sub HandleAutoScroll(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent AutoScroll(sender, e)
    End Sub

    Private Sub HandleKeyStateChange(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent KeyStateChange(sender, e)
    End Sub

    Private Sub HandleViewClicked(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ViewClickedEvent)
        RaiseEvent ViewClicked(sender, e)
    End Sub

    Private Sub HandleViewWordDblClicked(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_ViewWordDblClickedEvent)
        RaiseEvent ViewWordDblClicked(sender, e)
    End Sub

    Private Sub HandleTableCreated(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_TableCreatedEvent)
        RaiseEvent TableCreated(sender, e)
    End Sub

    Private Sub HandleTableDeleted(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_TableDeletedEvent)
        RaiseEvent TableDeleted(sender, e)
    End Sub

    Private Sub HandleHeaderFooterActivated(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_HeaderFooterActivatedEvent)
        RaiseEvent HeaderFooterActivated(sender, e)
    End Sub

    Private Sub HandleHeaderFooterDeactivated(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_HeaderFooterDeactivatedEvent)
        RaiseEvent HeaderFooterDeactivated(sender, e)
    End Sub

    Private Sub HandleFieldLinkClicked(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_FieldLinkClickedEvent)
        RaiseEvent FieldLinkClicked(sender, e)
    End Sub

    Private Sub HandleStyleListChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent StyleListChanged(sender, e)
    End Sub

    Private Sub HandleStyleChangedEvent(ByVal sender As Object, ByVal e As EventArgs)
        ' StyleChangedEvent is raised under its full name, which matches its Event declaration, so
        ' its backing field keeps the doubled suffix that HookUpControlEvents tests.
        RaiseEvent StyleChangedEvent(sender, e)
    End Sub

    Private Sub HandleTableFormatChanged(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent TableFormatChanged(sender, e)
    End Sub

    Private Sub HandleXMLNotWellFormed(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_XMLNotWellFormedEvent)
        RaiseEvent XMLNotWellFormed(sender, e)
    End Sub

    Private Sub HandleXMLInvalid(ByVal sender As Object, ByVal e As AxTx4oleLib._DTX4OLEEvents_XMLInvalidEvent)
        ' A new forwarder added after this one must take the same parameter types as the control's
        ' handler delegate for its event. Otherwise AddressOf in HookUpControlEvents cannot bind
        ' it to that delegate.
        RaiseEvent XMLInvalid(sender, e)
    End Sub
#End Region

End Class
