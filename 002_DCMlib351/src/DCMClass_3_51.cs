/*
 * Drives a USB card through the FTDI D2XX driver (ftd2xx.dll) using a small framed request and
 * reply protocol. Each public method turns its arguments into a short byte payload and calls
 * WriteCommand when it only needs the card's echoed acknowledgement, or ReadCommand when it
 * expects data back. Both retry under lock(this), and on driver I/O or handle errors they close
 * and reopen the card through ReOpenDevice, which applies ConnectionSettings again. Write frames
 * each packet as header, length, command, an 8-bit CRC and payload, and Read checks the reply's
 * byte count, CRC and command echo. OpenDevice sets the static handle CurFTHandle that every later
 * call uses. Getters keep their last good value in fields and return it when a read fails, and
 * failures are counted and can be appended to a log file.
 */
using System;
using System.Runtime.InteropServices;
using System.IO;
using System.Text;

namespace DCMlib_3_51
{
    //Class for work with low level commands
    public class DCMClass_3_51
    {
        /// <summary>
        /// Function error codes:
        /// </summary>
        public enum e
        {
            /// <summary>
            /// Values 0x00 to 0x12 are compared directly against the status numbers returned by the
            /// ftd2xx calls, so they must keep their numeric values. WriteToLog and
            /// WriteToLogWarning cast any uint code to this enum to print its name, and a code with
            /// no member prints as a plain number.
            /// </summary>
            NO_ERROR = 0x00,                            /// <summary>Function return.</summary>
            FT_INVALID_HANDLE = 0x01,                         /// <summary>Function return.</summary>
            FT_DEVICE_NOT_FOUND = 0x02,                       /// <summary>Function return.</summary>
            FT_DEVICE_NOT_OPENED = 0x03,                      /// <summary>Function return.</summary>
            FT_IO_ERROR = 0x04,                               /// <summary>Function return.</summary>
            FT_INSUFFICIENT_RESOURCES = 0x05,                 /// <summary>Function return.</summary>
            FT_INVALID_PARAMETER = 0x06,                      /// <summary>Function return.</summary>
            FT_INVALID_BAUD_RATE = 0x07,                      /// <summary>Function return.</summary>
            FT_DEVICE_NOT_OPENED_FOR_ERASE = 0x08,            /// <summary>Function return.</summary>
            FT_DEVICE_NOT_OPENED_FOR_WRITE = 0x09,            /// <summary>Function return.</summary>
            FT_FAILED_TO_WRITE_DEVICE = 0x0A,                 /// <summary>Function return.</summary>
            FT_EEPROM_READ_FAILED = 0x0B,                     /// <summary>Function return.</summary>
            FT_EEPROM_WRITE_FAILED = 0x0C,                    /// <summary>Function return.</summary>
            FT_EEPROM_ERASE_FAILED = 0x0D,                    /// <summary>Function return.</summary>
            FT_EEPROM_NOT_PRESENT = 0x0E,                     /// <summary>Function return.</summary>
            FT_EEPROM_NOT_PROGRAMMED = 0x0F,                  /// <summary>Function return.</summary>
            FT_INVALID_ARGS = 0x10,                           /// <summary>Function return.</summary>
            FT_NOT_SUPPORTED = 0x11,                          /// <summary>Function return.</summary>
            FT_OTHER_ERROR = 0x12,                            /// <summary>Function return.</summary>
            /// <summary>
            /// This class assigns codes from this range itself, in Read, Write and the command
            /// retry loops, for failures that are found in the protocol rather than reported by the
            /// driver.
            /// </summary>
            NO_CONNECTION = 0x64,                             /// <summary>Function return.</summary>
            READ_TIMEOUT_ERROR = 0x65,                        /// <summary>Function return.</summary>
            WRITE_TIMEOUT_ERROR = 0x66,                       /// <summary>Function return.</summary>
            CHECKSUM_ERROR = 0x67,                            /// <summary>Function return.</summary>
            PACKET_LENGTH_ERROR = 0x68,                       /// <summary>Function return.</summary>
            FUNCTION_NOT_SUPPORTED_BY_FIRMWARE = 0x69,        /// <summary>Function return.</summary>
            PARAM_ERROR = 0x6A,                               /// <summary>Function return.</summary>
            BUSY_ERROR = 0x6B,                                /// <summary>Function return.</summary>
            AUTHORISATION_ERROR = 0x6C,                       /// <summary>Function return.</summary>
            MONTION_CONFLICT = 0x6D,                          /// <summary>Function return.</summary>
            FUNCTION_NOT_SUPPORTED = 0x6E,                    /// <summary>Function return.</summary>
            COMMAND_SYNC_ERROR = 0x6F,                        /// <summary>Function return.</summary>
            /// <summary>
            /// Only ever passed to WriteToLogWarning, when a command loop has reopened the card. No
            /// method in the class returns it as an error.
            /// </summary>
            CARD_REOPEN = 0x70,                               /// <summary>Used internally.</summary>
        }
        /// <summary>
        /// Command codes:
        /// </summary>
        public enum c
        {
            /// <summary>
            /// Each value is the command byte placed at offset 2 of a request packet. The card is
            /// expected to echo the same byte in its reply, and WriteCommand and ReadCommand treat
            /// any other echoed byte as COMMAND_SYNC_ERROR.
            /// </summary>
            ACK_c = 0x01,
            /// <summary>
            /// FunctionNotSupported, MontionConflict and ParamError arrive in the command byte of a
            /// reply in place of the echo. The bare-reply Read maps all three to error codes, while
            /// the data-reply Read maps only FunctionNotSupported.
            /// </summary>
            FunctionNotSupported = 0x02,
            MontionConflict = 0x03,
            ParamError = 0x04,
            FuncBufferError = 0x05,
            ConnectionTest = 0x0F,
            SetAllDigital = 0x10,
            ClearDigitalChannel = 0x11,
            ClearAllDigital = 0x12,
            SetDigitalChannel = 0x13,
            GetDigitalChannel = 0x14,
            GetAllDigital = 0x15,
            GetCounter = 0x16,
            ResetCounter = 0x17,
            SetCounterDebounceTime = 0x18,
            SetCounterMax = 0x19,
            GetCounterMax = 0x1A,
            SetCounterMin = 0x1B,
            GetCounterMin = 0x1C,
            CCWRotation = 0x1D,
            CWRotation = 0x1E,
            GetAnalogChannel = 0x1F,
            OutputAnalogChannel1 = 0x20,
            OutputAnalogChannel2 = 0x21,
            OutputAllAnalog = 0x22,
            ClearAnalogChannel = 0x23,
            SetAllAnalog = 0x24,
            ClearAllAnalog = 0x25,
            SetAnalogChannel = 0x26,
            GetVersionFirmware = 0x27,
            SetAllRelays = 0x28,
            ClearRelay = 0x29,
            SetRelay = 0x2A,
            GetStatus = 0x2B,
            GetTemp1 = 0x2C,
            GetTemp2 = 0x2D,
            GetTemp3 = 0x2E,
            GetTemp4 = 0x2F,
            GetTemp5 = 0x30,
            GetDscnt = 0x31,
            GetHum = 0x32,
            GetTempHum = 0x33,
            GetAnalog1 = 0x34,
            GetAnalog2 = 0x35,
            Get230 = 0x36,
            EnableAutoClose = 0x37,
            DisableAutoClose = 0x38,
            GetAutoClose = 0x39,
            EnablePosSave = 0x3A,
            DisablePosSave = 0x3B,
            GetPosSave = 0x3C,
            GetCounterExt = 0x3D,
            ResetCounterExt = 0x3E,
            SetCounterDebounceTimeExt = 0x3F,
            SetCounterMaxExt = 0x40,
            GetCounterMaxExt = 0x41,
            SetCounterMinExt = 0x42,
            GetCounterMinExt = 0x43,
            GetAllDigitalExt = 0x44,
            StandbyOff = 0x45,
            StandbyOn = 0x46,
            GetPowerState = 0x47,
            SetImpPerTurn = 0x48,
            UpdateFirmware = 0x49,
            UpdateRotaryFirmwareSerial = 0x4A,
            UpdateRotaryFirmwareRf = 0x4B,
            GoHome = 0x4C,
            GetMainAnalog1 = 0x4D,
            GetMainAnalog2 = 0x4E,
            GetPressure = 0x4F,
            GetTempIn = 0x50,
            GetTempOut = 0x51,
            GetRotaryCounter1 = 0x52,
            GetRotaryCounter2 = 0x53,
            ResetRotaryCounter1 = 0x54,
            ResetRotaryCounter2 = 0x55,
            RotaryAutoOpen1 = 0x56,
            RotaryAutoOpen2 = 0x57,
            RotaryAutoClose1 = 0x58,
            RotaryAutoClose2 = 0x59,
            GetLinkStrength = 0x5A,
            GetLowVoltageMain = 0x5B,
            SetLowVoltageMain = 0x5C,
            GetLowVoltageRotary = 0x5D,
            SetLowVoltageRotary = 0x5E,
            GetHomeSensorPosition = 0x5F,
            SetHomeSensorPosition = 0x60,
            GetImpPerTurn = 0x61,
            Stop = 0x62,
            GetStartCnt = 0x63,
            Ready = 0x64,
            SetStopTime = 0x65,
            GetStopTime = 0x66,
            GetCounterDebounceTimeExt = 0x67,
            SetDebounceTimeInputs = 0x68,
            GetDebounceTimeInputs = 0x69,
            FindHome = 0x6A,
            NegHomeSensorActiveState = 0x6B,
            SetAutoCloseEvents = 0x6C,
            GetAutoCloseEvents = 0x6D,
            SetAutoCloseTime = 0x6E,
            GetAutoCloseTime = 0x6F,
            SetShutterConfig = 0x70,
            GetShutterConfig = 0x71,
            GetVersionFirmwareRotary = 0x72,
            GetCommunicationMode = 0x73,
            SetCommunicationMode = 0x74,
            SetTherm1Mode = 0x75,
            SetTherm1Out1 = 0x76,
            SetTherm1Out2 = 0x77,
            SetTherm1Hist = 0x78,
            SetTherm1VAL = 0x79,
            GetTherm1Mode = 0x7A,
            GetTherm1Out1 = 0x7B,
            GetTherm1Out2 = 0x7C,
            GetTherm1Hist = 0x7D,
            GetTherm1VAL = 0x7E,
            SetTherm2Mode = 0x7F,
            SetTherm2Out1 = 0x80,
            SetTherm2Out2 = 0x81,
            SetTherm2Hist = 0x82,
            SetTherm2VAL = 0x83,
            GetTherm2Mode = 0x84,
            GetTherm2Out1 = 0x85,
            GetTherm2Out2 = 0x86,
            GetTherm2Hist = 0x87,
            GetTherm2VAL = 0x88,
            SetTherm3Mode = 0x89,
            SetTherm3Out1 = 0x8A,
            SetTherm3Out2 = 0x8B,
            SetTherm3Hist = 0x8C,
            SetTherm3VAL = 0x8D,
            GetTherm3Mode = 0x8E,
            GetTherm3Out1 = 0x8F,
            GetTherm3Out2 = 0x90,
            GetTherm3Hist = 0x91,
            GetTherm3VAL = 0x92,
            StartSafeCommunication = 0x93,
            StopSafeCommunication = 0x94,
            SetAutoCloseOrder = 0x95,
            GetAutoCloseOrder = 0x96,
            FullSystemCal = 0x97,
            IsFullSystemCalReq = 0x98,
        }

