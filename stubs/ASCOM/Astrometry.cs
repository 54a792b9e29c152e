// Stand-in for the ASCOM platform's ASCOM.Astrometry components, written for this project: the enums,
// Transform.Transform (topocentric RA/Dec <-> azimuth/elevation for a site), NOVAS.NOVAS31.SiderealTime,
// NOVASCOM Planet/Site/PositionVector for the Sun and the Moon, and AstroUtils.EventTimes for rise and set
// times. Computations use the low-precision formulas in AstroMath.cs.
using System;
using System.Collections;

namespace ASCOM.Astrometry
{
    /// <summary>Solar-system bodies (NOVAS numbering); the stand-in computes the Sun and the Moon.</summary>
    public enum Body { Sun = 10, Moon = 11 }

    /// <summary>Kind of object for NOVAS.</summary>
    public enum ObjectType { MajorPlanetSunOrMoon = 0 }

    /// <summary>Kind of rise/set event for AstroUtils.EventTimes.</summary>
    public enum EventType { SunRiseSunset = 0, MoonRiseMoonSet = 1 }

    public enum GstType { GreenwichMeanSiderealTime = 0, GreenwichApparentSiderealTime = 1 }

    public enum Method { CIOBased = 0, EquinoxBased = 1 }

    public enum Accuracy { Full = 0, Reduced = 1 }
}

namespace ASCOM.Astrometry.Transform
{
    /// <summary>Converts between topocentric RA/Dec (of date) and azimuth/elevation for a site (no refraction).</summary>
    public class Transform : IDisposable
    {
        private enum Given { None, Topocentric, AzimuthElevation }
        private Given _given = Given.None;
        private double _ra, _dec, _az, _el;

        /// <summary>Site latitude, degrees, north positive.</summary>
        public double SiteLatitude { get; set; }
        /// <summary>Site longitude, degrees, east positive.</summary>
        public double SiteLongitude { get; set; }
        /// <summary>Site height above sea level, metres.</summary>
        public double SiteElevation { get; set; }
        /// <summary>UTC Julian date used for the conversion; 0 (the default) means the current time.</summary>
        public double JulianDateUTC { get; set; }

        /// <summary>Sets a topocentric position: RA in hours, Dec in degrees.</summary>
        public void SetTopocentric(double RA, double DEC)
        {
            _ra = AstroMath.Range24(RA); _dec = DEC; _given = Given.Topocentric;
        }

        /// <summary>Sets a horizon position: azimuth (from north through east) and elevation, degrees.</summary>
        public void SetAzimuthElevation(double Azimuth, double Elevation)
        {
            _az = AstroMath.Range360(Azimuth); _el = Elevation; _given = Given.AzimuthElevation;
        }

        public double RATopocentric { get { double ra, dec; Equatorial(out ra, out dec); return ra; } }
        public double DECTopocentric { get { double ra, dec; Equatorial(out ra, out dec); return dec; } }
        public double AzimuthTopocentric { get { double az, el; Horizon(out az, out el); return az; } }
        public double ElevationTopocentric { get { double az, el; Horizon(out az, out el); return el; } }

        public void Dispose() { }

        private double Last()
        {
            double jd = JulianDateUTC != 0.0 ? JulianDateUTC : AstroTime.JulianDate(DateTime.UtcNow);
            return AstroMath.Last(jd, SiteLongitude);
        }

        private void Equatorial(out double ra, out double dec)
        {
            if (_given == Given.Topocentric) { ra = _ra; dec = _dec; return; }
            if (_given == Given.None) throw new InvalidOperationException("Transform: no position has been set");
            double ha;
            AstroMath.FromHorizon(_az, _el, SiteLatitude, out ha, out dec);
            ra = AstroMath.Range24(Last() - ha);
        }

        private void Horizon(out double az, out double el)
        {
            if (_given == Given.AzimuthElevation) { az = _az; el = _el; return; }
            if (_given == Given.None) throw new InvalidOperationException("Transform: no position has been set");
            AstroMath.ToHorizon(Last() - _ra, _dec, SiteLatitude, out az, out el);
        }
    }
}

namespace ASCOM.Astrometry.NOVAS
{
    public class NOVAS31 : IDisposable
    {
        /// <summary>Greenwich sidereal time (hours, 0..24) at UT1 Julian date JdHigh + JdLow. Returns 0.</summary>
        public short SiderealTime(double JdHigh, double JdLow, double DeltaT, GstType GstType, Method Method,
                                  Accuracy Accuracy, ref double Gst)
        {
            double jd = JdHigh + JdLow;
            Gst = GstType == GstType.GreenwichApparentSiderealTime ? AstroMath.Gast(jd) : AstroMath.Gmst(jd);
            return 0;
        }

        public void Dispose() { }
    }
}

namespace ASCOM.Astrometry.NOVASCOM
{
    /// <summary>An observing site.</summary>
    public class Site
    {
        public Site() { Pressure = 1010.0; Temperature = 10.0; }
        /// <summary>Height above sea level, metres.</summary>
        public double Height { get; set; }
        /// <summary>Latitude, degrees, north positive.</summary>
        public double Latitude { get; set; }
        /// <summary>Longitude, degrees, east positive.</summary>
        public double Longitude { get; set; }
        /// <summary>Air pressure, hPa (refraction).</summary>
        public double Pressure { get; set; }
        /// <summary>Air temperature, degrees Celsius (refraction).</summary>
        public double Temperature { get; set; }
    }

