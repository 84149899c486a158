/*
 * Stand-in for the controller's ActiveX control (the maker's COM driver), which can't be had here.
 * It talks to the controller stand-in (stubs/Controller) over TCP, on the port that the setting
 * CONTROLLER_PORT gives (23001 when unset). Lines from the controller whose first word is a channel
 * (0, 5, 6, 7, 9) fill that channel's buffer; all others are answers to requests. It plays the COM
 * host's part for .NET callers of its events, creating the provider that _DTrioPCEvents_Event names.
 */
namespace TrioPCStub {
    using System;
    using System.Collections.Concurrent;
    using System.Collections.Generic;
    using System.IO;
    using System.IO.Compression;
    using System.Net.Sockets;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Text;
    using System.Threading;
    using TrioPCLib;

    public sealed class TrioPC : _DTrioPC, _DTrioPCEvents_Event, IConnectionPointContainer, IConnectionPoint, IDisposable {
        const int ChannelBufferSize = 1024;
        const int ChunkSize = 4096;
        readonly SynchronizationContext context = SynchronizationContext.Current ?? new SynchronizationContext();
        readonly Dictionary<int, _DTrioPCEvents> sinks = new Dictionary<int, _DTrioPCEvents>();
        readonly Dictionary<int, StringBuilder> channels = new Dictionary<int, StringBuilder>();
        int nextCookie;
        _DTrioPCEvents_Event provider;
        TcpClient client;
        NetworkStream stream;
        BlockingCollection<string> replies;

        public string HostAddress { get; set; } = "";

        public string ProductVersion() {
            return typeof(TrioPC).Assembly.GetName().Version.ToString();
        }

        public bool Open(short portType, short portId) {
            Close();
            // Only Ethernet (port type 2) reaches the controller stand-in.
            if (portType != 2 || string.IsNullOrEmpty(HostAddress)) {
                return false;
            }
            string setting = Environment.GetEnvironmentVariable("CONTROLLER_PORT");
            TcpClient tcp = new TcpClient();
            try {
                if (!tcp.ConnectAsync(HostAddress, string.IsNullOrEmpty(setting) ? 23001 : int.Parse(setting)).Wait(5000)) {
                    tcp.Close();
                    return false;
                }
            }
            catch (Exception) {
                tcp.Close();
                return false;
            }
            client = tcp;
            stream = tcp.GetStream();
            replies = new BlockingCollection<string>();
            channels.Clear();
            Thread reader = new Thread(Read) { IsBackground = true };
            reader.Start(Tuple.Create(stream, replies));
            return true;
        }

        public bool IsOpen(short portId) {
            return client != null;
        }

        public void Close() {
            if (client != null) {
                client.Close();
                client = null;
            }
        }

        public bool Stop(string program) {
            if (client == null) {
                return false;
            }
            Request("STOP " + program + "\n", null);
            string reply;
            return replies.TryTake(out reply, 5000) && reply == "OK";
        }

        public bool TextFileLoader(string sourceFile, int destinationMemory, string destinationName, int protocol,
                bool compression, int compressionLevel, bool timeout, int timeoutSeconds) {
            try {
                if (client == null) {
                    throw new InvalidOperationException("The connection is not open");
                }
                byte[] data = File.ReadAllBytes(sourceFile);
                if (compression) {
                    data = Deflate(data, compressionLevel);
                }
                string header = string.Format("LOAD {0} {1} {2} {3} {4}\n", destinationMemory, protocol, compression ? 1 : 0, data.Length, destinationName);
                Request(header, data);
                while (true) {
                    string reply;
                    if (!replies.TryTake(out reply, timeout ? timeoutSeconds * 1000 : Timeout.Infinite)) {
                        throw new TimeoutException("The controller did not answer");
                    }
                    if (reply == "OK") {
                        return true;
                    }
                    Raise(s => s.OnMessage(reply.Substring(reply.IndexOf(' ') + 1)));
                    if (reply.StartsWith("ERROR")) {
                        return false;
                    }
                }
            }
            catch (Exception e) {
                Raise(s => s.OnMessage(e.Message));
                return false;
            }
            finally {
                // Raised once TextFileLoader has returned, on the caller's thread.
                context.Post(state => Raise(s => s.OnProgress("", -1)), null);
            }
        }