        ///////////////////////
        //From ftd2xx.h begin//

        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_OpenEx(void* pSerialNumber, uint Flags, ref uint FTHandle);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_Close(uint FTHandle);

        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_ListDevices(void* pNumDevices, void* Arg, uint Flags);

        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_ListDevices(uint IndexDevice, void* pSerialNumber, uint Flags);

        /// <summary>
        /// FT_Write and FT_Read take raw pointers. Callers pin their managed arrays with fixed for
        /// the length of each call so the driver reads from or writes to a stable address.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_Write(uint FTHandle, void* Buffer, uint BytesToWrite, ref uint BytesWritten);

        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_Read(uint FTHandle, void* Buffer, uint BytesToRead, ref uint BytesReturned);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetTimeouts(uint FTHandle, uint ReadTimeout, uint WriteTimeout);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetDivisor(uint FTHandle, ushort Divisor);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetBaudRate(uint FTHandle, uint dwBaudRate);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetDataCharacteristics(uint FTHandle, byte WordLength, byte StopBits, byte Parity);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetFlowControl(uint FTHandle, ushort FlowControl, byte Xon, byte Xoff);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_Purge(uint FTHandle, uint Mask);

        /// <summary>
        /// Reports how many bytes wait in the receive and transmit queues. ClearQueue uses those
        /// two counts to decide which queue to purge.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_GetStatus(uint FTHandle, ref uint AmountInRxQueue, ref uint AmountInTxQueue, ref uint EventStatus);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetUSBParameters(uint FTHandle, uint InTransferSize, uint OutTransferSize);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_ResetDevice(uint FTHandle);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetChars(uint ftHandle, byte uEventCh, byte uEventChEn, byte uErrorCh, byte uErrorChEn);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetLatencyTimer(uint ftHandle, byte Timer);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_CyclePort(uint ftHandle);

        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_GetDeviceInfo(uint FTHandle, ref uint FT_DEVICE, ref uint FT_ID, void* pSerialNumber, void* pDescription, void* nic);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_GetComPortNumber(uint FTHandle, ref short ComPortNumber);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetResetPipeRetryCount(uint FTHandle, uint dwRetryCount);

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_GetLibraryVersion(ref uint lpdwDLLVersion);

        //From ftd2xx.h end//
        /////////////////////

        [DllImport("ftd2xx.dll")]
        private static extern uint FT_Reload(UInt16 wVID, UInt16 wPID);

        /// <summary>
        /// Returned by DllVersion. It is a fixed constant and is not read from the assembly.
        /// </summary>
        private const double _CVersion = 3.51;                  //Version dll
        /// <summary>
        /// Description string given to FT_OpenEx with FT_OPEN_BY_DESCRIPTION in ReOpenDevice. The
        /// card is found by matching its description against this text.
        /// </summary>
        private const string FTdesc = "MiveViaUSB Card v2";

        private const uint FT_LIST_NUMBER_ONLY = 0x80000000;    //From ftd2xx.h
        private const uint FT_OPEN_BY_DESCRIPTION = 0x00000002; //From ftd2xx.h
        private const uint FT_LIST_BY_INDEX = 0x40000000;       //From ftd2xx.h
        private const uint FT_LIST_ALL = 0x20000000;            //From ftd2xx.h
        private const ushort FT_FLOW_NONE = 0x0000;             //From ftd2xx.h
        private const ushort FT_FLOW_RTS_CTS = 0x0100;          //From ftd2xx.h
        /// <summary>
        /// Purge masks for FT_Purge. Write and ClearQueue purge one queue per call.
        /// </summary>
        private const uint FT_PURGE_TX = 0x00000002;            //From ftd2xx.h
        private const uint FT_PURGE_RX = 0x00000001;            //From ftd2xx.h

        /// <summary>
        /// With this timeout, FT_Read returns after 100 ms even if the reply has not fully arrived.
        /// Read then sees a short byte count and reports READ_TIMEOUT_ERROR.
        /// </summary>
        private const uint CReadTimeout = 100;                  //Read timeout, ms
        /// <summary>
        /// A 1 ms write timeout lets FT_Write return with part of the packet unwritten. Write
        /// resends the packet up to Ft_rep times before reporting WRITE_TIMEOUT_ERROR.
        /// </summary>
        private const uint CWriteTimeout = 1;                   //Write timeout, ms
        private const uint CBaudRate = 115200;                  //Baudrate, BPS
        private const byte CWordLength = 8;                     //Word length (bits)
        /// <summary>
        /// In ftd2xx.h, StopBits 0 and Parity 0 mean one stop bit and no parity. Together with
        /// CWordLength, the line therefore runs as 8N1 at CBaudRate.
        /// </summary>
        private const byte CStopBits = 0;                       //Stop bits
        private const byte CParity = 0;                         //Parity type
        private const uint CDeadmanTimeout = 5000;              //Time for dome connection loss detection, ms
        /// <summary>
        /// Latency timer in milliseconds, given to FT_SetLatencyTimer. The chip holds a partial
        /// receive buffer up to this long before passing it to the host, which adds to the time
        /// each short reply takes.
        /// </summary>
        private const byte CLatencyTimer = 16;                  //Ft232R latency
        /// <summary>
        /// Given to FT_SetResetPipeRetryCount in ConnectionSettings.
        /// </summary>
        private const uint CPipeRetryCount = 50;                //USB failure recoveri attempt limit. 0 = disabled

        /// <summary>
        /// Pass limit for the command loops. WriteCommand makes at most 5 passes (attempt &lt;
        /// pt_rep) and ReadCommand at most 6 (attempt &lt;= pt_rep).
        /// </summary>
        private const byte pt_rep = 5;                          //Attempt count to dome
        /// <summary>
        /// How many FT_Write calls Write makes for one packet before treating a short write as a
        /// failure.
        /// </summary>
        private const byte Ft_rep = 2;                          //Attempt count to Ft232
        private const long busy_time = 550;                     //Time in hunded nanoseconds

        /// <summary>
        /// Static, so every instance of the class talks over the same handle, while lock(this) only
        /// orders calls made through one instance. CloseDevice sets it back to 0, and IsDeviceOpen
        /// reads 0 as closed without contacting the card.
        /// </summary>
        private static uint CurFTHandle = 0;                    //FT handle

        ///////////////////////////////////////////////////////////////////////////
        //Supplement to the protocol                                             //
        private const byte header = 0xaa;                       //Packet header
        /////////////////////////////////////////////////////////////////////////

        System.Text.ASCIIEncoding enc = new System.Text.ASCIIEncoding();       //Used for convert functions

        public double DllVersion                                                //Version dll
        {
            get { return _CVersion; }
        }

        /// <summary>
        /// Counts calls into the command loops, once per call however many passes it takes. The
        /// setter lets a caller reset the count.
        /// </summary>
        ulong _Commands_sent;
        public ulong Commands_sent
        {
            get { return _Commands_sent; }
            set { _Commands_sent = value; }
        }

        /// <summary>
        /// Counts calls that still failed after every pass, plus failed FtReload calls. Comparing
        /// it with Commands_sent gives a failure rate.
        /// </summary>
        ulong _Commands_error;
        public ulong Commands_error
        {
            get { return _Commands_error; }
            set { _Commands_error = value; }
        }
       
