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
    /// An FTP client connection. <see cref="ServerAddress"/> is a host name or IP address, the port is
    /// <see cref="ServerPort"/> (default 21); remote paths ("/dir/file", as the driver passes) are taken from
    /// the server's root, relative ones from the login folder.
    /// </summary>
    public class FTPConnection
    {
        private const int StandardPort = 21;
        private const int TimeoutMilliseconds = 30000;
        private int? serverPort;
        private string host;          // as written in a URI authority (IPv6 in brackets)

        public FTPConnection()
        {
            TransferType = FTPTransferType.BINARY;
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

        /// <summary>Takes the server address and logs in once (PWD) to check the server and the account.</summary>
        public void Connect()
        {
            string address = (ServerAddress ?? "").Trim();
            if (address.Length == 0) throw new InvalidOperationException("ServerAddress is not set.");
            host = address.Contains(":") ? "[" + address + "]" : address;   // an IPv6 literal or a host name
            using (Execute(WebRequestMethods.Ftp.PrintWorkingDirectory, "", null)) { }
        }

        /// <summary>Each operation has its own connection, so there is nothing to close.</summary>
        public void Close()
        {
        }

        /// <summary>Uploads the local file to the remote path (STOR), replacing a remote file of that name.</summary>
        public void UploadFile(string localPath, string remoteFile)
        {
            byte[] data = File.ReadAllBytes(localPath);
            using (Execute(WebRequestMethods.Ftp.UploadFile, remoteFile, r => r.ContentLength = data.Length, data)) { }
        }

        /// <summary>Downloads the remote file (RETR) into the local path, replacing a local file of that name.</summary>
        public void DownloadFile(string localPath, string remoteFile)
        {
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
            using (Execute(WebRequestMethods.Ftp.DeleteFile, remoteFile, null)) { }
        }

        /// <summary>Renames (moves) a remote file (RNFR/RNTO).</summary>
        public void RenameFile(string from, string to)
        {
            string target = RemotePath(to);
            using (Execute(WebRequestMethods.Ftp.Rename, from, r => r.RenameTo = target)) { }
        }

        // ---- helpers --------------------------------------------------------------------------------

        private FtpWebResponse Execute(string method, string remotePath, Action<FtpWebRequest> setup, byte[] upload = null)
        {
            var request = (FtpWebRequest)WebRequest.Create(RequestUri(remotePath));
            request.Method = method;
            request.Credentials = new NetworkCredential(
                string.IsNullOrEmpty(UserName) ? "anonymous" : UserName, Password ?? "");
            request.UseBinary = TransferType == FTPTransferType.BINARY;
            request.UsePassive = true;
            request.KeepAlive = false;
            request.Timeout = TimeoutMilliseconds;
            request.ReadWriteTimeout = TimeoutMilliseconds;
            if (setup != null) setup(request);
            if (upload != null)
            {
                using (Stream s = request.GetRequestStream()) s.Write(upload, 0, upload.Length);
            }
            return (FtpWebResponse)request.GetResponse();
        }

        /// <summary>The remote path as the server should see it, with '/' for '\'.</summary>
        private static string RemotePath(string remote)
        {
            if (string.IsNullOrEmpty(remote)) throw new ArgumentException("Remote file name is empty.", "remote");
            return remote.Replace('\\', '/');
        }

        /// <summary>
        /// ftp://host:port/%2F/a/b for the absolute path /a/b (the escaped slash makes FtpWebRequest send it from
        /// the root), ftp://host:port/a/b for a path relative to the login folder.
        /// </summary>
        private Uri RequestUri(string remote)
        {
            var sb = new StringBuilder("ftp://").Append(host).Append(':').Append(ServerPort.ToString(CultureInfo.InvariantCulture)).Append('/');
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
    }
}