        // Sends a request after emptying the answers left from an earlier one; data goes in chunks
        // with the share sent reported through OnProgress.
        void Request(string header, byte[] data) {
            string old;
            while (replies.TryTake(out old)) { }
            byte[] bytes = Encoding.UTF8.GetBytes(header);
            stream.Write(bytes, 0, bytes.Length);
            if (data == null) {
                return;
            }
            Raise(s => s.OnProgress("", 0));
            for (int sent = 0; sent < data.Length; sent += ChunkSize) {
                int length = Math.Min(ChunkSize, data.Length - sent);
                stream.Write(data, sent, length);
                Raise(s => s.OnProgress("", (short)((sent + length) * 100L / data.Length)));
            }
        }

        static byte[] Deflate(byte[] data, int level) {
            MemoryStream packed = new MemoryStream();
            CompressionLevel compressionLevel = level <= 0 ? CompressionLevel.NoCompression : level < 6 ? CompressionLevel.Fastest : CompressionLevel.Optimal;
            using (DeflateStream deflate = new DeflateStream(packed, compressionLevel)) {
                deflate.Write(data, 0, data.Length);
            }
            return packed.ToArray();
        }

        void Read(object state) {
            Tuple<NetworkStream, BlockingCollection<string>> connection = (Tuple<NetworkStream, BlockingCollection<string>>)state;
            try {
                StreamReader reader = new StreamReader(connection.Item1, Encoding.UTF8);
                string line;
                while ((line = reader.ReadLine()) != null) {
                    int space = line.IndexOf(' ');
                    int channel;
                    if (space > 0 && int.TryParse(line.Substring(0, space), out channel) && Array.IndexOf(new[] { 0, 5, 6, 7, 9 }, channel) >= 0) {
                        Receive(channel, line.Substring(space + 1));
                    }
                    else {
                        connection.Item2.Add(line);
                    }
                }
            }
            catch (IOException) { }
            catch (ObjectDisposedException) { }
            connection.Item2.CompleteAdding();
        }

        void Receive(int channel, string text) {
            StringBuilder buffer;
            if (!channels.TryGetValue(channel, out buffer)) {
                channels[channel] = buffer = new StringBuilder();
            }
            bool overrun = buffer.Length + text.Length > ChannelBufferSize;
            if (!overrun) {
                buffer.Append(text);
            }
            context.Post(state => Raise(s => {
                switch (channel) {
                    case 0: if (overrun) s.OnBufferOverrunChannel0(); else s.OnReceiveChannel0(); break;
                    case 5: if (overrun) s.OnBufferOverrunChannel5(); else s.OnReceiveChannel5(); break;
                    case 6: if (overrun) s.OnBufferOverrunChannel6(); else s.OnReceiveChannel6(); break;
                    case 7: if (overrun) s.OnBufferOverrunChannel7(); else s.OnReceiveChannel7(); break;
                    default: if (overrun) s.OnBufferOverrunChannel9(); else s.OnReceiveChannel9(); break;
                }
            }), null);
        }

        // The connection point calls every advised sink.
        void Raise(Action<_DTrioPCEvents> call) {
            List<_DTrioPCEvents> advised;
            lock (sinks) {
                advised = new List<_DTrioPCEvents>(sinks.Values);
            }
            foreach (_DTrioPCEvents sink in advised) {
                call(sink);
            }
        }

        public void Dispose() {
            if (provider != null) {
                ((IDisposable)provider).Dispose();
            }
            Close();
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) {
            if (riid != typeof(_DTrioPCEvents).GUID) {
                throw new COMException("No connection point for " + riid, unchecked((int)0x80040200));
            }
            ppCP = this;
        }

        /// <summary>
        /// A COM connection point returns CONNECT_E_CANNOTCONNECT when the sink lacks the outgoing
        /// interface; in this stub the cast throws InvalidCastException instead.
        /// </summary>
        public void Advise(object pUnkSink, out int pdwCookie) {
            lock (sinks) {
                pdwCookie = ++nextCookie;
                sinks.Add(pdwCookie, (_DTrioPCEvents)pUnkSink);
            }
        }