        /*Protected functions start*/
        //Main connection with dome
        private uint ConnectionSettings()
        {
            // Applies the serial setup to CurFTHandle as a chain in which each step runs only if
            // the one before succeeded. The returned value is therefore the status of the first
            // failing step, or NO_ERROR when every step passed. ReOpenDevice calls this right
            // after FT_OpenEx, and a failure here makes that open attempt count as failed.
            uint error;

            error = FT_ResetDevice(CurFTHandle);                //Reset device

            if (error == (uint)e.NO_ERROR)
            {
                // Sets the USB in transfer size to 0x40 (64) bytes; 0 is given for the out size.
                error = FT_SetUSBParameters(CurFTHandle, 0x00000040, 0x00000000);       //Transfer size

                if (error == (uint)e.NO_ERROR)
                {
                    error = FT_SetLatencyTimer(CurFTHandle, CLatencyTimer);             //Set timer

                    if (error == (uint)e.NO_ERROR)
                    {
                        error = FT_SetBaudRate(CurFTHandle, CBaudRate);                 //Baudrade setup

                        if (error == (uint)e.NO_ERROR)
                        {
                            error = FT_SetDataCharacteristics(CurFTHandle, CWordLength, CStopBits, CParity);    //Packet setup

                            if (error == (uint)e.NO_ERROR)
                            {
                                // These are the read and write timeouts that Read and Write depend
                                // on: 100 ms and 1 ms.
                                error = FT_SetTimeouts(CurFTHandle, CReadTimeout, CWriteTimeout);               //Timeouts setup

                                if (error == (uint)e.NO_ERROR)
                                {
                                    // With FT_FLOW_NONE, the Xon and Xoff characters 0x01 and 0x02
                                    // play no part in the transfer.
                                    error = FT_SetFlowControl(CurFTHandle, FT_FLOW_NONE, 0x01, 0x02);                 //Flow control

                                    if (error == (uint)e.NO_ERROR)
                                    {
                                        // All zeros switch off the event and error characters, so
                                        // no received byte value gets special treatment.
                                        error = FT_SetChars(CurFTHandle, 0, 0, 0, 0);           //Events and errors setup

                                        if (error == (uint)e.NO_ERROR)
                                        {
                                            error = FT_SetResetPipeRetryCount(CurFTHandle, CPipeRetryCount);    //Recovery attempts
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
            return error;
        }

        //Clear incoming and output queue
        private uint ClearQueue(uint FTHandle)
        {
            // Asks the driver how many bytes wait in each direction and purges only the queues
            // that are not empty. If the status query fails, both counts stay 0, nothing is
            // purged, and the query's error is returned.
            uint bytesin = 0;
            uint bytesout = 0;
            uint ev = 0;        //event
            uint error = 0;

            error = FT_GetStatus(FTHandle, ref bytesin, ref bytesout, ref ev);

            if ((bytesout != 0) && (error == (uint)e.NO_ERROR))
            {
                error = FT_Purge(FTHandle, FT_PURGE_TX);
            }
            // This is skipped when the TX purge failed, so the returned value is the first
            // failure.
            if ((bytesin != 0) && (error == (uint)e.NO_ERROR))
            {
                error = FT_Purge(FTHandle, FT_PURGE_RX);
            }
            return error;
        }

        //Writing a command with data to output buffer
        unsafe private uint Write(byte Command, byte[] Buff)
        {
            // Builds the request packet. Byte 0 is the header 0xAA, byte 1 the payload length,
            // byte 2 the command, byte 3 the CRC, and the payload starts at byte 4. The CRC covers
            // header, length, command and payload in that order and skips its own slot. For
            // example, SetDigitalChannel with channel 1 sends AA 02 13 crc 00 00.
            uint error = 0;
            // Four framing bytes plus the payload. The length byte written below keeps only the
            // low 8 bits of Buff.Length, and the payloads built in this class are at most 4 bytes.
            uint size = (uint)(Buff.Length + 4);
            uint recvat = 0;

            // Drops stale bytes in both directions before the new request, so an earlier reply
            // still in the queue is not read as the answer to this one.
            ClearQueue(CurFTHandle);

            byte[] buf = new byte[size];          //Array for whole packet

            buf[0] = header;                        //Packet header
            // The CRC is built up in byte 3, starting from 0, as each field is placed. Changing
            // the order in which fields are hashed would change the checksum the card computes
            // against.
            buf[3] = CRC(0, header);                //CRC calc

            buf[1] = (byte)Buff.Length;             //Data length
            buf[3] = CRC(buf[3], buf[1]);           //Calc CRC

            buf[2] = Command;                       //Packet commans
            buf[3] = CRC(buf[3], buf[2]);           //Calc CRC

            for (uint x = 0; x < Buff.Length; x++)  //Calc CRC
            {
                buf[x + 4] = Buff[x];               //Data to packet
                buf[3] = CRC(buf[3], Buff[x]);      //Calc CRC
            }

            // RX is purged again just before sending, whatever ClearQueue found, so only bytes
            // that arrive after this point can be taken as the reply.
            FT_Purge(CurFTHandle, FT_PURGE_RX);

            // fixed pins buf, so the garbage collector cannot move it while the driver reads
            // through the pointer.
            fixed (byte* pos = buf)
            {
                // Each retry resends the whole packet from offset 0, not only the unwritten rest.
                // The loop stops on any driver error, on a complete write, or after Ft_rep tries.
                int attempt = Ft_rep;                                   //Attempt write count

                do
                {
                    error = FT_Write(CurFTHandle, pos, size, ref recvat);   //Write to uart
                    attempt--;
                }
                while ((error == (uint)e.NO_ERROR) && (size != recvat) && attempt > 0);
                    
                // A driver error is returned as it is. Only a short write with no driver error
                // becomes WRITE_TIMEOUT_ERROR.
                if ((error == (uint)e.NO_ERROR) && (size != recvat))
                {
                    error = (uint)e.WRITE_TIMEOUT_ERROR;                //Wrote less than needed
                }                    
            }
            return error;
        }

        //Writing a command to output buffer
        unsafe private  uint Write(byte Command)
        {
            // Same framing as the payload form, but with length 0, so the packet is always 4
            // bytes: AA 00, the command, then the CRC. ConnectionTest, for example, sends AA 00 0F
            // followed by the CRC of those three bytes.
            uint error = 0;
            uint size = (uint)(4);
            uint recvat = 0;


            ClearQueue(CurFTHandle);
            
            byte[] buf = new byte[size];            //Array for whole packet

            buf[0] = header;                        //Packet header
            buf[3] = CRC(0, header);                //CRC calc

            buf[1] = (byte)(0x00);                  //Data length
            buf[3] = CRC(buf[3], buf[1]);           //Calc CRC

            buf[2] = Command;                       //Packet commans
            buf[3] = CRC(buf[3], buf[2]);           //Calc CRC

            FT_Purge(CurFTHandle, FT_PURGE_RX);

            fixed (byte* pos = buf)
            {
                int attempt = Ft_rep;                                   //Attempt write count
                do
                {
                    error = FT_Write(CurFTHandle, pos, size, ref recvat);   //Write to uart
                    attempt--;
                }
                while ((error == (uint)e.NO_ERROR) && (size != recvat) && attempt > 0);
                
                if ((error == (uint)e.NO_ERROR) && (size != recvat))
                {
                    error = (uint)e.WRITE_TIMEOUT_ERROR;                //Wrote less than needed
                }
            }
            return error;
        }

        //Read data from input buffer
        unsafe private uint Read(ref byte Command, ref byte[] Buff)
        {
            // Reads exactly Buff.Length + 4 bytes in one FT_Read call, so the size of the caller's
            // buffer decides how long a reply is expected to be. The checks run in this order:
            // byte count, CRC, a FunctionNotSupported reply, then a declared length larger than
            // Buff. A declared length smaller than Buff passes.
            uint error = 0;
            uint size = (uint)(Buff.Length + 4);
            byte[] buf = new byte[size];
            uint recvat = 0;

            fixed (byte* pos = buf)
            {
                error = FT_Read(CurFTHandle, pos, size, ref recvat);        //Read from inbut
            }
            
            // When the 100 ms read timeout ends first, FT_Read returns with fewer bytes and no
            // driver error, and that short count becomes READ_TIMEOUT_ERROR. A bare 4-byte reply
            // to a request that expects data ends the same way.
            if ((error == (uint)e.NO_ERROR) && (size > recvat))
            {
                error = (uint)e.READ_TIMEOUT_ERROR;                         //Reading timeout
            }
            else
            {
                if (error == (uint)e.NO_ERROR )
                {
                    // Byte 0 goes into the CRC like any other byte and is not compared with the
                    // header constant on its own.
                    byte CRC_local = CRC(0, buf[0]);                        //First byte must be packet header

                    CRC_local = CRC(CRC_local, buf[1]);                     //Second byte must be packet data length

                    Command = buf[2];                                       //Save packet command
                    CRC_local = CRC(CRC_local, buf[2]);

                    // Payload bytes are copied into the caller's Buff before the CRC is compared.
                    // On CHECKSUM_ERROR or PACKET_LENGTH_ERROR, Buff already holds the rejected
                    // reply's bytes.
                    for (int i = 0; i < Buff.Length; i++)
                    {
                        Buff[i] = buf[i + 4];                               //Save packet data
                        CRC_local = CRC(CRC_local, buf[i + 4]);
                    }

                    // The CRC is checked before the command byte, so a corrupted
                    // FunctionNotSupported reply is reported as CHECKSUM_ERROR.
                    if (buf[3] != CRC_local)                                //Check packet checksum
                    {
                        error = (uint)e.CHECKSUM_ERROR;                     //Wrong checksum
                        return error;
                    }
                    // Here this reply becomes FUNCTION_NOT_SUPPORTED_BY_FIRMWARE, while the
                    // bare-reply Read maps the same command byte to FUNCTION_NOT_SUPPORTED.
                    if (Command == (uint)c.FunctionNotSupported)
                    {
                        error = (uint)e.FUNCTION_NOT_SUPPORTED_BY_FIRMWARE; //Respond to dome "function not supported"
                        return error;
                    }

                    // For example, a 2-byte Buff accepts a declared length of 0, 1 or 2 and
                    // rejects 3 or more with PACKET_LENGTH_ERROR.
                    if (buf[1] > Buff.Length)
                    {
                        error = (uint)e.PACKET_LENGTH_ERROR;                //Wrong packet length
                        return error;                        
                    }
                    
                }
            }
            return error;
        }

        //Read data from input buffer, data lenght == 0
        unsafe private uint Read(ref byte Command)
        {
            // Reads the fixed 4-byte acknowledgement that WriteCommand expects after every
            // request. Nothing is copied out except the command byte.
            uint error = 0;
            uint size = (uint)(4);
            byte[] buf = new byte[4];
            uint recvat = 0;

            fixed (byte* pos = buf)
            {
                error = FT_Read(CurFTHandle, pos, size, ref recvat);        //Read from inbut
            }

            if ((error == (uint)e.NO_ERROR) && (size > recvat))
            {
                error = (uint)e.READ_TIMEOUT_ERROR;                         //Reading timeout
            }
            else
            {
                if (error == (uint)e.NO_ERROR)
                {
                    byte CRC_local = CRC(0, buf[0]);                        //First byte must be packet header

                    CRC_local = CRC(CRC_local, buf[1]);                     //Second byte must be packet data length

                    Command = buf[2];                                       //Save packet command
                    CRC_local = CRC(CRC_local, buf[2]);

                    // A CRC mismatch and a non-zero length byte both give CHECKSUM_ERROR, so a
                    // reply that announces payload data is not accepted as an acknowledgement.
                    if ((buf[3] != CRC_local) || (buf[1] != 0))             //Check packet checksum
                    {
                        error = (uint)e.CHECKSUM_ERROR;                     //Wrong checksum
                        return error;
                    }

                    // Device error replies become separate codes here. Any other command byte
                    // passes with NO_ERROR, and the caller compares it with the command it sent.
                    // These error codes are not NO_ERROR, so the command loops retry them like any
                    // other failure.
                    switch (Command)
                    {
                        case (byte)c.ParamError:
                            error = (uint)e.PARAM_ERROR;                    //Respond to dome "parameter error"
                            break;

                        case (byte)c.FunctionNotSupported:
                            error = (uint)e.FUNCTION_NOT_SUPPORTED;         //Respond to dome "function not supported"
                            break;

                        case (byte)c.MontionConflict:
                            error = (uint)e.MONTION_CONFLICT;               //Respond to dome "montion conflict"
                            break;


                    }
                    

                }
            }
            return error;
        }

        //A command to the device that has an additional information
        private uint WriteCommand(byte Command, byte[] Buff)
        {
            // Sends Command with a payload and waits for a bare acknowledgement whose command byte
            // echoes it. The lock stops another call on the same instance from interleaving its
            // packets with this exchange. Each failed pass, including a device error reply such as
            // PARAM_ERROR, is logged as a warning and tried again, up to pt_rep passes in all. The
            // first matching echo returns NO_ERROR at once with nothing logged.
            lock (this)
            {
                // Counted once per call, not once per pass.
                Commands_sent++;
                uint error = 0;

                uint attempt = 0;
                byte reply = 0;

                do
                {
                    attempt++;
                    error = Write(Command, Buff);
                    if (error == (uint)e.NO_ERROR)
                    {
                        error = Read(ref reply);
                        if (error == (uint)e.NO_ERROR)
                        {
                            // A reply whose command byte differs from the request is not accepted.
                            // The pass fails with COMMAND_SYNC_ERROR and the whole request is sent
                            // again.
                            if (reply == Command)
                            {                               
                                return error;
                            }
                            else
                            {                               
                                error = (uint)e.COMMAND_SYNC_ERROR;
                            }
                        }
                    }
                    else
                    {
                        // Only these three driver statuses lead to a reopen. Any other write
                        // failure is retried on the same handle.
                        if ((error == (uint)e.FT_IO_ERROR) || (error == (uint)e.FT_DEVICE_NOT_OPENED) || (error == (uint)e.FT_INVALID_HANDLE))
                        {                            
                            // ReOpenDevice overwrites error with the reopen result. If the card is
                            // back, the write error is kept, so this attempt still counts as failed
                            // and the next pass sends the command again.
                            uint write_error = error;
                            if (ReOpenDevice(ref error))
                                error = write_error;
                            WriteToLogWarning(((c)Command).ToString("F"), (uint)e.CARD_REOPEN);
                        }
                    }
                    // Runs after every failed pass. With warnings on, a call that fails every time
                    // writes five warning lines here, plus any reopen warnings, before the single
                    // error line below.
                    WriteToLogWarning(((c)Command).ToString("F"), error);
                }
                while (attempt < pt_rep);
                // Reaching this point means no pass succeeded, so error holds the failure of the
                // last pass. That is the code that gets logged, counted and returned.
                if (error != (uint)e.NO_ERROR)
                {
                    WriteToLog(((c)Command).ToString("F"), error);
                    Commands_error++;
                }

                return error;
            }
            
        }
        /// <summary>
        /// Payload-free form of WriteCommand. Write(Command) sends a bare 4-byte packet, and the
        /// retry, reopen, logging and counting steps match the form above.
        /// </summary>
        private uint WriteCommand(byte Command)
        {
            lock (this)
            {
                Commands_sent++;
                uint error = 0;

                uint attempt = 0;
                byte reply = 0;

                do
                {
                    attempt++;
                    error = Write(Command);
                    if (error == (uint)e.NO_ERROR)
                    {
                        error = Read(ref reply);
                        if (error == (uint)e.NO_ERROR)
                        {
                            if (reply == Command)
                            {                               
                                return error;
                            }
                            else
                            {                               
                                error = (uint)e.COMMAND_SYNC_ERROR;
                            }
                        }
                    }
                    else
                    {
                        if ((error == (uint)e.FT_IO_ERROR) || (error == (uint)e.FT_DEVICE_NOT_OPENED) || (error == (uint)e.FT_INVALID_HANDLE))
                        {                            
                            // As in the payload form, a successful reopen restores the write
                            // error, so this pass still counts as failed and the next pass resends
                            // the command on the new handle.
                            uint write_error = error;
                            if (ReOpenDevice(ref error))
                                error = write_error;
                            WriteToLogWarning(((c)Command).ToString("F"), (uint)e.CARD_REOPEN);
                        }
                    }
                    WriteToLogWarning(((c)Command).ToString("F"), error);
                }
                while (attempt < pt_rep);
                if (error != (uint)e.NO_ERROR)
                {
                    WriteToLog(((c)Command).ToString("F"), error);
                    Commands_error++;
                }
                
                return error;
            }

        }

        //A command to the device to get a packet with the answer
        private uint ReadCommand(byte Command, ref byte[] Buff)
        {
            // Sends a bare command and expects a reply carrying Buff.Length data bytes, which Read
            // copies into Buff. The condition attempt <= pt_rep allows one more pass than
            // WriteCommand, 6 in all. As in WriteCommand, a wrong echo, a bad reply or a write
            // error is retried, and only the last failure is logged as an error.
            lock (this)
            {
                Commands_sent++;
                uint error = 0;


                uint attempt = 0;
                byte reply = 0;

                do
                {
                    attempt++;
                    error = Write(Command);
                    if (error == (uint)e.NO_ERROR)
                    {
                        // Buff is shared by every pass, so after a failed call it may hold bytes
                        // from any pass that got as far as the copy step in Read.
                        error = Read(ref reply, ref Buff);
                        if (error == (uint)e.NO_ERROR)
                        {
                            if (reply == Command)
                            {                                
                                return error;
                            }
                            else
                            {                                
                                error = (uint)e.COMMAND_SYNC_ERROR;
                            }
                        }
                    }
                    else
                    {
                        if ((error == (uint)e.FT_IO_ERROR) || (error == (uint)e.FT_DEVICE_NOT_OPENED) || (error == (uint)e.FT_INVALID_HANDLE))
                        {                            
                            uint write_error = error;
                            if (ReOpenDevice(ref error))
                                error = write_error;
                            WriteToLogWarning(((c)Command).ToString("F"), (uint)e.CARD_REOPEN);
                        }
                    }
                    WriteToLogWarning(((c)Command).ToString("F"), error);
                }
                while (attempt <= pt_rep);
                if (error != (uint)e.NO_ERROR)
                {
                    WriteToLog(((c)Command).ToString("F"), error);
                    Commands_error++;
                }

                return error;
            }

        }
        /// <summary>
        /// Form for requests that carry parameters, such as the channel number of
        /// GetDigitalChannel. Write sends Buff_write, Read fills Buff_read, and the pass limit is
        /// the same 6 as the other ReadCommand.
        /// </summary>
        private uint ReadCommand(byte Command, byte[] Buff_write, ref byte[] Buff_read)
        {
            lock (this)
            {
                Commands_sent++;
                uint error = 0;             

                uint attempt = 0;
                byte reply = 0;

                do
                {
                    attempt++;
                    error = Write(Command, Buff_write);
                    if (error == (uint)e.NO_ERROR)
                    {
                        // The expected reply length comes from Buff_read, not from Buff_write. A
                        // one-byte answer to a two-byte request reads 5 bytes.
                        error = Read(ref reply, ref Buff_read);
                        if (error == (uint)e.NO_ERROR)
                        {
                            if (reply == Command)
                            {                                
                                return error;
                            }
                            else
                            {                                
                                error = (uint)e.COMMAND_SYNC_ERROR;
                            }
                        }
                    }
                    else
                    {
                        if ((error == (uint)e.FT_IO_ERROR) || (error == (uint)e.FT_DEVICE_NOT_OPENED) || (error == (uint)e.FT_INVALID_HANDLE))
                        {                            
                            uint write_error = error;
                            if (ReOpenDevice(ref error))
                                error = write_error;
                            WriteToLogWarning(((c)Command).ToString("F"), (uint)e.CARD_REOPEN);
                        }
                    }
                    WriteToLogWarning(((c)Command).ToString("F"), error);
                }
                while (attempt <= pt_rep);
                if (error != (uint)e.NO_ERROR)
                {
                    WriteToLog(((c)Command).ToString("F"), error);
                    Commands_error++;
                }
                return error;
            }

        }

        //////////////////////////////////////////////////////////////////////
        //Supplemend functions
        private byte CRC(byte crc, byte data)
        {
            // Bitwise 8-bit CRC, least significant bit first, with the reflected polynomial 0x8C.
            // Callers chain it by feeding each result back in, starting from 0. For example,
            // CRC(0, 0xAA) shifts eight times, XORing 0x8C whenever a 1 bit drops out, and gives
            // 0xD1, which is then the starting value for the length byte.
            unchecked
            {
                crc = (byte)(crc ^ data);

                // Eight rounds, one for each bit of the input byte.
                for (byte i = 0; i < 8; i++)
                {
                    if ((crc & 0x01) > 0x00)
                        crc = (byte)((crc >> 1) ^ 0x8C);
                    else
                        crc = (byte)(crc >> 1);
                }

                return crc;
            }
        }

        //Checking the incoming data
        private void RangeCheck(ref byte data, byte min, byte max)
        {
            // Clamps rather than rejects: a value below min becomes min, a value above max becomes
            // max, and the caller continues with the clamped value and reports no error. For
            // example, SetDigitalChannel(0) acts on channel 1 and SetDigitalChannel(50) acts on
            // channel 36.
            if (data < min) 
                data = min;

            if (data > max) 
                data = max;
        }
        /// <summary>
        /// The same clamp for other integer widths. C# picks the overload from the argument's type.
        /// </summary>
        private void RangeCheck(ref UInt16 data, UInt16 min, UInt16 max)
        {
            if (data < min)
                data = min;

            if (data > max)
                data = max;
        }
        private void RangeCheck(ref Int16 data, Int16 min, Int16 max)
        {
            if (data < min)
                data = min;

            if (data > max)
                data = max;
        }
        private void RangeCheck(ref UInt32 data, UInt32 min, UInt32 max)
        {
            if (data < min)
                data = min;

            if (data > max)
                data = max;
        }
        private void RangeCheck(ref int data, int min, int max)
        {
            if (data < min)
                data = min;

            if (data > max)
                data = max;
        }
        /// <summary>
        /// For float, NaN fails both comparisons and passes through unchanged.
        /// </summary>
        private void RangeCheck(ref float data, float min, float max)
        {
            if (data < min)
                data = min;

            if (data > max)
                data = max;
        }

        //////////////////////////////////////////////////////////////////////
        unsafe private bool ReOpenDevice(ref uint Error)
        {
            // Closes the current handle, then keeps calling FT_OpenEx by description and
            // ConnectionSettings until both succeed or the time window below ends. It returns true
            // with Error set to NO_ERROR on success. On false, Error holds the last failure from
            // the open or the settings. The status from FT_Close is overwritten by the first open
            // attempt, so a failed close does not stop the reopen.
            Error = FT_Close(CurFTHandle);
            // DateTime ticks are 100 ns, so dividing by 10 gives microseconds. The loop repeats
            // while fewer than 100 of them, about 0.1 ms, have passed. Because it is a do-while,
            // it always makes at least one attempt.
            long start = DateTime.Now.Ticks / 10;

            ASCIIEncoding encoding = new ASCIIEncoding();

            byte[] buf = encoding.GetBytes(FTdesc);

            fixed (byte* pos = buf)
            {
                do
                {
                    // On success, FT_OpenEx writes the new handle into the static CurFTHandle,
                    // which all later reads and writes use.
                    Error = FT_OpenEx(pos, FT_OPEN_BY_DESCRIPTION, ref CurFTHandle);
                    if (Error == (uint)e.NO_ERROR)
                    {
                        // The serial settings are applied to each newly opened handle before it is
                        // reported as open. If a step fails, the loop tries the open again while
                        // time remains.
                        Error = ConnectionSettings();//new sets

                        if (Error == (uint)e.NO_ERROR)
                        {
                            return true;
                        }
                    }
                }
                while ((start + 100) > (DateTime.Now.Ticks / 10));
            }
            return false;
        }
        /*Protected functions end*/

        /// <summary>
        /// Opens the card by its description and sets up the connection, the steps of ReOpenDevice.
        /// Error is 0 when the card is open.
        /// </summary>
        public bool OpenDevice(ref uint Error)
        {
            // Public entry to ReOpenDevice. It takes no lock, and it closes whatever handle
            // CurFTHandle holds before opening, so calling it on an open card drops and reopens
            // the connection.
            return ReOpenDevice(ref Error);
        }

        /// <summary>
        /// All functions of classe in lock  mode (no multithreading).  
        /// If need async mode, use wrapper class.
        /// All function arguments of classe use physical values (all this conversion is missing).
        /// All functions return error code. Only 0x00 - no errors.
        /// Error codes:
        /// NO_ERROR = 0x00,                            
        /// FT_INVALID_HANDLE = 0x01,                         
        /// FT_DEVICE_NOT_FOUND = 0x02,                       
        /// FT_DEVICE_NOT_OPENED = 0x03,                      
        /// FT_IO_ERROR = 0x04,                               
        /// FT_INSUFFICIENT_RESOURCES = 0x05,                 
        /// FT_INVALID_PARAMETER = 0x06,                      
        /// FT_INVALID_BAUD_RATE = 0x07,                      
        /// FT_DEVICE_NOT_OPENED_FOR_ERASE = 0x08,            
        /// FT_DEVICE_NOT_OPENED_FOR_WRITE = 0x09,            
        /// FT_FAILED_TO_WRITE_DEVICE = 0x0A,                 
        /// FT_EEPROM_READ_FAILED = 0x0B,                     
        /// FT_EEPROM_WRITE_FAILED = 0x0C,                    
        /// FT_EEPROM_ERASE_FAILED = 0x0D,                    
        /// FT_EEPROM_NOT_PRESENT = 0x0E,                     
        /// FT_EEPROM_NOT_PROGRAMMED = 0x0F,                  
        /// FT_INVALID_ARGS = 0x10,                           
        /// FT_NOT_SUPPORTED = 0x11,                          
        /// FT_OTHER_ERROR = 0x12,                            
        /// NO_CONNECTION = 0x64,                             
        /// READ_TIMEOUT_ERROR = 0x65,                        
        /// WRITE_TIMEOUT_ERROR = 0x66,                       
        /// CHECKSUM_ERROR = 0x67,                            
        /// PACKET_LENGTH_ERROR = 0x68,                       
        /// FUNCTION_NOT_SUPPORTED_BY_FIRMWARE = 0x69,        
        /// PARAM_ERROR = 0x6A,                               
        /// BUSY_ERROR = 0x6B,                                
        /// AUTHORISATION_ERROR = 0x6C,                       
        /// MONTION_CONFLICT = 0x6D,                          
        /// FUNCTION_NOT_SUPPORTED = 0x6E,                    
        /// COMMAND_SYNC_ERROR = 0x6F,                        
        /// CARD_REOPEN = 0x70,                               
        /// </summary>

        /*Public functions*/
        /// <summary>
        /// Common functions
        /// </summary>
        //Close connection with dome
        public Boolean CloseDevice(ref uint Error)
        {
            // Closes under the instance lock and sets CurFTHandle to 0 in both branches, so
            // afterwards the class treats the card as closed whatever FT_Close returned. Only a
            // failed close is logged.
            lock (this)
            {
                Error = FT_Close(CurFTHandle);
                if (Error != (uint)e.NO_ERROR)
                {
                    WriteToLog("CloseDevice", Error);
                    CurFTHandle = 0;
                    return false;
                }
                else
                {
                    CurFTHandle = 0;
                    return true;
                }
            }

        }

        //Check dome connection
        public Boolean IsDeviceOpen(ref uint Error)
        {
            // A non-zero handle is not enough on its own; the card must also answer
            // ConnectionTest. WriteCommand takes lock(this) again inside this lock, which works
            // because Monitor locks can be re-entered by the thread that holds them.
            lock (this)
            {
                if (CurFTHandle != 0)
                {
                    return ConnectionTest(ref Error);
                }

                // With handle 0 this returns false without changing Error.
                return false;
            }

        }

        //Get a connected device port
        public string GetPortCom(ref uint Error)
        {
            // Error is not set here. An empty string stands both for a failed query and for a card
            // with no COM port assigned, which the driver reports as -1.
            lock (this)
            {
                short comport;

                comport = 0;

                if (FT_GetComPortNumber(CurFTHandle, ref comport) == (uint)e.NO_ERROR)
                {
                    if (comport == -1)
                    {
                        return "";
                    }

                    // For example, port number 5 gives "COM5".
                    return "COM" + Convert.ToString(comport);
                }
                return "";
            }
        }

        //Test connection
        public bool ConnectionTest(ref uint Error)
        {
            
            // Succeeds only if the card echoes the bare ConnectionTest packet within
            // WriteCommand's passes. Otherwise Error carries the last pass's failure.
            Error = WriteCommand((byte)c.ConnectionTest);

            if (Error == (uint)e.NO_ERROR)
                return true;
            return false;
        }

        /// <summary>
        /// Relay functions
        /// </summary>
        //Turn on all relay
        public void SetAllDigital(ref uint Error)
        {
            // Like every setter below, this returns only the acknowledgement status from
            // WriteCommand. Nothing is read back to confirm the new state.
            Error = WriteCommand((byte)c.SetAllDigital);
        }

        //Turn off all relay
        public void ClearAllDigital(ref uint Error)
        {
            Error = WriteCommand((byte)c.ClearAllDigital);
        }

        //Turn off one relay
        public void SetDigitalChannel(byte Channel, ref uint Error)
        {
            // Callers number channels from 1, and the wire numbers them from 0. Out-of-range
            // values are clamped to 1..36 and then decremented, so 1 goes out as 0 and 36 as 35.
            RangeCheck(ref Channel, 1, 36);
            Channel -= 1;

            // The 0-based channel is sent as a 2-byte Int16 in BitConverter's machine byte order,
            // low byte first on little-endian hosts. Channel 3 becomes the payload 02 00.
            Error = WriteCommand((byte)c.SetDigitalChannel, (BitConverter.GetBytes((Int16)Channel)));
        }

        //Turn on one relay
        public void ClearDigitalChannel(byte Channel, ref uint Error)
        {
            RangeCheck(ref Channel, 1, 36);
            Channel -= 1;

            Error = WriteCommand((byte)c.ClearDigitalChannel, (BitConverter.GetBytes((Int16)Channel)));
        }

        //Check relay state
        public bool GetDigitalChannel(byte Channel, ref uint Error)
        {
            RangeCheck(ref Channel, 1, 36);
            Channel -= 1;

            byte[] Buff = new byte[1];
            
            Error = ReadCommand((byte)c.GetDigitalChannel, (BitConverter.GetBytes((Int16)Channel)), ref Buff);
            
            // Returns Convert.ToBoolean(Buff[0]) even when Error is set, so callers must check
            // Error first. Any non-zero byte reads as true.
            return Convert.ToBoolean(Buff[0]);
        }

        //Check all rele state
        private static ulong AllDigitalExtLast = 0;
        public ulong GetAllDigitalExt(ref uint Error)
        {
            // Five reply bytes form one 40-bit value, least significant byte first.
            byte[] Buff = new byte[5];

            Error = ReadCommand((byte)c.GetAllDigitalExt, ref Buff);
            if (Error == (uint)e.NO_ERROR)
            {
                // On a little-endian host, reply bytes 01 00 00 00 02 give 1 from the first four
                // bytes plus 2 << 32 from the fifth, 0x200000001 in all.
                AllDigitalExtLast = (BitConverter.ToUInt32(Buff, 0));
                AllDigitalExtLast = AllDigitalExtLast + ((ulong)Buff[4] << 32);
            }

            // On failure the previous good reading is returned unchanged, or 0 before any success.
            // The getters below use the same last-value cache. Their fields are static, so the
            // cache is shared by all instances.
            return AllDigitalExtLast;
        }

        //Switch all reles off to standby mode
        public void StandByOff(ref uint Error)
        {
            Error = WriteCommand((byte)c.StandbyOff);
        }

        //Switch all reles on to normal mode
        public void StandByOn(ref uint Error)
        {
            Error = WriteCommand((byte)c.StandbyOn);
        }

        //Read power state
        private static byte PowerStateLast = 0;
        public byte GetPowerState(ref uint Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)c.GetPowerState, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                PowerStateLast = Buff[0];

            return PowerStateLast;
            
        }

        /// <summary>
        /// Counter functions
        /// </summary>
        private static short CounterLast = 0;
        public void ResetCounter(ref uint Error)
        {
            Error = WriteCommand((byte)c.ResetCounter);
        }

        //Get current counter value
        public short GetCounter(ref uint Error)
        {
            // The two reply bytes are read as a signed Int16, so FF FF gives -1.
            byte[] Buff = new byte[2];

            Error = ReadCommand((byte)c.GetCounter, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                CounterLast = BitConverter.ToInt16(Buff, 0);

            return CounterLast;
        }

        //Start CCW(right) rotation by numer of step's
        public void CCWRotation(UInt16 Step, ref uint Error)
        {
            // The step count is sent as a 2-byte UInt16, which limits one call to 65535 steps.
            Error = WriteCommand((byte)c.CCWRotation, BitConverter.GetBytes(Step));
        }

        //Start CW(left) rotation by number of steps
        public void CWRotation(UInt16 Step, ref uint Error)
        {
            Error = WriteCommand((byte)c.CWRotation, BitConverter.GetBytes(Step));
        }

        //Get the maximum calibration step
        private static short GetCounterMaxLast = 0;
        public short GetCounterMax(ref uint Error)
        {
            byte[] Buff = new byte[2];

            Error = ReadCommand((byte)c.GetCounterMax, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                GetCounterMaxLast = BitConverter.ToInt16(Buff, 0);

            return GetCounterMaxLast;
        }

        //Get the minimum calibration step
        private static short CounterMinLast = 0;
        public short GetCounterMin(ref uint Error)
        {
            byte[] Buff = new byte[2];

            Error = ReadCommand((byte)c.GetCounterMin, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                CounterMinLast = BitConverter.ToInt16(Buff, 0);

            return CounterMinLast;
        }

        //extended counter functions
        //Reset extended counter
        public void ResetCounterExt(ref uint Error)
        {
            Error = WriteCommand((byte)c.ResetCounterExt);
        }

        //Get value of exetended counter
        private static int CounterExtLast = 0;
        /// <summary>
        /// The extended counter reads a 4-byte signed Int32, twice the width of GetCounter's value.
        /// </summary>
        public int GetCounterExt(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetCounterExt, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                CounterExtLast = BitConverter.ToInt32(Buff, 0);

            return CounterExtLast;

        }

        //Set maximum calibration for extended counter
        public void SetCounterMaxExt(Int32 Max, ref uint Error)
        {
            // Max is sent as a 4-byte Int32 payload in machine byte order.
            Error = WriteCommand((byte)c.SetCounterMaxExt, BitConverter.GetBytes(Max));
        }

        //Set minimum calibration for extended counter
        public void SetCounterMinExt(Int32 Min, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetCounterMinExt, BitConverter.GetBytes(Min));
        }

        //Get minimum calibration for extended counter
        private static int CounterMinExtLast = 0;
        public int GetCounterMinExt(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetCounterMinExt, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                CounterMinExtLast = BitConverter.ToInt32(Buff, 0);

            return CounterMinExtLast;
        }

        //Get maximum calibration for extended counter
        private static int CounterMaxExtLast = 0;
        public int GetCounterMaxExt(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetCounterMaxExt, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                CounterMaxExtLast = BitConverter.ToInt32(Buff, 0);

            return CounterMaxExtLast;
        }

        //Set debounce time for extended counter
        public void SetCounterDebounceTimeExt(UInt16 DebounceTime, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetCounterDebounceTimeExt, BitConverter.GetBytes(DebounceTime));
        }

        //Get debounce time for extended counter
        private static ushort CounterDebounceTimeExtLast = 0;
        public UInt16 GetCounterDebounceTimeExt(ref uint Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)c.GetCounterDebounceTimeExt, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                CounterDebounceTimeExtLast = BitConverter.ToUInt16(Buff, 0);

            return CounterDebounceTimeExtLast;
        }

        //Rotary counter functions
        //Get value of rotary counter 1
        private static int RotaryCounter1Last = 0;
        /// <summary>
        /// Rotary counter values are 4-byte signed integers, and the getter keeps its last good
        /// value when a read fails.
        /// </summary>
        public int GetRotaryCounter1(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetRotaryCounter1, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                RotaryCounter1Last = BitConverter.ToInt32(Buff, 0);

            return RotaryCounter1Last;
        }

        //Get value of rotary counter 2
        private static int GetRotaryCounter2Last = 0;
        public int GetRotaryCounter2(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetRotaryCounter2, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                GetRotaryCounter2Last = BitConverter.ToInt32(Buff, 0);

            return GetRotaryCounter2Last;
        }

        //Reset rotary counter 1
        public void ResetRotaryCounter1(ref uint Error)
        {
            Error = WriteCommand((byte)c.ResetRotaryCounter1);
        }

        //Reset rotary counter 2
        public void ResetRotaryCounter2(ref uint Error)
        {
            Error = WriteCommand((byte)c.ResetRotaryCounter2);
        }

        //Auto open for rotary 1
        public void RotaryAutoOpen1(ref uint Error)
        {
            Error = WriteCommand((byte)c.RotaryAutoOpen1);
        }

        //Auto open for rotary 2
        public void RotaryAutoOpen2(ref uint Error)
        {
            Error = WriteCommand((byte)c.RotaryAutoOpen2);
        }

        //Auto close for rotary 1
        public void RotaryAutoClose1(ref uint Error)
        {
            Error = WriteCommand((byte)c.RotaryAutoClose1);
        }

        //Auto close for rotary 2
        public void RotaryAutoClose2(ref uint Error)
        {
            Error = WriteCommand((byte)c.RotaryAutoClose2);
        }
        
        /// <summary>
        /// Analog functions
        /// </summary>
        private static float Analog1Last = 0;
        public float GetAnalog1(ref uint Error)                          //Get analog input value	
        {
            // Analog readings arrive as 4-byte IEEE 754 floats, which BitConverter.ToSingle
            // rebuilds in the host's byte order. The value is returned without scaling.
            byte[] Buff = new byte[4];

            Error = ReadCommand((byte)c.GetAnalog1, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                Analog1Last = BitConverter.ToSingle(Buff, 0);

            return Analog1Last; ;
        }
        private static float Analog2Last = 0;
        public float GetAnalog2(ref uint Error)                          //Get analog input value	
        {
            byte[] Buff = new byte[4];

            Error = ReadCommand((byte)c.GetAnalog2, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                Analog2Last = BitConverter.ToSingle(Buff, 0);

            return Analog2Last;
        }
        private static float MainAnalog1Last = 0;
        public float GetMainAnalog1(ref uint Error)                     //Gets the external input value
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetMainAnalog1, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                MainAnalog1Last = BitConverter.ToSingle(Buff, 0);

            return MainAnalog1Last;

        }
        private static float MainAnalog2Last = 0;
        public float GetMainAnalog2(ref uint Error)                     //Gets the external input value
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetMainAnalog2, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                MainAnalog2Last = BitConverter.ToSingle(Buff, 0);

            return MainAnalog2Last;
        }
        private static float PressureLast = 0;
        public float GetPressure(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetPressure, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                PressureLast = BitConverter.ToSingle(Buff, 0);

            return PressureLast;
        }

        /// <summary>
        /// Software functions
        /// </summary>
        //Version of dome firmware
        private static double VersionFirmwareLast = 0;
        public double GetVersionFirmware(ref uint Error)
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetVersionFirmware, ref Buff);
            // The firmware version arrives as a UInt16 in hundredths: 351 (bytes 5F 01) becomes
            // 3.51.
            if (Error == (uint)e.NO_ERROR)
                VersionFirmwareLast = Convert.ToDouble(BitConverter.ToUInt16(Buff, 0)) / 100;
            return VersionFirmwareLast;
        }
        
        /// <summary>
        /// Dome functions
        /// </summary>
        //Request of relative humidity of the case
        private static float HumLast = 0;
        public float GetHum(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetHum, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                HumLast = BitConverter.ToSingle(Buff, 0);

            return HumLast;
        }

        //Request of temperature of the case of the relative humidity
        private static float TempHumLast = 0;
        public float GetTempHum(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetTempHum, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                TempHumLast = BitConverter.ToSingle(Buff, 0);

            return TempHumLast;
        }

        //Request 230v state
        private static bool Last230 = false;
        public bool Get230(ref uint Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)c.Get230, ref Buff);
            // Any non-zero reply byte reads as true.
            if (Error == (uint)e.NO_ERROR)
                Last230 = Convert.ToBoolean(Buff[0]);

            return Last230;

        }

        //Enable Auto Close
        public void EnableAutoClose(ref uint Error)
        {
            Error = WriteCommand((byte)c.EnableAutoClose);
        }

        //Disable Auto Close
        public void DisableAutoClose(ref uint Error)
        {
            Error = WriteCommand((byte)c.DisableAutoClose);
        }

        //Get Auto Close status
        private static bool AutoCloseLast = false;
        public bool GetAutoClose(ref uint Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)c.GetAutoClose, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                AutoCloseLast = Convert.ToBoolean(Buff[0]);

            return AutoCloseLast;
        }

        //Enable Position Save
        public void EnablePosSave(ref uint Error)
        {
            Error = WriteCommand((byte)c.EnablePosSave);
        }

        //Disable Position Save
        public void DisablePosSave(ref uint Error)
        {
            Error = WriteCommand((byte)c.DisablePosSave);
        }

        //Get Position Save status
        private static bool PosSaveLast = false;
        public bool GetPosSave(ref uint Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)c.GetPosSave, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                PosSaveLast = Convert.ToBoolean(Buff[0]);

            return PosSaveLast;
        }

        //Get temp sensor 1
        private static float TempInLast = 0;
        public float GetTempIn(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetTempIn, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                TempInLast = BitConverter.ToSingle(Buff, 0);

            return TempInLast;
        }

        //Get temp sensor 2
        private static float TempOutLast = 0;
        public float GetTempOut(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetTempOut, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                TempOutLast = BitConverter.ToSingle(Buff, 0);

            return TempOutLast;
        }
        
        //Get number of impulses for turn
        private static uint ImpPerTurnLast = 0;
        public UInt32 GetImpPerTurn(ref uint Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)c.GetImpPerTurn, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                ImpPerTurnLast = BitConverter.ToUInt32(Buff, 0);

            return ImpPerTurnLast;
        }

