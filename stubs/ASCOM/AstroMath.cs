// Stand-in for the ASCOM platform's astronomy engine, written for this project: the shared low-precision
// formulas (Julian dates, sidereal time, Sun and Moon positions, parallax, refraction and horizon
// coordinates) behind the Transform, NOVAS31, NOVASCOM and AstroUtils stand-ins. Angles in degrees and
// hours unless a name says otherwise. Accuracy: about 0.01 deg for the Sun, a few tenths of a degree
// for the Moon, well under a second of time for sidereal time.
using System;

namespace ASCOM
{
    internal static class AstroTime
    {
        /// <summary>Julian date of a UTC instant (a Local or Unspecified kind is taken as local time).</summary>
        internal static double JulianDate(DateTime utc)
        {
            if (utc.Kind != DateTimeKind.Utc) utc = utc.ToUniversalTime();
            return utc.ToOADate() + 2415018.5;
        }

        internal static DateTime FromJulianDate(double jd)
        {
            return DateTime.SpecifyKind(DateTime.FromOADate(jd - 2415018.5), DateTimeKind.Utc);
        }

        /// <summary>TT - UT1 in seconds, a fixed present-day value (enough at this precision).</summary>
        internal const double DeltaTSeconds = 69.2;
    }

    internal static class AstroMath
    {
        internal const double Rad = Math.PI / 180.0;
        internal const double J2000 = 2451545.0;

        // A tiny negative value plus the range rounds to the range itself, so the sum is taken modulo again.
        internal static double Range360(double x) { x %= 360.0; return x < 0 ? (x + 360.0) % 360.0 : x; }
        internal static double Range24(double x) { x %= 24.0; return x < 0 ? (x + 24.0) % 24.0 : x; }
        static double Sin(double deg) { return Math.Sin(deg * Rad); }
        static double Cos(double deg) { return Math.Cos(deg * Rad); }

        /// <summary>Greenwich mean sidereal time (hours) at a UT1 Julian date.</summary>
        internal static double Gmst(double jdUt1)
        {
            double d = jdUt1 - J2000, t = d / 36525.0;
            double deg = 280.46061837 + 360.98564736629 * d + 0.000387933 * t * t - t * t * t / 38710000.0;
            return Range24(Range360(deg) / 15.0);
        }

        /// <summary>Equation of the equinoxes (hours): nutation in longitude times cos(obliquity).</summary>
        internal static double EquationOfEquinoxes(double jd)
        {
            double t = (jd - J2000) / 36525.0;
            double omega = 125.04452 - 1934.136261 * t;
            double l = 280.4665 + 36000.7698 * t, lm = 218.3165 + 481267.8813 * t;
            double dpsi = -17.20 * Sin(omega) - 1.32 * Sin(2 * l) - 0.23 * Sin(2 * lm) + 0.21 * Sin(2 * omega); // arcsec
            double eps = 23.4393 - 0.0130 * t;
            return dpsi * Cos(eps) / 3600.0 / 15.0;
        }

        /// <summary>Greenwich apparent sidereal time (hours).</summary>
        internal static double Gast(double jdUt1) { return Range24(Gmst(jdUt1) + EquationOfEquinoxes(jdUt1)); }

        /// <summary>Local apparent sidereal time (hours), longitude east positive.</summary>
        internal static double Last(double jdUt1, double longitude) { return Range24(Gast(jdUt1) + longitude / 15.0); }

        static void EclipticToEquatorial(double lambda, double beta, double eps, out double raHours, out double dec)
        {
            double x = Cos(beta) * Cos(lambda);
            double y = Cos(beta) * Sin(lambda) * Cos(eps) - Sin(beta) * Sin(eps);
            double z = Cos(beta) * Sin(lambda) * Sin(eps) + Sin(beta) * Cos(eps);
            raHours = Range24(Math.Atan2(y, x) / Rad / 15.0);
            dec = Math.Asin(Math.Max(-1, Math.Min(1, z))) / Rad;
        }

        /// <summary>Apparent geocentric Sun (Astronomical Almanac low-precision formulas); distance in Earth radii.</summary>
        internal static void Sun(double jdTT, out double raHours, out double dec, out double distEarthRadii)
        {
            double n = jdTT - J2000;
            double l = 280.460 + 0.9856474 * n, g = 357.528 + 0.9856003 * n;
            double lambda = l + 1.915 * Sin(g) + 0.020 * Sin(2 * g);
            double eps = 23.439 - 0.0000004 * n;
            double rAu = 1.00014 - 0.01671 * Cos(g) - 0.00014 * Cos(2 * g);
            EclipticToEquatorial(lambda, 0.0, eps, out raHours, out dec);
            distEarthRadii = rAu * 23454.78;
        }

