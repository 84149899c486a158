/*
 * Wraps the control object as a Windows Forms control: HostAddress and the port, stop and loader
 * methods pass straight to the _DTrioPC object made in the constructor. Events come back through a
 * connection point. The constructor asks the object for the connection point of _DTrioPCEvents,
 * found by that interface's Guid attribute, and advises an AxTrioPCEventMulticaster on it. It
 * keeps the cookie it gets back so Dispose can unadvise the same sink. The internal Raise methods
 * fire this control's events with whatever sender and arguments they are passed.
 */
namespace AxTrioPCLib {
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices.ComTypes;
    using System.Windows.Forms;

    /// <summary>
    /// The Windows Forms wrapper of the control. It derives from Control rather than AxHost, which
    /// can't be shown under Mono, and joins its multicaster to the control's connection point itself.
    /// </summary>
    public class AxTrioPC : Control, ISupportInitialize {
        /// <summary>
        /// Created in the constructor and never replaced; Dispose disposes it through IDisposable,
        /// so the object must implement that, as TrioPCStub.TrioPC does.
        /// </summary>
        private TrioPCLib._DTrioPC ocx;
        private AxTrioPCEventMulticaster eventMulticaster;
        /// <summary>
        /// Set by FindConnectionPoint and cleared by Dispose; a null value marks the sink as
        /// already unadvised.
        /// </summary>
        private IConnectionPoint connectionPoint;
        private int cookie;

        public AxTrioPC() {
            // This object must implement IConnectionPointContainer as well as _DTrioPC, or the
            // cast two lines below throws InvalidCastException.
            this.ocx = new TrioPCStub.TrioPC();
            // TrioPC.Advise casts the sink to _DTrioPCEvents, so the multicaster handed to Advise
            // below has to implement that interface.
            this.eventMulticaster = new AxTrioPCEventMulticaster(this);
            // Type.GUID reads the Guid attribute on _DTrioPCEvents; TrioPC.FindConnectionPoint
            // throws a COMException for any other IID.
            Guid events = typeof(TrioPCLib._DTrioPCEvents).GUID;
            ((IConnectionPointContainer)this.ocx).FindConnectionPoint(ref events, out this.connectionPoint);
            this.connectionPoint.Advise(this.eventMulticaster, out this.cookie);
        }

        public event EventHandler OnReceiveChannel5;
        public event EventHandler OnReceiveChannel6;
        public event EventHandler OnReceiveChannel7;
        public event EventHandler OnReceiveChannel9;
        public event EventHandler OnBufferOverrunChannel5;
        public event EventHandler OnBufferOverrunChannel6;
        public event EventHandler OnBufferOverrunChannel7;
        public event EventHandler OnBufferOverrunChannel9;
        public event EventHandler OnReceiveChannel0;
        public event EventHandler OnBufferOverrunChannel0;
        /// <summary>
        /// These two are typed by AxTrioPCLib delegates that take a sender and an event-argument
        /// object, as the Raise methods below show.
        /// </summary>
        public event _DTrioPCEvents_OnProgressEventHandler OnProgress;
        public event _DTrioPCEvents_OnMessageEventHandler OnMessage;

        [Browsable(false)]
        public AxHost.State OcxState { get; set; }

        [Browsable(false)]
        public ContainerControl ContainingControl {
            // FindForm returns null while the control is not placed on a form.
            get { return this.FindForm(); }
        }

        public string HostAddress {
            get { return this.ocx.HostAddress; }
            set { this.ocx.HostAddress = value; }
        }

        /// <summary>
        /// Both are empty, so designer code that brackets its settings with BeginInit and EndInit
        /// still runs, but a setting such as HostAddress reaches the object at once.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>
        /// The new modifier hides the inherited Control.ProductVersion property: called through an
        /// AxTrioPC reference this asks the object, while through a Control reference the property
        /// still gives the application's product version.
        /// </summary>
        public new string ProductVersion() {
            return this.ocx.ProductVersion();
        }

        public bool IsOpen(short portId) {
            return this.ocx.IsOpen(portId);
        }

        public bool Stop(string program) {
            return this.ocx.Stop(program);
        }

        public bool Open(short portType, short portId) {
            return this.ocx.Open(portType, portId);
        }

        public void Close() {
            this.ocx.Close();
        }

        public bool TextFileLoader(string sourceFile, int destinationMemory, string destinationName, int protocol,
                bool compression, int compressionLevel, bool timeout, int timeoutSeconds) {
            return this.ocx.TextFileLoader(sourceFile, destinationMemory, destinationName, protocol, compression, compressionLevel, timeout, timeoutSeconds);
        }

        /// <summary>
        /// Each Raise method does nothing when its event has no handlers; the ?. operator reads the
        /// delegate once, so a handler removed on another thread between check and call causes no
        /// NullReferenceException.
        /// </summary>
        internal void RaiseOnOnReceiveChannel5(object sender, EventArgs e) { this.OnReceiveChannel5?.Invoke(sender, e); }
        internal void RaiseOnOnReceiveChannel6(object sender, EventArgs e) { this.OnReceiveChannel6?.Invoke(sender, e); }
        internal void RaiseOnOnReceiveChannel7(object sender, EventArgs e) { this.OnReceiveChannel7?.Invoke(sender, e); }
        internal void RaiseOnOnReceiveChannel9(object sender, EventArgs e) { this.OnReceiveChannel9?.Invoke(sender, e); }
        internal void RaiseOnOnBufferOverrunChannel5(object sender, EventArgs e) { this.OnBufferOverrunChannel5?.Invoke(sender, e); }
        internal void RaiseOnOnBufferOverrunChannel6(object sender, EventArgs e) { this.OnBufferOverrunChannel6?.Invoke(sender, e); }
        internal void RaiseOnOnBufferOverrunChannel7(object sender, EventArgs e) { this.OnBufferOverrunChannel7?.Invoke(sender, e); }
        internal void RaiseOnOnBufferOverrunChannel9(object sender, EventArgs e) { this.OnBufferOverrunChannel9?.Invoke(sender, e); }
        internal void RaiseOnOnReceiveChannel0(object sender, EventArgs e) { this.OnReceiveChannel0?.Invoke(sender, e); }
        internal void RaiseOnOnBufferOverrunChannel0(object sender, EventArgs e) { this.OnBufferOverrunChannel0?.Invoke(sender, e); }
        internal void RaiseOnOnProgress(object sender, _DTrioPCEvents_OnProgressEvent e) { this.OnProgress?.Invoke(sender, e); }
        internal void RaiseOnOnMessage(object sender, _DTrioPCEvents_OnMessageEvent e) { this.OnMessage?.Invoke(sender, e); }

        protected override void Dispose(bool disposing) {
            // Only the disposing path unadvises and disposes the object, and the null check makes
            // a second Dispose skip both steps, so the cookie is unadvised at most once from here.
            if (disposing && this.connectionPoint != null) {
                this.connectionPoint.Unadvise(this.cookie);
                this.connectionPoint = null;
                ((IDisposable)this.ocx).Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
