/*
 * Connects managed event subscription to the COM connection point of the annotation tool's event
 * interface. The constructor keeps the control's connection-point container, and the first add_
 * call runs Init, which finds the connection point and creates the sink list. Each add_ creates
 * one sink helper holding only that handler, advises it and stores its cookie. Each remove_ finds
 * the first sink holding an equal handler and unadvises it; when the last sink of any event goes,
 * the connection point is released so that the next add_ starts over with Init. Every add_ and
 * remove_ locks on the provider instance.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
namespace ImgeditLibCtl
{
internal sealed partial class _DImgAnnToolEvents_EventProvider : _DImgAnnToolEvents_Event, IDisposable
{
    /// <summary>
    /// Set once by the constructor and never cleared here; Init asks it for the connection point
    /// each time a connection is needed.
    /// </summary>
    private IConnectionPointContainer m_ConnectionPointContainer ;
    /// <summary>
    /// Holds one sink helper per advised handler, of all events mixed, in subscription order. It is
    /// null before the first add_ and again after the last remove_.
    /// </summary>
    private ArrayList m_aEventSinkHelpers ;
    /// <summary>
    /// Null means not connected; every add_ method tests it to decide whether Init must run first.
    /// </summary>
    private IConnectionPoint m_ConnectionPoint ;

    /// <summary>
    /// Looks up the connection point for the event interface by its interface id.
    /// FindConnectionPoint returns nothing here, so a failing HRESULT comes back as an exception
    /// thrown before either field is assigned. The sink list is always recreated empty, which fits
    /// because Init only runs while no connection point is held.
    /// </summary>
    private void Init ()
    {
        IConnectionPoint pCP = null ;
        Guid riid = new Guid("{6D940287-9F11-11CE-83FD-02608C3EC08A}") ;

        m_ConnectionPointContainer.FindConnectionPoint(ref riid, out pCP) ;
        m_ConnectionPoint = pCP ;
        m_aEventSinkHelpers = new ArrayList () ;
    }

    /// <summary>
    /// Subscribes a Click handler. Each call makes its own sink and its own Advise, so adding the
    /// same handler twice gives two connections and two calls per event. The connection point
    /// delivers each event to every sink, and each sink forwards it only to the delegate it holds.
    /// </summary>
    public void add_Click (_DImgAnnToolEvents_ClickEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        // The lock is taken before try, so the finally block only exits a monitor that was
        // actually entered.
        try
        {
            // Lazy connection: this runs on the first subscription to any event, and on the first
            // one after everything was removed.
            if (m_ConnectionPoint == null)
                Init() ;

            //  Create a new sink.
            _DImgAnnToolEvents_SinkHelper SinkHelper = new _DImgAnnToolEvents_SinkHelper ();
            int Cookie = 0 ;
            // If Advise throws, the sink is never added to the list, so there is nothing to
            // unadvise later; the connection point found by Init stays held.
            m_ConnectionPoint.Advise (SinkHelper, out Cookie) ;
            // The cookie is the only key Unadvise accepts, so it is kept with the sink it belongs
            // to.
            SinkHelper.m_dwCookie = Cookie ; 
            SinkHelper.m_ClickDelegate = handler ;

            //  Save off this sink.
            m_aEventSinkHelpers.Add (SinkHelper) ;
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Unsubscribes the first sink whose Click delegate equals handler. Delegate equality compares
    /// target and method, so a new delegate built from the same object and method matches. A
    /// handler that was never added, or a call before any add_, does nothing.
    /// </summary>
    public void remove_Click (_DImgAnnToolEvents_ClickEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            // This is null when nothing is subscribed, either before the first add_ or after the
            // last remove_ released everything.
            if (m_aEventSinkHelpers != null)
            {
                int Count = m_aEventSinkHelpers.Count ;
                // Count is read once, but the loop breaks right after its single RemoveAt, so no
                // shifted index is ever read.
                for (int index = 0 ; index < Count ; index++)
                {
                    _DImgAnnToolEvents_SinkHelper SinkHelper = (_DImgAnnToolEvents_SinkHelper) m_aEventSinkHelpers[index] ;
                    // Sinks created for other events have a null Click delegate and are skipped.
                    if (SinkHelper.m_ClickDelegate != null && SinkHelper.m_ClickDelegate.Equals(handler))
                    {
                        //  Remove it from our ArrayList.
                        m_aEventSinkHelpers.RemoveAt (index) ;

                        // Unadvise must get the cookie from this sink's own Advise call, and it
                        // must run before the connection point can be released below.
                        m_ConnectionPoint.Unadvise (SinkHelper.m_dwCookie) ;

                        //  If we have no interfaces left, release our CP.
                        if (Count == 1)
                        {
                            // Count is the size before RemoveAt, so 1 here means the list is now
                            // empty. Example: with two sinks, the first removal sees Count 2 and
                            // keeps the connection, and the second sees Count 1 and releases it.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            // Clearing both fields makes the next add_ call Init again rather than
                            // use a released object.
                            m_ConnectionPoint = null ;
                            m_aEventSinkHelpers = null ;
                        }

                        break ;
                    }
                }
            }
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Subscribes a MouseDown handler with the same steps as add_Click: one new sink holding only
    /// this handler, advised on its own and appended to the shared list.
    /// </summary>
    public void add_MouseDown (_DImgAnnToolEvents_MouseDownEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            // Init runs only if no event of any kind has a live subscription, whichever event
            // added the earlier sinks.
            if (m_ConnectionPoint == null)
                Init() ;

            //  Create a new sink.
            _DImgAnnToolEvents_SinkHelper SinkHelper = new _DImgAnnToolEvents_SinkHelper ();
            int Cookie = 0 ;
            // After Advise, the control calls MouseDown on every advised sink; sinks made for
            // other events ignore it because their MouseDown delegate is null.
            m_ConnectionPoint.Advise (SinkHelper, out Cookie) ;
            SinkHelper.m_dwCookie = Cookie ; 
            SinkHelper.m_MouseDownDelegate = handler ;

            //  Save off this sink.
            m_aEventSinkHelpers.Add (SinkHelper) ;
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Removes one MouseDown subscription. The list mixes events, so the final-release check counts
    /// sinks of every event, and the connection point stays while any event still has a handler.
    /// </summary>
    public void remove_MouseDown (_DImgAnnToolEvents_MouseDownEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int Count = m_aEventSinkHelpers.Count ;
                for (int index = 0 ; index < Count ; index++)
                {
                    _DImgAnnToolEvents_SinkHelper SinkHelper = (_DImgAnnToolEvents_SinkHelper) m_aEventSinkHelpers[index] ;
                    // Only sinks carrying a MouseDown delegate can match. The first equal one
                    // wins, so of two identical subscriptions only one is removed per call.
                    if (SinkHelper.m_MouseDownDelegate != null && SinkHelper.m_MouseDownDelegate.Equals(handler))
                    {
                        //  Remove it from our ArrayList.
                        m_aEventSinkHelpers.RemoveAt (index) ;

                        m_ConnectionPoint.Unadvise (SinkHelper.m_dwCookie) ;

                        //  If we have no interfaces left, release our CP.
                        if (Count == 1)
                        {
                            // Reached only when this was the last sink of any event; afterwards
                            // the provider holds no COM connection point.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null ;
                            m_aEventSinkHelpers = null ;
                        }

                        break ;
                    }
                }
            }
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Subscribes a MouseMove handler; a new sink is created on each call, even for a handler
    /// already in the list.
    /// </summary>
    public void add_MouseMove (_DImgAnnToolEvents_MouseMoveEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_ConnectionPoint == null)
                Init() ;

            //  Create a new sink.
            _DImgAnnToolEvents_SinkHelper SinkHelper = new _DImgAnnToolEvents_SinkHelper ();
            int Cookie = 0 ;
            // The sink must be advised before it is stored, so the list only ever holds sinks that
            // have a valid cookie.
            m_ConnectionPoint.Advise (SinkHelper, out Cookie) ;
            SinkHelper.m_dwCookie = Cookie ; 
            SinkHelper.m_MouseMoveDelegate = handler ;

            //  Save off this sink.
            m_aEventSinkHelpers.Add (SinkHelper) ;
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Removes the first MouseMove sink with an equal handler and unadvises its cookie; nothing
    /// happens when none matches or the list is null.
    /// </summary>
    public void remove_MouseMove (_DImgAnnToolEvents_MouseMoveEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int Count = m_aEventSinkHelpers.Count ;
                for (int index = 0 ; index < Count ; index++)
                {
                    _DImgAnnToolEvents_SinkHelper SinkHelper = (_DImgAnnToolEvents_SinkHelper) m_aEventSinkHelpers[index] ;
                    // The null test keeps sinks made for other events from being compared.
                    if (SinkHelper.m_MouseMoveDelegate != null && SinkHelper.m_MouseMoveDelegate.Equals(handler))
                    {
                        //  Remove it from our ArrayList.
                        m_aEventSinkHelpers.RemoveAt (index) ;

                        m_ConnectionPoint.Unadvise (SinkHelper.m_dwCookie) ;

                        //  If we have no interfaces left, release our CP.
                        if (Count == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null ;
                            m_aEventSinkHelpers = null ;
                        }

                        break ;
                    }
                }
            }
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Subscribes a MouseUp handler in the same way: a lazy Init, then one advised sink per call.
    /// </summary>
    public void add_MouseUp (_DImgAnnToolEvents_MouseUpEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_ConnectionPoint == null)
                Init() ;

            //  Create a new sink.
            _DImgAnnToolEvents_SinkHelper SinkHelper = new _DImgAnnToolEvents_SinkHelper ();
            int Cookie = 0 ;
            m_ConnectionPoint.Advise (SinkHelper, out Cookie) ;
            SinkHelper.m_dwCookie = Cookie ; 
            SinkHelper.m_MouseUpDelegate = handler ;

            //  Save off this sink.
            m_aEventSinkHelpers.Add (SinkHelper) ;
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Removes one MouseUp subscription, and releases the connection point if it was the last sink
    /// of any event.
    /// </summary>
    public void remove_MouseUp (_DImgAnnToolEvents_MouseUpEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int Count = m_aEventSinkHelpers.Count ;
                for (int index = 0 ; index < Count ; index++)
                {
                    _DImgAnnToolEvents_SinkHelper SinkHelper = (_DImgAnnToolEvents_SinkHelper) m_aEventSinkHelpers[index] ;
                    if (SinkHelper.m_MouseUpDelegate != null && SinkHelper.m_MouseUpDelegate.Equals(handler))
                    {
                        //  Remove it from our ArrayList.
                        m_aEventSinkHelpers.RemoveAt (index) ;

                        // Unadvise has to come before any release of the connection point, because
                        // the cookie only has meaning for that object.
                        m_ConnectionPoint.Unadvise (SinkHelper.m_dwCookie) ;

                        //  If we have no interfaces left, release our CP.
                        if (Count == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null ;
                            m_aEventSinkHelpers = null ;
                        }

                        break ;
                    }
                }
            }
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Subscribes a KeyDown handler. Its sink passes KeyCode by ref, so a value the handler writes
    /// there goes back through the sink.
    /// </summary>
    public void add_KeyDown (_DImgAnnToolEvents_KeyDownEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            // A provider whose connection was released by an earlier removal reconnects here.
            if (m_ConnectionPoint == null)
                Init() ;

            //  Create a new sink.
            _DImgAnnToolEvents_SinkHelper SinkHelper = new _DImgAnnToolEvents_SinkHelper ();
            int Cookie = 0 ;
            m_ConnectionPoint.Advise (SinkHelper, out Cookie) ;
            SinkHelper.m_dwCookie = Cookie ; 
            SinkHelper.m_KeyDownDelegate = handler ;

            //  Save off this sink.
            m_aEventSinkHelpers.Add (SinkHelper) ;
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Removes the first KeyDown sink with an equal handler; a second identical subscription stays
    /// until a further call.
    /// </summary>
    public void remove_KeyDown (_DImgAnnToolEvents_KeyDownEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int Count = m_aEventSinkHelpers.Count ;
                for (int index = 0 ; index < Count ; index++)
                {
                    _DImgAnnToolEvents_SinkHelper SinkHelper = (_DImgAnnToolEvents_SinkHelper) m_aEventSinkHelpers[index] ;
                    // Compares only KeyDown delegates; handlers of other events never match here,
                    // even if they wrap the same method.
                    if (SinkHelper.m_KeyDownDelegate != null && SinkHelper.m_KeyDownDelegate.Equals(handler))
                    {
                        //  Remove it from our ArrayList.
                        m_aEventSinkHelpers.RemoveAt (index) ;

                        m_ConnectionPoint.Unadvise (SinkHelper.m_dwCookie) ;

                        //  If we have no interfaces left, release our CP.
                        if (Count == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null ;
                            m_aEventSinkHelpers = null ;
                        }

                        break ;
                    }
                }
            }
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Subscribes a KeyPress handler with its own sink and cookie.
    /// </summary>
    public void add_KeyPress (_DImgAnnToolEvents_KeyPressEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_ConnectionPoint == null)
                Init() ;

            //  Create a new sink.
            _DImgAnnToolEvents_SinkHelper SinkHelper = new _DImgAnnToolEvents_SinkHelper ();
            int Cookie = 0 ;
            m_ConnectionPoint.Advise (SinkHelper, out Cookie) ;
            SinkHelper.m_dwCookie = Cookie ; 
            SinkHelper.m_KeyPressDelegate = handler ;

            //  Save off this sink.
            m_aEventSinkHelpers.Add (SinkHelper) ;
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Removes one KeyPress subscription by delegate equality and unadvises its cookie.
    /// </summary>
    public void remove_KeyPress (_DImgAnnToolEvents_KeyPressEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int Count = m_aEventSinkHelpers.Count ;
                for (int index = 0 ; index < Count ; index++)
                {
                    _DImgAnnToolEvents_SinkHelper SinkHelper = (_DImgAnnToolEvents_SinkHelper) m_aEventSinkHelpers[index] ;
                    if (SinkHelper.m_KeyPressDelegate != null && SinkHelper.m_KeyPressDelegate.Equals(handler))
                    {
                        //  Remove it from our ArrayList.
                        m_aEventSinkHelpers.RemoveAt (index) ;

                        m_ConnectionPoint.Unadvise (SinkHelper.m_dwCookie) ;

                        //  If we have no interfaces left, release our CP.
                        if (Count == 1)
                        {
                            // The release happens only because Count was 1 before the removal,
                            // meaning no sink of any event remains.
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null ;
                            m_aEventSinkHelpers = null ;
                        }

                        break ;
                    }
                }
            }
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Subscribes a KeyUp handler with the same lazy-connect, advise and store steps.
    /// </summary>
    public void add_KeyUp (_DImgAnnToolEvents_KeyUpEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_ConnectionPoint == null)
                Init() ;

            //  Create a new sink.
            _DImgAnnToolEvents_SinkHelper SinkHelper = new _DImgAnnToolEvents_SinkHelper ();
            int Cookie = 0 ;
            m_ConnectionPoint.Advise (SinkHelper, out Cookie) ;
            SinkHelper.m_dwCookie = Cookie ; 
            SinkHelper.m_KeyUpDelegate = handler ;

            //  Save off this sink.
            m_aEventSinkHelpers.Add (SinkHelper) ;
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Removes one KeyUp subscription; the break after the first match keeps the captured Count
    /// loop within bounds.
    /// </summary>
    public void remove_KeyUp (_DImgAnnToolEvents_KeyUpEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int Count = m_aEventSinkHelpers.Count ;
                for (int index = 0 ; index < Count ; index++)
                {
                    _DImgAnnToolEvents_SinkHelper SinkHelper = (_DImgAnnToolEvents_SinkHelper) m_aEventSinkHelpers[index] ;
                    if (SinkHelper.m_KeyUpDelegate != null && SinkHelper.m_KeyUpDelegate.Equals(handler))
                    {
                        //  Remove it from our ArrayList.
                        m_aEventSinkHelpers.RemoveAt (index) ;

                        m_ConnectionPoint.Unadvise (SinkHelper.m_dwCookie) ;

                        //  If we have no interfaces left, release our CP.
                        if (Count == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null ;
                            m_aEventSinkHelpers = null ;
                        }

                        break ;
                    }
                }
            }
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Subscribes an Error handler. Its sink passes Description and CancelDisplay by ref, so the
    /// handler can change them.
    /// </summary>
    public void add_Error (_DImgAnnToolEvents_ErrorEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_ConnectionPoint == null)
                Init() ;

            //  Create a new sink.
            _DImgAnnToolEvents_SinkHelper SinkHelper = new _DImgAnnToolEvents_SinkHelper ();
            int Cookie = 0 ;
            m_ConnectionPoint.Advise (SinkHelper, out Cookie) ;
            SinkHelper.m_dwCookie = Cookie ; 
            SinkHelper.m_ErrorDelegate = handler ;

            //  Save off this sink.
            m_aEventSinkHelpers.Add (SinkHelper) ;
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Removes one Error subscription, and releases the connection point when no sink of any event
    /// is left.
    /// </summary>
    public void remove_Error (_DImgAnnToolEvents_ErrorEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int Count = m_aEventSinkHelpers.Count ;
                for (int index = 0 ; index < Count ; index++)
                {
                    _DImgAnnToolEvents_SinkHelper SinkHelper = (_DImgAnnToolEvents_SinkHelper) m_aEventSinkHelpers[index] ;
                    if (SinkHelper.m_ErrorDelegate != null && SinkHelper.m_ErrorDelegate.Equals(handler))
                    {
                        //  Remove it from our ArrayList.
                        m_aEventSinkHelpers.RemoveAt (index) ;

                        m_ConnectionPoint.Unadvise (SinkHelper.m_dwCookie) ;

                        //  If we have no interfaces left, release our CP.
                        if (Count == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null ;
                            m_aEventSinkHelpers = null ;
                        }

                        break ;
                    }
                }
            }
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Subscribes a ReadyStateChange handler with one new advised sink.
    /// </summary>
    public void add_ReadyStateChange (_DImgAnnToolEvents_ReadyStateChangeEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_ConnectionPoint == null)
                Init() ;

            //  Create a new sink.
            _DImgAnnToolEvents_SinkHelper SinkHelper = new _DImgAnnToolEvents_SinkHelper ();
            int Cookie = 0 ;
            m_ConnectionPoint.Advise (SinkHelper, out Cookie) ;
            SinkHelper.m_dwCookie = Cookie ; 
            SinkHelper.m_ReadyStateChangeDelegate = handler ;

            //  Save off this sink.
            m_aEventSinkHelpers.Add (SinkHelper) ;
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Removes the first ReadyStateChange sink with an equal handler; an unknown handler leaves
    /// everything unchanged.
    /// </summary>
    public void remove_ReadyStateChange (_DImgAnnToolEvents_ReadyStateChangeEventHandler handler)
    {
        //  Multithreading protection.
        System.Threading.Monitor.Enter (this) ;
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int Count = m_aEventSinkHelpers.Count ;
                for (int index = 0 ; index < Count ; index++)
                {
                    _DImgAnnToolEvents_SinkHelper SinkHelper = (_DImgAnnToolEvents_SinkHelper) m_aEventSinkHelpers[index] ;
                    if (SinkHelper.m_ReadyStateChangeDelegate != null && SinkHelper.m_ReadyStateChangeDelegate.Equals(handler))
                    {
                        //  Remove it from our ArrayList.
                        m_aEventSinkHelpers.RemoveAt (index) ;

                        m_ConnectionPoint.Unadvise (SinkHelper.m_dwCookie) ;

                        //  If we have no interfaces left, release our CP.
                        if (Count == 1)
                        {
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null ;
                            // Nulling the list as well as the connection point makes later remove_
                            // calls return at the null check, and makes the next add_ rebuild both
                            // through Init.
                            m_aEventSinkHelpers = null ;
                        }

                        break ;
                    }
                }
            }
        }
        finally
        {
            System.Threading.Monitor.Exit (this) ;
        }
    }

    /// <summary>
    /// Only stores the container; no COM call is made until the first add_. The cast throws
    /// InvalidCastException if pCPC does not implement IConnectionPointContainer.
    /// </summary>
    public _DImgAnnToolEvents_EventProvider (object pCPC)
    {
        m_ConnectionPointContainer = (IConnectionPointContainer) pCPC ;
    }

    /// <summary>
    /// Object.Finalize is protected, so reflection is used to reach it. The call dispatches
    /// virtually, running this type's own Finalize override if it has one. SuppressFinalize then
    /// stops the garbage collector from running it a second time.
    /// </summary>
    public void Dispose ()
    {
        typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null) ;
        GC.SuppressFinalize (this) ;
    }
}

}
