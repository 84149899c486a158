/*
 * Registers .NET handlers for the controller component's outgoing events by creating one sink
 * object per handler and advising it on a single shared COM connection point. The provider wraps
 * the component's connection-point container. An add that finds no connection point looks it up
 * and creates the sink list; every add advises a fresh sink, records its cookie and lists it. Each
 * remove finds the first sink whose slot for that event equals the handler, unadvises it and drops
 * it. When the last sink goes, the connection point is released (when it is a COM object) and both fields go back to null,
 * so the next add starts the lookup again.
 */
namespace TrioPCLib {
    using System;
    using System.Collections;
    using System.Threading;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    

    /// Provides sink helpers for TrioPC.
    internal sealed partial class _DTrioPCEvents_EventProvider : TrioPCLib._DTrioPCEvents_Event, IDisposable {
        // ConnectionPointContainer object for TrioPC
        private IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Holds one sink per successful add, in registration order. It is null before the first
        /// add and again after the last sink is removed, and the remove methods treat null as
        /// nothing to do.
        /// </summary>
        ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Looked up lazily by Init and shared by every sink. A null value is how the add methods
        /// know the lookup must be done again.
        /// </summary>
        IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Must run under the provider's lock, with m_ConnectionPointContainer already set by the
        /// constructor. The add methods call it only when m_ConnectionPoint is null.
        /// </summary>
        private void Init() {
            // Ask for _DTrioPCEvents_Event connection point
            IConnectionPoint tmpConnectionPoint = null;
            // The outgoing event interface's identifier, requested from the container.
            Guid tmpguid = typeof(_DTrioPCEvents).GUID;
            // The ComTypes declaration returns no HRESULT, so a container that does not offer this
            // interface makes the call throw. In that case m_ConnectionPoint and the list keep
            // their previous values.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpguid, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            // Creating the list here ties its lifetime to the connection point. Both are created
            // in Init, and both are set to null together by the remove that takes out the last
            // sink.
            this.m_aEventSinkHelpers = new ArrayList();
        }
        
