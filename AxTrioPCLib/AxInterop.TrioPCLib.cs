/*
 * Turns callbacks from the TrioPCLib COM event interface into .NET-style events on an AxTrioPC
 * control. AxTrioPCEventMulticaster is the sink: each interface method calls the matching RaiseOn
 * method on its parent, passing the parent as sender. Channel receive and buffer-overrun callbacks
 * have no parameters and send a fresh EventArgs. Progress and message callbacks wrap their
 * parameters in the argument classes below, which match the two delegate signatures.
 */
namespace AxTrioPCLib {
    using System;
    
    /// <summary>
    /// Holds a progress callback's values exactly as received; the constructor does no range check
    /// on percentage.
    /// </summary>
    public class _DTrioPCEvents_OnProgressEvent {
        public string description;
        public short percentage;
        public _DTrioPCEvents_OnProgressEvent(string description, short percentage) {
            this.description = description;
            this.percentage = percentage;
        }
    }
    /// <summary>
    /// Carries the text of a message callback to handlers of the OnMessage event.
    /// </summary>
    public class _DTrioPCEvents_OnMessageEvent {
        public string message;
        public _DTrioPCEvents_OnMessageEvent(string message) {
            this.message = message;
        }
    }
    /// <summary>
    /// ClassInterfaceType.None stops COM interop from generating a class interface, so COM sees the
    /// sink only through the _DTrioPCEvents interface it implements.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxTrioPCEventMulticaster : TrioPCLib._DTrioPCEvents {
        /// <summary>
        /// Set only in the constructor; every callback dereferences it, so a null parent fails on
        /// the first event.
        /// </summary>
        private AxTrioPC parent;
        public AxTrioPCEventMulticaster(AxTrioPC parent) {
            this.parent = parent;
        }
        public virtual void OnReceiveChannel5() {
            this.parent.RaiseOnOnReceiveChannel5(parent, new System.EventArgs());
        }
        public virtual void OnReceiveChannel6() {
            this.parent.RaiseOnOnReceiveChannel6(parent, new System.EventArgs());
        }
        public virtual void OnReceiveChannel7() {
            this.parent.RaiseOnOnReceiveChannel7(parent, new System.EventArgs());
        }
        public virtual void OnReceiveChannel9() {
            this.parent.RaiseOnOnReceiveChannel9(parent, new System.EventArgs());
        }
        public virtual void OnBufferOverrunChannel5() {
            this.parent.RaiseOnOnBufferOverrunChannel5(parent, new System.EventArgs());
        }
        public virtual void OnBufferOverrunChannel6() {
            this.parent.RaiseOnOnBufferOverrunChannel6(parent, new System.EventArgs());
        }
        public virtual void OnBufferOverrunChannel7() {
            this.parent.RaiseOnOnBufferOverrunChannel7(parent, new System.EventArgs());
        }
        public virtual void OnBufferOverrunChannel9() {
            this.parent.RaiseOnOnBufferOverrunChannel9(parent, new System.EventArgs());
        }
        public virtual void OnReceiveChannel0() {
            this.parent.RaiseOnOnReceiveChannel0(parent, new System.EventArgs());
        }
        public virtual void OnBufferOverrunChannel0() {
            this.parent.RaiseOnOnBufferOverrunChannel0(parent, new System.EventArgs());
        }
        /// <summary>
        /// Copies both arguments into a new event object on each call.
        /// </summary>
        public virtual void OnProgress(string description, short percentage) {
            this.parent.RaiseOnOnProgress(parent, new _DTrioPCEvents_OnProgressEvent(description, percentage));
        }
        public virtual void OnMessage(string message) {
            this.parent.RaiseOnOnMessage(parent, new _DTrioPCEvents_OnMessageEvent(message));
        }
    }
    /// <summary>
    /// Handler signature for the message event; the argument is the wrapper object, not the bare
    /// string.
    /// </summary>
    public delegate void _DTrioPCEvents_OnMessageEventHandler(object sender, _DTrioPCEvents_OnMessageEvent e);
    public delegate void _DTrioPCEvents_OnProgressEventHandler(object sender, _DTrioPCEvents_OnProgressEvent e);
}
