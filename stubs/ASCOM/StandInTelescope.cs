// Stand-in ASCOM telescope driver (an outside host's driver), written for this project: an in-memory
// German-equatorial mount with ProgId "ASCOM.StandIn.Telescope" for late-bound clients. Its state is
// static, so every instance in the process sees the same telescope. Slews move it at 45 deg/s (Slewing
// is true meanwhile); with Tracking on it holds RA/Dec (plus the offset rates) while Alt/Az follow the
// sky, with Tracking off it holds Alt/Az. Park goes to the celestial pole and refuses slews until
// Unpark; FindHome goes to the meridian on the celestial equator. RA/Dec <-> Alt/Az use the Transform
// stand-in for the site and the telescope's clock (UTCDate).
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using ASCOM.DeviceInterface;
using ASCOM.Utilities;

namespace ASCOM.StandIn
{
    /// <summary>
    /// Unlike a platform telescope driver, this class implements no ITelescopeV3 interface and has
    /// only the members below, with no AbortSlew, SyncToCoordinates, SetPark, SetupDialog, Name,
    /// Description, InterfaceVersion or target properties.
    /// </summary>
    [ComVisible(true)]
    [Guid("e7a2baad-85d5-4500-a2c6-e71e5226e82f")]
    [ProgId("ASCOM.StandIn.Telescope")]
    [ClassInterface(ClassInterfaceType.AutoDispatch)]
    [Description("Stand-in Telescope")]
    public class Telescope : IDisposable
    {
        private const double SlewDegreesPerSecond = 45.0;
        private const double SiderealPerSolar = 1.00273791;

        private enum After { None, Park }

        private static readonly object Sync = new object();
        private static bool s_connected;
        private static double s_latitude = 51.4779, s_longitude = -0.0015, s_elevation = 46.0;
        private static TimeSpan s_clockOffset = TimeSpan.Zero;
        private static bool s_tracking;
        private static double s_raRate, s_decRate;
        private static double s_ra, s_dec;        // held while tracking, at s_anchor (system UTC)
        private static DateTime s_anchor;
        private static double s_az, s_alt;        // held while not tracking
        private static bool s_atPark;
        private static bool s_slewing;
        private static DateTime s_slewStart, s_slewEnd;
        private static double s_fromAz, s_fromAlt;
        private static bool s_targetEquatorial;
        private static double s_targetA, s_targetB; // RA/Dec or Az/Alt
        private static After s_after;

        static Telescope()
        {
            ParkPosition(out s_az, out s_alt);
        }

        #region Identity and connection

        public bool Connected
        {
            get { lock (Sync) return s_connected; }
            set { lock (Sync) s_connected = value; }
        }

        public bool CanPark { get { return true; } }
        public bool CanSlew { get { return true; } }
        public bool CanSlewAsync { get { return true; } }

        #endregion

        #region Position and state

        /// <summary>Right ascension, hours.</summary>
        public double RightAscension { get { lock (Sync) { RequireConnected(); double ra, dec; CurrentRaDec(out ra, out dec); return ra; } } }
        /// <summary>Declination, degrees.</summary>
        public double Declination { get { lock (Sync) { RequireConnected(); double ra, dec; CurrentRaDec(out ra, out dec); return dec; } } }
        /// <summary>Altitude, degrees.</summary>
        public double Altitude { get { lock (Sync) { RequireConnected(); double az, alt; CurrentAltAz(out az, out alt); return alt; } } }
        /// <summary>Azimuth, degrees from north through east.</summary>
        public double Azimuth { get { lock (Sync) { RequireConnected(); double az, alt; CurrentAltAz(out az, out alt); return az; } } }

