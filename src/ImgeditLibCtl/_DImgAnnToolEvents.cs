/*
 * Gives .NET code a typed view of the annotation tool control through COM. Method calls go through
 * the IDispatch-only interface _DImgAnnTool and are bound by DispId, and the coclass interface
 * lets code write new ImgAnnTool() to create ImgAnnToolClass. Events flow the other way: the
 * control fires the dispatch source interface by DispId, while .NET code subscribes through
 * _DImgAnnToolEvents_Event. That interface's ComEventInterface attribute routes each add or remove
 * to _DImgAnnToolEvents_EventProvider, which forwards it to its add_ and remove_ methods.
 */
using System.Runtime.InteropServices;
namespace ImgeditLibCtl
{
/// <summary>
/// The annotation tool's dispatch interface, with the members of ImgAnnToolClass. Its IID follows
/// the control's numbering (class ...85, events ...87).
/// </summary>
[ComImport]
[Guid("6D940286-9F11-11CE-83FD-02608C3EC08A")]
[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
public interface _DImgAnnTool
{
    /// <summary>
    /// Calls go through IDispatch::Invoke with this id, so the id, not the member's position, must
    /// match what the control expects.
    /// </summary>
    [DispId(302)]
    [return: MarshalAs(UnmanagedType.BStr)]
    string GetVersion () ;

    /// <summary>
    /// The OLE_XPOS and OLE_YPOS aliases only name the type library types of Left and Top; both
    /// still marshal as plain int pixels.
    /// </summary>
    [DispId(301)]
    void Draw ([ComAliasName("stdole.OLE_XPOS_PIXELS")] int Left, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Top, [MarshalAs(UnmanagedType.Struct), Optional] object Width, [MarshalAs(UnmanagedType.Struct), Optional] object Height) ;

    [DispId(-552)]
    void AboutBox () ;
}

/// <summary>
/// The coclass interface: its default interface's IID, created as ImgAnnToolClass.
/// </summary>
[ComImport]
[Guid("6D940286-9F11-11CE-83FD-02608C3EC08A")]
[CoClass(typeof(ImgAnnToolClass))]
public interface ImgAnnTool : _DImgAnnTool, _DImgAnnToolEvents_Event
{
}

/// <summary>
/// The annotation tool's events. Events are dispatched by DispId: the stock
/// events use the standard OLE ids.
/// </summary>
[ComImport]
[Guid("6D940287-9F11-11CE-83FD-02608C3EC08A")]
[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
public interface _DImgAnnToolEvents
{
    /// <summary>
    /// The nine events here use ids -600 to -609, all but -601. The control fires each event by id,
    /// so a changed id sends that event to another method or to none.
    /// </summary>
    [DispId(-600)]
    void Click () ;

    [DispId(-605)]
    void MouseDown (short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y) ;

    [DispId(-606)]
    void MouseMove (short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y) ;

    [DispId(-607)]
    void MouseUp (short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y) ;

    /// <summary>
    /// KeyCode is [In, Out] ref, so a value a handler writes goes back to the control when the call
    /// ends; Shift is in-only. KeyPress and KeyUp pass their key the same way.
    /// </summary>
    [DispId(-602)]
    void KeyDown ([In, Out] ref short KeyCode, short Shift) ;

    [DispId(-603)]
    void KeyPress ([In, Out] ref short KeyAscii) ;

    [DispId(-604)]
    void KeyUp ([In, Out] ref short KeyCode, short Shift) ;

    /// <summary>
    /// Only Description and CancelDisplay are in/out. A handler can replace the text or set the
    /// flag, and both go back to the control; the other five arguments are in-only.
    /// </summary>
    [DispId(-608)]
    void Error (short Number, [In, Out] [MarshalAs(UnmanagedType.BStr)] ref string Description, int Scode, [MarshalAs(UnmanagedType.BStr)] string Source, [MarshalAs(UnmanagedType.BStr)] string HelpFile, int HelpContext, [In, Out] ref bool CancelDisplay) ;

    [DispId(-609)]
    void ReadyStateChange (int ReadyState) ;
}

/// <summary>
/// ComVisible(false) keeps these handler delegates out of COM. They mirror the source methods and
/// keep each ref, so a handler's write can reach the control.
/// </summary>
[ComVisible(false)]
public delegate void _DImgAnnToolEvents_ClickEventHandler () ;

[ComVisible(false)]
public delegate void _DImgAnnToolEvents_MouseDownEventHandler (short Button, short Shift, int X, int Y) ;

[ComVisible(false)]
public delegate void _DImgAnnToolEvents_MouseMoveEventHandler (short Button, short Shift, int X, int Y) ;

[ComVisible(false)]
public delegate void _DImgAnnToolEvents_MouseUpEventHandler (short Button, short Shift, int X, int Y) ;

[ComVisible(false)]
public delegate void _DImgAnnToolEvents_KeyDownEventHandler (ref short KeyCode, short Shift) ;

[ComVisible(false)]
public delegate void _DImgAnnToolEvents_KeyPressEventHandler (ref short KeyAscii) ;

[ComVisible(false)]
public delegate void _DImgAnnToolEvents_KeyUpEventHandler (ref short KeyCode, short Shift) ;

[ComVisible(false)]
public delegate void _DImgAnnToolEvents_ErrorEventHandler (short Number, ref string Description, int Scode, string Source, string HelpFile, int HelpContext, ref bool CancelDisplay) ;

[ComVisible(false)]
public delegate void _DImgAnnToolEvents_ReadyStateChangeEventHandler (int ReadyState) ;

/// <summary>
/// The attribute pairs this .NET-facing interface with the source interface and the provider. The
/// runtime therefore sends subscriptions made through a COM object to
/// _DImgAnnToolEvents_EventProvider rather than to the object itself.
/// </summary>
[ComEventInterface(typeof(_DImgAnnToolEvents), typeof(_DImgAnnToolEvents_EventProvider))]
[TypeLibType(TypeLibTypeFlags.FHidden)]
[ComVisible(false)]
public interface _DImgAnnToolEvents_Event
{
    event _DImgAnnToolEvents_ClickEventHandler Click ;
    event _DImgAnnToolEvents_MouseDownEventHandler MouseDown ;
    event _DImgAnnToolEvents_MouseMoveEventHandler MouseMove ;
    event _DImgAnnToolEvents_MouseUpEventHandler MouseUp ;
    event _DImgAnnToolEvents_KeyDownEventHandler KeyDown ;
    event _DImgAnnToolEvents_KeyPressEventHandler KeyPress ;
    event _DImgAnnToolEvents_KeyUpEventHandler KeyUp ;
    event _DImgAnnToolEvents_ErrorEventHandler Error ;
    event _DImgAnnToolEvents_ReadyStateChangeEventHandler ReadyStateChange ;
}

internal sealed partial class _DImgAnnToolEvents_EventProvider
{
    /// <summary>
    /// The explicit implementation makes these events reachable only through
    /// _DImgAnnToolEvents_Event. Each accessor pair forwards to the provider's add_ or remove_
    /// method for the same event, so a new event needs both its accessor pair here and those
    /// methods.
    /// </summary>
    event _DImgAnnToolEvents_ClickEventHandler _DImgAnnToolEvents_Event.Click
    {
        add { add_Click(value) ; }
        remove { remove_Click(value) ; }
    }

    event _DImgAnnToolEvents_MouseDownEventHandler _DImgAnnToolEvents_Event.MouseDown
    {
        add { add_MouseDown(value) ; }
        remove { remove_MouseDown(value) ; }
    }

    event _DImgAnnToolEvents_MouseMoveEventHandler _DImgAnnToolEvents_Event.MouseMove
    {
        add { add_MouseMove(value) ; }
        remove { remove_MouseMove(value) ; }
    }

    event _DImgAnnToolEvents_MouseUpEventHandler _DImgAnnToolEvents_Event.MouseUp
    {
        add { add_MouseUp(value) ; }
        remove { remove_MouseUp(value) ; }
    }

    event _DImgAnnToolEvents_KeyDownEventHandler _DImgAnnToolEvents_Event.KeyDown
    {
        add { add_KeyDown(value) ; }
        remove { remove_KeyDown(value) ; }
    }

    event _DImgAnnToolEvents_KeyPressEventHandler _DImgAnnToolEvents_Event.KeyPress
    {
        add { add_KeyPress(value) ; }
        remove { remove_KeyPress(value) ; }
    }

    event _DImgAnnToolEvents_KeyUpEventHandler _DImgAnnToolEvents_Event.KeyUp
    {
        add { add_KeyUp(value) ; }
        remove { remove_KeyUp(value) ; }
    }

    event _DImgAnnToolEvents_ErrorEventHandler _DImgAnnToolEvents_Event.Error
    {
        add { add_Error(value) ; }
        remove { remove_Error(value) ; }
    }

    event _DImgAnnToolEvents_ReadyStateChangeEventHandler _DImgAnnToolEvents_Event.ReadyStateChange
    {
        add { add_ReadyStateChange(value) ; }
        remove { remove_ReadyStateChange(value) ; }
    }
}
}
