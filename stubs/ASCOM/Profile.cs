// Stand-in for the ASCOM platform's ASCOM.Utilities.Profile, written for this project. Driver
// registrations and their values live in one XML file per user, shared by every program of the suite:
// $ASCOM_PROFILE_DIR/Profile.xml when that variable is set, else <ApplicationData>/ASCOM/Profile.xml
// (~/.config/ASCOM/Profile.xml on Linux). Keys are per device type and ProgId, case-insensitive like the
// Windows registry the real one uses. Every call sees the file's latest content; writes replace the file
// atomically (temporary file + rename) under a process-wide lock.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using System.Xml.Linq;

namespace ASCOM.Utilities
{
    public class Profile : IDisposable
    {
        private string _deviceType = "Telescope";

        /// <summary>Device type whose drivers the other members address ("Telescope", "Dome", ...).</summary>
        public string DeviceType
        {
            get { return _deviceType; }
            set
            {
                if (string.IsNullOrEmpty(value)) throw new InvalidValueException("Profile.DeviceType must not be empty");
                _deviceType = value;
            }
        }

        /// <summary>Whether the driver is registered under the current device type.</summary>
        public bool IsRegistered(string DriverID)
        {
            lock (ProfileStore.Sync)
                return ProfileStore.Load().Find(_deviceType, DriverID) != null;
        }

        /// <summary>Registers the driver (or renames it) under the current device type.</summary>
        public void Register(string DriverID, string DescriptiveName)
        {
            CheckId(DriverID);
            lock (ProfileStore.Sync)
            {
                ProfileStore.Data data = ProfileStore.Load();
                data.FindOrAdd(_deviceType, DriverID).Description = DescriptiveName ?? "";
                ProfileStore.Save(data);
            }
        }

        /// <summary>Removes the driver and all its values.</summary>
        public void Unregister(string DriverID)
        {
            lock (ProfileStore.Sync)
            {
                ProfileStore.Data data = ProfileStore.Load();
                if (data.Remove(_deviceType, DriverID)) ProfileStore.Save(data);
            }
        }

        /// <summary>A stored value; "" when the driver or the value is absent.</summary>
        public string GetValue(string DriverID, string Name)
        {
            lock (ProfileStore.Sync)
            {
                // The platform's Profile also has GetValue overloads taking a subkey and a default
                // value; this stub has neither, so each driver's values sit in one flat set and an
                // absent value always gives "".
                ProfileStore.Driver driver = ProfileStore.Load().Find(_deviceType, DriverID);
                string value;
                return driver != null && driver.Values.TryGetValue(Name ?? "", out value) ? value : "";
            }
        }

        /// <summary>Stores a value of a registered driver (DriverNotRegisteredException otherwise).</summary>
        public void WriteValue(string DriverID, string Name, string Value)
        {
            lock (ProfileStore.Sync)
            {
                ProfileStore.Data data = ProfileStore.Load();
                ProfileStore.Driver driver = data.Find(_deviceType, DriverID);
                if (driver == null)
                    throw new DriverNotRegisteredException("Driver " + DriverID + " is not registered as a " + _deviceType);
                driver.Values[Name ?? ""] = Value ?? "";
                ProfileStore.Save(data);
            }
        }

        public void Dispose() { }

        private static void CheckId(string id)
        {
            if (string.IsNullOrEmpty(id)) throw new InvalidValueException("Profile: empty driver ProgId");
        }

        /// <summary>ProgIds and descriptions of the drivers registered under a device type (for the Chooser).</summary>
        internal static List<KeyValuePair<string, string>> RegisteredDrivers(string deviceType)
        {
            // The platform's Profile offers this list publicly as RegisteredDevices(DeviceType),
            // an ArrayList of KeyValuePair; here it is internal and returns a List.
            lock (ProfileStore.Sync)
            {
                Dictionary<string, ProfileStore.Driver> drivers;
                var list = new List<KeyValuePair<string, string>>();
                if (ProfileStore.Load().Devices.TryGetValue(deviceType, out drivers))
                    foreach (var d in drivers) list.Add(new KeyValuePair<string, string>(d.Key, d.Value.Description));
                return list;
            }
        }
    }

