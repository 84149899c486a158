/*
 * Stand-in for the motion controller (a device), which can't be had here: a TCP server on
 * 127.0.0.1, on the port that the setting CONTROLLER_PORT gives (23001 when unset). It answers
 * "STOP <program>" with OK, and "LOAD <memory> <protocol> <compressed> <length> <name>" followed by
 * <length> bytes by storing the file, unpacked, under the folder that CONTROLLER_FOLDER names
 * (./controller_files when unset), in TEMP, FIFO or SD by memory. Each line typed on its console,
 * "<channel> <text>", goes to every connected control.
 */
namespace ControllerStub {
    using System;
    using System.Collections.Concurrent;
    using System.Collections.Generic;
    using System.IO;
    using System.IO.Compression;
    using System.Net;
    using System.Net.Sockets;
    using System.Text;
    using System.Threading;

    public sealed class Controller {
        static readonly string[] Memories = { "TEMP", "FIFO", "SD" };
        static readonly string[] Protocols = { "Transparent", "MC2xx", "MC4xx" };
        readonly TcpListener listener;
        readonly List<NetworkStream> clients = new List<NetworkStream>();
        readonly string folder;

        /// Every request line received, in order.
        public readonly BlockingCollection<string> Requests = new BlockingCollection<string>();

        public Controller(int port, string folder) {
            this.folder = folder;
            listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            new Thread(Accept) { IsBackground = true }.Start();
        }

        public int Port { get { return ((IPEndPoint)listener.LocalEndpoint).Port; } }

        public static void Main() {
            string port = Environment.GetEnvironmentVariable("CONTROLLER_PORT");
            Controller controller = new Controller(string.IsNullOrEmpty(port) ? 23001 : int.Parse(port),
                Environment.GetEnvironmentVariable("CONTROLLER_FOLDER") ?? "controller_files");
            Console.WriteLine("Controller on 127.0.0.1:" + controller.Port + "; type \"<channel> <text>\" to send");
            string line;
            while ((line = Console.ReadLine()) != null) {
                controller.Send(line);
            }
        }

        public void Send(string line) {
            byte[] bytes = Encoding.UTF8.GetBytes(line + "\n");
            lock (clients) {
                foreach (NetworkStream client in clients) {
                    client.Write(bytes, 0, bytes.Length);
                }
            }
        }

        public void Stop() {
            listener.Stop();
            lock (clients) {
                clients.ForEach(client => client.Close());
            }
        }

        void Accept() {
            try {
                while (true) {
                    NetworkStream client = listener.AcceptTcpClient().GetStream();
                    lock (clients) {
                        clients.Add(client);
                    }
                    new Thread(() => Serve(client)) { IsBackground = true }.Start();
                }
            }
            catch (SocketException) { }
            catch (ObjectDisposedException) { }
        }

        void Serve(NetworkStream client) {
            try {
                string line;
                while ((line = ReadLine(client)) != null) {
                    Console.WriteLine(line);
                    Requests.Add(line);
                    string[] words = line.Split(new[] { ' ' }, 6);
                    if (words[0] == "LOAD") {
                        Answer(client, Load(client, words));
                    }
                    else {
                        Answer(client, "OK");
                    }
                }
            }
            catch (IOException) { }
            lock (clients) {
                clients.Remove(client);
            }
        }

        string Load(NetworkStream client, string[] words) {
            byte[] data = new byte[int.Parse(words[4])];
            for (int read = 0; read < data.Length; ) {
                int count = client.Read(data, read, data.Length - read);
                if (count == 0) {
                    throw new IOException("Connection closed during the file");
                }
                read += count;
            }
            string name = words.Length > 5 ? words[5] : "";
            if (name == "") {
                return "ERROR No destination name";
            }
            if (words[3] == "1") {
                MemoryStream unpacked = new MemoryStream();
                using (DeflateStream deflate = new DeflateStream(new MemoryStream(data), CompressionMode.Decompress)) {
                    deflate.CopyTo(unpacked);
                }
                data = unpacked.ToArray();
            }
            string memory = Memories[int.Parse(words[1])];
            Directory.CreateDirectory(Path.Combine(folder, memory));
            File.WriteAllBytes(Path.Combine(folder, memory, name), data);
            Answer(client, string.Format("MSG Stored {0} in {1} memory ({2} bytes, {3})", name, memory, data.Length, Protocols[int.Parse(words[2])]));
            return "OK";
        }

        void Answer(NetworkStream client, string line) {
            byte[] bytes = Encoding.UTF8.GetBytes(line + "\n");
            lock (clients) {
                client.Write(bytes, 0, bytes.Length);
            }
        }

        static string ReadLine(NetworkStream client) {
            List<byte> line = new List<byte>();
            int b;
            while ((b = client.ReadByte()) != '\n') {
                if (b < 0) {
                    return null;
                }
                line.Add((byte)b);
            }
            return Encoding.UTF8.GetString(line.ToArray());
        }
    }
}
