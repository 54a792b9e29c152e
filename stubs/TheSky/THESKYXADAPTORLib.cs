// Stand-in written for this project (not the planetarium makers' code) for the COM interop library of
// TheSkyX's TheSky6-compatible adaptor ("THESKYXADAPTORLib"), with only the types and members that
// 003_ASCOMSolraVex/src/Telescope_TheSkyX.vb uses (it takes the enums from TheSky6Library). The program
// itself is simulated in memory (TheSkyStandIn.SimulatedPlanetarium.TheSkyX), shared per process.
using System;
using System.Runtime.CompilerServices;
using TheSky6Library;
using TheSkyStandIn;

namespace THESKYXADAPTORLib
{
    /// <summary>TheSkyX's telescope, same members as TheSky6's plus a default indexer.</summary>
    public class RASCOMTele : TheSkyRASCOMTele
    {
        public RASCOMTele() : base(SimulatedPlanetarium.TheSkyX) { }

        /// <summary>
        /// Telescope query by number, as the driver reads it: <c>m_Telescope(11, "")</c> is the side of pier
        /// (0 = east, 1 = west, ASCOM PierSide values). Other numbers are not provided.
        /// </summary>
        [IndexerName("Item")]
        public object this[int query, string argument]
        {
            get
            {
                if (query == 11) return host.PierSide;
                throw new ArgumentOutOfRangeException("query", query, "Not provided by the stand-in.");
            }
        }
    }

    /// <summary>TheSkyX's TheSky6-style star chart: holds the observing site (default indexer).</summary>
    public class StarChart6
    {
        private readonly SimulatedPlanetarium host = SimulatedPlanetarium.TheSkyX;

        /// <summary>Latitude (degrees, north positive), longitude (degrees, WEST positive), elevation (metres).</summary>
        [IndexerName("Item")]
        public object this[SkDocumentProperty property]
        {
            get { return SiteProperty.Get(host, property); }
            set { SiteProperty.Set(host, property, value); }
        }
    }

    /// <summary>TheSkyX's TheSky6-style information about the object at the telescope position.</summary>
    public class ObjectInformation6
    {
        private readonly SimulatedPlanetarium host = SimulatedPlanetarium.TheSkyX;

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
}