        /// <summary>pierEast when pointing west of the meridian (hour angle >= 0), else pierWest.</summary>
        public PierSide SideOfPier
        {
            get
            {
                lock (Sync)
                {
                    RequireConnected();
                    double ra, dec;
                    CurrentRaDec(out ra, out dec);
                    // A real German mount reports its mechanical pointing state, which need not
                    // follow the hour angle's sign; this stub uses the sign alone. With LST 10 h
                    // and RA 8 h, Range24(10 - 8 + 12) - 12 = 2 h, so pierEast.
                    double ha = AstroMath.Range24(AstroMath.Last(JdNow(), s_longitude) - ra + 12.0) - 12.0;
                    return ha >= 0 ? PierSide.pierEast : PierSide.pierWest;
                }
            }
        }

        public bool AtPark { get { lock (Sync) { RequireConnected(); Update(); return s_atPark; } } }
        public bool Slewing { get { lock (Sync) { RequireConnected(); Update(); return s_slewing; } } }

        public bool Tracking
        {
            get { lock (Sync) { RequireConnected(); return s_tracking; } }
            set
            {
                lock (Sync)
                {
                    RequireConnected();
                    if (value && s_atPark) throw new ParkedException("Tracking cannot be started while the telescope is parked");
                    SetTracking(value);
                }
            }
        }

        /// <summary>Offset from sidereal rate in RA, seconds of RA per sidereal second (applies while tracking).</summary>
        public double RightAscensionRate
        {
            get { lock (Sync) { RequireConnected(); return s_raRate; } }
            set { lock (Sync) { RequireConnected(); Reanchor(); s_raRate = value; } }
        }

        /// <summary>Offset rate in Dec, arcseconds per second (applies while tracking).</summary>
        public double DeclinationRate
        {
            get { lock (Sync) { RequireConnected(); return s_decRate; } }
            set { lock (Sync) { RequireConnected(); Reanchor(); s_decRate = value; } }
        }

        /// <summary>The telescope's clock (UTC); setting it offsets the clock from the system clock.</summary>
        public DateTime UTCDate
        {
            get { lock (Sync) return DateTime.SpecifyKind(DateTime.UtcNow + s_clockOffset, DateTimeKind.Utc); }
            set
            {
                DateTime utc = value.Kind == DateTimeKind.Local ? value.ToUniversalTime() : value;
                lock (Sync) s_clockOffset = utc - DateTime.UtcNow;
            }
        }

        public double SiteLatitude
        {
            get { lock (Sync) return s_latitude; }
            set
            {
                if (value < -90 || value > 90 || double.IsNaN(value)) throw new InvalidValueException("SiteLatitude must be -90..90, not " + value);
                lock (Sync) { Update(); s_latitude = value; }
            }
        }

        /// <summary>Site longitude, degrees, east positive.</summary>
        public double SiteLongitude
        {
            get { lock (Sync) return s_longitude; }
            set
            {
                if (value < -180 || value > 180 || double.IsNaN(value)) throw new InvalidValueException("SiteLongitude must be -180..180, not " + value);
                lock (Sync) { Update(); s_longitude = value; }
            }
        }

        public double SiteElevation
        {
            get { lock (Sync) return s_elevation; }
            set
            {
                if (value < -300 || value > 10000 || double.IsNaN(value)) throw new InvalidValueException("SiteElevation must be -300..10000 m, not " + value);
                lock (Sync) s_elevation = value;
            }
        }

        #endregion

        #region Motion

        public void SlewToCoordinates(double RightAscension, double Declination)
        {
            SlewToCoordinatesAsync(RightAscension, Declination);
            WaitForSlew();
        }

        /// <summary>
        /// The ASCOM standard makes this slew an error while Tracking is false; this stub has no
        /// such check and slews either way, and at the end Update stores the target in whichever
        /// mode is then active.
        /// </summary>
        public void SlewToCoordinatesAsync(double RightAscension, double Declination)
        {
            CheckRaDec(RightAscension, Declination);
            lock (Sync)
            {
                RequireConnected(); RequireUnparked();
                StartSlew(true, RightAscension, Declination, After.None);
            }
        }

        public void SlewToAltAz(double Azimuth, double Altitude)
        {
            SlewToAltAzAsync(Azimuth, Altitude);
            WaitForSlew();
        }

