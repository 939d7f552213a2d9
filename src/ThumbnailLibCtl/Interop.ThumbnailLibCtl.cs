/*
 * Connects the events of a COM thumbnail control to .NET delegates. The event provider holds the
 * control's connection-point container and finds the event connection point only when the first
 * handler is added. Each add_ call creates a new sink helper that carries just that one delegate,
 * advises it to the connection point and keeps it, with its cookie, in a list. When the control
 * fires an event, the matching method on each advised sink forwards the call if its delegate slot
 * is set. Removal unadvises the first sink holding an equal delegate and releases the connection
 * point once no sinks remain.
 */
namespace ThumbnailLibCtl {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterfaceType.None gives the class no class interface of its own, so COM reaches it
    /// only through the event interface it implements.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _DImgThumbnailEvents_SinkHelper : _DImgThumbnailEvents {
        /// <summary>
        /// The delegate fields are public so the provider can fill them after construction. A null
        /// field means the sink drops that event without doing anything.
        /// </summary>
        public _DImgThumbnailEvents_ClickEventHandler m_ClickDelegate;
        public _DImgThumbnailEvents_DblClickEventHandler m_DblClickDelegate;
        public _DImgThumbnailEvents_MouseDownEventHandler m_MouseDownDelegate;
        public _DImgThumbnailEvents_MouseUpEventHandler m_MouseUpDelegate;
        public _DImgThumbnailEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        public _DImgThumbnailEvents_ThumbDropEventHandler m_ThumbDropDelegate;
        public _DImgThumbnailEvents_ThumbDragEventHandler m_ThumbDragDelegate;
        public _DImgThumbnailEvents_ErrorEventHandler m_ErrorDelegate;
        public _DImgThumbnailEvents_KeyDownEventHandler m_KeyDownDelegate;
        public _DImgThumbnailEvents_KeyUpEventHandler m_KeyUpDelegate;
        public _DImgThumbnailEvents_ReadyStateChangeEventHandler m_ReadyStateChangeDelegate;

        /// <summary>
        /// This holds the cookie returned by Advise for this sink, which the remove_ methods pass
        /// to Unadvise. It stays zero until Advise returns.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Without this null check, a sink advised for another event would throw here, because the
        /// control calls every event method on every advised sink.
        /// </summary>
        public void Click(int thumbNumber) {
            if ((this.m_ClickDelegate != null)) {
                this.m_ClickDelegate(thumbNumber);
            }
        }

        /// <summary>
        /// Uses the same pattern as Click: it forwards only when this sink was created by
        /// add_DblClick.
        /// </summary>
        public void DblClick(int thumbNumber) {
            if ((this.m_DblClickDelegate != null)) {
                this.m_DblClickDelegate(thumbNumber);
            }
        }

        /// <summary>
        /// The button and shift codes arrive as shorts and are passed on unchanged, along with the
        /// pointer position and the thumbnail number.
        /// </summary>
        public void MouseDown(short button, short shift, int x, int y, int thumbNumber) {
            if ((this.m_MouseDownDelegate != null)) {
                this.m_MouseDownDelegate(button, shift, x, y, thumbNumber);
            }
        }

        /// <summary>
        /// Uses the same forwarding rule as MouseDown, with identical parameters.
        /// </summary>
        public void MouseUp(short button, short shift, int x, int y, int thumbNumber) {
            if ((this.m_MouseUpDelegate != null)) {
                this.m_MouseUpDelegate(button, shift, x, y, thumbNumber);
            }
        }

        /// <summary>
        /// Uses the same forwarding rule as MouseDown. This method can be called often, so a sink
        /// for another event returns at once after the null check.
        /// </summary>
        public void MouseMove(short button, short shift, int x, int y, int thumbNumber) {
            if ((this.m_MouseMoveDelegate != null)) {
                this.m_MouseMoveDelegate(button, shift, x, y, thumbNumber);
            }
        }

        /// <summary>
        /// The three values, including the insert position and the drop count, go to the handler
        /// exactly as the control supplies them.
        /// </summary>
        public void ThumbDrop(int insertBefore, int dropCount, short shift) {
            if ((this.m_ThumbDropDelegate != null)) {
                this.m_ThumbDropDelegate(insertBefore, dropCount, shift);
            }
        }

        /// <summary>
        /// Forwards the drag count and shift state only when this sink holds a ThumbDrag delegate.
        /// </summary>
        public void ThumbDrag(int dragCount, short shift) {
            if ((this.m_ThumbDragDelegate != null)) {
                this.m_ThumbDragDelegate(dragCount, shift);
            }
        }

