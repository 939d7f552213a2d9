/*
 * Maps the image edit control's outgoing events into .NET in three layers. _DImgEditEvents is the
 * IDispatch source interface, and its members are matched by DispId. _DImgEditEvents_Event offers
 * the same events as .NET events typed by the delegates declared here, and its ComEventInterface
 * attribute routes subscriptions to _DImgEditEvents_EventProvider, whose explicit accessors
 * forward to its add_ and remove_ methods. _DImgEditEvents_SinkHelper implements the source
 * interface in managed code with one delegate field per event; each event method invokes its field
 * if set and otherwise returns. Arguments passed by ref carry a handler's changes back to the
 * control.
 */
using System.Runtime.InteropServices;
namespace ImgeditLibCtl
{
/// <summary>
/// The image edit control's events, IID from its provider. Events are dispatched by DispId: the stock
/// events use the standard OLE ids.
/// </summary>
[ComImport]
[Guid("6D940282-9F11-11CE-83FD-02608C3EC08A")]
[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
public interface _DImgEditEvents
{
    /// <summary>
    /// Stock events sit at -600 to -609 and the control's own events at 1 to 18, 28 in all. The
    /// control fires each event by id, so member order here need not match any other interface, but
    /// a changed id would send that event to another method or to none.
    /// </summary>
    [DispId(-602)]
    void KeyDown ([In, Out] ref short KeyCode, short Shift) ;

    [DispId(-604)]
    void KeyUp ([In, Out] ref short KeyCode, short Shift) ;

    /// <summary>
    /// KeyAscii is in/out: whatever value is left in it after the handlers run is returned to the
    /// control.
    /// </summary>
    [DispId(-603)]
    void KeyPress ([In, Out] ref short KeyAscii) ;

    /// <summary>
    /// Button and Shift are shorts, while X and Y carry the pixel-position aliases and marshal as
    /// int. All three mouse events share this signature.
    /// </summary>
    [DispId(-605)]
    void MouseDown (short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y) ;

    [DispId(-606)]
    void MouseMove (short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y) ;

    [DispId(-607)]
    void MouseUp (short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y) ;

    [DispId(-600)]
    void Click () ;

    /// <summary>
    /// DblClick, at -601, is the one stock event here that the annotation tool's event interface
    /// does not declare.
    /// </summary>
    [DispId(-601)]
    void DblClick () ;

    /// <summary>
    /// Of the seven arguments, only Description and CancelDisplay are in/out. A handler can rewrite
    /// the message text or set the flag, and the control receives both on return.
    /// </summary>
    [DispId(-608)]
    void Error (short Number, [In, Out] [MarshalAs(UnmanagedType.BStr)] ref string Description, int Scode, [MarshalAs(UnmanagedType.BStr)] string Source, [MarshalAs(UnmanagedType.BStr)] string HelpFile, int HelpContext, [In, Out] ref bool CancelDisplay) ;

    /// <summary>
    /// The control's own events are numbered from 1 in declaration order, running from Close at 1
    /// to PasteClip at 18.
    /// </summary>
    [DispId(1)]
    void Close () ;

    /// <summary>
    /// Left and Top carry the pixel-position aliases and Width and Height the pixel-size aliases;
    /// the aliases only name type library types, and all four marshal as int. MarkType is a short
    /// and GroupName a BSTR. MarkSelect at DispId 8 takes the same six arguments.
    /// </summary>
    [DispId(2)]
    void MarkEnd ([ComAliasName("stdole.OLE_XPOS_PIXELS")] int Left, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Top, [ComAliasName("stdole.OLE_XSIZE_PIXELS")] int Width, [ComAliasName("stdole.OLE_YSIZE_PIXELS")] int Height, short MarkType, [MarshalAs(UnmanagedType.BStr)] string GroupName) ;

    [DispId(3)]
    void ToolSelected (short ToolId) ;

    /// <summary>
    /// Takes the same rectangle arguments as MarkEnd, without a mark type or group name. MarkMove
    /// at DispId 11 has this exact signature.
    /// </summary>
    [DispId(4)]
    void SelectionRectDrawn ([ComAliasName("stdole.OLE_XPOS_PIXELS")] int Left, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Top, [ComAliasName("stdole.OLE_XSIZE_PIXELS")] int Width, [ComAliasName("stdole.OLE_YSIZE_PIXELS")] int Height) ;

    [DispId(5)]
    void ToolTip (short Index) ;

    [DispId(6)]
    void ToolPaletteHidden () ;

    [DispId(7)]
    void Scroll () ;

    [DispId(8)]
    void MarkSelect ([ComAliasName("stdole.OLE_XPOS_PIXELS")] int Left, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Top, [ComAliasName("stdole.OLE_XSIZE_PIXELS")] int Width, [ComAliasName("stdole.OLE_YSIZE_PIXELS")] int Height, short MarkType, [MarshalAs(UnmanagedType.BStr)] string GroupName) ;

    [DispId(9)]
    void PasteCompleted () ;

    [DispId(10)]
    void Load () ;

    [DispId(11)]
    void MarkMove ([ComAliasName("stdole.OLE_XPOS_PIXELS")] int Left, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Top, [ComAliasName("stdole.OLE_XSIZE_PIXELS")] int Width, [ComAliasName("stdole.OLE_YSIZE_PIXELS")] int Height) ;

    [DispId(12)]
    void PagePropertiesClose () ;

    /// <summary>
    /// ContinuePrinting is the only in/out argument among the control's own events. PagesPrinted is
    /// in-only, so only the flag travels back to the control.
    /// </summary>
    [DispId(13)]
    void CheckContinuePrinting (int PagesPrinted, [In, Out] ref bool ContinuePrinting) ;

    [DispId(14)]
    void HyperlinkGoToPage (int Page) ;

    [DispId(15)]
    void ErrorSavingUndoInformation () ;

    /// <summary>
    /// Every string argument in this interface is in-only except Error's Description, so a
    /// handler's change to Document stays on the managed side.
    /// </summary>
    [DispId(16)]
    void HyperlinkGoToDoc ([MarshalAs(UnmanagedType.BStr)] string Document) ;

    [DispId(17)]
    void EditingTextAnnotation (bool Editing) ;

    [DispId(18)]
    void PasteClip () ;

    /// <summary>
    /// ReadyStateChange keeps its stock id of -609 even though it is listed after the custom
    /// events; its position in the list has no effect on dispatch.
    /// </summary>
    [DispId(-609)]
    void ReadyStateChange (int ReadyState) ;
}

/// <summary>
/// These delegates are the .NET handler types, one per event. ComVisible(false) keeps them out of
/// COM, and they carry no marshalling attributes because only managed code invokes them. Each ref
/// in a source method stays ref here, which is how a handler's write reaches the control.
/// </summary>
[ComVisible(false)]
public delegate void _DImgEditEvents_KeyDownEventHandler (ref short KeyCode, short Shift) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_KeyUpEventHandler (ref short KeyCode, short Shift) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_KeyPressEventHandler (ref short KeyAscii) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_MouseDownEventHandler (short Button, short Shift, int X, int Y) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_MouseMoveEventHandler (short Button, short Shift, int X, int Y) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_MouseUpEventHandler (short Button, short Shift, int X, int Y) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_ClickEventHandler () ;

[ComVisible(false)]
public delegate void _DImgEditEvents_DblClickEventHandler () ;

[ComVisible(false)]
public delegate void _DImgEditEvents_ErrorEventHandler (short Number, ref string Description, int Scode, string Source, string HelpFile, int HelpContext, ref bool CancelDisplay) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_CloseEventHandler () ;

[ComVisible(false)]
public delegate void _DImgEditEvents_MarkEndEventHandler (int Left, int Top, int Width, int Height, short MarkType, string GroupName) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_ToolSelectedEventHandler (short ToolId) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_SelectionRectDrawnEventHandler (int Left, int Top, int Width, int Height) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_ToolTipEventHandler (short Index) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_ToolPaletteHiddenEventHandler () ;

[ComVisible(false)]
public delegate void _DImgEditEvents_ScrollEventHandler () ;

[ComVisible(false)]
public delegate void _DImgEditEvents_MarkSelectEventHandler (int Left, int Top, int Width, int Height, short MarkType, string GroupName) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_PasteCompletedEventHandler () ;

[ComVisible(false)]
public delegate void _DImgEditEvents_LoadEventHandler () ;

[ComVisible(false)]
public delegate void _DImgEditEvents_MarkMoveEventHandler (int Left, int Top, int Width, int Height) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_PagePropertiesCloseEventHandler () ;

[ComVisible(false)]
public delegate void _DImgEditEvents_CheckContinuePrintingEventHandler (int PagesPrinted, ref bool ContinuePrinting) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_HyperlinkGoToPageEventHandler (int Page) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_ErrorSavingUndoInformationEventHandler () ;

[ComVisible(false)]
public delegate void _DImgEditEvents_HyperlinkGoToDocEventHandler (string Document) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_EditingTextAnnotationEventHandler (bool Editing) ;

[ComVisible(false)]
public delegate void _DImgEditEvents_PasteClipEventHandler () ;

[ComVisible(false)]
public delegate void _DImgEditEvents_ReadyStateChangeEventHandler (int ReadyState) ;

/// <summary>
/// The attribute pairs this .NET-facing interface with the source interface and the provider type.
/// The runtime therefore sends add and remove calls on these events, made through a COM object, to
/// _DImgEditEvents_EventProvider instead of to the object.
/// </summary>
[ComEventInterface(typeof(_DImgEditEvents), typeof(_DImgEditEvents_EventProvider))]
[TypeLibType(TypeLibTypeFlags.FHidden)]
[ComVisible(false)]
public interface _DImgEditEvents_Event
{
    /// <summary>
    /// The event list mirrors the 28 source methods, and each event is typed by the delegate of the
    /// same name.
    /// </summary>
    event _DImgEditEvents_KeyDownEventHandler KeyDown ;
    event _DImgEditEvents_KeyUpEventHandler KeyUp ;
    event _DImgEditEvents_KeyPressEventHandler KeyPress ;
    event _DImgEditEvents_MouseDownEventHandler MouseDown ;
    event _DImgEditEvents_MouseMoveEventHandler MouseMove ;
    event _DImgEditEvents_MouseUpEventHandler MouseUp ;
    event _DImgEditEvents_ClickEventHandler Click ;
    event _DImgEditEvents_DblClickEventHandler DblClick ;
    event _DImgEditEvents_ErrorEventHandler Error ;
    event _DImgEditEvents_CloseEventHandler Close ;
    event _DImgEditEvents_MarkEndEventHandler MarkEnd ;
    event _DImgEditEvents_ToolSelectedEventHandler ToolSelected ;
    event _DImgEditEvents_SelectionRectDrawnEventHandler SelectionRectDrawn ;
    event _DImgEditEvents_ToolTipEventHandler ToolTip ;
    event _DImgEditEvents_ToolPaletteHiddenEventHandler ToolPaletteHidden ;
    event _DImgEditEvents_ScrollEventHandler Scroll ;
    event _DImgEditEvents_MarkSelectEventHandler MarkSelect ;
    event _DImgEditEvents_PasteCompletedEventHandler PasteCompleted ;
    event _DImgEditEvents_LoadEventHandler Load ;
    event _DImgEditEvents_MarkMoveEventHandler MarkMove ;
    event _DImgEditEvents_PagePropertiesCloseEventHandler PagePropertiesClose ;
    event _DImgEditEvents_CheckContinuePrintingEventHandler CheckContinuePrinting ;
    event _DImgEditEvents_HyperlinkGoToPageEventHandler HyperlinkGoToPage ;
    event _DImgEditEvents_ErrorSavingUndoInformationEventHandler ErrorSavingUndoInformation ;
    event _DImgEditEvents_HyperlinkGoToDocEventHandler HyperlinkGoToDoc ;
    event _DImgEditEvents_EditingTextAnnotationEventHandler EditingTextAnnotation ;
    event _DImgEditEvents_PasteClipEventHandler PasteClip ;
    event _DImgEditEvents_ReadyStateChangeEventHandler ReadyStateChange ;
}

internal sealed partial class _DImgEditEvents_EventProvider
{
    /// <summary>
    /// The explicit implementations make these events reachable only through _DImgEditEvents_Event.
    /// Each accessor pair forwards to the provider's add_ or remove_ method for the same event, so
    /// adding an event means adding its accessor pair here and its forwarding methods.
    /// </summary>
    event _DImgEditEvents_KeyDownEventHandler _DImgEditEvents_Event.KeyDown
    {
        add { add_KeyDown(value) ; }
        remove { remove_KeyDown(value) ; }
    }

    event _DImgEditEvents_KeyUpEventHandler _DImgEditEvents_Event.KeyUp
    {
        add { add_KeyUp(value) ; }
        remove { remove_KeyUp(value) ; }
    }

    event _DImgEditEvents_KeyPressEventHandler _DImgEditEvents_Event.KeyPress
    {
        add { add_KeyPress(value) ; }
        remove { remove_KeyPress(value) ; }
    }

    event _DImgEditEvents_MouseDownEventHandler _DImgEditEvents_Event.MouseDown
    {
        add { add_MouseDown(value) ; }
        remove { remove_MouseDown(value) ; }
    }

    event _DImgEditEvents_MouseMoveEventHandler _DImgEditEvents_Event.MouseMove
    {
        add { add_MouseMove(value) ; }
        remove { remove_MouseMove(value) ; }
    }

    event _DImgEditEvents_MouseUpEventHandler _DImgEditEvents_Event.MouseUp
    {
        add { add_MouseUp(value) ; }
        remove { remove_MouseUp(value) ; }
    }

    event _DImgEditEvents_ClickEventHandler _DImgEditEvents_Event.Click
    {
        add { add_Click(value) ; }
        remove { remove_Click(value) ; }
    }

    event _DImgEditEvents_DblClickEventHandler _DImgEditEvents_Event.DblClick
    {
        add { add_DblClick(value) ; }
        remove { remove_DblClick(value) ; }
    }

    event _DImgEditEvents_ErrorEventHandler _DImgEditEvents_Event.Error
    {
        add { add_Error(value) ; }
        remove { remove_Error(value) ; }
    }

    event _DImgEditEvents_CloseEventHandler _DImgEditEvents_Event.Close
    {
        add { add_Close(value) ; }
        remove { remove_Close(value) ; }
    }

    event _DImgEditEvents_MarkEndEventHandler _DImgEditEvents_Event.MarkEnd
    {
        add { add_MarkEnd(value) ; }
        remove { remove_MarkEnd(value) ; }
    }

    event _DImgEditEvents_ToolSelectedEventHandler _DImgEditEvents_Event.ToolSelected
    {
        add { add_ToolSelected(value) ; }
        remove { remove_ToolSelected(value) ; }
    }

    event _DImgEditEvents_SelectionRectDrawnEventHandler _DImgEditEvents_Event.SelectionRectDrawn
    {
        add { add_SelectionRectDrawn(value) ; }
        remove { remove_SelectionRectDrawn(value) ; }
    }

    event _DImgEditEvents_ToolTipEventHandler _DImgEditEvents_Event.ToolTip
    {
        add { add_ToolTip(value) ; }
        remove { remove_ToolTip(value) ; }
    }

    event _DImgEditEvents_ToolPaletteHiddenEventHandler _DImgEditEvents_Event.ToolPaletteHidden
    {
        add { add_ToolPaletteHidden(value) ; }
        remove { remove_ToolPaletteHidden(value) ; }
    }

    event _DImgEditEvents_ScrollEventHandler _DImgEditEvents_Event.Scroll
    {
        add { add_Scroll(value) ; }
        remove { remove_Scroll(value) ; }
    }

    event _DImgEditEvents_MarkSelectEventHandler _DImgEditEvents_Event.MarkSelect
    {
        add { add_MarkSelect(value) ; }
        remove { remove_MarkSelect(value) ; }
    }

    event _DImgEditEvents_PasteCompletedEventHandler _DImgEditEvents_Event.PasteCompleted
    {
        add { add_PasteCompleted(value) ; }
        remove { remove_PasteCompleted(value) ; }
    }

    event _DImgEditEvents_LoadEventHandler _DImgEditEvents_Event.Load
    {
        add { add_Load(value) ; }
        remove { remove_Load(value) ; }
    }

    event _DImgEditEvents_MarkMoveEventHandler _DImgEditEvents_Event.MarkMove
    {
        add { add_MarkMove(value) ; }
        remove { remove_MarkMove(value) ; }
    }

    event _DImgEditEvents_PagePropertiesCloseEventHandler _DImgEditEvents_Event.PagePropertiesClose
    {
        add { add_PagePropertiesClose(value) ; }
        remove { remove_PagePropertiesClose(value) ; }
    }

    event _DImgEditEvents_CheckContinuePrintingEventHandler _DImgEditEvents_Event.CheckContinuePrinting
    {
        add { add_CheckContinuePrinting(value) ; }
        remove { remove_CheckContinuePrinting(value) ; }
    }

    event _DImgEditEvents_HyperlinkGoToPageEventHandler _DImgEditEvents_Event.HyperlinkGoToPage
    {
        add { add_HyperlinkGoToPage(value) ; }
        remove { remove_HyperlinkGoToPage(value) ; }
    }

    event _DImgEditEvents_ErrorSavingUndoInformationEventHandler _DImgEditEvents_Event.ErrorSavingUndoInformation
    {
        add { add_ErrorSavingUndoInformation(value) ; }
        remove { remove_ErrorSavingUndoInformation(value) ; }
    }

    event _DImgEditEvents_HyperlinkGoToDocEventHandler _DImgEditEvents_Event.HyperlinkGoToDoc
    {
        add { add_HyperlinkGoToDoc(value) ; }
        remove { remove_HyperlinkGoToDoc(value) ; }
    }

    event _DImgEditEvents_EditingTextAnnotationEventHandler _DImgEditEvents_Event.EditingTextAnnotation
    {
        add { add_EditingTextAnnotation(value) ; }
        remove { remove_EditingTextAnnotation(value) ; }
    }

    event _DImgEditEvents_PasteClipEventHandler _DImgEditEvents_Event.PasteClip
    {
        add { add_PasteClip(value) ; }
        remove { remove_PasteClip(value) ; }
    }

    event _DImgEditEvents_ReadyStateChangeEventHandler _DImgEditEvents_Event.ReadyStateChange
    {
        add { add_ReadyStateChange(value) ; }
        remove { remove_ReadyStateChange(value) ; }
    }
}

/// <summary>
/// Receives the control's event calls in managed code by implementing the source interface.
/// ClassInterfaceType.None means COM sees only _DImgEditEvents rather than a generated class
/// interface, and FHidden marks the class hidden in the type library.
/// </summary>
[TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
[ClassInterfaceAttribute(ClassInterfaceType.None)]
public sealed class _DImgEditEvents_SinkHelper : _DImgEditEvents
{
    /// <summary>
    /// One public field per event, holding the handler or chain of handlers that the matching
    /// method calls. While a field is null, its event is ignored; replacing a field replaces every
    /// handler for that event.
    /// </summary>
    public _DImgEditEvents_KeyDownEventHandler m_KeyDownDelegate ;
    public _DImgEditEvents_KeyUpEventHandler m_KeyUpDelegate ;
    public _DImgEditEvents_KeyPressEventHandler m_KeyPressDelegate ;
    public _DImgEditEvents_MouseDownEventHandler m_MouseDownDelegate ;
    public _DImgEditEvents_MouseMoveEventHandler m_MouseMoveDelegate ;
    public _DImgEditEvents_MouseUpEventHandler m_MouseUpDelegate ;
    public _DImgEditEvents_ClickEventHandler m_ClickDelegate ;
    public _DImgEditEvents_DblClickEventHandler m_DblClickDelegate ;
    public _DImgEditEvents_ErrorEventHandler m_ErrorDelegate ;
    public _DImgEditEvents_CloseEventHandler m_CloseDelegate ;
    public _DImgEditEvents_MarkEndEventHandler m_MarkEndDelegate ;
    public _DImgEditEvents_ToolSelectedEventHandler m_ToolSelectedDelegate ;
    public _DImgEditEvents_SelectionRectDrawnEventHandler m_SelectionRectDrawnDelegate ;
    public _DImgEditEvents_ToolTipEventHandler m_ToolTipDelegate ;
    public _DImgEditEvents_ToolPaletteHiddenEventHandler m_ToolPaletteHiddenDelegate ;
    public _DImgEditEvents_ScrollEventHandler m_ScrollDelegate ;
    public _DImgEditEvents_MarkSelectEventHandler m_MarkSelectDelegate ;
    public _DImgEditEvents_PasteCompletedEventHandler m_PasteCompletedDelegate ;
    public _DImgEditEvents_LoadEventHandler m_LoadDelegate ;
    public _DImgEditEvents_MarkMoveEventHandler m_MarkMoveDelegate ;
    public _DImgEditEvents_PagePropertiesCloseEventHandler m_PagePropertiesCloseDelegate ;
    public _DImgEditEvents_CheckContinuePrintingEventHandler m_CheckContinuePrintingDelegate ;
    public _DImgEditEvents_HyperlinkGoToPageEventHandler m_HyperlinkGoToPageDelegate ;
    public _DImgEditEvents_ErrorSavingUndoInformationEventHandler m_ErrorSavingUndoInformationDelegate ;
    public _DImgEditEvents_HyperlinkGoToDocEventHandler m_HyperlinkGoToDocDelegate ;
    public _DImgEditEvents_EditingTextAnnotationEventHandler m_EditingTextAnnotationDelegate ;
    public _DImgEditEvents_PasteClipEventHandler m_PasteClipDelegate ;
    public _DImgEditEvents_ReadyStateChangeEventHandler m_ReadyStateChangeDelegate ;

    /// <summary>
    /// Set to 0 by the constructor; no member of this class reads or writes it after that.
    /// </summary>
    public int m_dwCookie ;

    public void KeyDown (ref short KeyCode, short Shift)
    {
        // KeyCode goes to the handler by ref. If it arrives as 65 and the handler writes 0, the
        // method returns 0 in KeyCode, and the [In, Out] parameter hands that back to the control.
        // The return only leaves early, since nothing follows it.
        if (m_KeyDownDelegate != null) { m_KeyDownDelegate(ref KeyCode, Shift) ;  return ; } ;
    }

    public void KeyUp (ref short KeyCode, short Shift)
    {
        // KeyUp follows the same by-ref path as KeyDown; with no handler, KeyCode goes back to the
        // control unchanged.
        if (m_KeyUpDelegate != null) { m_KeyUpDelegate(ref KeyCode, Shift) ;  return ; } ;
    }

    public void KeyPress (ref short KeyAscii)
    {
        // KeyAscii follows the same by-ref path as KeyCode in KeyDown.
        if (m_KeyPressDelegate != null) { m_KeyPressDelegate(ref KeyAscii) ;  return ; } ;
    }

    public void MouseDown (short Button, short Shift, int X, int Y)
    {
        // Button, Shift and the pixel coordinates pass through unchanged; with no handler, the
        // call simply returns.
        if (m_MouseDownDelegate != null) { m_MouseDownDelegate(Button, Shift, X, Y) ;  return ; } ;
    }

    public void MouseMove (short Button, short Shift, int X, int Y)
    {
        if (m_MouseMoveDelegate != null) { m_MouseMoveDelegate(Button, Shift, X, Y) ;  return ; } ;
    }

    public void MouseUp (short Button, short Shift, int X, int Y)
    {
        if (m_MouseUpDelegate != null) { m_MouseUpDelegate(Button, Shift, X, Y) ;  return ; } ;
    }

    public void Click ()
    {
        // Events without arguments only test the field and invoke it, so their handlers have no
        // way to send anything back.
        if (m_ClickDelegate != null) { m_ClickDelegate() ;  return ; } ;
    }

    public void DblClick ()
    {
        if (m_DblClickDelegate != null) { m_DblClickDelegate() ;  return ; } ;
    }

    public void Error (short Number, ref string Description, int Scode, string Source, string HelpFile, int HelpContext, ref bool CancelDisplay)
    {
        // If the field holds a chain of several handlers, they run in the order they were
        // combined, all on the same Description and CancelDisplay variables. Each handler sees
        // what the one before it wrote, and the control gets the last values; two handlers that
        // set CancelDisplay to true and then to false return false.
        if (m_ErrorDelegate != null) { m_ErrorDelegate(Number, ref Description, Scode, Source, HelpFile, HelpContext, ref CancelDisplay) ;  return ; } ;
    }

    public void Close ()
    {
        if (m_CloseDelegate != null) { m_CloseDelegate() ;  return ; } ;
    }

    public void MarkEnd (int Left, int Top, int Width, int Height, short MarkType, string GroupName)
    {
        // The six arguments go to the handler in order, and GroupName is handed on as received,
        // with no null or empty check.
        if (m_MarkEndDelegate != null) { m_MarkEndDelegate(Left, Top, Width, Height, MarkType, GroupName) ;  return ; } ;
    }

    public void ToolSelected (short ToolId)
    {
        if (m_ToolSelectedDelegate != null) { m_ToolSelectedDelegate(ToolId) ;  return ; } ;
    }

    public void SelectionRectDrawn (int Left, int Top, int Width, int Height)
    {
        // The rectangle arrives in the order Left, Top, Width, Height and goes to the handler in
        // the same order.
        if (m_SelectionRectDrawnDelegate != null) { m_SelectionRectDrawnDelegate(Left, Top, Width, Height) ;  return ; } ;
    }

    public void ToolTip (short Index)
    {
        if (m_ToolTipDelegate != null) { m_ToolTipDelegate(Index) ;  return ; } ;
    }

    public void ToolPaletteHidden ()
    {
        if (m_ToolPaletteHiddenDelegate != null) { m_ToolPaletteHiddenDelegate() ;  return ; } ;
    }

    public void Scroll ()
    {
        if (m_ScrollDelegate != null) { m_ScrollDelegate() ;  return ; } ;
    }

    public void MarkSelect (int Left, int Top, int Width, int Height, short MarkType, string GroupName)
    {
        // Passes its arguments through just as MarkEnd does, in the order the source method
        // declares them.
        if (m_MarkSelectDelegate != null) { m_MarkSelectDelegate(Left, Top, Width, Height, MarkType, GroupName) ;  return ; } ;
    }

    public void PasteCompleted ()
    {
        if (m_PasteCompletedDelegate != null) { m_PasteCompletedDelegate() ;  return ; } ;
    }

    public void Load ()
    {
        // Load carries no arguments, so the sink only forwards the notification.
        if (m_LoadDelegate != null) { m_LoadDelegate() ;  return ; } ;
    }

    public void MarkMove (int Left, int Top, int Width, int Height)
    {
        if (m_MarkMoveDelegate != null) { m_MarkMoveDelegate(Left, Top, Width, Height) ;  return ; } ;
    }

    public void PagePropertiesClose ()
    {
        if (m_PagePropertiesCloseDelegate != null) { m_PagePropertiesCloseDelegate() ;  return ; } ;
    }

    public void CheckContinuePrinting (int PagesPrinted, ref bool ContinuePrinting)
    {
        // With no handler, ContinuePrinting is never assigned, so the control gets back the value
        // it passed in. If a handler writes false when PagesPrinted is 3, false is what goes back.
        if (m_CheckContinuePrintingDelegate != null) { m_CheckContinuePrintingDelegate(PagesPrinted, ref ContinuePrinting) ;  return ; } ;
    }

    public void HyperlinkGoToPage (int Page)
    {
        // Page is forwarded unchecked, so zero or negative values reach the handler as they are.
        if (m_HyperlinkGoToPageDelegate != null) { m_HyperlinkGoToPageDelegate(Page) ;  return ; } ;
    }

    public void ErrorSavingUndoInformation ()
    {
        if (m_ErrorSavingUndoInformationDelegate != null) { m_ErrorSavingUndoInformationDelegate() ;  return ; } ;
    }

    public void HyperlinkGoToDoc (string Document)
    {
        // Document is handed on as received, with no null or empty check.
        if (m_HyperlinkGoToDocDelegate != null) { m_HyperlinkGoToDocDelegate(Document) ;  return ; } ;
    }

    public void EditingTextAnnotation (bool Editing)
    {
        // Editing is a plain bool; unlike the ref flags above, a handler's change to it goes
        // nowhere.
        if (m_EditingTextAnnotationDelegate != null) { m_EditingTextAnnotationDelegate(Editing) ;  return ; } ;
    }

    public void PasteClip ()
    {
        if (m_PasteClipDelegate != null) { m_PasteClipDelegate() ;  return ; } ;
    }

    public void ReadyStateChange (int ReadyState)
    {
        // The last event method; like the others, it does nothing when its field is null.
        if (m_ReadyStateChangeDelegate != null) { m_ReadyStateChangeDelegate(ReadyState) ;  return ; } ;
    }

    /// <summary>
    /// Internal, so only code in this assembly can create a sink. A new sink starts with a cookie
    /// of 0 and no handlers, so every event method is a no-op until its delegate field is assigned.
    /// </summary>
    internal _DImgEditEvents_SinkHelper ()
    {
        m_dwCookie = 0 ;
        m_KeyDownDelegate = null ;
        m_KeyUpDelegate = null ;
        m_KeyPressDelegate = null ;
        m_MouseDownDelegate = null ;
        m_MouseMoveDelegate = null ;
        m_MouseUpDelegate = null ;
        m_ClickDelegate = null ;
        m_DblClickDelegate = null ;
        m_ErrorDelegate = null ;
        m_CloseDelegate = null ;
        m_MarkEndDelegate = null ;
        m_ToolSelectedDelegate = null ;
        m_SelectionRectDrawnDelegate = null ;
        m_ToolTipDelegate = null ;
        m_ToolPaletteHiddenDelegate = null ;
        m_ScrollDelegate = null ;
        m_MarkSelectDelegate = null ;
        m_PasteCompletedDelegate = null ;
        m_LoadDelegate = null ;
        m_MarkMoveDelegate = null ;
        m_PagePropertiesCloseDelegate = null ;
        m_CheckContinuePrintingDelegate = null ;
        m_HyperlinkGoToPageDelegate = null ;
        m_ErrorSavingUndoInformationDelegate = null ;
        m_HyperlinkGoToDocDelegate = null ;
        m_EditingTextAnnotationDelegate = null ;
        m_PasteClipDelegate = null ;
        m_ReadyStateChangeDelegate = null ;
    }
}
}