    /// <summary>The file behind Profile, with a parsed copy kept until the file's bytes change.</summary>
    internal static class ProfileStore
    {
        internal static readonly object Sync = new object();
        private static string s_path;
        private static byte[] s_bytes;
        private static Data s_data;
        private static int s_tempCounter;
        private static readonly StringComparer Ci = StringComparer.OrdinalIgnoreCase;

        internal sealed class Driver
        {
            internal string Description = "";
            // value name -> value
            internal readonly Dictionary<string, string> Values = new Dictionary<string, string>(Ci);
        }

        internal sealed class Data
        {
            // device type -> ProgId -> driver
            internal readonly Dictionary<string, Dictionary<string, Driver>> Devices =
                new Dictionary<string, Dictionary<string, Driver>>(Ci);

            internal Driver Find(string deviceType, string progId)
            {
                Dictionary<string, Driver> drivers;
                Driver driver;
                if (progId == null || !Devices.TryGetValue(deviceType, out drivers)) return null;
                return drivers.TryGetValue(progId, out driver) ? driver : null;
            }

            internal Driver FindOrAdd(string deviceType, string progId)
            {
                Dictionary<string, Driver> drivers;
                if (!Devices.TryGetValue(deviceType, out drivers)) Devices[deviceType] = drivers = new Dictionary<string, Driver>(Ci);
                Driver driver;
                if (!drivers.TryGetValue(progId, out driver)) drivers[progId] = driver = new Driver();
                return driver;
            }

            internal bool Remove(string deviceType, string progId)
            {
                Dictionary<string, Driver> drivers;
                return progId != null && Devices.TryGetValue(deviceType, out drivers) && drivers.Remove(progId);
            }
        }

        /// <summary>Path of the store file: $ASCOM_PROFILE_DIR/Profile.xml or ApplicationData/ASCOM/Profile.xml.</summary>
        internal static string FilePath
        {
            get
            {
                string dir = Environment.GetEnvironmentVariable("ASCOM_PROFILE_DIR");
                if (string.IsNullOrEmpty(dir))
                {
                    string appData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
                    if (string.IsNullOrEmpty(appData))
                        appData = Path.Combine(Environment.GetEnvironmentVariable("HOME") ?? Path.GetTempPath(), ".config");
                    dir = Path.Combine(appData, "ASCOM");
                }
                return Path.Combine(dir, "Profile.xml");
            }
        }

        /// <summary>The store as the file holds it now (re-parsed only when the file's bytes changed). Call under Sync.</summary>
        internal static Data Load()
        {
            string path = FilePath;
            byte[] bytes = ReadFile(path);
            if (s_data != null && path == s_path && SameBytes(bytes, s_bytes)) return s_data;
            s_path = path;
            s_bytes = bytes;
            s_data = Parse(bytes);
            return s_data;
        }

        /// <summary>Writes the store: a temporary file in the same folder, then renamed over the old one. Call under Sync.</summary>
        internal static void Save(Data data)
        {
            string path = FilePath;
            string temp = path + "." + Process.GetCurrentProcess().Id + "." + (++s_tempCounter) + ".tmp";
            try
            {
                byte[] bytes = Serialize(data);
                Directory.CreateDirectory(Path.GetDirectoryName(path));
                using (var fs = new FileStream(temp, FileMode.Create, FileAccess.Write, FileShare.None))
                {
                    fs.Write(bytes, 0, bytes.Length);
                    fs.Flush(true);
                }
                if (File.Exists(path)) File.Replace(temp, path, null);
                else File.Move(temp, path);
                s_path = path;
                s_bytes = bytes;
                s_data = data;
            }
            catch
            {
                s_data = null; // the caller changed the cached copy: re-read the file next time
                try { if (File.Exists(temp)) File.Delete(temp); } catch (IOException) { }
                throw;
            }
        }