        /// <summary>
        /// <para>Adds an OnReceiveChannel5 event handler.</para>
        /// </summary>
        public void add_OnReceiveChannel5(_DTrioPCEvents_OnReceiveChannel5EventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            // Records whether Monitor.Enter actually acquired the lock, so the finally block
            // releases it only when it is held, even if an exception interrupts Enter.
            bool lockTaken = false;
            try {
                // Locking on the provider serialises every add and remove. The null check, Init,
                // Advise and list update below therefore act as one step relative to any other add
                // or remove.
                Monitor.Enter(this, ref lockTaken);
                // Null either before the first add or after the last sink was removed. In both
                // cases the lookup and a new list are needed before Advise can be called.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // A new sink per handler, never reused, so each handler gets its own cookie and
                // can be unadvised on its own.
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                // Advise overwrites this through its out parameter. The zero survives only if
                // Advise throws, and then the sink is discarded anyway.
                cookie = 0;
                // The connection point starts calling the sink from this moment. If Advise throws,
                // the sink is never listed and the finally block still releases the lock.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                // Kept on the sink itself so the remove method can pass it back to Unadvise after
                // finding the sink by its delegate.
                sinkHelper.m_dwCookie = cookie;
                // Only this slot is set, so this sink forwards OnReceiveChannel5 and ignores every
                // other event. A null handler would be stored too, giving a sink that forwards
                // nothing and that no remove call can match.
                sinkHelper.m_OnReceiveChannel5Delegate = handler;
                // A sink is listed only after Advise succeeded and its cookie and handler were
                // stored, so every listed sink is advised and can be removed.
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                // lockTaken stays false if Enter failed before taking the lock. Exit is then
                // skipped, because Monitor.Exit throws when the caller does not own the lock.
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnReceiveChannel5 event handler.</para>
        /// </summary>
        public void remove_OnReceiveChannel5(_DTrioPCEvents_OnReceiveChannel5EventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                // Null when nothing is registered, whether no add has run yet or the last sink was
                // removed. The method then returns without touching the connection point.
                if ((this.m_aEventSinkHelpers != null)) {
                    // Captured before any removal. The loop breaks as soon as it removes a sink,
                    // so the stale count is never used to index the shortened list.
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        // Searches from the oldest sink forward and stops at the first match, so a
                        // handler added twice needs two remove calls.
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            // Delegate equality compares target and method, so a handler created
                            // separately from the same method on the same object still matches.
                            // Sinks for other events have this slot null and are skipped.
                            if (((null != sinkHelper.m_OnReceiveChannel5Delegate) && sinkHelper.m_OnReceiveChannel5Delegate.Equals(handler))) {
                                // The sink leaves the list before Unadvise runs. If Unadvise
                                // throws, the sink is already gone from the list, and the
                                // exception leaves through the finally block with the lock
                                // released.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // The cookie saved at add time tells the connection point which
                                // sink to stop calling.
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // count is the size before this removal. More than one means other
                                // sinks are still advised, so the shared connection point must
                                // stay.
                                if ((count > 1)) {
                                    break;
                                }
                                // Reached only when the removed sink was the last one. Example:
                                // with sinks [A for OnMessage, B for OnProgress], removing A sees
                                // count 2 and stops at the break above. Removing B afterwards sees
                                // count 1 and arrives here.
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                // Nulling both fields returns the provider to its just-constructed
                                // state, so the next add runs Init and looks up the connection
                                // point again.
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            // Reached only when this sink did not match. If no sink matches, the
                            // loop ends after count steps and nothing changes.
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                // Same guard as in the add methods: the lock is released only if Enter took it.
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnReceiveChannel6 event handler.</para>
        /// </summary>
        public void add_OnReceiveChannel6(_DTrioPCEvents_OnReceiveChannel6EventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                // All twelve add methods share this one connection point and list, so the first
                // add for any event performs the lookup, not only an add for this one.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Same sink type as for every other event, with only the channel 6 slot filled.
                sinkHelper.m_OnReceiveChannel6Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnReceiveChannel6 event handler.</para>
        /// </summary>
        public void remove_OnReceiveChannel6(_DTrioPCEvents_OnReceiveChannel6EventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((null != sinkHelper.m_OnReceiveChannel6Delegate) && sinkHelper.m_OnReceiveChannel6Delegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // The release is done by whichever remove takes out the final
                                // sink, whatever event that sink was registered for.
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnReceiveChannel7 event handler.</para>
        /// </summary>
        public void add_OnReceiveChannel7(_DTrioPCEvents_OnReceiveChannel7EventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                // Example: after adds for channels 5 and 7 and removal of both, the next
                // add_OnReceiveChannel7 finds this null and calls Init again.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnReceiveChannel7Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnReceiveChannel7 event handler.</para>
        /// </summary>
        public void remove_OnReceiveChannel7(_DTrioPCEvents_OnReceiveChannel7EventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((null != sinkHelper.m_OnReceiveChannel7Delegate) && sinkHelper.m_OnReceiveChannel7Delegate.Equals(handler))) {
                                // RemoveAt shifts later sinks down by one, which does no harm here
                                // because the loop exits right after.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // ReleaseComObject, for a COM connection point only, lowers the reference count of the runtime
                                // callable wrapper. The field is nulled next so this provider does
                                // not use the released wrapper again.
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnReceiveChannel9 event handler.</para>
        /// </summary>
        public void add_OnReceiveChannel9(_DTrioPCEvents_OnReceiveChannel9EventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                // Each Advise yields a separate cookie, so two registrations for this event are
                // two independent connections even when the handler is the same.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnReceiveChannel9Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnReceiveChannel9 event handler.</para>
        /// </summary>
        public void remove_OnReceiveChannel9(_DTrioPCEvents_OnReceiveChannel9EventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            // Only the channel 9 slot is compared, so a handler that was also
                            // added for another event stays registered there.
                            if (((null != sinkHelper.m_OnReceiveChannel9Delegate) && sinkHelper.m_OnReceiveChannel9Delegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnBufferOverrunChannel5 event handler.</para>
        /// </summary>
        public void add_OnBufferOverrunChannel5(_DTrioPCEvents_OnBufferOverrunChannel5EventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // Created inside the lock, so no remove can run between creating, advising and
                // listing this sink.
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnBufferOverrunChannel5Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnBufferOverrunChannel5 event handler.</para>
        /// </summary>
        public void remove_OnBufferOverrunChannel5(_DTrioPCEvents_OnBufferOverrunChannel5EventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            // A sink created by add_OnReceiveChannel5 for the same target does not
                            // match here, because its buffer-overrun slot is null.
                            if (((null != sinkHelper.m_OnBufferOverrunChannel5Delegate) && sinkHelper.m_OnBufferOverrunChannel5Delegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnBufferOverrunChannel6 event handler.</para>
        /// </summary>
        public void add_OnBufferOverrunChannel6(_DTrioPCEvents_OnBufferOverrunChannel6EventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                // A failure here leaves the list and connection point as they were, except that a
                // first-time Init has already stored both.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnBufferOverrunChannel6Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnBufferOverrunChannel6 event handler.</para>
        /// </summary>
        public void remove_OnBufferOverrunChannel6(_DTrioPCEvents_OnBufferOverrunChannel6EventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((null != sinkHelper.m_OnBufferOverrunChannel6Delegate) && sinkHelper.m_OnBufferOverrunChannel6Delegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // The removed sink keeps its delegate, but once it is unadvised
                                // and unlisted, nothing in the provider refers to it.
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnBufferOverrunChannel7 event handler.</para>
        /// </summary>
        public void add_OnBufferOverrunChannel7(_DTrioPCEvents_OnBufferOverrunChannel7EventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The sink holds the handler and the list holds the sink, so the provider keeps
                // the handler reachable until the matching remove.
                sinkHelper.m_OnBufferOverrunChannel7Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnBufferOverrunChannel7 event handler.</para>
        /// </summary>
        public void remove_OnBufferOverrunChannel7(_DTrioPCEvents_OnBufferOverrunChannel7EventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((null != sinkHelper.m_OnBufferOverrunChannel7Delegate) && sinkHelper.m_OnBufferOverrunChannel7Delegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Breaking here keeps the list, now one shorter, in place for the
                                // remaining sinks of any event.
                                if ((count > 1)) {
                                    break;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnBufferOverrunChannel9 event handler.</para>
        /// </summary>
        public void add_OnBufferOverrunChannel9(_DTrioPCEvents_OnBufferOverrunChannel9EventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnBufferOverrunChannel9Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnBufferOverrunChannel9 event handler.</para>
        /// </summary>
        public void remove_OnBufferOverrunChannel9(_DTrioPCEvents_OnBufferOverrunChannel9EventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((null != sinkHelper.m_OnBufferOverrunChannel9Delegate) && sinkHelper.m_OnBufferOverrunChannel9Delegate.Equals(handler))) {
                                // Example: with three sinks listed and the match at index 1, the
                                // sink at index 2 moves to index 1 and the list holds two.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnReceiveChannel0 event handler.</para>
        /// </summary>
        public void add_OnReceiveChannel0(_DTrioPCEvents_OnReceiveChannel0EventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // Channel 0 uses the same connection point as the numbered channels; only the slot
                // differs.
                sinkHelper.m_OnReceiveChannel0Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnReceiveChannel0 event handler.</para>
        /// </summary>
        public void remove_OnReceiveChannel0(_DTrioPCEvents_OnReceiveChannel0EventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((null != sinkHelper.m_OnReceiveChannel0Delegate) && sinkHelper.m_OnReceiveChannel0Delegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                // Leaves the do-while at once. Without this break the loop would
                                // advance and read from the list that was just set to null.
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnBufferOverrunChannel0 event handler.</para>
        /// </summary>
        public void add_OnBufferOverrunChannel0(_DTrioPCEvents_OnBufferOverrunChannel0EventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_OnBufferOverrunChannel0Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnBufferOverrunChannel0 event handler.</para>
        /// </summary>
        public void remove_OnBufferOverrunChannel0(_DTrioPCEvents_OnBufferOverrunChannel0EventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((null != sinkHelper.m_OnBufferOverrunChannel0Delegate) && sinkHelper.m_OnBufferOverrunChannel0Delegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                // Unlike the receive events, buffer-overrun removals follow the
                                // same rule: only the count before removal decides whether the
                                // connection point is kept.
                                if ((count > 1)) {
                                    break;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnProgress event handler.</para>
        /// </summary>
        public void add_OnProgress(_DTrioPCEvents_OnProgressEventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // This handler later receives the text and short value that the sink's OnProgress
                // forwards.
                sinkHelper.m_OnProgressDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnProgress event handler.</para>
        /// </summary>
        public void remove_OnProgress(_DTrioPCEvents_OnProgressEventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            // Progress handlers take two parameters but are matched the same way
                            // as the parameterless ones, by delegate equality with the stored
                            // handler.
                            if (((null != sinkHelper.m_OnProgressDelegate) && sinkHelper.m_OnProgressDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Adds an OnMessage event handler.</para>
        /// </summary>
        public void add_OnMessage(_DTrioPCEvents_OnMessageEventHandler handler) {
            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper;
            int cookie;
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                sinkHelper = new TrioPCLib._DTrioPCEvents_SinkHelper();
                cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                // The message string reaches this handler through the sink's OnMessage.
                sinkHelper.m_OnMessageDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// <para>Removes an OnMessage event handler.</para>
        /// </summary>
        public void remove_OnMessage(_DTrioPCEvents_OnMessageEventHandler handler) {
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                if ((this.m_aEventSinkHelpers != null)) {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            TrioPCLib._DTrioPCEvents_SinkHelper sinkHelper = ((TrioPCLib._DTrioPCEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                            if (((null != sinkHelper.m_OnMessageDelegate) && sinkHelper.m_OnMessageDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint)) { Marshal.ReleaseComObject(this.m_ConnectionPoint); }
                                this.m_ConnectionPoint = null;
                                // After this, an add for any of the twelve events starts again
                                // from Init.
                                this.m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
        
        // Constructor.
        public _DTrioPCEvents_EventProvider(object container) : 
                base() {
            // The cast happens immediately, so an object that does not support
            // IConnectionPointContainer makes construction throw InvalidCastException. No
            // connection point is looked up until the first add.
            this.m_ConnectionPointContainer = ((IConnectionPointContainer)(container));
        }
        
        public void Dispose() {
            // Calls Finalize directly, so whatever it does happens at Dispose time rather than
            // when the garbage collector reaches the object.
            this.Finalize();
            // Removes the object from finalization so the garbage collector does not call Finalize
            // again after it has already run.
            System.GC.SuppressFinalize(this);
        }
    }
}
