/*
 * Connects .NET handler registration to the COM connection-point events of the object passed to
 * the constructor, with one add/remove pair per event. The constructor only stores the container.
 * The first add for any event calls Init, which looks up one connection point and creates one
 * ArrayList of sink helpers shared by all events. Each add Advises a new sink helper that carries
 * one handler and its cookie. Each remove finds the first helper whose field for that event equals
 * the handler, Unadvises it and drops it from the list. When that helper was the only one, the
 * connection point is released and both fields return to null, so the next add starts again with
 * Init; every add and remove runs under a Monitor lock on this instance.
 */
namespace VSPDFEditorX
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    
    internal sealed partial class IVSPDFEditEvents_EventProvider : IVSPDFEditEvents_Event, System.IDisposable
    {
        
        /// <summary>
        /// Reference to the connection point container. 
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// List of registered event sinks.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Reference to the connection point for this event interface.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Query for this interface's connection point
        /// </summary>
        private void Init()
        {
            // Query for this interface's connection point
            IConnectionPoint aICP = null;
            // The event interface ID is built from a fixed 16-byte array through the Guid(byte[])
            // constructor, which requires exactly 16 bytes; changing any byte makes
            // FindConnectionPoint look up a different interface.
            System.Guid IID_IVSPDFEditEvents = new System.Guid(new byte[] {
                        157,
                        57,
                        9,
                        80,
                        42,
                        143,
                        154,
                        74,
                        135,
                        180,
                        231,
                        68,
                        112,
                        73,
                        254,
                        240});
            // The lookup goes through the container stored by the constructor, so a null container
            // makes the first add fail here with a NullReferenceException. If this call throws,
            // m_ConnectionPoint stays null and no list is created, so the next add runs Init again
            // from the start.
            m_ConnectionPointContainer.FindConnectionPoint(ref IID_IVSPDFEditEvents, out aICP);
            // Once this field is non-null, the add methods treat the provider as initialized. The
            // list is created only after it, so the connection point is always set first and the
            // list second, all under the caller's lock.
            m_ConnectionPoint = ((IConnectionPoint)(aICP));
            // initialize the arraylist for the event sinks
            m_aEventSinkHelpers = new ArrayList();
        }
        
        /// <summary>
        /// Registers a zoom handler by giving it its own sink helper and its own Advise connection.
        /// Adding the same delegate twice therefore creates two sinks, two cookies and two list
        /// entries, and it takes two remove_OnZoomChanged calls to undo both.
        /// </summary>
        public void add_OnZoomChanged(IVSPDFEditEvents_OnZoomChangedEventHandler value)
        {
            // The lock is taken on the provider itself, the same object every add and remove
            // method locks. A registration therefore cannot interleave with a removal that is
            // releasing the connection point and nulling the list.
            System.Threading.Monitor.Enter(this);
            try
            {
                // m_ConnectionPoint is null before the first registration of any event and again
                // after the last sink of any event was removed. In both cases Init finds the
                // connection point again and starts a new empty list.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // Advise fills in the cookie. If Advise throws, the helper never reaches the list
                // and the finally block still releases the lock. The connection point found by
                // Init stays cached for the next call.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnZoomChangedDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                // Exit sits in finally so that an exception from Init or Advise cannot leave the
                // provider locked for every later add or remove.
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes at most one zoom sink: the first one in list order whose stored delegate equals
        /// value. Delegate equality compares target and method, so a new delegate made from the
        /// same instance method matches. A value that was never added matches nothing, and the call
        /// returns without change.
        /// </summary>
        public void remove_OnZoomChanged(IVSPDFEditEvents_OnZoomChangedEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // aCount is read before any removal and counts the sinks of all events together,
                // not just zoom sinks. It decides below whether this removal empties the whole
                // list.
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                // The list is null before the first add and after the last sink has been released.
                // A remove at those times does nothing and raises no error.
                if ((this.m_aEventSinkHelpers != null))
                {
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        // Sinks registered for other events share this list. The add methods set
                        // only their own event's field on each helper, so the zoom test below
                        // passes over them.
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        if (((aSink.m_OnZoomChangedDelegate != null) 
                                    && (aSink.m_OnZoomChangedDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // For example, with three sinks aCount is 3: the match is removed and
                            // Unadvised, and the loop stops with two sinks and the connection
                            // point still in use. With one sink aCount is 1: the list is now
                            // empty, and execution falls through to release the connection point.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            // Nulling both fields after ReleaseComObject returns the provider to
                            // its state before Init. No later call can reach the released
                            // connection point, and the next add calls Init again.
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                // This also runs if Unadvise or ReleaseComObject throws. In that case the sink is
                // already out of the list, but the fields may not have been reset.
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows the same registration path as the zoom handler, but stores the handler in
        /// m_OnClickDelegate. Each click handler uses its own cookie on the one connection point
        /// shared with every other event.
        /// </summary>
        public void add_OnClick(IVSPDFEditEvents_OnClickEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // The check is on m_ConnectionPoint and not on the list. A click registration made
                // after every earlier sink was removed still finds both fields null and rebuilds
                // them together.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // The cookie is the only link between this helper and its COM connection.
                // remove_OnClick passes it back to Unadvise, so it is stored on the helper before
                // the helper is added to the list.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnClickDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                // Released in finally, so a failed Advise does not block later calls on any event.
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Searches the shared list for the first sink whose m_OnClickDelegate equals value and
        /// disconnects it. Sinks added through other events are passed over because the add methods
        /// never set their click field.
        /// </summary>
        public void remove_OnClick(IVSPDFEditEvents_OnClickEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                // A null list means nothing is registered at all, so removing a click handler then
                // is a no-op.
                if ((this.m_aEventSinkHelpers != null))
                {
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // The null test comes first because Equals is called on the stored
                        // delegate, not on value. A helper registered for another event has a null
                        // click field, and calling Equals on it would throw.
                        if (((aSink.m_OnClickDelegate != null) 
                                    && (aSink.m_OnClickDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // aCount greater than 1 means at least one sink, of any event, remains
                            // after this RemoveAt. The connection point must stay connected for
                            // that sink.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            // Both exits from this block leave the loop after one match, so each
                            // call removes at most one equal handler.
                            break;
                        }
                    }
                }
            }
            finally
            {
                // Exit in finally keeps the lock balanced even when Unadvise fails for a stale
                // cookie.
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a double-click handler with its own helper and cookie. The helper is appended
        /// to the end of the shared list, so removal order among equal handlers follows the order
        /// they were added.
        /// </summary>
        public void add_OnDblClick(IVSPDFEditEvents_OnDblClickEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // Init replaces m_aEventSinkHelpers with a new ArrayList. It runs only while
                    // m_ConnectionPoint is null, which is when the list is null too, so no
                    // registered sink is lost.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // The cookie starts at 0 and holds Advise's value only after that call returns.
                // The helper is given it before it goes into the list.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnDblClickDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Undoes one double-click registration. When the same delegate was added twice, the first
        /// call removes the earlier helper and a second call is needed for the later one.
        /// </summary>
        public void remove_OnDblClick(IVSPDFEditEvents_OnDblClickEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // The count is taken once before the loop. The loop never runs on after a
                    // RemoveAt, so the shift of later items toward the front cannot skip or repeat
                    // an entry.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Only m_OnDblClickDelegate is compared. A click handler that equals value
                        // is not touched even though it sits in the same list.
                        if (((aSink.m_OnDblClickDelegate != null) 
                                    && (aSink.m_OnDblClickDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // With a double-click sink and a zoom sink registered, aCount is 2.
                            // After removing the double-click sink, the loop stops and the zoom
                            // sink keeps the connection point alive.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            // The null list is what the null check at the top of every remove
                            // method relies on to return early once everything is released.
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a key-press handler. If Init throws here, the provider stays uninitialized and
        /// nothing is added; if Advise throws instead, the connection point is kept and the list
        /// stays as it was.
        /// </summary>
        public void add_OnKeyPress(IVSPDFEditEvents_OnKeyPressEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // Init is called while holding the lock, so two first registrations on
                    // different threads cannot each create their own list.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // One Advise per handler means the COM object holds one sink reference per
                // registered key-press handler.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnKeyPressDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first key-press sink whose delegate equals value, Unadvises its cookie and,
        /// if it was the last sink of any kind, releases the connection point.
        /// </summary>
        public void remove_OnKeyPress(IVSPDFEditEvents_OnKeyPressEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // The count covers handlers of every event, so removing the only key-press
                    // handler keeps the connection point while any other event still has a sink.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Equal means the same target and method. Two different lambdas that
                        // happen to have the same body are separate delegates and need not compare
                        // equal.
                        if (((aSink.m_OnKeyPressDelegate != null) 
                                    && (aSink.m_OnKeyPressDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Example: one key-press sink alone gives aCount 1. After RemoveAt the
                            // list is empty, so the connection point is released; a later
                            // key-press add starts over with Init.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            // The list reference is dropped with the connection point so both
                            // become null together. The add methods test only the connection
                            // point, and rely on Init to recreate the list.
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a page-change handler. Like every add method, it needs no earlier call,
        /// because the first registration of any event performs the connection-point lookup.
        /// </summary>
        public void add_OnPageChange(IVSPDFEditEvents_OnPageChangeEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // This is the same Init every event uses, so page-change sinks and all other
                    // sinks are Advised on one connection point for one interface ID.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // Each handler gets a distinct cookie from Advise. The matching remove uses the
                // cookie of the helper it finds, never one recomputed from the delegate.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnPageChangeDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one page-change sink by delegate equality. The connection point is released only
        /// when that sink was the last entry in the shared list.
        /// </summary>
        public void remove_OnPageChange(IVSPDFEditEvents_OnPageChangeEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // For example, with one page-change sink and one click sink, aCount is 2.
                    // Removing the page-change sink leaves the click sink connected.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // A sink added for this event but holding a null delegate fails the null
                        // test, so it is never matched here.
                        if (((aSink.m_OnPageChangeDelegate != null) 
                                    && (aSink.m_OnPageChangeDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // This test uses the count from before RemoveAt, so "greater than 1"
                            // is the same as "the list is still non-empty".
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a handler for the open-password event with its own helper and Advise cookie.
        /// The handler is kept in m_OnOpenPasswordDelegate, the field remove_OnOpenPassword
        /// compares against.
        /// </summary>
        public void add_OnOpenPassword(IVSPDFEditEvents_OnOpenPasswordEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // Reached only when no connection point is held, that is, on the first
                    // registration or after a full release.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // If Advise fails, the already-found connection point stays cached and the list
                // keeps its earlier entries unchanged.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnOpenPasswordDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one open-password handler. Each call handles only the first equal entry, so
        /// repeated registrations need repeated calls.
        /// </summary>
        public void remove_OnOpenPassword(IVSPDFEditEvents_OnOpenPasswordEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // Reading Count inside the null check matters: after a full release the list
                    // is null, and Count would throw.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // The comparison goes through Delegate.Equals, so a multicast delegate
                        // matches only a delegate with the same invocation list.
                        if (((aSink.m_OnOpenPasswordDelegate != null) 
                                    && (aSink.m_OnOpenPasswordDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Keeping the connection point when other sinks remain keeps their
                            // cookies valid; releasing it here would strand them.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a print-progress handler. The lock on this instance also serializes it against
        /// handlers being added or removed for other events.
        /// </summary>
        public void add_OnPrintProgress(IVSPDFEditEvents_OnPrintProgressEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // After a full release, Init is what makes registration possible again;
                    // without it, Advise would be called on a null connection point.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // The cookie saved on the helper below is what later lets exactly this connection
                // be ended through Unadvise.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnPrintProgressDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Finds and disconnects the first print-progress sink equal to value. An unmatched value
        /// leaves both the list and the connection untouched.
        /// </summary>
        public void remove_OnPrintProgress(IVSPDFEditEvents_OnPrintProgressEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // aCount also bounds the loop. Since the loop exits right after a removal, the
                    // shrinking list never makes an index run past its end.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Only the print-progress field is tested, so handlers of other events in
                        // the list are skipped even when they appear earlier.
                        if (((aSink.m_OnPrintProgressDelegate != null) 
                                    && (aSink.m_OnPrintProgressDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // If other sinks remain, the loop is left here with the connection
                            // point still connected.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            // After this the list is gone, and the null check at the top of any
                            // later remove call returns without searching.
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a hyperlink handler on its own sink. The helper is appended to the shared list
        /// used by every event, not to a per-event list.
        /// </summary>
        public void add_OnHyperlink(IVSPDFEditEvents_OnHyperlinkEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // Init runs under this method's lock, which Monitor allows the same thread to
                    // re-enter, so nested registrations on one thread do not deadlock.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // Advise receives the helper object itself as the sink, and the cookie it returns
                // identifies that connection for Unadvise.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnHyperlinkDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one hyperlink sink. The list entry is removed before Unadvise, so if Unadvise
        /// throws, the helper is already out of the list.
        /// </summary>
        public void remove_OnHyperlink(IVSPDFEditEvents_OnHyperlinkEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // The count is per provider, not per event. A hyperlink removal releases the
                    // connection point only when no sink of any event remains.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Matching is on the delegate alone; the cookie is read only after a match
                        // is found.
                        if (((aSink.m_OnHyperlinkDelegate != null) 
                                    && (aSink.m_OnHyperlinkDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Example: hyperlink, zoom and click sinks gives aCount 3. Removing
                            // the hyperlink sink breaks here and leaves two sinks on the live
                            // connection point.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a context-popup handler in the same way as the other events: lock, initialize
        /// if needed, Advise a new helper, save the cookie and handler, then append.
        /// </summary>
        public void add_OnContextPopup(IVSPDFEditEvents_OnContextPopupEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // Init finds the connection point for the single event interface ID, so no
                    // per-event lookup is done here.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // The out parameter overwrites this 0 when Advise succeeds. If Advise throws, the
                // helper never holds it.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnContextPopupDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Takes away one context-popup handler. If it was the only sink registered through any add
        /// method, the COM connection point is released too.
        /// </summary>
        public void remove_OnContextPopup(IVSPDFEditEvents_OnContextPopupEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // This is the total across all events, captured before the list shrinks by
                    // one.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // The stored delegate is tested for null before Equals is called on it, so
                        // helpers from other events never raise an exception here.
                        if (((aSink.m_OnContextPopupDelegate != null) 
                                    && (aSink.m_OnContextPopupDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // More than one sink before removal means at least one is left
                            // afterwards, and it still needs the connection point.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a selection-changed handler. A second add of the same delegate is not merged
        /// with the first; it gets a separate helper and cookie.
        /// </summary>
        public void add_OnSelectionChanged(IVSPDFEditEvents_OnSelectionChangedEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // After the last removal the provider holds neither the connection point nor
                    // the list, and this call rebuilds both.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // This cookie later goes to Unadvise unchanged, so the field it is stored in must
                // not be modified while the helper is in the list.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnSelectionChangedDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first selection-changed sink equal to value, searching from the front of the
        /// list, so the earliest matching registration goes first.
        /// </summary>
        public void remove_OnSelectionChanged(IVSPDFEditEvents_OnSelectionChangedEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // Reading the count only when the list exists avoids a NullReferenceException
                    // after a full release.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Only this event's field is checked, so identical delegates registered
                        // for other events are left alone.
                        if (((aSink.m_OnSelectionChangedDelegate != null) 
                                    && (aSink.m_OnSelectionChangedDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // The break keeps the connection point when sinks remain. Falling
                            // through would release it while other cookies still point at it.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a custom-paint handler. The handler is reachable only through the helper in
        /// the shared list and its COM connection.
        /// </summary>
        public void add_OnCustomPaint(IVSPDFEditEvents_OnCustomPaintEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // Both the connection point and the list are set up by this call, so a fresh
                    // provider needs no other setup before its first add.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // Each custom-paint handler gets a distinct cookie, so two equal handlers can
                // still be told apart at removal time.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnCustomPaintDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one custom-paint handler by equality. If none is registered, the loop runs
        /// through the whole list and nothing changes.
        /// </summary>
        public void remove_OnCustomPaint(IVSPDFEditEvents_OnCustomPaintEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // If the list exists, Count is at least 0. A zero count skips the loop, so
                    // nothing is removed or released.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // This is a value comparison through Equals, not a reference check, so an
                        // equal delegate built separately from the added one still matches.
                        if (((aSink.m_OnCustomPaintDelegate != null) 
                                    && (aSink.m_OnCustomPaintDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // This is the test that decides between keeping and releasing the
                            // connection point. It depends on aCount having been read before
                            // RemoveAt.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a save-progress handler. It shares the connection point and lock with all
        /// other events.
        /// </summary>
        public void add_OnSaveProgress(IVSPDFEditEvents_OnSaveProgressEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // After a full release by any event's remove method, this reinitializes the
                    // provider for save-progress handlers too.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // The cookie is stored on the helper, so the provider itself keeps no separate
                // cookie table; the list of helpers is that table.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnSaveProgressDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one save-progress sink and, when it was the final sink, releases the connection
        /// point and clears the list.
        /// </summary>
        public void remove_OnSaveProgress(IVSPDFEditEvents_OnSaveProgressEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // Captured once before the loop runs. Because the loop ends on the first
                    // match, the count never has to be refreshed.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // A sink matches only if it was registered through add_OnSaveProgress with
                        // an equal delegate.
                        if (((aSink.m_OnSaveProgressDelegate != null) 
                                    && (aSink.m_OnSaveProgressDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // With the count from before removal above 1, at least one sink of
                            // some event remains, so the loop stops here without releasing
                            // anything.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a link-load-file handler on a new helper. The helper's cookie and delegate are
        /// set before it is appended, so no list entry is ever left without them.
        /// </summary>
        public void add_OnLinkLoadFile(IVSPDFEditEvents_OnLinkLoadFileEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // Init is reached only when the connection point is null, which also means the
                    // list holds no registered sink that would be lost.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // If Advise throws, control goes straight to the finally block with nothing
                // appended.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnLinkLoadFileDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first matching link-load-file sink. Unadvise uses the cookie from that
        /// helper, so each call ends exactly one connection.
        /// </summary>
        public void remove_OnLinkLoadFile(IVSPDFEditEvents_OnLinkLoadFileEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // The shared list holds sinks for every event, and this total decides below
                    // whether the provider becomes empty.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // A helper with no link-load-file delegate is skipped by the null test
                        // before Equals is ever called on it.
                        if (((aSink.m_OnLinkLoadFileDelegate != null) 
                                    && (aSink.m_OnLinkLoadFileDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Sinks registered for other events count here too, so they keep the
                            // connection point open after this handler is gone.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a before-scroll handler. Registration order is kept in the list, and it
        /// decides which of several equal handlers a remove detaches first.
        /// </summary>
        public void add_OnBeforeScroll(IVSPDFEditEvents_OnBeforeScrollEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // The add methods share this Init path, so the provider holds at most one
                    // connection point at a time.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // Advise returns the cookie through an out parameter. It is copied onto the helper
                // right after Advise and before the list changes.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnBeforeScrollDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one before-scroll handler. Other before-scroll handlers, even equal ones
        /// registered later, stay connected.
        /// </summary>
        public void remove_OnBeforeScroll(IVSPDFEditEvents_OnBeforeScrollEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // This total is compared with 1 below; a value of 1 at this point means the
                    // match found is the provider's last sink.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Delegate equality decides the match, so unsubscribing needs a delegate
                        // equal to the one passed to add_OnBeforeScroll.
                        if (((aSink.m_OnBeforeScrollDelegate != null) 
                                    && (aSink.m_OnBeforeScrollDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // If sinks of any event remain, the loop stops here and the shared
                            // connection point and list stay in place.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers an after-scroll handler with a separate helper and cookie. Before-scroll and
        /// after-scroll registrations never share a helper.
        /// </summary>
        public void add_OnAfterScroll(IVSPDFEditEvents_OnAfterScrollEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // The first after-scroll registration on a provider with no sinks triggers the
                    // connection-point lookup here.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // The cookie is 0 until Advise assigns it, and it is stored before the helper
                // joins the list.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnAfterScrollDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one after-scroll sink and Unadvises its cookie. The connection point is released
        /// if no other sink remains.
        /// </summary>
        public void remove_OnAfterScroll(IVSPDFEditEvents_OnAfterScrollEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // This count is used both as the loop bound and, below, to detect that the
                    // last sink of any event is being removed.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // This handles after-scroll registrations only; a before-scroll handler
                        // equal to value is not matched.
                        if (((aSink.m_OnAfterScrollDelegate != null) 
                                    && (aSink.m_OnAfterScrollDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // For example, with after-scroll and before-scroll handlers
                            // registered, aCount is 2, so the after-scroll removal stops here and
                            // before-scroll events keep their connection.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a select-object handler, adding one more sink and one more cookie on the
        /// shared connection point.
        /// </summary>
        public void add_OnSelectObject(IVSPDFEditEvents_OnSelectObjectEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // Init both finds the connection point and creates a new list. It always runs
                    // before the first Advise on this provider or after a full release.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // The cookie ties this helper to its Advise call, and the matching remove passes
                // it to Unadvise.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnSelectObjectDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the earliest select-object sink equal to value. A value that matches nothing
        /// leaves the list and connection as they were.
        /// </summary>
        public void remove_OnSelectObject(IVSPDFEditEvents_OnSelectObjectEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // Read only when the list exists. The count includes every event's sinks, not
                    // just select-object sinks.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Helpers for other events carry a null select-object field, so the null
                        // test excludes them before Equals is called.
                        if (((aSink.m_OnSelectObjectDelegate != null) 
                                    && (aSink.m_OnSelectObjectDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // More than one sink before removal means the connection point is
                            // still in use, so it is kept.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a before-save-document handler. Like the other add methods, it holds the
        /// provider lock for the whole of Init, Advise and the append.
        /// </summary>
        public void add_OnBeforeSaveDocument(IVSPDFEditEvents_OnBeforeSaveDocumentEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // Called only when no connection point is cached; otherwise the existing
                    // connection point and list are reused.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // If Advise throws, no helper is kept, so nothing in the list refers to a
                // connection that was never made.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnBeforeSaveDocumentDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one before-save-document handler by equality and releases the connection point
        /// only if no sink of any event is left.
        /// </summary>
        public void remove_OnBeforeSaveDocument(IVSPDFEditEvents_OnBeforeSaveDocumentEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // The total across all events, taken before RemoveAt; a value of 1 means the
                    // provider is about to become empty.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Only the before-save-document delegate field is compared. The null test
                        // comes first so Equals is never called on a null field.
                        if (((aSink.m_OnBeforeSaveDocumentDelegate != null) 
                                    && (aSink.m_OnBeforeSaveDocumentDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Other sinks remain, so the connection point and list stay as they
                            // are and the loop ends after this single removal.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers a page-rendered handler with its own helper, cookie and Advise connection, so
        /// each handler is connected separately.
        /// </summary>
        public void add_OnPageRendered(IVSPDFEditEvents_OnPageRenderedEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // The lookup and list creation happen lazily here and not in the constructor.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // The returned cookie is kept on the helper so that remove_OnPageRendered can
                // later Unadvise exactly this connection.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnPageRenderedDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one page-rendered sink. When the list held only that sink, the COM connection
        /// point is released through Marshal.ReleaseComObject and forgotten.
        /// </summary>
        public void remove_OnPageRendered(IVSPDFEditEvents_OnPageRenderedEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // Taken once from the shared list; this total covers all events and controls
                    // whether the release below happens.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // The page-rendered field is compared with Equals only when non-null, so
                        // sinks of other events pass through untouched.
                        if (((aSink.m_OnPageRenderedDelegate != null) 
                                    && (aSink.m_OnPageRenderedDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // With other sinks still registered, releasing the connection point
                            // would cut them off, so the method stops here.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers an object-position-changed handler. A new helper is Advised even if an equal
        /// handler is already registered.
        /// </summary>
        public void add_OnObjectPosChanged(IVSPDFEditEvents_OnObjectPosChangedEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // Only the first registration, or the first one after a full release, pays for
                    // the connection-point lookup.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // The cookie is needed later by Unadvise, which is why it is copied onto the
                // helper before the helper is stored.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnObjectPosChangedDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first object-position-changed sink whose delegate equals value.
        /// Registrations for other events stay connected.
        /// </summary>
        public void remove_OnObjectPosChanged(IVSPDFEditEvents_OnObjectPosChangedEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // The count is read from the shared list before anything is removed, and it
                    // covers sinks of every event.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // The test uses this event's field only, and the null check guards the
                        // Equals call made on that field.
                        if (((aSink.m_OnObjectPosChangedDelegate != null) 
                                    && (aSink.m_OnObjectPosChangedDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // At least one sink survives this removal, so the connection point
                            // must stay connected for it.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Registers an object-created handler in the same way as every other event, as one more
        /// helper and cookie in the shared list.
        /// </summary>
        public void add_OnObjectCreated(IVSPDFEditEvents_OnObjectCreatedEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    // When nothing is registered, this Init call restores both the connection
                    // point and a new empty list.
                    this.Init();
                }
                // Create new sink helper
                IVSPDFEditEvents_SinkHelper aSinkHelper = new IVSPDFEditEvents_SinkHelper();
                // Advise writes the real cookie here. It reaches the helper only if Advise returns
                // without throwing.
                int aCookie = 0;
                // register sink
                this.m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // save cookie
                aSinkHelper.m_dwCookie = aCookie;
                // save receiver
                aSinkHelper.m_OnObjectCreatedDelegate = value;
                // add sink to the list of sinks
                this.m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one object-created sink. If that sink was the last one of any event, the
        /// connection point is released and the provider becomes uninitialized again.
        /// </summary>
        public void remove_OnObjectCreated(IVSPDFEditEvents_OnObjectCreatedEventHandler value)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                int aCount = 0;
                IVSPDFEditEvents_SinkHelper aSink = null;
                if ((this.m_aEventSinkHelpers != null))
                {
                    // This is the provider-wide total, so an object-created removal releases the
                    // connection point only when no other event has a sink.
                    aCount = this.m_aEventSinkHelpers.Count;
                    // we need to remove receiver from the sink helper
                    for (int i = 0; (i < aCount); i = (i + 1))
                    {
                        aSink = ((IVSPDFEditEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // The null test comes before Equals because Equals is called on the stored
                        // delegate, which is null for helpers added by other events.
                        if (((aSink.m_OnObjectCreatedDelegate != null) 
                                    && (aSink.m_OnObjectCreatedDelegate.Equals(value) == true)))
                        {
                            // remove sink from the list
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // unregister the sink
                            this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
                            // Example: two object-created sinks give aCount 2. The first call
                            // removes the earlier one and stops here; a second call then finds
                            // aCount 1 and releases the connection point.
                            if ((aCount > 1))
                            {
                                break;
                            }
                            // release connection point
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Stores the container and does nothing else. No COM call beyond the cast is made until
        /// the first add method runs Init.
        /// </summary>
        public IVSPDFEditEvents_EventProvider(object container)
        {
            // The explicit cast throws InvalidCastException at construction when container does
            // not implement IConnectionPointContainer. A null container passes the cast and is
            // stored as null.
            m_ConnectionPointContainer = ((IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Disposal runs the class's Finalize method directly and then tells the garbage collector
        /// not to run the finalizer for this instance.
        /// </summary>
        public void Dispose()
        {
            // Called first so its work is done on the calling thread; the suppression that follows
            // keeps that work from running a second time.
            Finalize();
            // GC.SuppressFinalize removes this instance from finalization, so after Dispose the
            // finalizer is not called again.
            System.GC.SuppressFinalize(this);
        }
    }
}
