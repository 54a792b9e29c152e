// Stand-in written for this project (not the library makers' code) for EnterpriseDT.Net.Ftp.FTPConnection
// of the edtFTPnet library, with the members that 003_ASCOMSolraVex/src/Dome_TopLevel_Command.vb calls
// (ServerAddress, UserName, Password, TransferType, Connect, UploadFile, DownloadFile, DeleteFile,
// RenameFile, Close) plus ServerPort. It is a working FTP client: every operation is handed on to the
// framework's System.Net.FtpWebRequest (passive mode, one control connection per operation).
using System;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;

namespace EnterpriseDT.Net.Ftp
{
    /// <summary>FTP transfer type: ASCII (TYPE A) or binary (TYPE I).</summary>
    public enum FTPTransferType
    {
        ASCII,
        BINARY,
    }

    /// <summary>
    /// An FTP client connection. <see cref="ServerAddress"/> may be a host name or IP address, "host:port",
    /// "[IPv6]:port", or an ftp:// URL with an optional port and folder; relative remote paths are then taken
    /// from that folder, absolute ones ("/dir/file", as the driver passes) from the server's root.
    /// The port is the one in <see cref="ServerAddress"/>, else <see cref="ServerPort"/> (default 21).
    /// </summary>
    public class FTPConnection : IDisposable
    {
        private const int StandardPort = 21;
        private int? serverPort;
        private string host;          // as written in a URI authority (IPv6 in brackets)
        private int port;
        private string basePath = ""; // folder of an ftp:// ServerAddress, without trailing '/'

        public FTPConnection()
        {
            TransferType = FTPTransferType.BINARY;
            Timeout = 30000;
        }

        public string ServerAddress { get; set; }

        public int ServerPort
        {
            get { return serverPort ?? StandardPort; }
            set
            {
                if (value <= 0 || value > 65535) throw new ArgumentOutOfRangeException("value", value, "Port must be 1..65535");
                serverPort = value;
            }
        }

        public string UserName { get; set; }
        public string Password { get; set; }
        public FTPTransferType TransferType { get; set; }

        /// <summary>Timeout of each operation in milliseconds (default 30000).</summary>
        public int Timeout { get; set; }

        /// <summary>True between a successful <see cref="Connect"/> and <see cref="Close"/>.</summary>
        public bool IsConnected { get; private set; }

        /// <summary>Resolves the server address and logs in once (PWD) to check the server and the account.</summary>
        public void Connect()
        {
            ParseServerAddress();
            using (Execute(WebRequestMethods.Ftp.PrintWorkingDirectory, "", null)) { }
            IsConnected = true;
        }

        public void Close()
        {
            IsConnected = false;
        }

        public void Dispose()
        {
            Close();
        }

        /// <summary>Uploads the local file to the remote path (STOR), replacing a remote file of that name.</summary>
        public void UploadFile(string localPath, string remoteFile)
        {
            RequireConnected();
            byte[] data = File.ReadAllBytes(localPath);
            using (Execute(WebRequestMethods.Ftp.UploadFile, remoteFile, r => r.ContentLength = data.Length, data)) { }
        }

        /// <summary>Downloads the remote file (RETR) into the local path, replacing a local file of that name.</summary>
        public void DownloadFile(string localPath, string remoteFile)
        {
            RequireConnected();
            using (FtpWebResponse response = Execute(WebRequestMethods.Ftp.DownloadFile, remoteFile, null))
            using (Stream body = response.GetResponseStream())
            using (var memory = new MemoryStream())
            {
                body.CopyTo(memory);
                File.WriteAllBytes(localPath, memory.ToArray());
            }
        }

        /// <summary>Deletes the remote file (DELE). Throws when the server refuses, e.g. the file does not exist.</summary>
        public void DeleteFile(string remoteFile)
        {
            RequireConnected();
            using (Execute(WebRequestMethods.Ftp.DeleteFile, remoteFile, null)) { }
        }

        /// <summary>Renames (moves) a remote file (RNFR/RNTO).</summary>
        public void RenameFile(string from, string to)
        {
            RequireConnected();
            string target = RemotePath(to);
            using (Execute(WebRequestMethods.Ftp.Rename, from, r => r.RenameTo = target)) { }
        }

        // ---- helpers --------------------------------------------------------------------------------

        private void RequireConnected()
        {
            if (!IsConnected) throw new InvalidOperationException("The FTP connection is not connected; call Connect() first.");
        }

