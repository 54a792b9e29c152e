// Stand-in for the ASCOM platform's exception classes (namespace ASCOM), written for this project.
// Only the exceptions the suite throws or needs; each carries the ASCOM error number as its HResult.
using System;

namespace ASCOM
{
    /// <summary>Base of the ASCOM driver exceptions.</summary>
    public class DriverException : Exception
    {
        public DriverException() : base("Driver error") { HResult = unchecked((int)0x80040500); }
        public DriverException(string message) : base(message) { HResult = unchecked((int)0x80040500); }
        public DriverException(string message, Exception inner) : base(message, inner) { HResult = unchecked((int)0x80040500); }
    }

    /// <summary>A property is not implemented by the driver (or disabled).</summary>
    public class PropertyNotImplementedException : DriverException
    {
        public PropertyNotImplementedException() : this("Property not implemented") { }
        public PropertyNotImplementedException(string message) : base(message) { HResult = unchecked((int)0x80040400); }
    }

    /// <summary>A method is not implemented by the driver (or disabled).</summary>
    public class MethodNotImplementedException : DriverException
    {
        public MethodNotImplementedException() : this("Method not implemented") { }
        public MethodNotImplementedException(string message) : base(message) { HResult = unchecked((int)0x80040400); }
    }

    /// <summary>A value given to a property or method is out of range or invalid.</summary>
    public class InvalidValueException : DriverException
    {
        public InvalidValueException() : this("Invalid value") { }
        public InvalidValueException(string message) : base(message) { HResult = unchecked((int)0x80040401); }
    }

    /// <summary>The device is not connected.</summary>
    public class NotConnectedException : DriverException
    {
        public NotConnectedException(string message) : base(message) { HResult = unchecked((int)0x80040407); }
    }

    /// <summary>The operation is not allowed while the mount is parked.</summary>
    public class ParkedException : DriverException
    {
        public ParkedException(string message) : base(message) { HResult = unchecked((int)0x80040408); }
    }

    /// <summary>A profile value was written for a driver that is not registered.</summary>
    public class DriverNotRegisteredException : DriverException
    {
        public DriverNotRegisteredException(string message) : base(message) { }
    }
}
