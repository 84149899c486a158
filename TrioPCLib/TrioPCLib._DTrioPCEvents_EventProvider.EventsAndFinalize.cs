/*
 * Finishes the event provider. The twelve explicit interface events forward each handler to the
 * add_ or remove_ method of the same name, and Finalize detaches the provider from the control's
 * connection point. Because the events are explicit implementations, they can be reached only
 * through a _DTrioPCEvents_Event reference, which is how TrioPC's Provider property calls them.
 * Finalize works on the fields m_ConnectionPoint and m_aEventSinkHelpers, where each sink helper
 * carries the cookie it was advised with.
 */
namespace TrioPCLib {
    using System;
    using System.Runtime.InteropServices;
    using System.Threading;

    internal sealed partial class _DTrioPCEvents_EventProvider {
        // The interface's events, joined to the add_ and remove_ methods of the other part.
        event _DTrioPCEvents_OnReceiveChannel5EventHandler _DTrioPCEvents_Event.OnReceiveChannel5 { add { this.add_OnReceiveChannel5(value); } remove { this.remove_OnReceiveChannel5(value); } }
        event _DTrioPCEvents_OnReceiveChannel6EventHandler _DTrioPCEvents_Event.OnReceiveChannel6 { add { this.add_OnReceiveChannel6(value); } remove { this.remove_OnReceiveChannel6(value); } }
        event _DTrioPCEvents_OnReceiveChannel7EventHandler _DTrioPCEvents_Event.OnReceiveChannel7 { add { this.add_OnReceiveChannel7(value); } remove { this.remove_OnReceiveChannel7(value); } }
        event _DTrioPCEvents_OnReceiveChannel9EventHandler _DTrioPCEvents_Event.OnReceiveChannel9 { add { this.add_OnReceiveChannel9(value); } remove { this.remove_OnReceiveChannel9(value); } }
        event _DTrioPCEvents_OnBufferOverrunChannel5EventHandler _DTrioPCEvents_Event.OnBufferOverrunChannel5 { add { this.add_OnBufferOverrunChannel5(value); } remove { this.remove_OnBufferOverrunChannel5(value); } }
        event _DTrioPCEvents_OnBufferOverrunChannel6EventHandler _DTrioPCEvents_Event.OnBufferOverrunChannel6 { add { this.add_OnBufferOverrunChannel6(value); } remove { this.remove_OnBufferOverrunChannel6(value); } }
        event _DTrioPCEvents_OnBufferOverrunChannel7EventHandler _DTrioPCEvents_Event.OnBufferOverrunChannel7 { add { this.add_OnBufferOverrunChannel7(value); } remove { this.remove_OnBufferOverrunChannel7(value); } }
        event _DTrioPCEvents_OnBufferOverrunChannel9EventHandler _DTrioPCEvents_Event.OnBufferOverrunChannel9 { add { this.add_OnBufferOverrunChannel9(value); } remove { this.remove_OnBufferOverrunChannel9(value); } }
        event _DTrioPCEvents_OnReceiveChannel0EventHandler _DTrioPCEvents_Event.OnReceiveChannel0 { add { this.add_OnReceiveChannel0(value); } remove { this.remove_OnReceiveChannel0(value); } }
        event _DTrioPCEvents_OnBufferOverrunChannel0EventHandler _DTrioPCEvents_Event.OnBufferOverrunChannel0 { add { this.add_OnBufferOverrunChannel0(value); } remove { this.remove_OnBufferOverrunChannel0(value); } }
        event _DTrioPCEvents_OnProgressEventHandler _DTrioPCEvents_Event.OnProgress { add { this.add_OnProgress(value); } remove { this.remove_OnProgress(value); } }
        event _DTrioPCEvents_OnMessageEventHandler _DTrioPCEvents_Event.OnMessage { add { this.add_OnMessage(value); } remove { this.remove_OnMessage(value); } }

        /// <summary>
        /// Unadvises every listed sink and returns the provider to its empty state, so the next
        /// add runs Init again.
        /// </summary>
        public void Finalize() {
            // Monitor.Enter with a ref flag lets the finally block release the lock only if it was
            // actually taken, even when an exception interrupts Enter.
            bool lockTaken = false;
            try {
                Monitor.Enter(this, ref lockTaken);
                // A null connection point means no sink is advised, so a repeated Finalize does
                // nothing.
                if ((this.m_ConnectionPoint != null)) {
                    foreach (_DTrioPCEvents_SinkHelper sinkHelper in this.m_aEventSinkHelpers) {
                        // Each helper is unadvised by the cookie it received; TrioPC.Unadvise
                        // removes that cookie's entry from its sink table.
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                    }
                    // Marshal.ReleaseComObject throws ArgumentException for a managed object, and
                    // TrioPC.FindConnectionPoint hands back the managed TrioPC itself, so for it
                    // the release is skipped.
                    if (Marshal.IsComObject(this.m_ConnectionPoint)) {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    }
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            finally {
                if (lockTaken) {
                    Monitor.Exit(this);
                }
            }
        }
    }
}
