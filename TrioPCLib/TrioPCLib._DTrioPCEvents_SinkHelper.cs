/*
 * Receives event calls from a COM connection point and relays each one to a .NET delegate. A sink
 * object has one delegate slot for each event of the _DTrioPCEvents interface, plus the cookie it
 * got when it was advised. The event provider in this namespace creates one sink per registered
 * handler, fills exactly one slot, and keeps the cookie for unadvising later. When the COM source
 * fires an event it calls that method on every advised sink. Each sink forwards the call only if
 * its matching slot holds a delegate, so a sink built for one event quietly ignores all the
 * others.
 */
namespace TrioPCLib {
    using System.Runtime.InteropServices;


    /// <summary>
    /// <para>
    /// Sink helper is a coclass implementing _DTrioPCEvents.
    /// When passed to ConnectionPoint::Advise, sink helper provides
    /// the implementation of _DTrioPCEvents outgoing interface that forwards all events to the
    /// corresponding delegates.
    /// </para>
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DTrioPCEvents_SinkHelper : _DTrioPCEvents {
        // Sink helper is coclass, which gives it identity and lets it
        // service multiple outgoing interfaces. The delegates m_Xxx
        // store pointers to the actual event handlers hooked
        // to outgoing interfce methods.
		
        /// <summary>
        /// <para>Represents method that will handle the OnReceiveChannel5 event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnReceiveChannel5EventHandler m_OnReceiveChannel5Delegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnReceiveChannel6 event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnReceiveChannel6EventHandler m_OnReceiveChannel6Delegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnReceiveChannel7 event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnReceiveChannel7EventHandler m_OnReceiveChannel7Delegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnReceiveChannel9 event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnReceiveChannel9EventHandler m_OnReceiveChannel9Delegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnBufferOverrunChannel5 event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnBufferOverrunChannel5EventHandler m_OnBufferOverrunChannel5Delegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnBufferOverrunChannel6 event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnBufferOverrunChannel6EventHandler m_OnBufferOverrunChannel6Delegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnBufferOverrunChannel7 event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnBufferOverrunChannel7EventHandler m_OnBufferOverrunChannel7Delegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnBufferOverrunChannel9 event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnBufferOverrunChannel9EventHandler m_OnBufferOverrunChannel9Delegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnReceiveChannel0 event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnReceiveChannel0EventHandler m_OnReceiveChannel0Delegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnBufferOverrunChannel0 event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnBufferOverrunChannel0EventHandler m_OnBufferOverrunChannel0Delegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnProgress event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnProgressEventHandler m_OnProgressDelegate;
		
        /// <summary>
        /// <para>Represents method that will handle the OnMessage event of the _DTrioPCEvents source interface.</para>
        /// </summary>
        /// <remarks>
        /// <para>The method is invoked as many times as the number of added event handlers.</para>
        /// </remarks>
        public _DTrioPCEvents_OnMessageEventHandler m_OnMessageDelegate;
		
        // The m_dwCookie member variable stores the cookie this coclass 
        // receives back from ConnectionPoint::Advise.
        // It is used later on to pass to ConnectionPoint::Unadvise.
        public int m_dwCookie;
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnReceiveChannel5 event.</para>
        /// </summary>
        public void OnReceiveChannel5() {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnReceiveChannel5Delegate != null)) {
                // Runs synchronously on whatever thread the COM source uses to call the sink, so
                // the source's call does not return until the handler does. An exception thrown by
                // the handler propagates out of this method to that caller.
                this.m_OnReceiveChannel5Delegate();
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnReceiveChannel6 event.</para>
        /// </summary>
        public void OnReceiveChannel6() {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnReceiveChannel6Delegate != null)) {
                // The provider never clears this slot when a handler is removed. It unadvises the
                // whole sink instead, so after removal the source stops calling this method rather
                // than finding a null delegate.
                this.m_OnReceiveChannel6Delegate();
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnReceiveChannel7 event.</para>
        /// </summary>
        public void OnReceiveChannel7() {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnReceiveChannel7Delegate != null)) {
                // Example: with two handlers added for this event and one for OnMessage, three
                // sinks are advised. Each OnReceiveChannel7 call reaches all three sinks, and two
                // of them get as far as this line.
                this.m_OnReceiveChannel7Delegate();
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnReceiveChannel9 event.</para>
        /// </summary>
        public void OnReceiveChannel9() {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnReceiveChannel9Delegate != null)) {
                // The delegate stored here is the one passed to add_OnReceiveChannel9. If that
                // delegate itself combines several methods, each of them runs in invocation-list
                // order from this single call.
                this.m_OnReceiveChannel9Delegate();
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnBufferOverrunChannel5 event.</para>
        /// </summary>
        public void OnBufferOverrunChannel5() {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnBufferOverrunChannel5Delegate != null)) {
                // This parameterless event passes nothing on. The null test above is what lets
                // sinks registered for other events receive this call harmlessly.
                this.m_OnBufferOverrunChannel5Delegate();
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnBufferOverrunChannel6 event.</para>
        /// </summary>
        public void OnBufferOverrunChannel6() {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnBufferOverrunChannel6Delegate != null)) {
                // The provider writes this field once, just after Advise, and does not set it back
                // to null. So a value found non-null by the test above is still there when it is
                // invoked.
                this.m_OnBufferOverrunChannel6Delegate();
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnBufferOverrunChannel7 event.</para>
        /// </summary>
        public void OnBufferOverrunChannel7() {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnBufferOverrunChannel7Delegate != null)) {
                // An event that arrives between Advise and the provider storing the handler finds
                // this slot still null and is dropped. This happens because the sink is connected
                // before its delegate is assigned.
                this.m_OnBufferOverrunChannel7Delegate();
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnBufferOverrunChannel9 event.</para>
        /// </summary>
        public void OnBufferOverrunChannel9() {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnBufferOverrunChannel9Delegate != null)) {
                // Sinks are independent objects. A handler added twice for this event produces two
                // sinks, so this line runs once in each and the same handler is called twice per
                // event.
                this.m_OnBufferOverrunChannel9Delegate();
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnReceiveChannel0 event.</para>
        /// </summary>
        public void OnReceiveChannel0() {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnReceiveChannel0Delegate != null)) {
                // Channel 0 events follow the same forwarding rule as the numbered channels above.
                // Only a sink created by add_OnReceiveChannel0 has this slot filled.
                this.m_OnReceiveChannel0Delegate();
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnBufferOverrunChannel0 event.</para>
        /// </summary>
        public void OnBufferOverrunChannel0() {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnBufferOverrunChannel0Delegate != null)) {
                // A handler removed through remove_OnBufferOverrunChannel0 is no longer reached
                // here. Its sink is unadvised and dropped from the provider's list rather than
                // emptied.
                this.m_OnBufferOverrunChannel0Delegate();
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnProgress event.</para>
        /// </summary>
        public void OnProgress(string text, short value) {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnProgressDelegate != null)) {
                // Both arguments go to the handler unchanged. The value is a 16-bit short and
                // passes through with no widening or range check in this method.
                this.m_OnProgressDelegate(text, value);
            }
        }
		
        /// <summary>
        /// <para>Method that will get called when TrioPC issues OnMessage event.</para>
        /// </summary>
        public void OnMessage(string message) {
            // Invoke the delegate, if one was hooked up
            if ((this.m_OnMessageDelegate != null)) {
                // The message string is passed on as received, with no check in this method, so
                // the handler sees exactly what the source supplied.
                this.m_OnMessageDelegate(message);
            }
        }
		
        /// <summary>
        /// Internal, so only code in this assembly creates sinks, such as the event provider's add
        /// methods. Each new sink starts disconnected with every slot empty.
        /// </summary>
        internal _DTrioPCEvents_SinkHelper() {
            // Zero stands until the provider stores the cookie that Advise returns; the remove
            // methods later pass this field to Unadvise.
            this.m_dwCookie = 0;
            // With every slot null, each event method does nothing until the provider fills the
            // one slot for the handler it is registering.
            this.m_OnReceiveChannel5Delegate = null;
            this.m_OnReceiveChannel6Delegate = null;
            this.m_OnReceiveChannel7Delegate = null;
            this.m_OnReceiveChannel9Delegate = null;
            this.m_OnBufferOverrunChannel5Delegate = null;
            this.m_OnBufferOverrunChannel6Delegate = null;
            this.m_OnBufferOverrunChannel7Delegate = null;
            this.m_OnBufferOverrunChannel9Delegate = null;
            this.m_OnReceiveChannel0Delegate = null;
            this.m_OnBufferOverrunChannel0Delegate = null;
            this.m_OnProgressDelegate = null;
            this.m_OnMessageDelegate = null;
        }
    }
}
