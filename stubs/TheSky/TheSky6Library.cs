// Stand-in written for this project (not the planetarium makers' code) for the COM interop library of
// the planetarium program TheSky6 ("TheSky6Library"), with only the types and members that
// 003_ASCOMSolraVex/src/Telescope_TheSky6.vb and Telescope_TheSkyX.vb use. The program itself is
// simulated in memory (TheSkyStandIn.SimulatedPlanetarium.TheSky6), shared by all objects of a process.
using System;
using System.Globalization;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using TheSkyStandIn;

namespace TheSky6Library
{
    /// <summary>Star chart document properties (only the site ones the driver uses).</summary>
    public enum SkDocumentProperty
    {
        skDocProp_Latitude = 1,
        skDocProp_Longitude = 2,
        skDocProp_ElevationInMeters = 3,
    }

    /// <summary>Object information properties (only the one the driver uses).</summary>
    public enum SkObjectInformationProperty
    {
        skObjInfoProp_NAME1 = 0,
    }

    /// <summary>The telescope of TheSky6 (and the base of TheSkyX's). Integer flags follow COM: 0 false, nonzero true.</summary>
    public class TheSkyRASCOMTele
    {
        internal readonly SimulatedPlanetarium host;
        private double ra, dec, alt, az;

        public TheSkyRASCOMTele() : this(SimulatedPlanetarium.TheSky6) { }
        internal TheSkyRASCOMTele(SimulatedPlanetarium host) { this.host = host; }

        public void Connect() { host.Connect(); }
        public void Disconnect() { host.Disconnect(); }
        public int IsConnected { get { return host.IsConnected ? 1 : 0; } }

        /// <summary>Reads the position into <see cref="dRA"/> (hours) and <see cref="dDec"/> (degrees).</summary>
        public void GetRaDec() { host.GetRaDec(out ra, out dec); }
        /// <summary>Reads the position into <see cref="dAz"/> and <see cref="dAlt"/> (degrees).</summary>
        public void GetAzAlt() { host.GetAzAlt(out az, out alt); }
        public double dRA { get { return ra; } }
        public double dDec { get { return dec; } }
        public double dAz { get { return az; } }
        public double dAlt { get { return alt; } }

        /// <summary>Nonzero: slews return at once and <see cref="IsSlewComplete"/> reports 0 while one runs.</summary>
        public int Asynchronous { get { return host.Asynchronous; } set { host.Asynchronous = value; } }
        public int IsSlewComplete { get { return host.IsSlewComplete ? 1 : 0; } }
        public void SlewToRaDec(double dRa, double dDec, string strTargetName) { host.SlewToRaDec(dRa, dDec, strTargetName); }
        public void SlewToAzAlt(double dAz, double dAlt, string strTargetName) { host.SlewToAzAlt(dAz, dAlt, strTargetName); }
        public void Park() { host.Park(); }
        public void FindHome() { host.FindHome(); }

        public int IsTracking { get { return host.IsTracking ? 1 : 0; } }
        /// <summary>Turns tracking on (nonzero) or off (0). The rate arguments are accepted and not simulated.</summary>
        public void SetTracking(int lOn, int lIgnoreRates, double dRaRate, double dDecRate) { host.SetTracking(lOn != 0); }

        /// <summary>The telescope's UTC date and time; setting it offsets the simulated clock.</summary>
        public DateTime UTCDate { get { return host.UtcDate; } set { host.UtcDate = value; } }

        /// <summary>The real program shows its telescope setup window; the stand-in has none.</summary>
        public void SetupDialog() { }
    }

    /// <summary>TheSky6's star chart document: holds the observing site.</summary>
    [ComVisible(true), Guid("6C13E9AE-9ABA-4B84-ABC2-4F131274ADD7")]
    public class StarChart
    {
        private readonly SimulatedPlanetarium host;

        public StarChart() : this(SimulatedPlanetarium.TheSky6) { }
        internal StarChart(SimulatedPlanetarium host) { this.host = host; }

        /// <summary>Latitude (degrees, north positive), longitude (degrees, WEST positive), elevation (metres).</summary>
        [IndexerName("Item")]
        public object this[SkDocumentProperty property]
        {
            get { return SiteProperty.Get(host, property); }
            set { SiteProperty.Set(host, property, value); }
        }
    }

    /// <summary>TheSky6's information about the object at the telescope position.</summary>
    [ComVisible(true), Guid("F3D9856F-D15A-489F-A2A6-258D3EC41D10")]
    public class ObjectInformation
    {
        private readonly SimulatedPlanetarium host;

        public ObjectInformation() : this(SimulatedPlanetarium.TheSky6) { }
        internal ObjectInformation(SimulatedPlanetarium host) { this.host = host; }

        [IndexerName("Item")]
        public object this[SkObjectInformationProperty property]
        {
            get
            {
                if (property != SkObjectInformationProperty.skObjInfoProp_NAME1)
                    throw new ArgumentOutOfRangeException("property", property, "Not provided by the stand-in.");
                return host.ObjectName();
            }
        }
    }

    internal static class SiteProperty
    {
        internal static object Get(SimulatedPlanetarium host, SkDocumentProperty property)
        {
            switch (property)
            {
                case SkDocumentProperty.skDocProp_Latitude: return host.Latitude;
                case SkDocumentProperty.skDocProp_Longitude: return host.LongitudeWest;
                case SkDocumentProperty.skDocProp_ElevationInMeters: return host.Elevation;
                default: throw new ArgumentOutOfRangeException("property", property, "Not provided by the stand-in.");
            }
        }

        internal static void Set(SimulatedPlanetarium host, SkDocumentProperty property, object value)
        {
            double v = Convert.ToDouble(value, CultureInfo.CurrentCulture);
            switch (property)
            {
                case SkDocumentProperty.skDocProp_Latitude:
                    if (v < -90 || v > 90) throw new ArgumentOutOfRangeException("value", v, "Latitude must be -90..+90");
                    host.Latitude = v; break;
                case SkDocumentProperty.skDocProp_Longitude:
                    if (v < -360 || v > 360) throw new ArgumentOutOfRangeException("value", v, "Longitude must be -360..+360");
                    host.LongitudeWest = v; break;
                case SkDocumentProperty.skDocProp_ElevationInMeters: host.Elevation = v; break;
                default: throw new ArgumentOutOfRangeException("property", property, "Not provided by the stand-in.");
            }
        }
    }
}
