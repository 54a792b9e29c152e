// Stand-in written for this project (not the planetarium makers' code): the in-memory "host program"
// behind the TheSky6Library and THESKYXADAPTORLib stand-ins. It keeps one telescope and one chart site
// per planetarium program, shared by every object of that program in the process, so that what one
// object sets (site, slew, tracking, park, UTC date) the next one reads back.
using System;
using System.Globalization;

namespace TheSkyStandIn
{
    internal sealed class SimulatedPlanetarium
    {
        public static readonly SimulatedPlanetarium TheSky6 = new SimulatedPlanetarium();
        public static readonly SimulatedPlanetarium TheSkyX = new SimulatedPlanetarium();

        // An asynchronous slew reports "not complete" for this long; a synchronous one is complete on return.
        private static readonly TimeSpan AsyncSlewTime = TimeSpan.FromSeconds(2);

        private readonly object gate = new object();

        // Chart site. Longitude in the chart's own convention, west positive (the driver negates it).
        private double latitude = 50.0;
        private double longitudeWest = -20.0;
        private double elevation = 250.0;

        // Telescope. While tracking, the position is held as RA/Dec (fixed on the sky); while not
        // tracking, as hour angle/Dec (fixed to the ground).
        private bool connected;
        private bool tracking = true;
        private double raOrHa = 0.0;      // hours: RA while tracking, hour angle otherwise
        private double dec = 90.0;        // degrees: starts pointing at the pole
        private int asynchronous;
        private DateTime slewEndUtc = DateTime.MinValue;
        private TimeSpan clockOffset = TimeSpan.Zero;
        private string targetName = "";

        // ---- chart site -------------------------------------------------------------------------

        public double Latitude { get { lock (gate) return latitude; } set { lock (gate) latitude = value; } }
        public double LongitudeWest { get { lock (gate) return longitudeWest; } set { lock (gate) longitudeWest = value; } }
        public double Elevation { get { lock (gate) return elevation; } set { lock (gate) elevation = value; } }

        // ---- telescope link ---------------------------------------------------------------------

        public void Connect() { lock (gate) connected = true; }
        public void Disconnect() { lock (gate) connected = false; }
        public bool IsConnected { get { lock (gate) return connected; } }
        public int Asynchronous { get { lock (gate) return asynchronous; } set { lock (gate) asynchronous = value; } }

        public bool IsTracking { get { lock (gate) return connected && tracking; } }

        public bool IsSlewComplete { get { lock (gate) return DateTime.UtcNow >= slewEndUtc; } }

        public DateTime UtcDate
        {
            get { lock (gate) return DateTime.UtcNow + clockOffset; }
            set { lock (gate) clockOffset = DateTime.SpecifyKind(value, DateTimeKind.Utc) - DateTime.UtcNow; }
        }

        public void SetTracking(bool on)
        {
            lock (gate)
            {
                RequireConnected();
                if (on == tracking) return;
                double lst = LocalSiderealTime();
                raOrHa = Norm24(lst - raOrHa);       // RA <-> hour angle: HA = LST - RA
                tracking = on;
            }
        }

        /// <summary>Current RA (hours) and Dec (degrees).</summary>
        public void GetRaDec(out double ra, out double decl)
        {
            lock (gate)
            {
                RequireConnected();
                ra = tracking ? raOrHa : Norm24(LocalSiderealTime() - raOrHa);
                decl = dec;
            }
        }

        /// <summary>Current azimuth (degrees from north through east) and altitude (degrees).</summary>
        public void GetAzAlt(out double az, out double alt)
        {
            lock (gate)
            {
                RequireConnected();
                double ha = tracking ? LocalSiderealTime() - raOrHa : raOrHa;
                HaDecToAzAlt(ha, dec, latitude, out az, out alt);
            }
        }

        public void SlewToRaDec(double ra, double decl, string name)
        {
            if (ra < 0 || ra >= 24) throw new ArgumentOutOfRangeException("ra", ra, "RA must be 0 <= RA < 24 hours");
            if (decl < -90 || decl > 90) throw new ArgumentOutOfRangeException("dec", decl, "Dec must be -90..+90 degrees");
            lock (gate)
            {
                RequireConnected();
                raOrHa = tracking ? ra : Norm24(LocalSiderealTime() - ra);
                dec = decl;
                EndSlew(name);
            }
        }

        public void SlewToAzAlt(double az, double alt, string name)
        {
            if (alt < -90 || alt > 90) throw new ArgumentOutOfRangeException("alt", alt, "Altitude must be -90..+90 degrees");
            lock (gate)
            {
                RequireConnected();
                double ha;
                AzAltToHaDec(az, alt, latitude, out ha, out dec);
                raOrHa = tracking ? Norm24(LocalSiderealTime() - ha) : Norm24(ha);
                EndSlew(name);
            }
        }

