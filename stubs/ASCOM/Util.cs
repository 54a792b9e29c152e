// Stand-in for the ASCOM platform's ASCOM.Utilities.Util, written for this project: waiting while the
// Windows Forms UI stays alive, sexagesimal text <-> numbers, Julian dates and the time zone offset.
using System;
using System.Diagnostics;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;

namespace ASCOM.Utilities
{
    public class Util : IDisposable
    {
        /// <summary>Waits the given time, pumping Windows Forms events in short steps meanwhile.</summary>
        public void WaitForMilliseconds(int Milliseconds)
        {
            Pump.Wait(Milliseconds);
        }

        /// <summary>Sexagesimal degrees ("+dd:mm:ss", "dd mm ss", "12d34m56s", "-45:30.5") to degrees.</summary>
        public double DMSToDegrees(string DMS)
        {
            return Sexagesimal(DMS);
        }

        /// <summary>Degrees to sexagesimal text, default form -12° 34' 56".</summary>
        public string DegreesToDMS(double Degrees, string DegDelim = "° ", string MinDelim = "' ",
                                   string SecDelim = "\"", int SecDecimalDigits = 0)
        {
            string sign = Degrees < 0 ? "-" : "";
            double scale = Math.Pow(10, Math.Max(0, SecDecimalDigits));
            // Work in rounded units of the last shown digit so that 59.9999 s carries into the minutes.
            double units = Math.Round(Math.Abs(Degrees) * 3600.0 * scale);
            double perMinute = 60.0 * scale, perDegree = 3600.0 * scale;
            double d = Math.Floor(units / perDegree);
            units -= d * perDegree;
            double m = Math.Floor(units / perMinute);
            double s = (units - m * perMinute) / scale;
            string secFormat = SecDecimalDigits > 0 ? "00." + new string('0', SecDecimalDigits) : "00";
            return sign + d.ToString("00", CultureInfo.InvariantCulture) + DegDelim
                 + m.ToString("00", CultureInfo.InvariantCulture) + MinDelim
                 + s.ToString(secFormat, CultureInfo.InvariantCulture) + SecDelim;
        }

        /// <summary>Current Julian date (UTC).</summary>
        public double JulianDate
        {
            get { return AstroTime.JulianDate(DateTime.UtcNow); }
        }

        /// <summary>Julian date (UTC) of a local date and time.</summary>
        public double DateLocalToJulian(DateTime LocalDate)
        {
            DateTime utc = LocalDate.Kind == DateTimeKind.Utc ? LocalDate : DateTime.SpecifyKind(LocalDate, DateTimeKind.Local).ToUniversalTime();
            return AstroTime.JulianDate(utc);
        }

        /// <summary>UTC minus local time, in hours (negative east of Greenwich), daylight saving included.</summary>
        public double TimeZoneOffset
        {
            get { return -TimeZoneInfo.Local.GetUtcOffset(DateTime.Now).TotalHours; }
        }

        public void Dispose() { }

        // Numeric tokens are runs of digits and points, optionally signed; everything else separates them.
        // The first three tokens are units, minutes and seconds; a leading minus makes the whole value negative.
        private static readonly Regex Token = new Regex(@"[+-]?(\d+\.?\d*|\.\d+)");

        internal static double Sexagesimal(string text)
        {
            if (text == null) return 0.0;
            MatchCollection parts = Token.Matches(text);
            double value = 0.0, factor = 1.0;
            bool negative = false;
            for (int i = 0; i < parts.Count && i < 3; i++)
            {
                string t = parts[i].Value;
                if (i == 0 && t.StartsWith("-")) negative = true;
                value += Math.Abs(double.Parse(t, CultureInfo.InvariantCulture)) * factor;
                factor /= 60.0;
            }
            return negative ? -value : value;
        }
    }

    /// <summary>Waiting that keeps a Windows Forms UI alive.</summary>
    internal static class Pump
    {
        private static bool s_pumpBroken;

        internal static void Wait(int milliseconds)
        {
            Stopwatch watch = Stopwatch.StartNew();
            while (true)
            {
                DoEvents();
                long left = milliseconds - watch.ElapsedMilliseconds;
                if (left <= 0) break;
                Thread.Sleep((int)Math.Min(left, 10));
            }
        }

        private static bool OwnsAForm()
        {
            FormCollection forms = Application.OpenForms;
            try
            {
                for (int i = 0; i < forms.Count; i++)
                    if (!forms[i].InvokeRequired) return true;
            }
            catch (ArgumentOutOfRangeException)
            {
                // A form closed meanwhile on its own thread.
            }
            return false;
        }

        internal static void DoEvents()
        {
            // Only pump where there is a UI to keep alive: on a thread that owns a form (as on Windows,
            // a worker thread without one has no messages to pump); a console program without a
            // display must not start the Windows Forms machinery.
            if (s_pumpBroken) return;
            try
            {
                if (OwnsAForm() || (Application.OpenForms.Count == 0 && Application.MessageLoop)) Application.DoEvents();
            }
            catch (Exception)
            {
                s_pumpBroken = true;
            }
        }
    }
}