        /// <summary>
        /// The ASCOM standard makes this slew an error while Tracking is true; this stub accepts
        /// it, and if tracking is still on when the slew ends, Update converts the target Alt/Az to
        /// RA/Dec, which then follows the sky.
        /// </summary>
        public void SlewToAltAzAsync(double Azimuth, double Altitude)
        {
            CheckAzAlt(Azimuth, Altitude);
            lock (Sync)
            {
                RequireConnected(); RequireUnparked();
                StartSlew(false, Azimuth, Altitude, After.None);
            }
        }

        /// <summary>Moves to the park position (the celestial pole), stops tracking and sets AtPark.</summary>
        public void Park()
        {
            lock (Sync)
            {
                RequireConnected();
                Update();
                if (s_atPark) return;
                SetTracking(false);
                double az, alt;
                // A platform driver can move its park position with SetPark; this stub has no
                // SetPark, so it always parks at the fixed pole position.
                ParkPosition(out az, out alt);
                StartSlew(false, az, alt, After.Park);
            }
            WaitForSlew();
        }

        public void Unpark()
        {
            lock (Sync) { RequireConnected(); s_atPark = false; }
        }

        /// <summary>Moves to the home position (meridian, celestial equator).</summary>
        public void FindHome()
        {
            lock (Sync)
            {
                RequireConnected(); RequireUnparked();
                double az = s_latitude >= 0 ? 180.0 : 0.0, alt = 90.0 - Math.Abs(s_latitude);
                StartSlew(false, az, alt, After.None);
            }
            WaitForSlew();
        }

        #endregion

        public void Dispose() { }

        #region Internals (called under Sync)

        private static double JdNow() { return AstroTime.JulianDate(DateTime.UtcNow + s_clockOffset); }

        private static Astrometry.Transform.Transform NewTransform()
        {
            return new Astrometry.Transform.Transform
            {
                SiteLatitude = s_latitude, SiteLongitude = s_longitude, SiteElevation = s_elevation, JulianDateUTC = JdNow()
            };
        }

        private static void ToAltAz(double ra, double dec, out double az, out double alt)
        {
            var t = NewTransform();
            t.SetTopocentric(ra, dec);
            az = t.AzimuthTopocentric;
            alt = t.ElevationTopocentric;
        }

        private static void ToRaDec(double az, double alt, out double ra, out double dec)
        {
            var t = NewTransform();
            t.SetAzimuthElevation(az, alt);
            ra = t.RATopocentric;
            dec = t.DECTopocentric;
        }

        private static void ParkPosition(out double az, out double alt)
        {
            az = s_latitude >= 0 ? 0.0 : 180.0;
            alt = Math.Abs(s_latitude);
        }

        private static void TrackedRaDec(out double ra, out double dec)
        {
            double seconds = (DateTime.UtcNow - s_anchor).TotalSeconds;
            ra = AstroMath.Range24(s_ra + s_raRate * seconds * SiderealPerSolar / 3600.0);
            dec = Math.Max(-90.0, Math.Min(90.0, s_dec + s_decRate * seconds / 3600.0));
        }

        private static void Reanchor()
        {
            Update();
            if (!s_tracking || s_slewing) return;
            TrackedRaDec(out s_ra, out s_dec);
            s_anchor = DateTime.UtcNow;
        }

        private static void SetPositionRaDec(double ra, double dec)
        {
            if (s_tracking) { s_ra = ra; s_dec = dec; s_anchor = DateTime.UtcNow; }
            else ToAltAz(ra, dec, out s_az, out s_alt);
        }

        private static void SetPositionAltAz(double az, double alt)
        {
            if (s_tracking) { ToRaDec(az, alt, out s_ra, out s_dec); s_anchor = DateTime.UtcNow; }
            else { s_az = az; s_alt = alt; }
        }

        private static void SetTracking(bool on)
        {
            Update();
            if (on == s_tracking) return;
            if (!s_slewing)
            {
                if (on) { ToRaDec(s_az, s_alt, out s_ra, out s_dec); s_anchor = DateTime.UtcNow; }
                else { double ra, dec; TrackedRaDec(out ra, out dec); ToAltAz(ra, dec, out s_az, out s_alt); }
            }
            s_tracking = on; // during a slew the end of the slew stores the position in the new mode
        }