    /// <summary>A computed position: RA (hours), Dec (degrees), distance (AU), and azimuth/elevation (degrees).</summary>
    public class PositionVector
    {
        public double RightAscension { get; internal set; }
        public double Declination { get; internal set; }
        public double Distance { get; internal set; }
        public double Azimuth { get; internal set; }
        public double Elevation { get; internal set; }
    }

    /// <summary>A solar-system body; the stand-in computes the Sun and the Moon.</summary>
    public class Planet
    {
        public string Name { get; set; }
        public Body Number { get; set; }
        public ObjectType Type { get; set; }

        /// <summary>Position seen from the site (parallax applied, no refraction) at terrestrial Julian date tjd.</summary>
        public PositionVector GetLocalPosition(double tjd, Site site)
        {
            return Position(tjd, site, false);
        }

        /// <summary>Apparent topocentric position at terrestrial Julian date tjd, refracted when Refract is true.</summary>
        public PositionVector GetTopocentricPosition(double tjd, Site site, bool Refract)
        {
            return Position(tjd, site, Refract);
        }

        private PositionVector Position(double tjd, Site site, bool refract)
        {
            if (site == null) throw new InvalidValueException("Planet: no site given");
            double ra, dec, dist;
            Geocentric(Number, tjd, out ra, out dec, out dist);
            double last = AstroMath.Last(tjd - AstroTime.DeltaTSeconds / 86400.0, site.Longitude);
            double tra, tdec, az, el;
            AstroMath.Topocentric(ra, dec, dist, last, site.Latitude, site.Height, out tra, out tdec);
            AstroMath.ToHorizon(last - tra, tdec, site.Latitude, out az, out el);
            if (refract) el += AstroMath.Refraction(el, site.Pressure, site.Temperature);
            return new PositionVector { RightAscension = tra, Declination = tdec, Distance = dist / 23454.78, Azimuth = az, Elevation = el };
        }

        internal static void Geocentric(Body body, double jdTT, out double ra, out double dec, out double distEarthRadii)
        {
            switch (body)
            {
                case Body.Sun: AstroMath.Sun(jdTT, out ra, out dec, out distEarthRadii); break;
                case Body.Moon: AstroMath.Moon(jdTT, out ra, out dec, out distEarthRadii); break;
                default: throw new InvalidValueException("Planet: only the Sun and the Moon are supported, not body " + (int)body);
            }
        }
    }
}

namespace ASCOM.Astrometry.AstroUtils
{
    public class AstroUtils : IDisposable
    {
        /// <summary>
        /// Rise and set times on a local calendar day. Returns: [0] Boolean, above the event limit at the
        /// start of the day; [1] Integer, number of rises; [2] Integer, number of sets; then the rise times,
        /// then the set times, as Double local hours (0..24). Longitude and time zone east positive.
        /// </summary>
        public ArrayList EventTimes(EventType TypeofEvent, int Day, int Month, int Year,
                                    double SiteLatitude, double SiteLongitude, double SiteTimeZone)
        {
            Body body;
            switch (TypeofEvent)
            {
                case EventType.SunRiseSunset: body = Body.Sun; break;
                case EventType.MoonRiseMoonSet: body = Body.Moon; break;
                default: throw new InvalidValueException("EventTimes: unsupported event type " + (int)TypeofEvent);
            }
            DateTime day;
            try { day = new DateTime(Year, Month, Day, 0, 0, 0, DateTimeKind.Utc); }
            catch (ArgumentOutOfRangeException) { throw new InvalidValueException("EventTimes: invalid date " + Day + "/" + Month + "/" + Year); }

            // Local midnight as a UT Julian date; the day is scanned in 10-minute steps and each sign change
            // of (altitude - event limit) is refined by bisection.
            double start = AstroTime.JulianDate(day) - SiteTimeZone / 24.0;
            Func<double, double> f = jd => AboveLimit(body, jd, SiteLatitude, SiteLongitude);
            const int steps = 144;
            var rises = new ArrayList();
            var sets = new ArrayList();
            double t0 = start, f0 = f(t0);
            bool aboveAtStart = f0 > 0;
            for (int i = 1; i <= steps; i++)
            {
                double t1 = start + i / (double)steps, f1 = f(t1);
                if ((f0 <= 0) != (f1 <= 0))
                {
                    double a = t0, b = t1, fa = f0;
                    for (int k = 0; k < 30; k++)
                    {
                        double m = (a + b) / 2, fm = f(m);
                        if ((fm <= 0) == (fa <= 0)) { a = m; fa = fm; } else b = m;
                    }
                    double hours = ((a + b) / 2 - start) * 24.0;
                    if (f1 > 0) rises.Add(hours); else sets.Add(hours);
                }
                t0 = t1; f0 = f1;
            }
            var result = new ArrayList { aboveAtStart, rises.Count, sets.Count };
            result.AddRange(rises);
            result.AddRange(sets);
            return result;
        }

        public void Dispose() { }

        // Geocentric altitude of the centre minus the event limit: for the Sun -50' (refraction plus
        // semi-diameter); for the Moon 0.7275 * parallax - 34' (parallax, semi-diameter and refraction).
        private static double AboveLimit(Body body, double jdUt, double latitude, double longitude)
        {
            double ra, dec, dist, az, alt;
            NOVASCOM.Planet.Geocentric(body, jdUt + AstroTime.DeltaTSeconds / 86400.0, out ra, out dec, out dist);
            AstroMath.ToHorizon(AstroMath.Last(jdUt, longitude) - ra, dec, latitude, out az, out alt);
            double limit = body == Body.Sun ? -50.0 / 60.0 : 0.7275 * Math.Asin(1.0 / dist) / AstroMath.Rad - 34.0 / 60.0;
            return alt - limit;
        }
    }
}