        /// <summary>
        /// A COM connection point returns CONNECT_E_NOCONNECTION for a cookie it does not hold;
        /// this stub silently ignores such a cookie.
        /// </summary>
        public void Unadvise(int dwCookie) {
            lock (sinks) {
                sinks.Remove(dwCookie);
            }
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotSupportedException(); }
        /// <summary>
        /// COM has GetConnectionInterface return the outgoing IID and GetConnectionPointContainer
        /// return the container; in this stub both throw NotSupportedException.
        /// </summary>
        public void GetConnectionInterface(out Guid pIID) { throw new NotSupportedException(); }
        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { throw new NotSupportedException(); }
        public void EnumConnections(out IEnumConnections ppEnum) { throw new NotSupportedException(); }

        // The provider type named by the event interface's ComEventInterface attribute, made over this
        // control as the COM runtime does on the first handler.
        _DTrioPCEvents_Event Provider {
            get {
                if (provider == null) {
                    Type type = typeof(_DTrioPCEvents_Event).GetCustomAttribute<ComEventInterfaceAttribute>().EventProvider;
                    provider = (_DTrioPCEvents_Event)Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { this }, null);
                }
                return provider;
            }
        }

        public event _DTrioPCEvents_OnReceiveChannel5EventHandler OnReceiveChannel5 { add { Provider.OnReceiveChannel5 += value; } remove { Provider.OnReceiveChannel5 -= value; } }
        public event _DTrioPCEvents_OnReceiveChannel6EventHandler OnReceiveChannel6 { add { Provider.OnReceiveChannel6 += value; } remove { Provider.OnReceiveChannel6 -= value; } }
        public event _DTrioPCEvents_OnReceiveChannel7EventHandler OnReceiveChannel7 { add { Provider.OnReceiveChannel7 += value; } remove { Provider.OnReceiveChannel7 -= value; } }
        public event _DTrioPCEvents_OnReceiveChannel9EventHandler OnReceiveChannel9 { add { Provider.OnReceiveChannel9 += value; } remove { Provider.OnReceiveChannel9 -= value; } }
        public event _DTrioPCEvents_OnBufferOverrunChannel5EventHandler OnBufferOverrunChannel5 { add { Provider.OnBufferOverrunChannel5 += value; } remove { Provider.OnBufferOverrunChannel5 -= value; } }
        public event _DTrioPCEvents_OnBufferOverrunChannel6EventHandler OnBufferOverrunChannel6 { add { Provider.OnBufferOverrunChannel6 += value; } remove { Provider.OnBufferOverrunChannel6 -= value; } }
        public event _DTrioPCEvents_OnBufferOverrunChannel7EventHandler OnBufferOverrunChannel7 { add { Provider.OnBufferOverrunChannel7 += value; } remove { Provider.OnBufferOverrunChannel7 -= value; } }
        public event _DTrioPCEvents_OnBufferOverrunChannel9EventHandler OnBufferOverrunChannel9 { add { Provider.OnBufferOverrunChannel9 += value; } remove { Provider.OnBufferOverrunChannel9 -= value; } }
        public event _DTrioPCEvents_OnReceiveChannel0EventHandler OnReceiveChannel0 { add { Provider.OnReceiveChannel0 += value; } remove { Provider.OnReceiveChannel0 -= value; } }
        public event _DTrioPCEvents_OnBufferOverrunChannel0EventHandler OnBufferOverrunChannel0 { add { Provider.OnBufferOverrunChannel0 += value; } remove { Provider.OnBufferOverrunChannel0 -= value; } }
        public event _DTrioPCEvents_OnProgressEventHandler OnProgress { add { Provider.OnProgress += value; } remove { Provider.OnProgress -= value; } }
        public event _DTrioPCEvents_OnMessageEventHandler OnMessage { add { Provider.OnMessage += value; } remove { Provider.OnMessage -= value; } }
    }
}
