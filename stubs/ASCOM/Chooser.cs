// Stand-in for the ASCOM platform's ASCOM.Utilities.Chooser, written for this project: a plain modal
// dialog listing the drivers of one device type, namely those registered in the profile store under that
// device type plus the managed classes whose [ProgId] ends in "." + DeviceType, found in the loaded
// assemblies and in the assemblies of the application's folder.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace ASCOM.Utilities
{
    public class Chooser : IDisposable
    {
        private string _deviceType = "Telescope";

        /// <summary>Device type whose drivers are listed ("Telescope", "Dome", ...).</summary>
        public string DeviceType
        {
            get { return _deviceType; }
            set
            {
                if (string.IsNullOrEmpty(value)) throw new InvalidValueException("Chooser.DeviceType must not be empty");
                _deviceType = value;
            }
        }

        /// <summary>
        /// Shows the dialog with DriverProgID preselected. OK returns the selected ProgId; Cancel (or closing
        /// the dialog) returns DriverProgID unchanged.
        /// </summary>
        public string Choose(string DriverProgID = "")
        {
            List<ChooserEntry> drivers = FindDrivers(_deviceType);
            using (var form = new ChooserForm(_deviceType, drivers, DriverProgID))
            {
                if (form.ShowDialog() == DialogResult.OK)
                {
                    var selected = form.Selected;
                    if (selected != null) return selected.ProgId;
                }
                return DriverProgID;
            }
        }

        public void Dispose() { }

        /// <summary>Drivers of a device type: registered ones and installed managed classes, by ProgId.</summary>
        internal static List<ChooserEntry> FindDrivers(string deviceType)
        {
            var byId = new Dictionary<string, ChooserEntry>(StringComparer.OrdinalIgnoreCase);
            foreach (var reg in Profile.RegisteredDrivers(deviceType))
                byId[reg.Key] = new ChooserEntry(reg.Key, reg.Value);

            string suffix = "." + deviceType;
            // Unlike the platform's Chooser, which offers only drivers registered in the profile,
            // this loop also admits classes that were never registered, so such a driver can be
            // chosen here without appearing in the profile at all.
            foreach (Assembly asm in CandidateAssemblies())
            {
                Type[] types;
                try { types = asm.GetTypes(); }
                catch (ReflectionTypeLoadException e) { types = e.Types.Where(t => t != null).ToArray(); }
                catch (Exception) { continue; }
                foreach (Type t in types)
                {
                    try
                    {
                        if (!t.IsClass || t.IsAbstract || !t.IsPublic) continue;
                        var progId = (ProgIdAttribute)Attribute.GetCustomAttribute(t, typeof(ProgIdAttribute), false);
                        if (progId == null || !progId.Value.EndsWith(suffix, StringComparison.OrdinalIgnoreCase)) continue;
                        if (byId.ContainsKey(progId.Value) && byId[progId.Value].Description != "") continue;
                        var desc = (DescriptionAttribute)Attribute.GetCustomAttribute(t, typeof(DescriptionAttribute), false);
                        byId[progId.Value] = new ChooserEntry(progId.Value, desc != null ? desc.Description : "");
                    }
                    catch (Exception) { }
                }
            }
            return byId.Values.OrderBy(e => e.ToString(), StringComparer.OrdinalIgnoreCase).ToList();
        }

        private static IEnumerable<Assembly> CandidateAssemblies()
        {
            var loaded = AppDomain.CurrentDomain.GetAssemblies().Where(a => !a.IsDynamic).ToList();
            var names = new HashSet<string>(loaded.Select(a => a.GetName().Name), StringComparer.OrdinalIgnoreCase);
            var result = new List<Assembly>(loaded);
            string folder = AppDomain.CurrentDomain.BaseDirectory;
            IEnumerable<string> files;
            try { files = Directory.GetFiles(folder, "*.dll").Concat(Directory.GetFiles(folder, "*.exe")); }
            catch (Exception) { return result; }
            foreach (string file in files)
            {
                try
                {
                    AssemblyName name = AssemblyName.GetAssemblyName(file); // not a managed assembly: throws
                    if (!names.Add(name.Name)) continue;
                    result.Add(Assembly.LoadFrom(file));
                }
                catch (Exception) { }
            }
            return result;
        }
    }

    /// <summary>One line of the chooser list.</summary>
    internal sealed class ChooserEntry
    {
        internal ChooserEntry(string progId, string description) { ProgId = progId; Description = description ?? ""; }
        public string ProgId { get; private set; }
        public string Description { get; private set; }
        public override string ToString()
        {
            return Description == "" || Description == ProgId ? ProgId : Description + " (" + ProgId + ")";
        }
    }

    /// <summary>The dialog: combo "cmbDriverSelector", buttons "cmdOK" (DialogResult.OK) and "cmdCancel" (DialogResult.Cancel).</summary>
    internal sealed class ChooserForm : Form
    {
        private readonly ComboBox _combo;

        internal ChooserForm(string deviceType, List<ChooserEntry> drivers, string current)
        {
            Name = "ChooserForm";
            Text = "ASCOM " + deviceType + " Chooser";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(420, 110);

            var label = new Label
            {
                Name = "lblTitle", AutoSize = true, Location = new Point(12, 12),
                Text = drivers.Count > 0 ? "Select the " + deviceType + " driver:" : "No " + deviceType + " drivers are installed."
            };
            _combo = new ComboBox
            {
                Name = "cmbDriverSelector", DropDownStyle = ComboBoxStyle.DropDownList,
                Location = new Point(12, 36), Size = new Size(396, 24)
            };
            _combo.Items.AddRange(drivers.Cast<object>().ToArray());
            int index = drivers.FindIndex(d => string.Equals(d.ProgId, current, StringComparison.OrdinalIgnoreCase));
            if (index >= 0) _combo.SelectedIndex = index;

            // The platform's dialog also has a Properties button that opens the chosen driver's
            // setup dialog; this stub offers only OK and Cancel and never creates the selected
            // driver while choosing.
            var ok = new Button { Name = "cmdOK", Text = "OK", DialogResult = DialogResult.OK, Location = new Point(252, 74), Size = new Size(75, 26) };
            var cancel = new Button { Name = "cmdCancel", Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(333, 74), Size = new Size(75, 26) };
            ok.Enabled = _combo.SelectedIndex >= 0;
            _combo.SelectedIndexChanged += (s, e) => ok.Enabled = _combo.SelectedIndex >= 0;

            Controls.AddRange(new Control[] { label, _combo, ok, cancel });
            AcceptButton = ok;
            CancelButton = cancel;
        }

        internal ChooserEntry Selected { get { return _combo.SelectedItem as ChooserEntry; } }
    }
}
