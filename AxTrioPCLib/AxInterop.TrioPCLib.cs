namespace AxTrioPCLib {
    using System;
    
    /// <summary>
    /// This class holds the OnProgress arguments as public fields rather than deriving from
    /// EventArgs, as the handler delegate's signature requires.
    /// </summary>
    public class _DTrioPCEvents_OnProgressEvent {
        public string description;
        public short percentage;
        public _DTrioPCEvents_OnProgressEvent(string description, short percentage) {
            this.description = description;
            this.percentage = percentage;
        }
    }
    public class _DTrioPCEvents_OnMessageEvent {
        public string message;
        public _DTrioPCEvents_OnMessageEvent(string message) {
            this.message = message;
        }
    }
    /// <summary>
    /// The ClassInterfaceType.None attribute means no class interface is generated, so COM sees
    /// this object only through the _DTrioPCEvents interface it implements; its methods must keep
    /// matching that event interface.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxTrioPCEventMulticaster : TrioPCLib._DTrioPCEvents {
        private AxTrioPC parent;
        public AxTrioPCEventMulticaster(AxTrioPC parent) {
            this.parent = parent;
        }
        /// <summary>
        /// Each notification without data builds a fresh EventArgs and forwards it to the parent's
        /// matching Raise method, passing the parent as sender so handlers see the hosting control
        /// rather than this sink.
        /// </summary>
        public virtual void OnReceiveChannel5() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnReceiveChannel5(parent, e);
        }
        public virtual void OnReceiveChannel6() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnReceiveChannel6(parent, e);
        }
        public virtual void OnReceiveChannel7() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnReceiveChannel7(parent, e);
        }
        public virtual void OnReceiveChannel9() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnReceiveChannel9(parent, e);
        }
        public virtual void OnBufferOverrunChannel5() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnBufferOverrunChannel5(parent, e);
        }
        public virtual void OnBufferOverrunChannel6() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnBufferOverrunChannel6(parent, e);
        }
        public virtual void OnBufferOverrunChannel7() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnBufferOverrunChannel7(parent, e);
        }
        public virtual void OnBufferOverrunChannel9() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnBufferOverrunChannel9(parent, e);
        }
        public virtual void OnReceiveChannel0() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnReceiveChannel0(parent, e);
        }
        public virtual void OnBufferOverrunChannel0() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnBufferOverrunChannel0(parent, e);
        }
        /// <summary>
        /// The COM arguments are copied into a new event object before raising, so handlers read
        /// description and percentage as fields; percentage arrives as a 16-bit short.
        /// </summary>
        public virtual void OnProgress(string description, short percentage) {
            _DTrioPCEvents_OnProgressEvent e = new _DTrioPCEvents_OnProgressEvent(description, percentage);
            this.parent.RaiseOnOnProgress(parent, e);
        }
        /// <summary>
        /// The message string is forwarded unchanged; a null from the control stays null in the
        /// event object.
        /// </summary>
        public virtual void OnMessage(string message) {
            _DTrioPCEvents_OnMessageEvent e = new _DTrioPCEvents_OnMessageEvent(message);
            this.parent.RaiseOnOnMessage(parent, e);
        }
    }
    public delegate void _DTrioPCEvents_OnMessageEventHandler(object sender, _DTrioPCEvents_OnMessageEvent e);
    public delegate void _DTrioPCEvents_OnProgressEventHandler(object sender, _DTrioPCEvents_OnProgressEvent e);
}
