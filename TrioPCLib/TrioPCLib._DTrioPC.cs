namespace TrioPCLib {
    /// The control's interface: only the members that the wrapper and the program call.
    public interface _DTrioPC {
        string ProductVersion();
        bool IsOpen(short portId);
        bool Stop(string program);
        string HostAddress { get; set; }
        bool Open(short portType, short portId);
        void Close();
        bool TextFileLoader(string sourceFile, int destinationMemory, string destinationName, int protocol,
            bool compression, int compressionLevel, bool timeout, int timeoutSeconds);
    }
}