        //Set number of impulses for turn
        public void SetImpPerTurn(UInt32 Max, ref uint Error )
        {
            // Sent as a 4-byte UInt32 payload.
            Error = WriteCommand((byte)c.SetImpPerTurn, BitConverter.GetBytes(Max));
        }

        //Update firmware
        public void UpdateFirmware(ref uint Error)
        {
            Error = WriteCommand((byte)c.UpdateFirmware);
        }

        //Update firmware for rotary
        public void UpdateRotaryFirmwareSerial(ref uint Error)
        {
            Error = WriteCommand((byte)c.UpdateRotaryFirmwareSerial);
        }

        //Update RF firmware 
        public void UpdateRotaryFirmwareRF(ref uint Error)
        {
            Error = WriteCommand((byte)c.UpdateRotaryFirmwareRf);
        }

        //Send to home
        public void GoHome(ref uint Error)
        {
            Error = WriteCommand((byte)c.GoHome);
        }

        //Stop movement
        public void Stop(ref uint Error)
        {
            Error = WriteCommand((byte)c.Stop);
        }

        //Get value of link strength
        private static byte LinkStrengthLast = 0;
        public byte GetLinkStrength(ref uint Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)c.GetLinkStrength, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                LinkStrengthLast = Buff[0];

            return LinkStrengthLast;
        }