        /// <summary>Finishes a slew whose time is up.</summary>
        private static void Update()
        {
            if (!s_slewing || DateTime.UtcNow < s_slewEnd) return;
            s_slewing = false;
            if (s_targetEquatorial) SetPositionRaDec(s_targetA, s_targetB);
            else SetPositionAltAz(s_targetA, s_targetB);
            if (s_after == After.Park) s_atPark = true;
            s_after = After.None;
        }

        private static void TargetAltAz(out double az, out double alt)
        {
            if (s_targetEquatorial) ToAltAz(s_targetA, s_targetB, out az, out alt);
            else { az = s_targetA; alt = s_targetB; }
        }

        private static void CurrentAltAz(out double az, out double alt)
        {
            Update();
            if (s_slewing)
            {
                double toAz, toAlt;
                TargetAltAz(out toAz, out toAlt);
                double total = (s_slewEnd - s_slewStart).TotalSeconds;
                double f = total <= 0 ? 1.0 : Math.Max(0.0, Math.Min(1.0, (DateTime.UtcNow - s_slewStart).TotalSeconds / total));
                double dAz = ((toAz - s_fromAz) % 360.0 + 540.0) % 360.0 - 180.0; // the short way round
                az = AstroMath.Range360(s_fromAz + f * dAz);
                alt = s_fromAlt + f * (toAlt - s_fromAlt);
            }
            else if (s_tracking)
            {
                double ra, dec;
                TrackedRaDec(out ra, out dec);
                ToAltAz(ra, dec, out az, out alt);
            }
            else { az = s_az; alt = s_alt; }
        }

        private static void CurrentRaDec(out double ra, out double dec)
        {
            Update();
            if (s_slewing) { double az, alt; CurrentAltAz(out az, out alt); ToRaDec(az, alt, out ra, out dec); }
            else if (s_tracking) TrackedRaDec(out ra, out dec);
            else ToRaDec(s_az, s_alt, out ra, out dec);
        }

        private static void StartSlew(bool equatorial, double a, double b, After after)
        {
            double fromAz, fromAlt, toAz, toAlt;
            CurrentAltAz(out fromAz, out fromAlt);
            s_fromAz = fromAz; s_fromAlt = fromAlt;
            s_targetEquatorial = equatorial; s_targetA = a; s_targetB = b;
            TargetAltAz(out toAz, out toAlt);
            double seconds = AstroMath.Separation(fromAz, fromAlt, toAz, toAlt) / SlewDegreesPerSecond;
            s_slewStart = DateTime.UtcNow;
            s_slewEnd = s_slewStart.AddSeconds(seconds);
            s_slewing = true;
            s_after = after;
        }

        /// <summary>Waits (keeping a UI alive) until the current slew has ended.</summary>
        private static void WaitForSlew()
        {
            while (true)
            {
                lock (Sync) { Update(); if (!s_slewing) return; }
                Pump.Wait(20);
            }
        }

        private static void RequireConnected()
        {
            if (!s_connected) throw new NotConnectedException("The stand-in telescope is not connected");
        }

        private static void RequireUnparked()
        {
            Update();
            if (s_atPark) throw new ParkedException("The stand-in telescope is parked");
        }

        private static void CheckRaDec(double ra, double dec)
        {
            if (!(ra >= 0 && ra <= 24)) throw new InvalidValueException("RightAscension must be 0..24 h, not " + ra);
            if (!(dec >= -90 && dec <= 90)) throw new InvalidValueException("Declination must be -90..90 deg, not " + dec);
        }

        private static void CheckAzAlt(double az, double alt)
        {
            if (!(az >= 0 && az <= 360)) throw new InvalidValueException("Azimuth must be 0..360 deg, not " + az);
            if (!(alt >= -90 && alt <= 90)) throw new InvalidValueException("Altitude must be -90..90 deg, not " + alt);
        }

        #endregion
    }
}