        /// <summary>
        /// description and cancelDisplay are passed by reference straight through to the handler. Any
        /// values the handler assigns to them flow back to the control through this call.
        /// </summary>
        public void Error(short number, [In] [Out] ref string description, int scode, string source, string helpFile, int helpContext, [In] [Out] ref bool cancelDisplay) {
            // When no handler is set, description and cancelDisplay go back to the control with
            // the values it passed in.
            if ((this.m_ErrorDelegate != null)) {
                this.m_ErrorDelegate(number, ref description, scode, source, helpFile, helpContext, ref cancelDisplay);
            }
        }

        /// <summary>
        /// keyCode is passed by reference, so a handler can change its value and the control
        /// receives the changed value.
        /// </summary>
        public void KeyDown([In] [Out] ref short keyCode, short shift) {
            // When no handler is set, keyCode goes back unchanged.
            if ((this.m_KeyDownDelegate != null)) {
                this.m_KeyDownDelegate(ref keyCode, shift);
            }
        }

        /// <summary>
        /// As in KeyDown, keyCode is by reference and a change made by the handler flows back to the
        /// control.
        /// </summary>
        public void KeyUp([In] [Out] ref short keyCode, short shift) {
            // When no handler is set, keyCode returns to the control as it came in.
            if ((this.m_KeyUpDelegate != null)) {
                this.m_KeyUpDelegate(ref keyCode, shift);
            }
        }

        /// <summary>
        /// Forwards the new ready-state value only when this sink was created by
        /// add_ReadyStateChange.
        /// </summary>
        public void ReadyStateChange(int readyState) {
            if ((this.m_ReadyStateChangeDelegate != null)) {
                this.m_ReadyStateChangeDelegate(readyState);
            }
        }

