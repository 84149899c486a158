/*
 * Lets .NET code subscribe to the control's events by name. The ComEventInterface attribute pairs
 * the sink interface _DTrioPCEvents with the provider type. TrioPC's Provider property reads that
 * attribute and creates the provider over itself on the first add or remove. Each delegate has the
 * same parameters as the matching _DTrioPCEvents method, so a handler gets only the call's own
 * arguments and no sender.
 */
namespace TrioPCLib {
    using System.Runtime.InteropServices;

    /// The .NET view of the control's events; the runtime's host creates the named provider.
    [ComEventInterface(typeof(_DTrioPCEvents), typeof(_DTrioPCEvents_EventProvider))]
    public interface _DTrioPCEvents_Event {
        event _DTrioPCEvents_OnReceiveChannel5EventHandler OnReceiveChannel5;
        event _DTrioPCEvents_OnReceiveChannel6EventHandler OnReceiveChannel6;
        event _DTrioPCEvents_OnReceiveChannel7EventHandler OnReceiveChannel7;
        event _DTrioPCEvents_OnReceiveChannel9EventHandler OnReceiveChannel9;
        event _DTrioPCEvents_OnBufferOverrunChannel5EventHandler OnBufferOverrunChannel5;
        event _DTrioPCEvents_OnBufferOverrunChannel6EventHandler OnBufferOverrunChannel6;
        event _DTrioPCEvents_OnBufferOverrunChannel7EventHandler OnBufferOverrunChannel7;
        event _DTrioPCEvents_OnBufferOverrunChannel9EventHandler OnBufferOverrunChannel9;
        event _DTrioPCEvents_OnReceiveChannel0EventHandler OnReceiveChannel0;
        event _DTrioPCEvents_OnBufferOverrunChannel0EventHandler OnBufferOverrunChannel0;
        event _DTrioPCEvents_OnProgressEventHandler OnProgress;
        event _DTrioPCEvents_OnMessageEventHandler OnMessage;
    }

    /// <summary>
    /// The ten channel delegates take no arguments; the channel, and whether its buffer overran,
    /// are known only from which event fires.
    /// </summary>
    public delegate void _DTrioPCEvents_OnReceiveChannel5EventHandler();
    public delegate void _DTrioPCEvents_OnReceiveChannel6EventHandler();
    public delegate void _DTrioPCEvents_OnReceiveChannel7EventHandler();
    public delegate void _DTrioPCEvents_OnReceiveChannel9EventHandler();
    public delegate void _DTrioPCEvents_OnBufferOverrunChannel5EventHandler();
    public delegate void _DTrioPCEvents_OnBufferOverrunChannel6EventHandler();
    public delegate void _DTrioPCEvents_OnBufferOverrunChannel7EventHandler();
    public delegate void _DTrioPCEvents_OnBufferOverrunChannel9EventHandler();
    public delegate void _DTrioPCEvents_OnReceiveChannel0EventHandler();
    public delegate void _DTrioPCEvents_OnBufferOverrunChannel0EventHandler();
    public delegate void _DTrioPCEvents_OnProgressEventHandler(string text, short value);
    public delegate void _DTrioPCEvents_OnMessageEventHandler(string message);
}