        /// <summary>Geocentric Moon (Astronomical Almanac low-precision formulas); distance in Earth radii.</summary>
        internal static void Moon(double jdTT, out double raHours, out double dec, out double distEarthRadii)
        {
            double t = (jdTT - J2000) / 36525.0;
            double lambda = 218.32 + 481267.881 * t
                + 6.29 * Sin(135.0 + 477198.87 * t) - 1.27 * Sin(259.3 - 413335.36 * t)
                + 0.66 * Sin(235.7 + 890534.22 * t) + 0.21 * Sin(269.9 + 954397.74 * t)
                - 0.19 * Sin(357.5 + 35999.05 * t) - 0.11 * Sin(186.5 + 966404.03 * t);
            double beta = 5.13 * Sin(93.3 + 483202.02 * t) + 0.28 * Sin(228.2 + 960400.89 * t)
                - 0.28 * Sin(318.3 + 6003.15 * t) - 0.17 * Sin(217.6 - 407332.21 * t);
            double parallax = 0.9508 + 0.0518 * Cos(135.0 + 477198.87 * t) + 0.0095 * Cos(259.3 - 413335.36 * t)
                + 0.0078 * Cos(235.7 + 890534.22 * t) + 0.0028 * Cos(269.9 + 954397.74 * t);
            double eps = 23.439 - 0.0000004 * (jdTT - J2000);
            EclipticToEquatorial(lambda, beta, eps, out raHours, out dec);
            distEarthRadii = 1.0 / Sin(parallax);
        }

        /// <summary>Horizon coordinates from hour angle (hours, west positive) and declination; azimuth from north through east.</summary>
        internal static void ToHorizon(double haHours, double dec, double latitude, out double azimuth, out double altitude)
        {
            double h = haHours * 15.0;
            double sinAlt = Sin(latitude) * Sin(dec) + Cos(latitude) * Cos(dec) * Cos(h);
            altitude = Math.Asin(Math.Max(-1, Math.Min(1, sinAlt))) / Rad;
            azimuth = Range360(Math.Atan2(-Cos(dec) * Sin(h), Sin(dec) * Cos(latitude) - Cos(dec) * Sin(latitude) * Cos(h)) / Rad);
        }

        /// <summary>Hour angle (hours, -12..12) and declination from azimuth and altitude.</summary>
        internal static void FromHorizon(double azimuth, double altitude, double latitude, out double haHours, out double dec)
        {
            double sinDec = Sin(latitude) * Sin(altitude) + Cos(latitude) * Cos(altitude) * Cos(azimuth);
            dec = Math.Asin(Math.Max(-1, Math.Min(1, sinDec))) / Rad;
            double ha = Math.Atan2(-Cos(altitude) * Sin(azimuth), Sin(altitude) * Cos(latitude) - Cos(altitude) * Sin(latitude) * Cos(azimuth)) / Rad;
            haHours = ha / 15.0;
        }

        /// <summary>Moves a geocentric position to the observer (diurnal parallax); height in metres.</summary>
        internal static void Topocentric(double raHours, double dec, double distEarthRadii, double lastHours,
                                         double latitude, double height, out double topoRa, out double topoDec)
        {
            // Observer on the reference ellipsoid (flattening 1/298.257).
            const double ba = 0.99664719;
            double u = Math.Atan(ba * Math.Tan(latitude * Rad));
            double rhoSin = ba * Math.Sin(u) + height / 6378137.0 * Sin(latitude);
            double rhoCos = Math.Cos(u) + height / 6378137.0 * Cos(latitude);
            double ra = raHours * 15.0, theta = lastHours * 15.0;
            double x = distEarthRadii * Cos(dec) * Cos(ra) - rhoCos * Cos(theta);
            double y = distEarthRadii * Cos(dec) * Sin(ra) - rhoCos * Sin(theta);
            double z = distEarthRadii * Sin(dec) - rhoSin;
            topoRa = Range24(Math.Atan2(y, x) / Rad / 15.0);
            topoDec = Math.Atan2(z, Math.Sqrt(x * x + y * y)) / Rad;
        }

        /// <summary>Atmospheric refraction (degrees) to add to a true altitude (Saemundsson), scaled for pressure (hPa) and temperature (C).</summary>
        internal static double Refraction(double trueAltitude, double pressure, double temperature)
        {
            if (trueAltitude < -1.0) return 0.0;
            double r = 1.02 / Math.Tan((trueAltitude + 10.3 / (trueAltitude + 5.11)) * Rad); // arcmin
            return Math.Max(0.0, r) / 60.0 * (pressure / 1010.0) * (283.0 / (273.0 + temperature));
        }

        /// <summary>Angular separation (degrees) of two horizon directions.</summary>
        internal static double Separation(double az1, double alt1, double az2, double alt2)
        {
            double c = Sin(alt1) * Sin(alt2) + Cos(alt1) * Cos(alt2) * Cos(az1 - az2);
            return Math.Acos(Math.Max(-1, Math.Min(1, c))) / Rad;
        }
    }
}
