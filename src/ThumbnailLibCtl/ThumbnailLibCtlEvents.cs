/*
 * Declares the thumbnail control's COM events and their .NET side. The control calls a
 * dispinterface through IDispatch by DispId. Each event has a delegate with the same parameters.
 * An _Event interface's ComEventInterfaceAttribute ties those events to an event provider that is
 * created with the control. Adding or removing a handler through the _Event interface runs the
 * provider's matching add_ or remove_ method. The ref parameters (Description and CancelDisplay in
 * Error, KeyCode in KeyDown and KeyUp) are how a handler sends a value back to the control.
 */
namespace ThumbnailLibCtl {
    using System.Runtime.InteropServices;

    /// <summary>
    /// The thumbnail control's events, dispatched by DispId: the stock events use the standard OLE
    /// ids, the control's own are numbered from 1.
    /// </summary>
    [ComImport, Guid("E1A6B8A2-3603-101C-AC6E-040224009C02")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
    public interface _DImgThumbnailEvents {
        /// <summary>
        /// Calls from the control are matched by DispId alone, so each id must equal the one the
        /// control fires. Declaration order plays no part, as MouseMove's -606 declared after
        /// MouseUp's -607 shows.
        /// </summary>
        [DispId(-600)]
        void Click(int ThumbNumber);

        [DispId(-601)]
        void DblClick(int ThumbNumber);

        /// <summary>
        /// The control adds ThumbNumber after the stock Button, Shift, X and Y arguments. The
        /// OLE_XPOS_PIXELS and OLE_YPOS_PIXELS aliases mark X and Y as pixel positions.
        /// </summary>
        [DispId(-605)]
        void MouseDown(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y, int ThumbNumber);

        [DispId(-607)]
        void MouseUp(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y, int ThumbNumber);

        [DispId(-606)]
        void MouseMove(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y, int ThumbNumber);

        /// <summary>
        /// ThumbDrop passes InsertBefore ahead of DropCount, then Shift, and handlers receive them
        /// in that order.
        /// </summary>
        [DispId(1)]
        void ThumbDrop(int InsertBefore, int DropCount, short Shift);

        [DispId(2)]
        void ThumbDrag(int DragCount, short Shift);

        /// <summary>
        /// Description and CancelDisplay are in/out, so the values a handler leaves in them go back
        /// to the control. Number, Scode, Source, HelpFile and HelpContext only go in.
        /// </summary>
        [DispId(-608)]
        void Error(short Number, [In] [Out] [MarshalAs(UnmanagedType.BStr)] ref string Description, int Scode, [MarshalAs(UnmanagedType.BStr)] string Source, [MarshalAs(UnmanagedType.BStr)] string HelpFile, int HelpContext, [In] [Out] ref bool CancelDisplay);

        /// <summary>
        /// KeyCode is in/out, so a handler can change the key code the control gets back. KeyUp
        /// below works the same way.
        /// </summary>
        [DispId(-602)]
        void KeyDown([In] [Out] ref short KeyCode, short Shift);

        [DispId(-604)]
        void KeyUp([In] [Out] ref short KeyCode, short Shift);

        [DispId(-609)]
        void ReadyStateChange(int ReadyState);
    }

    /// <summary>
    /// Each delegate repeats its interface method's parameters without the marshaling attributes,
    /// and ComVisible(false) keeps these managed-only types out of COM.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_ClickEventHandler(int ThumbNumber);

    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_DblClickEventHandler(int ThumbNumber);

    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_MouseDownEventHandler(short Button, short Shift, int X, int Y, int ThumbNumber);

    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_MouseUpEventHandler(short Button, short Shift, int X, int Y, int ThumbNumber);

    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_MouseMoveEventHandler(short Button, short Shift, int X, int Y, int ThumbNumber);

    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_ThumbDropEventHandler(int InsertBefore, int DropCount, short Shift);

    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_ThumbDragEventHandler(int DragCount, short Shift);

    /// <summary>
    /// Description and CancelDisplay stay ref here so that a handler's writes reach the ref
    /// arguments of _DImgThumbnailEvents.Error, and from there the control.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_ErrorEventHandler(short Number, ref string Description, int Scode, string Source, string HelpFile, int HelpContext, ref bool CancelDisplay);

    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_KeyDownEventHandler(ref short KeyCode, short Shift);

    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_KeyUpEventHandler(ref short KeyCode, short Shift);

    [ComVisible(false)]
    public delegate void _DImgThumbnailEvents_ReadyStateChangeEventHandler(int ReadyState);

    /// <summary>
    /// The attribute names the source interface and the provider type the runtime creates for these
    /// events. Each event here pairs by name with a method of _DImgThumbnailEvents and uses that
    /// method's delegate.
    /// </summary>
    [ComEventInterface(typeof(_DImgThumbnailEvents), typeof(_DImgThumbnailEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden), ComVisible(false)]
    public interface _DImgThumbnailEvents_Event {
        event _DImgThumbnailEvents_ClickEventHandler Click;
        event _DImgThumbnailEvents_DblClickEventHandler DblClick;
        event _DImgThumbnailEvents_MouseDownEventHandler MouseDown;
        event _DImgThumbnailEvents_MouseUpEventHandler MouseUp;
        event _DImgThumbnailEvents_MouseMoveEventHandler MouseMove;
        event _DImgThumbnailEvents_ThumbDropEventHandler ThumbDrop;
        event _DImgThumbnailEvents_ThumbDragEventHandler ThumbDrag;
        event _DImgThumbnailEvents_ErrorEventHandler Error;
        event _DImgThumbnailEvents_KeyDownEventHandler KeyDown;
        event _DImgThumbnailEvents_KeyUpEventHandler KeyUp;
        event _DImgThumbnailEvents_ReadyStateChangeEventHandler ReadyStateChange;
    }

    internal sealed partial class _DImgThumbnailEvents_EventProvider {
        /// <summary>
        /// The events are implemented explicitly, so they can be reached only through
        /// _DImgThumbnailEvents_Event. Each accessor hands the delegate to the provider's add_ or
        /// remove_ method for that event.
        /// </summary>
        event _DImgThumbnailEvents_ClickEventHandler _DImgThumbnailEvents_Event.Click {
            add { this.add_Click(value); }
            remove { this.remove_Click(value); }
        }

        event _DImgThumbnailEvents_DblClickEventHandler _DImgThumbnailEvents_Event.DblClick {
            add { this.add_DblClick(value); }
            remove { this.remove_DblClick(value); }
        }

        event _DImgThumbnailEvents_MouseDownEventHandler _DImgThumbnailEvents_Event.MouseDown {
            add { this.add_MouseDown(value); }
            remove { this.remove_MouseDown(value); }
        }

        event _DImgThumbnailEvents_MouseUpEventHandler _DImgThumbnailEvents_Event.MouseUp {
            add { this.add_MouseUp(value); }
            remove { this.remove_MouseUp(value); }
        }

        event _DImgThumbnailEvents_MouseMoveEventHandler _DImgThumbnailEvents_Event.MouseMove {
            add { this.add_MouseMove(value); }
            remove { this.remove_MouseMove(value); }
        }

        event _DImgThumbnailEvents_ThumbDropEventHandler _DImgThumbnailEvents_Event.ThumbDrop {
            add { this.add_ThumbDrop(value); }
            remove { this.remove_ThumbDrop(value); }
        }

        event _DImgThumbnailEvents_ThumbDragEventHandler _DImgThumbnailEvents_Event.ThumbDrag {
            add { this.add_ThumbDrag(value); }
            remove { this.remove_ThumbDrag(value); }
        }

        event _DImgThumbnailEvents_ErrorEventHandler _DImgThumbnailEvents_Event.Error {
            add { this.add_Error(value); }
            remove { this.remove_Error(value); }
        }

        event _DImgThumbnailEvents_KeyDownEventHandler _DImgThumbnailEvents_Event.KeyDown {
            add { this.add_KeyDown(value); }
            remove { this.remove_KeyDown(value); }
        }

        event _DImgThumbnailEvents_KeyUpEventHandler _DImgThumbnailEvents_Event.KeyUp {
            add { this.add_KeyUp(value); }
            remove { this.remove_KeyUp(value); }
        }

        event _DImgThumbnailEvents_ReadyStateChangeEventHandler _DImgThumbnailEvents_Event.ReadyStateChange {
            add { this.add_ReadyStateChange(value); }
            remove { this.remove_ReadyStateChange(value); }
        }
    }
}
