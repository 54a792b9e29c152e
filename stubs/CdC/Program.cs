// Stand-in written for this project (not the planetarium makers' code): a plain console program standing
// for the TCP server of the planetarium Cartes du Ciel, as far as the driver's Telescope_CdC
// (003_ASCOMSolraVex/src/Telescope_CdC.vb) uses it. It listens on 127.0.0.1, greets each connection
// with one line and answers each command line with one line, from a telescope position and an observatory
// kept in memory:
//   GETSCOPERADEC          -> "HHhMMmSS.Ss +DDdMMmSSs"  e.g. "05h35m17.3s -05d23m28s" (RA, one space, Dec)
//   GETOBS                 -> "LAT:+DDdMMmSSsLON:+DDDdMMmSSsALT:<metres>mOBS:<name>"
//                             e.g. "LAT:+50d00m00sLON:-020d00m00sALT:250mOBS:Stand-in Observatory"
//                             (longitude in the program's convention: WEST positive, as the driver negates it)
//   SETOBS <same format>   -> "OK!"   (sets the observatory; fields LAT, LON, ALT, OBS in that order)
//   MOVESCOPE <ra> <dec>   -> "OK!"   (stand-in's own test command: RA hours, Dec degrees, decimal or
//                                      sexagesimal such as 05h35m17.3s / 05:35:17.3 and -05d23m28s)
//   anything else          -> "Failed! ..."
// Usage: CdCStandIn.exe [port]   (default 3292, the driver's default Def_Telescope_IP_Port_For_CdC)
using System;
using System.Globalization;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

namespace CdCStandIn
{
    /// <summary>
    /// Serves a line-based TCP protocol on the loopback address. Main checks the optional port
    /// argument, returning 2 unless it is a plain number in 1..65535, then accepts clients forever
    /// and gives each one a background thread running Serve. Serve sends the greeting, reads
    /// Latin-1 lines ended by LF (a trailing CR is dropped), skips blank lines and writes one
    /// CRLF-ended reply per line. A session ends when the client closes, when 60 seconds pass
    /// without data, or on an I/O or socket error. Answer takes the first word, in any case, as the
    /// command and the rest as its argument, and works under the Gate lock, so all client threads
    /// share one telescope position and one observatory. Replies round RA to tenths of a time
    /// second and angles to whole arc-seconds; input may be decimal or up to three number groups
    /// with any separators.
    /// </summary>
    internal static class Program
    {
        private const int DefaultPort = 3292;
        private const string Greeting = "OK! Cartes du Ciel stand-in ready";
        private static readonly Encoding Latin1 = Encoding.GetEncoding(28591);
        private static readonly object Gate = new object();

        // Telescope position and observatory.
        private static double scopeRa = 12.0;      // hours
        private static double scopeDec = 45.0;     // degrees
        private static double obsLatitude = 50.0;  // degrees, north positive
        private static double obsLongitude = -20.0; // degrees, WEST positive (program convention)
        private static double obsElevation = 250.0; // metres
        private static string obsName = "Stand-in Observatory";

        private static int Main(string[] args)
        {
            int port = DefaultPort;
            if (args.Length > 0 && (!int.TryParse(args[0], NumberStyles.None, CultureInfo.InvariantCulture, out port) || port <= 0 || port > 65535))
            {
                Console.Error.WriteLine("usage: CdCStandIn.exe [port]   (default " + DefaultPort + ")");
                return 2;
            }
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Log("listening on 127.0.0.1:" + ((IPEndPoint)listener.LocalEndpoint).Port);
            while (true)
            {
                TcpClient client = listener.AcceptTcpClient();
                var worker = new Thread(() => Serve(client)) { IsBackground = true };
                worker.Start();
            }
        }

        private static void Serve(TcpClient client)
        {
            using (client)
            {
                try
                {
                    NetworkStream stream = client.GetStream();
                    stream.ReadTimeout = 60000;
                    WriteLine(stream, Greeting);
                    string line;
                    while ((line = ReadLine(stream)) != null)
                    {
                        if (line.Trim().Length == 0) continue;
                        string reply = Answer(line.Trim());
                        Log("<- " + line.Trim() + "   -> " + reply);
                        WriteLine(stream, reply);
                    }
                }
                catch (IOException) { }
                catch (SocketException) { }
            }
        }

