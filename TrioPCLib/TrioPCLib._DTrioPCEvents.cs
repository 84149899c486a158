/*
 * Declares the calls the control makes on its event sinks; the Guid attribute is the IID that
 * AxTrioPC asks for and TrioPC.FindConnectionPoint accepts.
 */
namespace TrioPCLib {
    using System.Runtime.InteropServices;

    /// The control's outgoing event interface; the provider asks the container for this IID.
    [Guid("f1933966-74b0-11d3-8a13-00403393b236")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DTrioPCEvents {
        void OnReceiveChannel5();
        void OnReceiveChannel6();
        void OnReceiveChannel7();
        void OnReceiveChannel9();
        void OnBufferOverrunChannel5();
        void OnBufferOverrunChannel6();
        void OnBufferOverrunChannel7();
        void OnBufferOverrunChannel9();
        void OnReceiveChannel0();
        void OnBufferOverrunChannel0();
        /// <summary>
        /// In TrioPC, text is empty, and value runs from 0 to 100 during a transfer and is -1 once
        /// TextFileLoader ends.
        /// </summary>
        void OnProgress(string text, short value);
        void OnMessage(string message);
    }
}