        /// <summary>Park: tracking off, pointing at the celestial pole (azimuth 0, altitude = latitude).</summary>
        public void Park()
        {
            lock (gate)
            {
                RequireConnected();
                tracking = false;
                raOrHa = 0.0;
                dec = latitude >= 0 ? 90.0 : -90.0;
                EndSlew("");
            }
        }

        /// <summary>Home: on the meridian at the celestial equator (hour angle 0, Dec 0); tracking unchanged.</summary>
        public void FindHome()
        {
            lock (gate)
            {
                RequireConnected();
                raOrHa = tracking ? Norm24(LocalSiderealTime()) : 0.0;
                dec = 0.0;
                EndSlew("");
            }
        }

        /// <summary>Side of pier of a German mount: 0 (east, looking west) when the hour angle is 0..12 h, else 1 (west).</summary>
        public int PierSide
        {
            get
            {
                lock (gate)
                {
                    RequireConnected();
                    double ha = Norm24(tracking ? LocalSiderealTime() - raOrHa : raOrHa);
                    return ha < 12.0 ? 0 : 1;
                }
            }
        }

        /// <summary>Name of the object under the telescope: the name of the last slew target, or its coordinates.</summary>
        public string ObjectName()
        {
            lock (gate)
            {
                if (targetName.Length > 0) return targetName;
                double ra = tracking ? raOrHa : Norm24(LocalSiderealTime() - raOrHa);
                return string.Format(CultureInfo.InvariantCulture, "Telescope position RA {0} Dec {1}",
                    Sexagesimal(ra, "h", "m", "s", false), Sexagesimal(dec, "d", "m", "s", true));
            }
        }

        // ---- helpers ----------------------------------------------------------------------------

        private void EndSlew(string name)
        {
            targetName = name ?? "";
            slewEndUtc = asynchronous != 0 ? DateTime.UtcNow + AsyncSlewTime : DateTime.UtcNow;
        }

        private void RequireConnected()
        {
            if (!connected) throw new InvalidOperationException("The telescope is not connected.");
        }

        /// <summary>Local sidereal time in hours from the (possibly set) UTC date and the chart longitude.</summary>
        private double LocalSiderealTime()
        {
            DateTime utc = DateTime.UtcNow + clockOffset;
            double daysSinceJ2000 = (utc - new DateTime(2000, 1, 1, 12, 0, 0, DateTimeKind.Utc)).TotalDays;
            double gmst = 18.697374558 + 24.06570982441908 * daysSinceJ2000;
            return Norm24(gmst - longitudeWest / 15.0);
        }

        internal static void HaDecToAzAlt(double haHours, double decDeg, double latDeg, out double az, out double alt)
        {
            double h = haHours * 15.0 * Math.PI / 180.0, d = Rad(decDeg), p = Rad(latDeg);
            alt = Deg(Math.Asin(Math.Sin(d) * Math.Sin(p) + Math.Cos(d) * Math.Cos(p) * Math.Cos(h)));
            double y = -Math.Cos(d) * Math.Sin(h);
            double x = Math.Sin(d) * Math.Cos(p) - Math.Cos(d) * Math.Sin(p) * Math.Cos(h);
            az = Norm360(Deg(Math.Atan2(y, x)));
        }

        internal static void AzAltToHaDec(double azDeg, double altDeg, double latDeg, out double haHours, out double decDeg)
        {
            double a = Rad(azDeg), e = Rad(altDeg), p = Rad(latDeg);
            decDeg = Deg(Math.Asin(Math.Sin(e) * Math.Sin(p) + Math.Cos(e) * Math.Cos(p) * Math.Cos(a)));
            double y = -Math.Sin(a) * Math.Cos(e);
            double x = Math.Sin(e) * Math.Cos(p) - Math.Cos(e) * Math.Sin(p) * Math.Cos(a);
            haHours = Deg(Math.Atan2(y, x)) / 15.0;
        }

        private static string Sexagesimal(double value, string d, string m, string s, bool signed)
        {
            string sign = value < 0 ? "-" : (signed ? "+" : "");
            long total = (long)Math.Round(Math.Abs(value) * 3600.0);
            return string.Format(CultureInfo.InvariantCulture, "{0}{1:00}{2}{3:00}{4}{5:00}{6}",
                sign, total / 3600, d, total / 60 % 60, m, total % 60, s);
        }

        private static double Rad(double deg) { return deg * Math.PI / 180.0; }
        private static double Deg(double rad) { return rad * 180.0 / Math.PI; }
        // A tiny negative value plus the range rounds to the range itself, so the sum is taken modulo again.
        private static double Norm24(double h) { h %= 24.0; return h < 0 ? (h + 24.0) % 24.0 : h; }
        private static double Norm360(double a) { a %= 360.0; return a < 0 ? (a + 360.0) % 360.0 : a; }
    }
}