        //Set low voltage limit for main battery
        public void SetLowVoltageMain(float voltage, ref uint Error)
        {
            // The voltage is sent in tenths as a UInt16: 11.56 V becomes 115.6, which
            // Convert.ToUInt16 rounds to 116. A negative result, or one above 65535, makes
            // Convert.ToUInt16 throw OverflowException rather than return an error code.
            Error = WriteCommand((byte)c.SetLowVoltageMain, BitConverter.GetBytes(System.Convert.ToUInt16(voltage * 10.0f)));
        }

        //Set low voltage limit for rotation battery
        public void SetLowVoltageRotary(float voltage, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetLowVoltageRotary, BitConverter.GetBytes(System.Convert.ToUInt16(voltage * 10.0f)));
        }

        //Get low voltage limit for main battery
        private static float LowVoltageMainLast = 0;
        public float GetLowVoltageMain(ref uint Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)c.GetLowVoltageMain, ref Buff);
            // This is the inverse of SetLowVoltageMain: 116 tenths read back as 11.6 V, so the
            // rounding applied when setting is what comes back.
            if (Error == (uint)e.NO_ERROR)
                LowVoltageMainLast = System.Convert.ToSingle(BitConverter.ToUInt16(Buff, 0)) / 10;

            return LowVoltageMainLast;
        }

        //Get low voltage limit for rotation battery
        private static float LowVoltageRotaryLast = 0;
        public float GetLowVoltageRotary(ref uint Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)c.GetLowVoltageRotary, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                LowVoltageRotaryLast = System.Convert.ToSingle(BitConverter.ToUInt16(Buff, 0)) / 10;

            return LowVoltageRotaryLast;
        }

        //Set Home sensor position offset
        public void SetHomeSensorPosition(Int16 data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetHomeSensorPosition, BitConverter.GetBytes(data));
        }

        //Get Home sensor position offset
        private static int HomeSensorPosition = 0;
        public int GetHomeSensorPosition(ref uint Error)
        {
            // The reply is read as a 4-byte signed Int32.
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetHomeSensorPosition, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                HomeSensorPosition = BitConverter.ToInt32(Buff, 0);

            return HomeSensorPosition;
        }

        //Get StartCnt state
        private static ushort StartCntLast = 0;
        public ushort GetStartCnt(ref uint Error)
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetStartCnt, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                StartCntLast = BitConverter.ToUInt16(Buff, 0);

            return StartCntLast;
        }

        //Call for "Ready now" status
        private static bool ReadyLast = false;
        public bool Ready(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.Ready, ref Buff);
            if (Error == (uint)e.NO_ERROR)
            {
                // Only 0x00 means not ready; any other byte means ready.
                if (Buff[0] == 0x00)
                {
                    ReadyLast = false;
                }
                else
                {
                    ReadyLast = true;
                }
            }
            return ReadyLast;
        }

        //Get value of stop time
        private static uint StopTimeLast = 0;
        public uint GetStopTime(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetStopTime, ref Buff);
            // Stop time travels as one byte in units of 100 ms, so a reply of 12 returns 1200.
            if (Error == (uint)e.NO_ERROR)
                StopTimeLast = (uint)(Buff[0] * 100);

            return StopTimeLast;
        }

        //Set value of stop time
        public void SetStopTime(uint data, ref uint Error)
        {

            // For example, 1250 ms becomes 12 because integer division drops the 50, and
            // GetStopTime reads it back as 1200. Anything above 25500 is sent as 255, which is
            // 25500 ms.
            if (data > 25500)
            {
                data = 255;
            }
            else
            {
                data = data / 100;
            }
            // Casting to byte and then to Int16 gives a 2-byte payload with a high byte of 0,
            // since data is at most 255 at this point.
            Error = WriteCommand((byte)c.SetStopTime, BitConverter.GetBytes((Int16)(byte)(data)));

        }

        //Set debaunce time for inputs
        public void SetDebounceTimeInputs(UInt16 DebounceTime, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetDebounceTimeInputs, BitConverter.GetBytes(DebounceTime));
        }

        //Get debaunce time for inputs
        private static UInt16 DebounceTimeInputsLast = 0;
        public UInt16 GetDebounceTimeInputs(ref uint Error)
        {
            Byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetDebounceTimeInputs, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                DebounceTimeInputsLast = BitConverter.ToUInt16(Buff, 0);

            return DebounceTimeInputsLast;
        }

        //Start milling on Home sensor
        public void FindHome(ref uint Error)
        {
            Error = WriteCommand((byte)c.FindHome);
        }

        //Change state af affected Home sensor
        public void NegHomeSensorActiveState(byte data, ref uint Error)
        {
            // The byte is widened to Int16, so the card receives two bytes with the high byte 0.
            // The other single-byte setters below pack their argument the same way.
            Error = WriteCommand((byte)c.NegHomeSensorActiveState, BitConverter.GetBytes((Int16)data));
        }

        //Set Auto Close triggered events
        public void SetAutoCloseEvents(byte data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetAutoCloseEvents, BitConverter.GetBytes((Int16)data));
        }

        //Get Auto Close triggered events
        private static byte AutoCloseEventsLast;
        public byte GetAutoCloseEvents(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetAutoCloseEvents, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                AutoCloseEventsLast = Buff[0];

            return AutoCloseEventsLast;
        }

        //Set time for Auto Close on timer
        public void SetAutoCloseTime(byte data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetAutoCloseTime, BitConverter.GetBytes((Int16)data));
        }

        //Get time for Auto Close on timer
        private static byte AutoCloseTimeLast;
        public byte GetAutoCloseTime(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetAutoCloseTime, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                AutoCloseTimeLast = Buff[0];

            return AutoCloseTimeLast;
        }

        //Set Shutter Motor Power and Mode
        public void SetShutterConfig(byte data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetShutterConfig, BitConverter.GetBytes((Int16)data));
        }

        //Get Shutter Motor Power and Mode
        private static byte ShutterConfigLast;
        public byte GetShutterConfig(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetShutterConfig, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                ShutterConfigLast = Buff[0];

            return ShutterConfigLast;
        }

        //get color state
        private static ushort status = 0;
        public float GetStatus(ref uint Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)c.GetStatus, ref Buff);

            if (Error == (uint)e.NO_ERROR)
            {
                status = BitConverter.ToUInt16(Buff, 0);
            }

            // The 16-bit status is returned as a float. The conversion is exact because every
            // UInt16 value fits in a float's 24-bit mantissa.
            return status;
        }

        //Get version of Rotary firmware
        private static float VersionFirmwareRotaryLast = 0;
        public float GetVersionFirmwareRotary(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetVersionFirmwareRotary, ref Buff);
            // The rotary firmware byte is offset by 9 and divided by 10: a reply of 6 gives (6 +
            // 9) / 10 = 1.5.
            if (Error == (uint)e.NO_ERROR)
                VersionFirmwareRotaryLast = Convert.ToSingle(Buff[0] + 9) / 10;

            return VersionFirmwareRotaryLast;
        }

        //Get communication mode
        public byte GetCommunicationMode(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetCommunicationMode, ref Buff);
            // Unlike the other getters, this has no cached value. Buff[0] is returned whatever
            // Error is, and it stays 0 when no reply byte was copied.
            return Buff[0];
        }

        //Set communication mode
        public void SetCommunicationMode(byte Mode, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetCommunicationMode, BitConverter.GetBytes((Int16)Mode));
        }

        //Thermostat 1
        //Set Thermostat 1 mode
        public void SetTherm1Mode(byte Mode, ref uint Error)
        {
            // Mode is clamped to 0..2, and the outputs below to 0..14, before sending.
            // Out-of-range input is changed without any error, not refused.
            RangeCheck(ref Mode, 0, 2);
            Error = WriteCommand((byte)c.SetTherm1Mode, BitConverter.GetBytes((Int16)Mode));
        }

        //Set Thermostat 1 output 1
        public void SetTherm1Out1(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm1Out1, BitConverter.GetBytes((Int16)Mode));
        }

        //Set Thermostat 1 output 2
        public void SetTherm1Out2(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm1Out2, BitConverter.GetBytes((Int16)Mode));
        }

        //Set Thermostat 1 hystersis
        public void SetTherm1Hist(float data, ref uint Error)
        {
            // Hysteresis is sent in hundredths as an Int16, so 0.5 becomes 50. Convert.ToInt16
            // rounds to the nearest integer and throws OverflowException for values outside about
            // -327.68..327.67.
            Error = WriteCommand((byte)c.SetTherm1Hist, BitConverter.GetBytes(System.Convert.ToInt16(data * 100)));
        }

        //Set Thermostat 1 value
        public void SetTherm1Val(float data, ref uint Error)
        {
            // Same scaling as the hysteresis: 21.25 is sent as 2125.
            Error = WriteCommand((byte)c.SetTherm1VAL, BitConverter.GetBytes(System.Convert.ToInt16(data *100)));
        }

        //Get Thermostat 1 mode
        private static byte Therm1ModeLast = 0;
        public byte GetTherm1Mode(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm1Mode, ref Buff);
            // The clamp runs before Error is checked, so on failure it only changes the local
            // buffer. The cached mode changes only on success.
            RangeCheck(ref Buff[0], 0, 2);
            if (Error == (uint)e.NO_ERROR)
                Therm1ModeLast = Buff[0];

            return Therm1ModeLast;
        }

        //Get Thermostat 1 output 1
        private static byte Therm1Out1Last = 0;
        public byte GetTherm1Out1(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm1Out1, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == (uint)e.NO_ERROR)
                Therm1Out1Last = Buff[0];

            return Therm1Out1Last;
        }

        //Get Thermostat 1 output 2
        private static byte Therm1Out2Last = 0;
        public byte GetTherm1Out2(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm1Out2, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == (uint)e.NO_ERROR)
                Therm1Out2Last = Buff[0];

            return Therm1Out2Last;
        }

        //Get Thermostat 1 hystersis
        private static float Therm1HistLast = 0;
        public float GetTherm1Hist(ref uint Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)c.GetTherm1Hist, ref Buff);
            // Hysteresis comes back as an unsigned UInt16 in hundredths, so 50 gives 0.5.
            if (Error == (uint)e.NO_ERROR)
                Therm1HistLast = System.Convert.ToSingle(BitConverter.ToUInt16(Buff, 0)) / 100;

            return Therm1HistLast;
        }

        //Get Thermostat 1 value
        private static float Therm1ValLast = 0;
        public float GetTherm1Val(ref uint Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)c.GetTherm1VAL, ref Buff);
            // The setpoint is read as a signed Int16 in hundredths, so negative values come
            // through: bytes 7B FE (-389) give -3.89.
            if (Error == (uint)e.NO_ERROR)
                Therm1ValLast = System.Convert.ToSingle(BitConverter.ToInt16(Buff, 0)) / 100;

            return Therm1ValLast;
        }

        //Thermostat 2

        //Set Thermostat 2 mode
        public void SetTherm2Mode(byte Mode, ref uint Error)
        {
            // Thermostat 2 repeats the thermostat 1 layout, clamps and scaling, with its own
            // command codes and cached values.
            RangeCheck(ref Mode, 0, 2);
            Error = WriteCommand((byte)c.SetTherm2Mode, BitConverter.GetBytes((Int16)Mode));
        }

        //Set Thermostat 2 output 1
        public void SetTherm2Out1(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm2Out1, BitConverter.GetBytes((Int16)Mode));
        }

        //Set Thermostat 2 output 2
        public void SetTherm2Out2(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm2Out2, BitConverter.GetBytes((Int16)Mode));
        }

        //Set Thermostat 2 hystersis
        public void SetTherm2Hist(float data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetTherm2Hist, BitConverter.GetBytes(System.Convert.ToInt16(data * 100)));
        }

        //Set Thermostat 2 value
        public void SetTherm2Val(float data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetTherm2VAL, BitConverter.GetBytes(System.Convert.ToInt16(data * 100)));
        }

        //Get Thermostat 2 mode
        private static byte Therm2ModeLast = 0;
        public byte GetTherm2Mode(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm2Mode, ref Buff);
            RangeCheck(ref Buff[0], 0, 2);
            if (Error == (uint)e.NO_ERROR)
                Therm2ModeLast = Buff[0];

            return Therm2ModeLast;
        }

        //Get Thermostat 2 output 1
        private static byte Therm2Out1Last = 0;
        public byte GetTherm2Out1(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm2Out1, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == (uint)e.NO_ERROR)
                Therm2Out1Last = Buff[0];

            return Therm2Out1Last;
        }

        //Get Thermostat 2 output 2
        private static byte Therm2Out2Last = 0;
        public byte GetTherm2Out2(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm2Out2, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == (uint)e.NO_ERROR)
                Therm2Out2Last = Buff[0];

            return Therm2Out2Last;
        }

        //Get Thermostat 2 hystersis
        private static float Therm2HistLast = 0;
        public float GetTherm2Hist(ref uint Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)c.GetTherm2Hist, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                Therm2HistLast = System.Convert.ToSingle(BitConverter.ToUInt16(Buff, 0)) / 100;

            return Therm2HistLast;
        }

        //Get Thermostat 2 value
        private static float Therm2ValLast = 0;
        public float GetTherm2Val(ref uint Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)c.GetTherm2VAL, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                Therm2ValLast = System.Convert.ToSingle(BitConverter.ToInt16(Buff, 0)) / 100;

            return Therm2ValLast;
        }

        //Thermostat 3

        //Set Thermostat 3 mode
        public void SetTherm3Mode(byte Mode, ref uint Error)
        {
            // Thermostat 3 repeats the same layout again with its own command codes and cached
            // values.
            RangeCheck(ref Mode, 0, 2);
            Error = WriteCommand((byte)c.SetTherm3Mode, BitConverter.GetBytes((Int16)Mode));
        }

        //Set Thermostat 3 output 1
        public void SetTherm3Out1(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm3Out1, BitConverter.GetBytes((Int16)Mode));
        }

        //Set Thermostat 3 output 2
        public void SetTherm3Out2(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm3Out2, BitConverter.GetBytes((Int16)Mode));
        }

        //Set Thermostat 3 hystersis
        public void SetTherm3Hist(float data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetTherm3Hist, BitConverter.GetBytes(System.Convert.ToInt16(data * 100)));
        }

        //Set Thermostat 3 value
        public void SetTherm3Val(float data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetTherm3VAL, BitConverter.GetBytes(System.Convert.ToInt16(data * 100)));
        }

        //Get Thermostat 3 mode
        private static byte Therm3ModeLast = 0;
        public byte GetTherm3Mode(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm3Mode, ref Buff);
            RangeCheck(ref Buff[0], 0, 2);
            if (Error == (uint)e.NO_ERROR)
                Therm3ModeLast = Buff[0];

            return Therm3ModeLast;
        }

        //Get Thermostat 3 output 1
        private static byte Therm3Out1Last = 0;
        public byte GetTherm3Out1(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm3Out1, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == (uint)e.NO_ERROR)
                Therm3Out1Last = Buff[0];

            return Therm3Out1Last;
        }

        //Get Thermostat 3 output 2
        private static byte Therm3Out2Last = 0;
        public byte GetTherm3Out2(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm3Out2, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == (uint)e.NO_ERROR)
                Therm3Out2Last = Buff[0];

            return Therm3Out2Last;
        }

        //Get Thermostat 3 hystersis
        private static float Therm3HistLast = 0;
        public float GetTherm3Hist(ref uint Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)c.GetTherm3Hist, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                Therm3HistLast = System.Convert.ToSingle(BitConverter.ToUInt16(Buff, 0)) / 100;

            return Therm3HistLast;
        }

        //Get Thermostat 3 value
        private static float Therm3ValLast = 0;
        public float GetTherm3Val(ref uint Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)c.GetTherm3VAL, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                Therm3ValLast = System.Convert.ToSingle(BitConverter.ToInt16(Buff, 0)) / 100;

            return Therm3ValLast;
        }

        //Start safe communication
        public void StartSafeCommunication(ref uint Error)
        {
            Error = WriteCommand((byte)c.StartSafeCommunication);
        }

        //Stop safe commnication
        public void StopSafeCommunication(ref uint Error)
        {
            Error = WriteCommand((byte)c.StopSafeCommunication);
        }

        //set order for auto close
        public void SetAutoCloseOrder(byte data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetAutoCloseOrder, BitConverter.GetBytes((Int16)data));
        }

        //get order for auto close
        private static byte AutoCloseOrder=0;
        public byte GetAutoCloseOrder(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetAutoCloseOrder, ref Buff);
            if (Error == (uint)e.NO_ERROR)
                AutoCloseOrder = Buff[0];

            return AutoCloseOrder;
        }

        //Call for roations system calibration
        public void FullSystemCal(ref uint Error)
        {
            Error = WriteCommand((byte)c.FullSystemCal);
        }

        /// <summary>
        /// Unlike the other cached readings, this is an instance field, so each instance keeps its
        /// own last answer.
        /// </summary>
        bool FullSystemCalReq = false;
        public bool IsFullSystemCalReq(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.IsFullSystemCalReq, ref Buff);
            if (Error == (uint)e.NO_ERROR)
            {
                // Any non-zero reply byte means a calibration is required.
                if (Buff[0] > 0)
                    FullSystemCalReq = true;
                else
                    FullSystemCalReq = false;
            }            

            return FullSystemCalReq;
        }

        //Call FT_Reload (ftd2xx.dll function)
        public uint FtReload()
        {
            uint Error;
            // Passes 0x403 and 0x6001 as FT_Reload's vendor and product IDs. A failure is logged
            // and added to Commands_error like a failed command, but Commands_sent is not
            // incremented.
            Error = FT_Reload(0x403, 0x6001);
            if (Error != (uint)e.NO_ERROR)
            {
                WriteToLog("FtReload", Error);
                Commands_error++;
            }
            return Error;
        }
        
        //////////////////////////////////////////////////////////////////////
        //DLL information
        //Get d2xx.dll version
        public string GetD2xxVer()
        {
            uint ver = 0;
            FT_GetLibraryVersion(ref ver);

            // Only the three low bytes of the packed version are shown, each as a decimal number,
            // so 0x00020C00 gives "2.12.0".
            string ft_ver = Convert.ToString((byte)((0xFF & (ver >> 16))))+".";
            ft_ver = ft_ver+Convert.ToString((byte)((0xFF & (ver >> 8))))+".";
            ft_ver += Convert.ToString((byte)((0xFF & (ver))));

            return ft_ver;
        }

        //Logging
        public string ErrorInfo { set; get; }

        /// <summary>
        /// Set by WriteToLog together with ErrorInfo and holds the last error code as decimal text.
        /// Warnings change neither of them.
        /// </summary>
        public string ErrorNum { set; get; }
        
        /// <summary>
        /// When false, WriteToLog still updates ErrorInfo and ErrorNum but writes nothing to disk.
        /// </summary>
        public Boolean LoggingEnable { set; get; }

        /// <summary>
        /// A relative path, so the file is created in the process's current working directory.
        /// </summary>
        string _LoggingPath = "DCM.log";
        public string LoggingPath
        {
            get
            {
                return _LoggingPath;
            }
            set
            {
                _LoggingPath = value;
            }
        }

        /// <summary>
        /// Any value above 0 turns warning lines on, and a larger value makes no further
        /// difference.
        /// </summary>
        int _WarningLevel = 0;
        public int WarningLevel
        {
            get
            {
                return _WarningLevel;
            }
            set
            {
                _WarningLevel = value;
            }
        }

        private void WriteToLog(string Message, uint Error_Num)
        {
            // The error number is cast to the e enum to get its name, and a code with no member
            // prints as the number itself.
            Message = "Function: " + Message + "  Error: " + ((e)((int)Error_Num)).ToString("F");
            ErrorInfo = Message;
            ErrorNum = Error_Num.ToString();

            if (LoggingEnable)
            {
                // The file is created first so that reading FileInfo.Length below does not fail on
                // a missing file.
                if (!File.Exists(LoggingPath))
                {
                    File.Create(LoggingPath).Dispose();
                }
                FileInfo LogInfo = new FileInfo(LoggingPath);
                // Above 10485760 bytes (10 MiB), the log is emptied with FileMode.Truncate and
                // starts again with this line, so the file stays near that size at most.
                if (LogInfo.Length > 10485760)
                {
                    var fs = new FileStream(LoggingPath, FileMode.Truncate);
                    fs.Close();
                    File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + System.Environment.NewLine);                    
                }
                else
                    File.AppendAllText(LoggingPath, DateTime.Now.ToString() +" "+ Message + System.Environment.NewLine);
                    
            }
        }

        private void WriteToLogWarning(string Message, uint Error_Num)
        {
            // A warning is written only when WarningLevel is above 0 and LoggingEnable is true.
            // Unlike WriteToLog, this method never changes ErrorInfo or ErrorNum.
            if (WarningLevel > 0)
            {
                Message = "Function: " + Message + "  Warning: " + ((e)((int)Error_Num)).ToString("F"); 

                if (LoggingEnable)
                {
                    if (!File.Exists(LoggingPath))
                    {
                        File.Create(LoggingPath).Dispose();
                    }

                    FileInfo LogInfo = new FileInfo(LoggingPath);
                    if (LogInfo.Length > 10485760)
                    {
                        var fs = new FileStream(LoggingPath, FileMode.Truncate);
                        fs.Close();
                        File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + System.Environment.NewLine);
                    }
                    else
                        File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + System.Environment.NewLine);
                }
            }
        }
    }
}