        internal static string Answer(string line)
        {
            int space = line.IndexOf(' ');
            string command = (space < 0 ? line : line.Substring(0, space)).ToUpperInvariant();
            string argument = space < 0 ? "" : line.Substring(space + 1).Trim();
            lock (Gate)
            {
                switch (command)
                {
                    case "GETSCOPERADEC":
                        return FormatRa(scopeRa) + " " + FormatDms(scopeDec, 2, "d", "m", "s");
                    case "GETOBS":
                        return "LAT:" + FormatDms(obsLatitude, 2, "d", "m", "s")
                             + "LON:" + FormatDms(obsLongitude, 3, "d", "m", "s")
                             + "ALT:" + obsElevation.ToString("0.#", CultureInfo.InvariantCulture) + "m"
                             + "OBS:" + obsName;
                    case "SETOBS":
                        return SetObservatory(argument);
                    case "MOVESCOPE":
                        {
                            string[] parts = argument.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                            double ra, dec;
                            if (parts.Length != 2 || !TryParseSexagesimal(parts[0], out ra) || !TryParseSexagesimal(parts[1], out dec))
                                return "Failed! usage: MOVESCOPE <ra hours> <dec degrees>";
                            if (ra < 0 || ra >= 24 || dec < -90 || dec > 90) return "Failed! RA must be 0..24 h, Dec -90..+90 deg";
                            scopeRa = ra;
                            scopeDec = dec;
                            return "OK!";
                        }
                    default:
                        return "Failed! Unknown command: " + command;
                }
            }
        }

        private static string SetObservatory(string data)
        {
            Match m = Regex.Match(data, @"^LAT:(?<lat>.*?)LON:(?<lon>.*?)ALT:(?<alt>.*?)OBS:(?<name>.*)$", RegexOptions.IgnoreCase);
            double lat, lon, alt;
            if (!m.Success) return "Failed! SETOBS expects LAT:..LON:..ALT:..mOBS:name";
            string altText = m.Groups["alt"].Value.Trim().TrimEnd('m', 'M').Trim().Replace(',', '.');
            if (!TryParseSexagesimal(m.Groups["lat"].Value, out lat) || lat < -90 || lat > 90)
                return "Failed! bad latitude";
            if (!TryParseSexagesimal(m.Groups["lon"].Value, out lon) || lon < -360 || lon > 360)
                return "Failed! bad longitude";
            if (!double.TryParse(altText, NumberStyles.Float, CultureInfo.InvariantCulture, out alt))
                return "Failed! bad altitude";
            obsLatitude = lat;
            obsLongitude = lon;
            obsElevation = alt;
            obsName = m.Groups["name"].Value.Trim();
            return "OK!";
        }

        /// <summary>RA hours as "HHhMMmSS.Ss".</summary>
        internal static string FormatRa(double hours)
        {
            long tenths = (long)Math.Round(hours * 36000.0) % 864000;
            if (tenths < 0) tenths += 864000;
            return string.Format(CultureInfo.InvariantCulture, "{0:00}h{1:00}m{2:00}.{3}s",
                tenths / 36000, tenths / 600 % 60, tenths / 10 % 60, tenths % 10);
        }

        /// <summary>Signed degrees as "+DDdMMmSSs" (degreeDigits wide), whole arc-seconds.</summary>
        internal static string FormatDms(double degrees, int degreeDigits, string d, string m, string s)
        {
            long seconds = (long)Math.Round(Math.Abs(degrees) * 3600.0);
            return (degrees < 0 && seconds > 0 ? "-" : "+")
                 + (seconds / 3600).ToString(new string('0', degreeDigits), CultureInfo.InvariantCulture) + d
                 + (seconds / 60 % 60).ToString("00", CultureInfo.InvariantCulture) + m
                 + (seconds % 60).ToString("00", CultureInfo.InvariantCulture) + s;
        }

        /// <summary>Decimal ("-5.39") or sexagesimal with any separators ("-05d23m28s", "05:35:17.3", "12 30 00").</summary>
        internal static bool TryParseSexagesimal(string text, out double value)
        {
            value = 0;
            text = (text ?? "").Trim();
            MatchCollection numbers = Regex.Matches(text, @"\d+(?:[.,]\d*)?");
            if (numbers.Count == 0 || numbers.Count > 3) return false;
            double scale = 1;
            foreach (Match n in numbers)
            {
                value += double.Parse(n.Value.Replace(',', '.'), NumberStyles.Float, CultureInfo.InvariantCulture) / scale;
                scale *= 60;
            }
            if (text.StartsWith("-", StringComparison.Ordinal)) value = -value;
            return true;
        }

        private static string ReadLine(NetworkStream stream)
        {
            var bytes = new MemoryStream();
            int b;
            while ((b = stream.ReadByte()) >= 0 && b != '\n') bytes.WriteByte((byte)b);
            if (b < 0 && bytes.Length == 0) return null;
            return Latin1.GetString(bytes.ToArray()).TrimEnd('\r');
        }

        private static void WriteLine(NetworkStream stream, string text)
        {
            byte[] data = Latin1.GetBytes(text + "\r\n");
            stream.Write(data, 0, data.Length);
        }

        private static void Log(string text)
        {
            lock (Console.Out)
            {
                Console.WriteLine(DateTime.Now.ToString("HH:mm:ss.fff", CultureInfo.InvariantCulture) + " CdCStandIn " + text);
                Console.Out.Flush();
            }
        }
    }
}
