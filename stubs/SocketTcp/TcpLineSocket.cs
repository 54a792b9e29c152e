// Stand-in written for this project (not the makers' code) for the COM object with ProgId "Socket.TCP"
// that Telescope_CdC (003_ASCOMSolraVex/src/Telescope_CdC.vb) creates with CreateObject and uses
// late-bound: Host = "localhost:port", open(), getline(), sendline(text), Close(). It is a working
// line-oriented TCP client over the framework's TcpClient. Member names keep the callers' spelling.
using System;
using System.Globalization;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;

namespace SocketTcp
{
    /// <summary>
    /// A TCP connection exchanging text lines. Lines are sent ending in CR LF; received lines may end in
    /// LF or CR LF, and are returned without the ending. Text is ISO-8859-1. Connecting, reading and
    /// writing time out after 10 s (IOException).
    /// </summary>
    [ComVisible(true)]
    [ProgId("Socket.TCP")]
    public class TcpLineSocket : IDisposable
    {
        private const int TimeoutMs = 10000;
        private static readonly Encoding Latin1 = Encoding.GetEncoding(28591);

        private TcpClient client;
        private NetworkStream stream;

        /// <summary>The server as "host:port" (IPv6 literal as "[addr]:port").</summary>
        public string Host { get; set; }

        /// <summary>Connects to <see cref="Host"/>.</summary>
        public void open()
        {
            Close();
            string host;
            int port;
            SplitHost(Host, out host, out port);
            TcpClient c = null;
            Exception last = null;
            foreach (IPAddress address in Dns.GetHostAddresses(host))
            {
                var attempt = new TcpClient(address.AddressFamily);
                try
                {
                    if (attempt.ConnectAsync(address, port).Wait(TimeoutMs)) { c = attempt; break; }
                    last = new IOException("Timed out connecting to " + Host);
                }
                catch (AggregateException ex) { last = ex.InnerException; }
                catch (Exception ex) { last = ex; }
                attempt.Close();
            }
            if (c == null)
                throw new IOException("Cannot connect to " + Host + (last != null ? ": " + last.Message : ""), last);
            c.NoDelay = true;
            client = c;
            stream = c.GetStream();
            stream.ReadTimeout = TimeoutMs;
            stream.WriteTimeout = TimeoutMs;
        }

        /// <summary>Reads one line and returns it without its ending. At end of stream returns the partial line,
        /// or throws IOException if nothing was left.</summary>
        public string getline()
        {
            RequireOpen();
            var bytes = new MemoryStream();
            while (true)
            {
                int b = stream.ReadByte();
                if (b < 0)
                {
                    if (bytes.Length == 0) throw new IOException("Connection closed by " + Host);
                    break;
                }
                if (b == '\n') break;
                bytes.WriteByte((byte)b);
            }
            string line = Latin1.GetString(bytes.ToArray());
            return line.EndsWith("\r", StringComparison.Ordinal) ? line.Substring(0, line.Length - 1) : line;
        }

        /// <summary>Sends the text followed by CR LF.</summary>
        public void sendline(string text)
        {
            RequireOpen();
            byte[] data = Latin1.GetBytes((text ?? "") + "\r\n");
            stream.Write(data, 0, data.Length);
            stream.Flush();
        }

        /// <summary>Closes the connection (no error if it is not open).</summary>
        public void Close()
        {
            if (stream != null) { stream.Close(); stream = null; }
            if (client != null) { client.Close(); client = null; }
        }

        void IDisposable.Dispose()
        {
            Close();
        }

        private void RequireOpen()
        {
            if (stream == null) throw new InvalidOperationException("The socket is not open; call open() first.");
        }

        private static void SplitHost(string text, out string host, out int port)
        {
            text = (text ?? "").Trim();
            int colon = text.LastIndexOf(':');
            if (colon <= 0 || colon == text.Length - 1)
                throw new ArgumentException("Host must be \"host:port\": \"" + text + "\"");
            host = text.Substring(0, colon).Trim('[', ']');
            if (!int.TryParse(text.Substring(colon + 1), NumberStyles.None, CultureInfo.InvariantCulture, out port) || port <= 0 || port > 65535)
                throw new ArgumentException("Bad port in Host \"" + text + "\"");
        }
    }
}
