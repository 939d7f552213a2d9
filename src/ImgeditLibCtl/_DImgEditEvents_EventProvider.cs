/*
 * Connects .NET delegates to a COM object's connection-point events. The constructor keeps the
 * object's IConnectionPointContainer, and the first add_ call for any event asks it for one
 * connection point, which every later subscription shares. Each add_ method creates a new
 * _DImgEditEvents_SinkHelper, advises it on that connection point, stores the returned cookie and
 * the handler in the helper, and appends the helper to one list that all events share. Each
 * remove_ method finds the first helper whose field for that event equals the handler, unadvises
 * its cookie and drops it from the list. When the list loses its last helper, the connection point
 * is released and both fields go back to null, so the next add starts over through Init.
 */
#pragma warning disable 1591

namespace ImgeditLibCtl {
    internal sealed partial class _DImgEditEvents_EventProvider : _DImgEditEvents_Event, System.IDisposable {
        /// <summary>
        /// Set once by the constructor and never cleared in this class. Init queries it for a
        /// connection point each time the provider goes from no subscriptions to one, so it must
        /// stay valid for the provider's whole life.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper for each successful add_ call, across all event kinds, in
        /// subscription order. It is null before the first add and again after the last helper is
        /// removed, and the remove_ methods treat that null as "nothing subscribed".
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until Init runs, and null again after the last removal releases it. The add_
        /// methods test this field, not the list, to decide whether Init must run before Advise.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Runs under the caller's lock and is called only from add_ methods when no connection
        /// point is held. It replaces the helper list with a new empty one, so it must not run
        /// while helpers are still registered. The callers' null check on the connection point
        /// prevents that.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint connectionPoint = null;
            // These sixteen bytes form the interface ID that is passed by ref to
            // FindConnectionPoint below. The container returns the connection point it has
            // registered for that ID.
            System.Guid riid = new System.Guid(new byte[] {
                130,
                2,
                148,
                109,
                17,
                159,
                206,
                17,
                131,
                253,
                2,
                96,
                140,
                62,
                192,
                138});
            // The interop declaration of this method returns void, so a failure HRESULT from the
            // container surfaces as an exception. The fields then keep their previous values, and
            // the caller's finally still releases the lock.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out connectionPoint);
            // Stored before the list is created. The add_ methods depend on this field being
            // non-null when they call Advise.
            this.m_ConnectionPoint = connectionPoint;
            // A fresh list replaces any earlier one. Init only runs after a last removal has
            // already nulled the list, so no registered helper is dropped here.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        /// <summary>
        /// Subscribes handler to KeyDown by giving it its own sink helper and its own
        /// connection-point registration. Adding the same handler twice creates two helpers and two
        /// cookies, and two remove_KeyDown calls are needed to undo them.
        /// </summary>
        public void add_KeyDown(ImgeditLibCtl._DImgEditEvents_KeyDownEventHandler handler) {
            unchecked {
                // Locks on the provider instance, so the lazy Init, the Advise and the list append
                // form one step relative to every other add_ and remove_ method. Any outside code
                // that locks this same object contends for the same lock.
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        // The connection point is null both before the first subscription and
                        // after the last removal released it. This check therefore re-creates the
                        // connection on demand.
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        // Only the KeyDown field of this helper is assigned here. The remove_
                        // methods for other events each read their own field and pass over a
                        // helper in which that field is null.
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        // Advise registers the helper as the sink and returns the cookie that
                        // identifies this one registration. If Advise throws, nothing has been
                        // added to the list and the finally still exits the monitor.
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        // The cookie is kept on the helper because remove_KeyDown needs it to
                        // Unadvise exactly this registration.
                        helper.m_dwCookie = cookie;
                        // The delegate is assigned after Advise. For a short time the registration
                        // exists before the helper holds the handler.
                        helper.m_KeyDownDelegate = handler;
                        // The append happens only after a successful Advise. This keeps the list
                        // matching the set of live registrations, which the count check in the
                        // remove_ methods depends on.
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        // Released in a finally block, so an exception from Init or Advise cannot
                        // leave the instance locked.
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Unsubscribes the first registration whose KeyDown delegate equals handler, compared with
        /// Delegate.Equals (same method and target). No match, a null handler, or a provider with
        /// no subscriptions leaves everything unchanged.
        /// </summary>
        public void remove_KeyDown(ImgeditLibCtl._DImgEditEvents_KeyDownEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        // Null means nothing has been subscribed since construction, or since the
                        // last helper was removed.
                        if ((this.m_aEventSinkHelpers != null)) {
                            // count is the number of helpers for all events, not just KeyDown. It
                            // is read once, and the loop stops right after removing one helper, so
                            // the indices that shift after RemoveAt are never visited.
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                // Skips helpers whose KeyDown field is null; the add_ methods for
                                // other events never assign this field. The null test comes first,
                                // so Equals is only called on an assigned delegate.
                                if (((helper.m_KeyDownDelegate != null) 
                                            && helper.m_KeyDownDelegate.Equals(handler))) {
                                    // The helper leaves the list before Unadvise runs. If Unadvise
                                    // throws, the helper is already gone from the list, and the
                                    // finally still releases the lock.
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    // The stored cookie tells the COM object which registration to
                                    // drop.
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // count was taken before RemoveAt, so 1 < count means other
                                    // helpers remain, for this or any other event, and they still
                                    // need the shared connection point. Example: with one KeyDown
                                    // helper and one Click helper, count is 2; the KeyDown one is
                                    // removed and the loop exits here.
                                    if ((1 < count)) {
                                        break;
                                    }
                                    // Reached only when the removed helper was the last one (count
                                    // was 1). The runtime callable wrapper for the connection
                                    // point is released here.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    // Both fields return to null together. The next add_ call then
                                    // sees a null connection point, runs Init and gets a fresh
                                    // list.
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        // Exits the monitor on every path, including the break statements inside
                        // the loop.
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Registers a KeyUp handler with the same steps as add_KeyDown, storing it in the helper's
        /// KeyUp field. Each call makes one Advise on the shared connection point; the first call
        /// after the list was emptied also runs Init.
        /// </summary>
        public void add_KeyUp(ImgeditLibCtl._DImgEditEvents_KeyUpEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        // Tests the connection point rather than the list. Init sets both, and the
                        // last removal clears both.
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Only this field is set, so remove_KeyUp is the one method that can find
                        // and unadvise this helper.
                        helper.m_KeyUpDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Scans all helpers in subscription order and removes only the earliest one whose KeyUp
        /// field equals handler. A later duplicate stays registered until another call removes it.
        /// </summary>
        public void remove_KeyUp(ImgeditLibCtl._DImgEditEvents_KeyUpEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_KeyUpDelegate != null) 
                                            && helper.m_KeyUpDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Worked case: helpers for KeyDown, KeyUp and KeyUp give count
                                    // 3. Removing the first KeyUp match leaves two, and the break
                                    // keeps the connection point alive.
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a KeyPress subscription. Helpers are never merged, so n calls with one handler
        /// produce n list entries and n cookies.
        /// </summary>
        public void add_KeyPress(ImgeditLibCtl._DImgEditEvents_KeyPressEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // The handler is stored on this helper only. It is not combined into any
                        // multicast delegate held by this class.
                        helper.m_KeyPressDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Finds the KeyPress registration by delegate equality. A different delegate instance for
        /// the same method and target still matches, because Delegate.Equals compares method and
        /// target, not references.
        /// </summary>
        public void remove_KeyPress(ImgeditLibCtl._DImgEditEvents_KeyPressEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_KeyPressDelegate != null) 
                                            && helper.m_KeyPressDelegate.Equals(handler))) {
                                    // The loop index is valid here: count was read from this same
                                    // list, and every shown change to the list happens under the
                                    // same lock.
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    // count was 1 at this point, so the list has just become empty
                                    // and the connection point reference can be released.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Registers a MouseDown handler under the instance lock. Concurrent adds for any events
        /// are serialized, so Init runs once for each change from no subscriptions to one.
        /// </summary>
        public void add_MouseDown(ImgeditLibCtl._DImgEditEvents_MouseDownEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        // Advise receives the helper as the sink object. The cookie it returns is
                        // what later identifies this registration to Unadvise.
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        helper.m_MouseDownDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes the first matching MouseDown helper and unadvises it. When no helper matches,
        /// the loop runs up to count and the fields are not touched.
        /// </summary>
        public void remove_MouseDown(ImgeditLibCtl._DImgEditEvents_MouseDownEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_MouseDownDelegate != null) 
                                            && helper.m_MouseDownDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Compared against the total before removal. When exactly one
                                    // helper existed, execution falls through to the release
                                    // below.
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a MouseMove subscription. A connection point already obtained through an earlier
        /// add_ for any event is reused, not looked up again.
        /// </summary>
        public void add_MouseMove(ImgeditLibCtl._DImgEditEvents_MouseMoveEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Assigned under the lock, after the helper has already been advised.
                        helper.m_MouseMoveDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Only the helpers' MouseMove field is compared, so a helper created by add_MouseMove is
        /// matched by this method and by no other remove_ method.
        /// </summary>
        public void remove_MouseMove(ImgeditLibCtl._DImgEditEvents_MouseMoveEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_MouseMoveDelegate != null) 
                                            && helper.m_MouseMoveDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Any other remaining helper, whatever its event, is enough to
                                    // keep the connection point.
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Registers a MouseUp handler. Like every add_ method, it calls Advise even when an equal
        /// handler is already subscribed, so nothing here removes duplicates.
        /// </summary>
        public void add_MouseUp(ImgeditLibCtl._DImgEditEvents_MouseUpEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // The helper's MouseUp field is the only link between this registration
                        // and remove_MouseUp.
                        helper.m_MouseUpDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Unsubscribes one MouseUp registration. When it was the final helper of any kind, the
        /// connection point is released as well.
        /// </summary>
        public void remove_MouseUp(ImgeditLibCtl._DImgEditEvents_MouseUpEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_MouseUpDelegate != null) 
                                            && helper.m_MouseUpDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    // ReleaseComObject decrements the reference count of the
                                    // runtime callable wrapper. The field is set to null right
                                    // after, so the released wrapper is not used again by this
                                    // class.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a Click subscription. Click and every other event share one helper list and one
        /// connection point, and the list's total count is what lets the remove_ methods decide
        /// when the connection can be dropped.
        /// </summary>
        public void add_Click(ImgeditLibCtl._DImgEditEvents_ClickEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Worked case: after add_KeyDown(A) and then this call with B, the list
                        // holds [KeyDown A, Click B] with two separate cookies.
                        helper.m_ClickDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes a Click registration. Continuing the example: remove_Click(B) sees count 2,
        /// skips index 0 whose Click field is null, matches index 1, unadvises it and breaks. A
        /// later remove_KeyDown(A) sees count 1 and releases the connection point.
        /// </summary>
        public void remove_Click(ImgeditLibCtl._DImgEditEvents_ClickEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_ClickDelegate != null) 
                                            && helper.m_ClickDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // In the example, count 2 makes this true, so the KeyDown
                                    // helper keeps the connection point in use.
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a DblClick subscription with its own cookie. The handler is stored as given, so a
        /// later removal must pass a delegate that compares equal to it.
        /// </summary>
        public void add_DblClick(ImgeditLibCtl._DImgEditEvents_DblClickEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // A delegate created from a capturing lambda has its own closure target.
                        // Holding on to the same delegate instance is therefore what lets
                        // remove_DblClick match this field later.
                        helper.m_DblClickDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes the first DblClick registration equal to handler. Two delegates for the same
        /// instance method on the same object compare equal and match.
        /// </summary>
        public void remove_DblClick(ImgeditLibCtl._DImgEditEvents_DblClickEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                // The null test runs first, so Equals is only called on an
                                // assigned field.
                                if (((helper.m_DblClickDelegate != null) 
                                            && helper.m_DblClickDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds an Error subscription. If Init or Advise throws, the exception passes to the
        /// caller, no helper is listed, and the lock is still released.
        /// </summary>
        public void add_Error(ImgeditLibCtl._DImgEditEvents_ErrorEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        // If this throws after Init has succeeded, the connection point and the
                        // empty list stay set, and the next add_ reuses them.
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        helper.m_ErrorDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one Error registration. It changes nothing when handler is null, because
        /// Equals(null) on an assigned delegate returns false.
        /// </summary>
        public void remove_Error(ImgeditLibCtl._DImgEditEvents_ErrorEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_ErrorDelegate != null) 
                                            && helper.m_ErrorDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // A false result means the list had exactly one entry, and
                                    // that entry was just removed.
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a Close subscription. If the list was emptied earlier, this call goes through Init
        /// again and asks the same container for the connection point anew.
        /// </summary>
        public void add_Close(ImgeditLibCtl._DImgEditEvents_CloseEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Only this helper's Close field is set.
                        helper.m_CloseDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one Close registration and unadvises its cookie. The connection point is
        /// released only once no helper of any event remains.
        /// </summary>
        public void remove_Close(ImgeditLibCtl._DImgEditEvents_CloseEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_CloseDelegate != null) 
                                            && helper.m_CloseDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    // m_ConnectionPointContainer is still held after this release,
                                    // which is what lets a later add_ reconnect.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a MarkEnd subscription under the shared instance lock.
        /// </summary>
        public void add_MarkEnd(ImgeditLibCtl._DImgEditEvents_MarkEndEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // A combined (multicast) delegate is stored as a single value, so it takes
                        // one helper and one cookie.
                        helper.m_MarkEndDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes a MarkEnd registration. For multicast delegates, Equals compares whole
        /// invocation lists, so passing only one part of a combined handler does not match.
        /// </summary>
        public void remove_MarkEnd(ImgeditLibCtl._DImgEditEvents_MarkEndEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_MarkEndDelegate != null) 
                                            && helper.m_MarkEndDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // If a helper for another event remains, the loop exits here
                                    // and the connection point is kept.
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a ToolSelected subscription. The connection point must exist before Advise, which
        /// is why the null check and Init come first.
        /// </summary>
        public void add_ToolSelected(ImgeditLibCtl._DImgEditEvents_ToolSelectedEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Set after the cookie. Neither value changes later, and
                        // remove_ToolSelected reads both.
                        helper.m_ToolSelectedDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes a ToolSelected registration. If no subscription was ever made, the list is null
        /// and the method returns without touching the connection point.
        /// </summary>
        public void remove_ToolSelected(ImgeditLibCtl._DImgEditEvents_ToolSelectedEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_ToolSelectedDelegate != null) 
                                            && helper.m_ToolSelectedDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    // Only this last-removal path, reached when count was 1,
                                    // releases the connection point obtained in Init.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a SelectionRectDrawn subscription. Each registration gets its own sink object, so
        /// the COM object holds one connection per handler.
        /// </summary>
        public void add_SelectionRectDrawn(ImgeditLibCtl._DImgEditEvents_SelectionRectDrawnEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // The helper keeps this delegate until remove_SelectionRectDrawn takes the
                        // helper out of the list.
                        helper.m_SelectionRectDrawnDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one SelectionRectDrawn registration, matching on that field only.
        /// </summary>
        public void remove_SelectionRectDrawn(ImgeditLibCtl._DImgEditEvents_SelectionRectDrawnEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_SelectionRectDrawnDelegate != null) 
                                            && helper.m_SelectionRectDrawnDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // The list is set to null rather than cleared. The null checks
                                    // in every remove_ method rely on this, and so does the rule
                                    // that Init only runs when nothing is registered.
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a ToolTip subscription. The list grows by exactly one entry per successful call.
        /// </summary>
        public void add_ToolTip(ImgeditLibCtl._DImgEditEvents_ToolTipEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // The ToolTip field is the one remove_ToolTip compares against handler.
                        helper.m_ToolTipDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes a ToolTip registration. Duplicate registrations are removed one per call, oldest
        /// first.
        /// </summary>
        public void remove_ToolTip(ImgeditLibCtl._DImgEditEvents_ToolTipEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_ToolTipDelegate != null) 
                                            && helper.m_ToolTipDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Breaking right after the removal also means RemoveAt's
                                    // shifted indices are never read.
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a ToolPaletteHidden subscription using the same lazy-connect, Advise, store, append
        /// sequence as the other add_ methods.
        /// </summary>
        public void add_ToolPaletteHidden(ImgeditLibCtl._DImgEditEvents_ToolPaletteHiddenEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        // Written before the delegate, so the helper always carries its cookie
                        // while it is in the list.
                        helper.m_dwCookie = cookie;
                        helper.m_ToolPaletteHiddenDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one ToolPaletteHidden registration and unadvises the cookie stored with it.
        /// </summary>
        public void remove_ToolPaletteHidden(ImgeditLibCtl._DImgEditEvents_ToolPaletteHiddenEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_ToolPaletteHiddenDelegate != null) 
                                            && helper.m_ToolPaletteHiddenDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // After this line, a remove_ call for any event finds a null
                                    // list and does nothing until an add_ runs Init again.
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a Scroll subscription. The unchecked block only affects integer arithmetic, and
        /// none here can overflow.
        /// </summary>
        public void add_Scroll(ImgeditLibCtl._DImgEditEvents_ScrollEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // The delegate is kept only in the helper. This class holds no other
                        // Scroll state.
                        helper.m_ScrollDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one Scroll registration. The loop costs time linear in the number of helpers for
        /// all events, since it visits non-Scroll helpers too.
        /// </summary>
        public void remove_Scroll(ImgeditLibCtl._DImgEditEvents_ScrollEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_ScrollDelegate != null) 
                                            && helper.m_ScrollDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        // With two or more helpers before removal, the method ends
                                        // here.
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a MarkSelect subscription. Monitor.Enter is called before the try block, so the
        /// finally only runs once the lock is actually held.
        /// </summary>
        public void add_MarkSelect(ImgeditLibCtl._DImgEditEvents_MarkSelectEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Only the MarkSelect field is filled, so this helper is matched by
                        // remove_MarkSelect alone.
                        helper.m_MarkSelectDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one MarkSelect registration. With no MarkSelect helper present, every iteration
        /// fails the null test and nothing changes.
        /// </summary>
        public void remove_MarkSelect(ImgeditLibCtl._DImgEditEvents_MarkSelectEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_MarkSelectDelegate != null) 
                                            && helper.m_MarkSelectDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // Nulling the list here, together with the connection point,
                                    // restores the same state as a provider that was just
                                    // constructed.
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a PasteCompleted subscription on the shared connection point.
        /// </summary>
        public void add_PasteCompleted(ImgeditLibCtl._DImgEditEvents_PasteCompletedEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Stored together with the cookie, so this helper is self-contained for
                        // removal.
                        helper.m_PasteCompletedDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes a PasteCompleted registration. Worked case: with a single PasteCompleted helper,
        /// count is 1; after RemoveAt and Unadvise the break is skipped and the connection point is
        /// released.
        /// </summary>
        public void remove_PasteCompleted(ImgeditLibCtl._DImgEditEvents_PasteCompletedEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_PasteCompletedDelegate != null) 
                                            && helper.m_PasteCompletedDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        // Skipped in that worked case, because 1 < 1 is false.
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a Load subscription. A call made before any other subscription triggers the
        /// FindConnectionPoint lookup.
        /// </summary>
        public void add_Load(ImgeditLibCtl._DImgEditEvents_LoadEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // The delegate field for Load is the only one assigned on this helper.
                        helper.m_LoadDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one Load registration. The method returns normally whether or not anything
        /// matched; it gives no signal for a missing handler.
        /// </summary>
        public void remove_Load(ImgeditLibCtl._DImgEditEvents_LoadEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_LoadDelegate != null) 
                                            && helper.m_LoadDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // Both fields are cleared inside the lock, so no add_ on
                                    // another thread can see one cleared and the other not.
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a MarkMove subscription with its own Advise call and cookie.
        /// </summary>
        public void add_MarkMove(ImgeditLibCtl._DImgEditEvents_MarkMoveEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Read later by remove_MarkMove, which compares it with Delegate.Equals.
                        helper.m_MarkMoveDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one MarkMove registration, the earliest one whose delegate equals handler.
        /// </summary>
        public void remove_MarkMove(ImgeditLibCtl._DImgEditEvents_MarkMoveEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_MarkMoveDelegate != null) 
                                            && helper.m_MarkMoveDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    // Unadvise uses the cookie Advise returned for this helper, so
                                    // other registrations of the same handler stay connected.
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a PagePropertiesClose subscription on the connection point shared by all events.
        /// </summary>
        public void add_PagePropertiesClose(ImgeditLibCtl._DImgEditEvents_PagePropertiesCloseEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Only this field ties the helper to PagePropertiesClose.
                        helper.m_PagePropertiesCloseDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one PagePropertiesClose registration. The connection point is kept while any
        /// other helper remains.
        /// </summary>
        public void remove_PagePropertiesClose(ImgeditLibCtl._DImgEditEvents_PagePropertiesCloseEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_PagePropertiesCloseDelegate != null) 
                                            && helper.m_PagePropertiesCloseDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // The next add_ call for any event will run Init and build a
                                    // new list.
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a CheckContinuePrinting subscription. It follows the same lock, lazy Init, Advise,
        /// store and append order as every other add_ method.
        /// </summary>
        public void add_CheckContinuePrinting(ImgeditLibCtl._DImgEditEvents_CheckContinuePrintingEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // The handler is stored on the new helper. Existing helpers, even ones
                        // holding an equal delegate, are left untouched.
                        helper.m_CheckContinuePrintingDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one CheckContinuePrinting registration matched by delegate equality.
        /// </summary>
        public void remove_CheckContinuePrinting(ImgeditLibCtl._DImgEditEvents_CheckContinuePrintingEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_CheckContinuePrintingDelegate != null) 
                                            && helper.m_CheckContinuePrintingDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        // True whenever another helper of any event was in the
                                        // list before this removal.
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a HyperlinkGoToPage subscription with a new helper and cookie.
        /// </summary>
        public void add_HyperlinkGoToPage(ImgeditLibCtl._DImgEditEvents_HyperlinkGoToPageEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Assigned while the lock is still held, so no remove_ call can scan this
                        // helper before the field is set.
                        helper.m_HyperlinkGoToPageDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one HyperlinkGoToPage registration, oldest match first.
        /// </summary>
        public void remove_HyperlinkGoToPage(ImgeditLibCtl._DImgEditEvents_HyperlinkGoToPageEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_HyperlinkGoToPageDelegate != null) 
                                            && helper.m_HyperlinkGoToPageDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // Cleared after the release, so the list and the connection
                                    // point are null together once the lock is released.
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds an ErrorSavingUndoInformation subscription on the shared connection point.
        /// </summary>
        public void add_ErrorSavingUndoInformation(ImgeditLibCtl._DImgEditEvents_ErrorSavingUndoInformationEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Only this helper field is set; the helper's other event fields are not
                        // assigned.
                        helper.m_ErrorSavingUndoInformationDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one ErrorSavingUndoInformation registration. A null or unmatched handler leaves
        /// the list and the connection as they were.
        /// </summary>
        public void remove_ErrorSavingUndoInformation(ImgeditLibCtl._DImgEditEvents_ErrorSavingUndoInformationEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_ErrorSavingUndoInformationDelegate != null) 
                                            && helper.m_ErrorSavingUndoInformationDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        // Exits the loop while the connection point is still in
                                        // use by other helpers.
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a HyperlinkGoToDoc subscription. If the container cannot supply the connection
        /// point, Init's exception reaches the caller.
        /// </summary>
        public void add_HyperlinkGoToDoc(ImgeditLibCtl._DImgEditEvents_HyperlinkGoToDocEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // The remove_HyperlinkGoToDoc method reads this field to find the helper.
                        helper.m_HyperlinkGoToDocDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one HyperlinkGoToDoc registration and unadvises it with the helper's stored
        /// cookie.
        /// </summary>
        public void remove_HyperlinkGoToDoc(ImgeditLibCtl._DImgEditEvents_HyperlinkGoToDocEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_HyperlinkGoToDocDelegate != null) 
                                            && helper.m_HyperlinkGoToDocDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // Resetting to null means a fresh Init is needed before any
                                    // new Advise.
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds an EditingTextAnnotation subscription with its own sink helper.
        /// </summary>
        public void add_EditingTextAnnotation(ImgeditLibCtl._DImgEditEvents_EditingTextAnnotationEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Set on the helper after Advise has returned its cookie.
                        helper.m_EditingTextAnnotationDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one EditingTextAnnotation registration. Other events' helpers are skipped by the
        /// null test.
        /// </summary>
        public void remove_EditingTextAnnotation(ImgeditLibCtl._DImgEditEvents_EditingTextAnnotationEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_EditingTextAnnotationDelegate != null) 
                                            && helper.m_EditingTextAnnotationDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        // Other helpers remain, so the method ends without
                                        // releasing the connection point.
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a PasteClip subscription. Repeated calls with the same handler each add another
        /// registration.
        /// </summary>
        public void add_PasteClip(ImgeditLibCtl._DImgEditEvents_PasteClipEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // The helper's PasteClip field is what remove_PasteClip compares.
                        helper.m_PasteClipDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one PasteClip registration. Release of the connection point happens only when
        /// this was the last helper overall.
        /// </summary>
        public void remove_PasteClip(ImgeditLibCtl._DImgEditEvents_PasteClipEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_PasteClipDelegate != null) 
                                            && helper.m_PasteClipDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // After this line the provider is back to its constructed
                                    // state apart from the container reference.
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Adds a ReadyStateChange subscription, sharing the connection point and list with every
        /// other event.
        /// </summary>
        public void add_ReadyStateChange(ImgeditLibCtl._DImgEditEvents_ReadyStateChangeEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_ConnectionPoint == null)) {
                            this.Init();
                        }
                        ImgeditLibCtl._DImgEditEvents_SinkHelper helper = new   _DImgEditEvents_SinkHelper();
                        int cookie = 0;
                        this.m_ConnectionPoint.Advise(helper, out cookie);
                        helper.m_dwCookie = cookie;
                        // Assigned on the new helper only. remove_ReadyStateChange matches on this
                        // field.
                        helper.m_ReadyStateChangeDelegate = handler;
                        this.m_aEventSinkHelpers.Add(helper);
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Removes one ReadyStateChange registration, the earliest helper whose ReadyStateChange
        /// field equals handler.
        /// </summary>
        public void remove_ReadyStateChange(ImgeditLibCtl._DImgEditEvents_ReadyStateChangeEventHandler handler) {
            unchecked {
                System.Threading.Monitor.Enter(this);
                {
                    try {
                        if ((this.m_aEventSinkHelpers != null)) {
                            int count = this.m_aEventSinkHelpers.Count;
                            for (int i = 0; (i < count); i = (i + 1)) {
                                ImgeditLibCtl._DImgEditEvents_SinkHelper helper = ((ImgeditLibCtl._DImgEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                                if (((helper.m_ReadyStateChangeDelegate != null) 
                                            && helper.m_ReadyStateChangeDelegate.Equals(handler))) {
                                    this.m_aEventSinkHelpers.RemoveAt(i);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if ((1 < count)) {
                                        break;
                                    }
                                    // Reached only when count was 1, meaning this helper was the
                                    // only subscription of any kind.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                            }
                        }
                    }
                    finally {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }
        /// <summary>
        /// Only casts and stores the container, so no COM call happens until the first add_. A null
        /// container passes the cast and fails later, when Init calls FindConnectionPoint. An
        /// object that does not implement IConnectionPointContainer makes the cast throw
        /// InvalidCastException here.
        /// </summary>
        public _DImgEditEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) container);
        }
        /// <summary>
        /// Disposal goes through the finalize path instead of unadvising helpers here. It takes no
        /// lock of its own.
        /// </summary>
        public void Dispose() {
            // MethodInfo.Invoke on the virtual Object.Finalize dispatches to the override of this
            // instance's runtime type, so that finalizer logic runs now, on the calling thread.
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
            // Stops the garbage collector from running the same finalizer again after it has just
            // run.
            System.GC.SuppressFinalize(this);
        }
    }
}

#pragma warning restore 1591