        /// <summary>
        /// Being internal, only this assembly can create sinks. The explicit zero and nulls match
        /// the field defaults, so every delegate starts unset until the provider assigns one.
        /// </summary>
        internal _DImgThumbnailEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ClickDelegate = null;
            this.m_DblClickDelegate = null;
            this.m_MouseDownDelegate = null;
            this.m_MouseUpDelegate = null;
            this.m_MouseMoveDelegate = null;
            this.m_ThumbDropDelegate = null;
            this.m_ThumbDragDelegate = null;
            this.m_ErrorDelegate = null;
            this.m_KeyDownDelegate = null;
            this.m_KeyUpDelegate = null;
            this.m_ReadyStateChangeDelegate = null;
        }
    }

    internal sealed partial class _DImgThumbnailEvents_EventProvider : _DImgThumbnailEvents_Event, IDisposable {
        /// <summary>
        /// This is set once by the constructor and read only by the Init method, to look up the
        /// connection point.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// This lists the sinks that are currently advised, in the order they were added. It is
        /// null before the first add and again after the last sink is removed, and the remove_
        /// methods treat null as having no subscriptions.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// A null value means the connection point has not been found yet or has been released.
        /// Every add_ method checks this field to decide whether Init must run first.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Finds the connection point for the event interface identified by riid and starts a new,
        /// empty sink list. It runs only from the add_ methods while the lock is held. If
        /// FindConnectionPoint throws, m_ConnectionPoint stays null, so the next add_ call tries
        /// again.
        /// </summary>
        private void _DImgThumbnailEvents_EventProvider_Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // This is the interface id of the event interface, built from its sixteen bytes. It
            // must identify the same interface that the sink helper implements.
            System.Guid riid = new System.Guid(new byte[] {
                        162,
                        184,
                        166,
                        225,
                        3,
                        54,
                        28,
                        16,
                        172,
                        110,
                        4,
                        2,
                        36,
                        0,
                        156,
                        2});
            // The result goes into a local first and is assigned to the field on the next line.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            // Init runs only while m_ConnectionPoint is null, and the last removal nulls both
            // fields together. That keeps this new list from replacing one that still holds
            // advised sinks.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Adds a Click handler while holding the lock. It connects on first use, advises a new
        /// sink, stores the cookie and delegate, and then records the sink.
        /// </summary>
        public void add_Click(_DImgThumbnailEvents_ClickEventHandler handler) {
            // Every add_ and remove_ method locks the provider instance itself, so changes to the
            // list and the connection point are serialized across all eleven events.
            System.Threading.Monitor.Enter(this);
            try {
                // This runs on the first subscription and again after the last sink was removed
                // and the connection point released.
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                // A new sink is created on every call, even for a handler that is already
                // subscribed. Adding the same handler twice gives two sinks and two cookies, and
                // the handler then runs twice per Click.
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                // Advise comes before the delegate is stored and the sink is listed. If it throws,
                // the sink never enters the list, so nothing needs undoing.
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                // The cookie is kept on the sink itself, so removal needs only the sink to
                // unadvise it.
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_ClickDelegate = handler;
                // Listing the sink is what lets remove_Click find it later by its delegate.
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                // Exit sits in finally, so the lock is released even when Init or Advise throws.
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one Click subscription. It scans the list from the start for the first sink
        /// whose Click delegate equals handler, then drops it from the list and unadvises its
        /// cookie. If that sink was the only one left, it also releases the connection point.
        /// </summary>
        public void remove_Click(_DImgThumbnailEvents_ClickEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // A null list means nothing is subscribed, so the call does nothing.
                if ((this.m_aEventSinkHelpers != null)) {
                    // The count is read before any removal. The loop breaks right after RemoveAt,
                    // so this count is never used against the shortened list.
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Sinks made for other events have a null Click delegate and are skipped.
                        // A null handler matches no sink, so removing null does nothing.
                        if (((tmpSinkHelper.m_ClickDelegate != null) 
                                    && (tmpSinkHelper.m_ClickDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            // The sink leaves the list before Unadvise. If Unadvise throws, the
                            // sink is already out of the list.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // A count of 1 means this was the last sink of any kind. For example,
                            // add Click, then add DblClick, giving a count of 2. Removing Click
                            // sees 2 and keeps the connection. Removing DblClick then sees 1,
                            // releases the connection point and nulls both fields, so the next
                            // add_ runs Init again.
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Only one matching sink is removed per call, so a handler added twice
                            // needs two removals.
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same steps as add_Click, but the new sink carries the handler in
        /// m_DblClickDelegate.
        /// </summary>
        public void add_DblClick(_DImgThumbnailEvents_DblClickEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                // The sink is advised before the handler is attached and before it is listed, so a
                // failed Advise leaves the list unchanged.
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_DblClickDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same search as remove_Click, comparing only m_DblClickDelegate. It removes at
        /// most one sink and releases the connection point when that sink was the last of any kind.
        /// </summary>
        public void remove_DblClick(_DImgThumbnailEvents_DblClickEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_DblClickDelegate != null) 
                                    && (tmpSinkHelper.m_DblClickDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // The count covers sinks of every event type, not only DblClick sinks.
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same steps as add_Click, but stores the handler in m_MouseDownDelegate.
        /// </summary>
        public void add_MouseDown(_DImgThumbnailEvents_MouseDownEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_MouseDownDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first sink whose MouseDown delegate equals handler. Sinks for other events
        /// are passed over because their MouseDown slot is null.
        /// </summary>
        public void remove_MouseDown(_DImgThumbnailEvents_MouseDownEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_MouseDownDelegate != null) 
                                    && (tmpSinkHelper.m_MouseDownDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // The connection point is released only when this removal empties the
                            // whole list.
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same steps as add_Click, but stores the handler in m_MouseUpDelegate.
        /// </summary>
        public void add_MouseUp(_DImgThumbnailEvents_MouseUpEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_MouseUpDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same first-match removal as remove_Click, comparing the MouseUp slot.
        /// </summary>
        public void remove_MouseUp(_DImgThumbnailEvents_MouseUpEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_MouseUpDelegate != null) 
                                    && (tmpSinkHelper.m_MouseUpDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same steps as add_Click, but stores the handler in m_MouseMoveDelegate. Each
        /// added MouseMove handler gets its own advised sink.
        /// </summary>
        public void add_MouseMove(_DImgThumbnailEvents_MouseMoveEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_MouseMoveDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same first-match removal as remove_Click, comparing the MouseMove slot.
        /// </summary>
        public void remove_MouseMove(_DImgThumbnailEvents_MouseMoveEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_MouseMoveDelegate != null) 
                                    && (tmpSinkHelper.m_MouseMoveDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // When the count is above 1, the connection point stays open for the
                            // sinks that remain.
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same steps as add_Click, but stores the handler in m_ThumbDropDelegate.
        /// </summary>
        public void add_ThumbDrop(_DImgThumbnailEvents_ThumbDropEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_ThumbDropDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same first-match removal as remove_Click, comparing the ThumbDrop slot.
        /// </summary>
        public void remove_ThumbDrop(_DImgThumbnailEvents_ThumbDropEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_ThumbDropDelegate != null) 
                                    && (tmpSinkHelper.m_ThumbDropDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same steps as add_Click, but stores the handler in m_ThumbDragDelegate.
        /// </summary>
        public void add_ThumbDrag(_DImgThumbnailEvents_ThumbDragEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_ThumbDragDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same first-match removal as remove_Click, comparing the ThumbDrag slot.
        /// </summary>
        public void remove_ThumbDrag(_DImgThumbnailEvents_ThumbDragEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_ThumbDragDelegate != null) 
                                    && (tmpSinkHelper.m_ThumbDragDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same steps as add_Click, but stores the handler in m_ErrorDelegate. Through
        /// that sink, the handler can write back description and cancelDisplay.
        /// </summary>
        public void add_Error(_DImgThumbnailEvents_ErrorEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_ErrorDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same first-match removal as remove_Click, comparing the Error slot.
        /// </summary>
        public void remove_Error(_DImgThumbnailEvents_ErrorEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_ErrorDelegate != null) 
                                    && (tmpSinkHelper.m_ErrorDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same steps as add_Click, but stores the handler in m_KeyDownDelegate. With
        /// several KeyDown sinks, each handler receives keyCode as it was left by the sinks the
        /// control called before it.
        /// </summary>
        public void add_KeyDown(_DImgThumbnailEvents_KeyDownEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_KeyDownDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same first-match removal as remove_Click, comparing the KeyDown slot.
        /// </summary>
        public void remove_KeyDown(_DImgThumbnailEvents_KeyDownEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_KeyDownDelegate != null) 
                                    && (tmpSinkHelper.m_KeyDownDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same steps as add_Click, but stores the handler in m_KeyUpDelegate.
        /// </summary>
        public void add_KeyUp(_DImgThumbnailEvents_KeyUpEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_KeyUpDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same first-match removal as remove_Click, comparing the KeyUp slot.
        /// </summary>
        public void remove_KeyUp(_DImgThumbnailEvents_KeyUpEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_KeyUpDelegate != null) 
                                    && (tmpSinkHelper.m_KeyUpDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same steps as add_Click, but stores the handler in m_ReadyStateChangeDelegate.
        /// </summary>
        public void add_ReadyStateChange(_DImgThumbnailEvents_ReadyStateChangeEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this._DImgThumbnailEvents_EventProvider_Init();
                }
                _DImgThumbnailEvents_SinkHelper tmpSinkHelper = new _DImgThumbnailEvents_SinkHelper();
                int tmpCookie = 0;
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out tmpCookie);
                tmpSinkHelper.m_dwCookie = tmpCookie;
                tmpSinkHelper.m_ReadyStateChangeDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Uses the same first-match removal as remove_Click, comparing the ReadyStateChange slot.
        /// Like the other remove_ methods, it is the last to run in this class's add and remove
        /// sequence for its event.
        /// </summary>
        public void remove_ReadyStateChange(_DImgThumbnailEvents_ReadyStateChangeEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    System.Int32 tmpCount = this.m_aEventSinkHelpers.Count;
                    System.Int32 index = 0;
                    while ((index < tmpCount)) {
                        _DImgThumbnailEvents_SinkHelper tmpSinkHelper = ((_DImgThumbnailEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_ReadyStateChangeDelegate != null) 
                                    && (tmpSinkHelper.m_ReadyStateChangeDelegate.Equals(handler) 
                                    && (handler != null)))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Releasing here and nulling both fields returns the provider to its
                            // starting state.
                            if ((tmpCount == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index = (index + 1);
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only stores the container, so nothing is connected until the first add_ call. The cast
        /// throws if the object does not implement IConnectionPointContainer.
        /// </summary>
        public _DImgThumbnailEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }

        /// <summary>
        /// Calls the instance's Finalize through reflection; Invoke dispatches virtually, so an
        /// override declared on this type runs. SuppressFinalize then keeps the runtime from
        /// calling it again later.
        /// </summary>
        public void Dispose() {
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Lists five caption modes numbered 0 to 4. Each name pairs a caption kind with or without
    /// annotation.
    /// </summary>
    public enum CaptionStyleConstants {
        NoCaption = 0,
        SimpleNoAnno = 1,
        SimpleWithAnno = 2,
        CaptionNoAnno = 3,
        CaptionWithAnno = 4,
    }

    /// <summary>
    /// Each value combines four bits: DragLeft 1, DragRight 2, Drop 4 and DropFiles 8. Every name
    /// is the sum of its parts, so DropDragLeftRight is 4 + 1 + 2 = 7 and DropFilesDragRight is 8 +
    /// 2 = 10. OR-ing members therefore yields the member for the combined name.
    /// </summary>
    public enum EnableDragDropConstants {
        /// <summary>
        /// A value of 0 has no bits set, so all four drag and drop abilities are off.
        /// </summary>
        NoDragDrop = 0,
        DragLeft = 1,
        DragRight = 2,
        DragLeftRight = 3,
        Drop = 4,
        DropDragLeft = 5,
        DropDragRight = 6,
        DropDragLeftRight = 7,
        /// <summary>
        /// DropFiles is the highest bit. The values 8 to 15 are the low three combinations with
        /// this bit added.
        /// </summary>
        DropFiles = 8,
        DropFilesDragLeft = 9,
        DropFilesDragRight = 10,
        DropFilesDragLeftRight = 11,
        DropFilesDrop = 12,
        DropFilesDropDragLeft = 13,
        DropFilesDropDragRight = 14,
        DropFilesDropDragLeftRight = 15,
    }
}
