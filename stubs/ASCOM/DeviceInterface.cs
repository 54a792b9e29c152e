// Stand-in for the ASCOM platform's device interfaces (namespace ASCOM.DeviceInterface), written for this
// project: the dome and switch interfaces exactly as the driver's Dome and Switch classes implement them,
// and the two enums the driver uses.
using System.Collections;

namespace ASCOM.DeviceInterface
{
    /// <summary>State of a dome shutter.</summary>
    public enum ShutterState
    {
        shutterOpen = 0,
        shutterClosed = 1,
        shutterOpening = 2,
        shutterClosing = 3,
        shutterError = 4
    }

    /// <summary>Pointing state of a German equatorial mount.</summary>
    public enum PierSide
    {
        pierUnknown = -1,
        pierEast = 0,
        pierWest = 1
    }

    /// <summary>Dome driver interface, version 2.</summary>
    public interface IDomeV2
    {
        /// <summary>
        /// The platform's IDomeV2 is a COM-visible interface with a fixed Guid; this declaration
        /// carries no COM attributes.
        /// </summary>
        void AbortSlew();
        double Altitude { get; }
        bool AtHome { get; }
        bool AtPark { get; }
        double Azimuth { get; }
        bool CanFindHome { get; }
        bool CanPark { get; }
        bool CanSetAltitude { get; }
        bool CanSetAzimuth { get; }
        bool CanSetPark { get; }
        bool CanSetShutter { get; }
        bool CanSlave { get; }
        bool CanSyncAzimuth { get; }
        void CommandBlind(string Command, bool Raw = false);
        bool CommandBool(string Command, bool Raw = false);
        string CommandString(string Command, bool Raw = false);
        bool Connected { get; set; }
        string Description { get; }
        string DriverInfo { get; }
        string DriverVersion { get; }
        short InterfaceVersion { get; }
        string Name { get; }
        void CloseShutter();
        void OpenShutter();
        void Park();
        void FindHome();
        void SetPark();
        void SetupDialog();
        ShutterState ShutterStatus { get; }
        bool Slaved { get; set; }
        bool Slewing { get; }
        void SlewToAltitude(double Altitude);
        void SlewToAzimuth(double Azimuth);
        void SyncToAzimuth(double Azimuth);
        ArrayList SupportedActions { get; }
        string Action(string ActionName, string ActionParameters);
        void Dispose();
    }

    /// <summary>Switch driver interface, version 2.</summary>
    public interface ISwitchV2
    {
        void Dispose();
        void SetupDialog();
        string Action(string ActionName, string ActionParameters);
        bool CanWrite(short id);
        void CommandBlind(string Command, bool Raw = false);
        bool CommandBool(string Command, bool Raw = false);
        string CommandString(string Command, bool Raw = false);
        bool Connected { get; set; }
        string Description { get; }
        string DriverInfo { get; }
        string DriverVersion { get; }
        short InterfaceVersion { get; }
        string Name { get; }
        ArrayList SupportedActions { get; }
        short MaxSwitch { get; }
        string GetSwitchName(short id);
        string GetSwitchDescription(short id);
        bool GetSwitch(short id);
        double GetSwitchValue(short id);
        double MaxSwitchValue(short id);
        double MinSwitchValue(short id);
        double SwitchStep(short id);
        void SetSwitch(short id, bool state);
        void SetSwitchValue(short id, double value);
        void SetSwitchName(short id, string name);
    }
}