        private static byte[] ReadFile(string path)
        {
            for (int attempt = 0; ; attempt++)
            {
                try
                {
                    if (!File.Exists(path)) return null;
                    using (var fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite | FileShare.Delete))
                    using (var ms = new MemoryStream())
                    {
                        fs.CopyTo(ms);
                        return ms.ToArray();
                    }
                }
                catch (FileNotFoundException) { return null; }
                catch (IOException)
                {
                    if (attempt >= 20) throw;
                    System.Threading.Thread.Sleep(10);
                }
            }
        }

        private static bool SameBytes(byte[] a, byte[] b)
        {
            if (a == null || b == null) return a == b;
            if (a.Length != b.Length) return false;
            for (int i = 0; i < a.Length; i++) if (a[i] != b[i]) return false;
            return true;
        }

        private static Data Parse(byte[] bytes)
        {
            var data = new Data();
            if (bytes == null || bytes.Length == 0) return data;
            XDocument doc;
            try
            {
                using (var ms = new MemoryStream(bytes)) doc = XDocument.Load(ms, LoadOptions.PreserveWhitespace);
            }
            catch (XmlException)
            {
                return data; // an unreadable store counts as empty
            }
            foreach (XElement device in doc.Root.Elements("Device"))
            {
                string type = (string)device.Attribute("Type") ?? "";
                foreach (XElement drv in device.Elements("Driver"))
                {
                    string progId = (string)drv.Attribute("ProgId");
                    if (string.IsNullOrEmpty(progId)) continue;
                    Driver driver = data.FindOrAdd(type, progId);
                    driver.Description = (string)drv.Attribute("Description") ?? "";
                    foreach (XElement v in drv.Elements("Value"))
                    {
                        string text = v.Value;
                        if ((string)v.Attribute("Encoding") == "base64") text = Encoding.UTF8.GetString(Convert.FromBase64String(text));
                        driver.Values[(string)v.Attribute("Name") ?? ""] = text;
                    }
                }
            }
            return data;
        }

        private static byte[] Serialize(Data data)
        {
            var root = new XElement("ASCOMProfile");
            foreach (var device in data.Devices)
            {
                var dev = new XElement("Device", new XAttribute("Type", device.Key));
                foreach (var drv in device.Value)
                {
                    var d = new XElement("Driver", new XAttribute("ProgId", drv.Key), new XAttribute("Description", Safe(drv.Value.Description)));
                    foreach (var val in drv.Value.Values)
                    {
                        var v = new XElement("Value", new XAttribute("Name", val.Key));
                        if (IsXmlSafe(val.Value)) v.Add(new XText(val.Value));
                        else { v.Add(new XAttribute("Encoding", "base64")); v.Add(new XText(Convert.ToBase64String(Encoding.UTF8.GetBytes(val.Value)))); }
                        d.Add(v);
                    }
                    dev.Add(d);
                }
                root.Add(dev);
            }
            var settings = new XmlWriterSettings { Encoding = new UTF8Encoding(false), Indent = true, NewLineHandling = NewLineHandling.Entitize };
            using (var ms = new MemoryStream())
            {
                using (XmlWriter w = XmlWriter.Create(ms, settings)) new XDocument(root).Save(w);
                return ms.ToArray();
            }
        }

        private static bool IsXmlSafe(string s)
        {
            foreach (char c in s)
                if (c < 0x20 && c != '\t' && c != '\n' && c != '\r' || c == 0xFFFE || c == 0xFFFF) return false;
            return true;
        }

        private static string Safe(string s)
        {
            return IsXmlSafe(s) ? s : new string(s.Where(c => !(c < 0x20 && c != '\t' && c != '\n' && c != '\r')).ToArray());
        }
    }
}