        private FtpWebResponse Execute(string method, string remotePath, Action<FtpWebRequest> setup, byte[] upload = null)
        {
            var request = (FtpWebRequest)WebRequest.Create(RequestUri(remotePath));
            request.Method = method;
            request.Credentials = new NetworkCredential(
                string.IsNullOrEmpty(UserName) ? "anonymous" : UserName, Password ?? "");
            request.UseBinary = TransferType == FTPTransferType.BINARY;
            request.UsePassive = true;
            request.KeepAlive = false;
            request.Timeout = Timeout;
            request.ReadWriteTimeout = Timeout;
            if (setup != null) setup(request);
            if (upload != null)
            {
                using (Stream s = request.GetRequestStream()) s.Write(upload, 0, upload.Length);
            }
            return (FtpWebResponse)request.GetResponse();
        }

        /// <summary>The remote path as the server should see it: relative paths below the URL's folder.</summary>
        private string RemotePath(string remote)
        {
            if (string.IsNullOrEmpty(remote)) throw new ArgumentException("Remote file name is empty.", "remote");
            remote = remote.Replace('\\', '/');
            if (!remote.StartsWith("/", StringComparison.Ordinal) && basePath.Length > 0)
                remote = basePath + "/" + remote;
            return remote;
        }

        /// <summary>
        /// ftp://host:port/%2F/a/b for the absolute path /a/b (the escaped slash makes FtpWebRequest send it from
        /// the root), ftp://host:port/a/b for a path relative to the login folder.
        /// </summary>
        private Uri RequestUri(string remote)
        {
            var sb = new StringBuilder("ftp://").Append(host).Append(':').Append(port.ToString(CultureInfo.InvariantCulture)).Append('/');
            if (remote.Length == 0) return new Uri(sb.ToString());
            string path = RemotePath(remote);
            if (path.StartsWith("/", StringComparison.Ordinal)) sb.Append("%2F");
            string[] parts = path.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries);
            for (int i = 0; i < parts.Length; i++)
            {
                if (i > 0) sb.Append('/');
                sb.Append(Uri.EscapeDataString(parts[i]));
            }
            return new Uri(sb.ToString());
        }

        private void ParseServerAddress()
        {
            string address = (ServerAddress ?? "").Trim();
            if (address.Length == 0) throw new InvalidOperationException("ServerAddress is not set.");
            int? addressPort = null;
            basePath = "";

            if (address.Contains("://"))
            {
                var uri = new Uri(address);
                if (uri.Scheme != Uri.UriSchemeFtp) throw new ArgumentException("ServerAddress must be an ftp:// URL or a host name: " + address);
                host = uri.HostNameType == UriHostNameType.IPv6 ? "[" + uri.DnsSafeHost + "]" : uri.DnsSafeHost;
                if (!uri.IsDefaultPort) addressPort = uri.Port;
                basePath = Uri.UnescapeDataString(uri.AbsolutePath).TrimEnd('/');
                if (string.IsNullOrEmpty(UserName) && uri.UserInfo.Length > 0)
                {
                    string[] info = uri.UserInfo.Split(new[] { ':' }, 2);
                    UserName = Uri.UnescapeDataString(info[0]);
                    if (info.Length > 1 && string.IsNullOrEmpty(Password)) Password = Uri.UnescapeDataString(info[1]);
                }
            }
            else if (address.StartsWith("[", StringComparison.Ordinal))
            {
                int close = address.IndexOf(']');
                if (close < 0) throw new ArgumentException("Bad IPv6 server address: " + address);
                host = address.Substring(0, close + 1);
                if (close + 1 < address.Length && address[close + 1] == ':')
                    addressPort = ParsePort(address.Substring(close + 2));
            }
            else
            {
                int colon = address.IndexOf(':');
                if (colon >= 0 && colon == address.LastIndexOf(':'))
                {
                    host = address.Substring(0, colon);
                    addressPort = ParsePort(address.Substring(colon + 1));
                }
                else host = colon >= 0 ? "[" + address + "]" : address;   // bare IPv6 literal or host name
            }
            port = addressPort ?? ServerPort;
        }

        private static int ParsePort(string text)
        {
            int p;
            if (!int.TryParse(text, NumberStyles.None, CultureInfo.InvariantCulture, out p) || p <= 0 || p > 65535)
                throw new ArgumentException("Bad port in server address: " + text);
            return p;
        }
    }
}
