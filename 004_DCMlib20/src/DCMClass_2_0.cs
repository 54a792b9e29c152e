/*
 * Drives a USB device through the ftd2xx driver library with P/Invoke, using a small framed
 * request and reply protocol. FindDevices lists attached devices. It opens, configures, authorises
 * and closes each matching one, and returns their serial numbers. OpenDevices then gives an
 * integer handle that every public command takes and CloseDevice releases. Each command goes
 * through Write: it clears the driver queues, sends a six-byte frame (two header bytes, opcode,
 * two argument bytes, XOR checksum) and reads a one-byte acknowledgement. Queries then call Read
 * for a reply of fixed size that ends in its own checksum. Public methods retry the exchange and
 * report failures through their ref Error argument and WriteToLog.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Runtime.InteropServices;
using System.IO;

namespace DCMlib_2_0
{
   /// <summary>
   /// Keeps no per-device state: every command takes the driver handle from the caller, so one
   /// instance can serve several opened devices at once. ErrorInfo and ErrorNum are shared by all
   /// of them and hold the most recent failure from any call on this instance.
   /// </summary>
   public class DCMClass_2_0
   {
        //************************************** DLL Import of FTDI driver function ********************************************                
        //FT_STATUS WINAPI FT_OpenEx(PVOID pvArg1, DWORD dwFlags, FT_HANDLE *pHandle);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_OpenEx(void* pSerialNumber, uint Flags, ref uint FTHandle);
    
        //**********************************************************************************************************************
        //FT_STATUS WINAPI FT_Close(FT_HANDLE ftHandle);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_Close(uint FTHandle);

        //**********************************************************************************************************************
        //FT_STATUS WINAPI FT_ListDevices(PVOID pvArg1, PVOID pvArg2, DWORD dwFlags);
        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_ListDevices(void* pNumDevices, void* Arg, uint Flags); //ID

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_ListDevices(uint IndexDevice, void* pSerialNumber, uint Flags); //SN

        //**********************************************************************************************************************
        //FT_STATUS WINAPI FT_Write(FT_HANDLE ftHandle, LPVOID lpBuffer, DWORD dwBytesToWrite, LPDWORD lpBytesWritten);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_Write(uint FTHandle, void* Buffer, uint BytesToWrite, ref uint BytesWritten);

        //**********************************************************************************************************************
        //FT_STATUS WINAPI FT_Read(FT_HANDLE ftHandle, LPVOID lpBuffer, DWORD dwBytesToRead, LPDWORD lpBytesReturned);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_Read(uint FTHandle, void* Buffer, uint BytesToRead, ref uint BytesReturned);

        //**********************************************************************************************************************
        //FT_STATUS WINAPI FT_SetTimeouts(FT_HANDLE ftHandle, DWORD dwReadTimeout, DWORD dwWriteTimeout);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetTimeouts(uint FTHandle, uint ReadTimeout, uint WriteTimeout);

        //**********************************************************************************************************************
        //FT_STATUS WINAPI FT_SetDivisor(FT_HANDLE ftHandle, USHORT usDivisor);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetDivisor(uint FTHandle, ushort Divisor);

        //**********************************************************************************************************************
        //FT_STATUS WINAPI FT_SetBaudRate(FT_HANDLE ftHandle, ULONG dwBaudRate);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetBaudRate(uint FTHandle, uint dwBaudRate);

        //**********************************************************************************************************************
        //FT_STATUS WINAPI FT_SetDataCharacteristics(FT_HANDLE ftHandle, UCHAR uWordLength, UCHAR uStopBits, UCHAR uParity);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetDataCharacteristics(uint FTHandle, byte WordLength, byte StopBits, byte Parity);

        //**********************************************************************************************************************
        //FT_STATUS WINAPI FT_SetFlowControl(FT_HANDLE ftHandle, USHORT usFlowControl, UCHAR uXon, UCHAR uXoff);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetFlowControl(uint FTHandle, ushort FlowControl, byte Xon, byte Xoff);

        //**********************************************************************************************************************        
        //FT_STATUS WINAPI FT_Purge(FT_HANDLE ftHandle, DWORD dwMask);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_Purge(uint FTHandle, uint Mask);

        //**********************************************************************************************************************
        //FT_STATUS WINAPI FT_GetStatus(FT_HANDLE ftHandle, LPDWORD lpdwAmountInRxQueue, LPDWORD lpdwAmountInTxQueue, LPDWORD lpdwEventStatus);

        //--------------------------------------------------------------------------
       [DllImport("ftd2xx.dll")]
       private static extern uint FT_GetStatus(uint FTHandle, ref uint AmountInRxQueue, ref uint AmountInTxQueue, ref uint EventStatus);

        //**********************************************************************************************************************        
        //FT_STATUS WINAPI FT_SetUSBParameters(FT_HANDLE ftHandle, ULONG ulInTransferSize, ULONG ulOutTransferSize);
        
        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetUSBParameters(uint FTHandle, uint InTransferSize, uint OutTransferSize);

        //**********************************************************************************************************************        
        //FT_STATUS WINAPI FT_ResetDevice(FT_HANDLE ftHandle);
        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_ResetDevice(uint FTHandle);

        //**********************************************************************************************************************        
        //FT_STATUS WINAPI FT_SetChars(FT_HANDLE ftHandle, UCHAR uEventCh, UCHAR uEventChEn, UCHAR uErrorCh, UCHAR uErrorChEn);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetChars(uint ftHandle, byte uEventCh, byte uEventChEn, byte uErrorCh, byte uErrorChEn);

        /// <summary>
        /// Sets how long, in milliseconds, the driver holds a partly filled receive buffer before
        /// handing it to the host. Both settings routines below pass 16.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetLatencyTimer(uint ftHandle, byte Timer);

        //**********************************************************************************************************************        
        //FT_STATUS FT_CyclePort(FT_HANDLE ftHandle);

        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_CyclePort(uint ftHandle);

        //**********************************************************************************************************************        
        //FT_STATUS WINAPI FT_GetDeviceInfo(FT_HANDLE ftHandle, FT_DEVICE *lpftDevice, LPDWORD lpdwID, PCHAR SerialNumber, PCHAR Description, LPVOID Dummy);
        
        //--------------------------------------------------------------------------
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_GetDeviceInfo(uint FTHandle, ref uint FT_DEVICE, ref uint FT_ID, void* pSerialNumber, void* pDescription, void* nic);

        //**********************************************************************************************************************

        //Definitions
        //--------------------------------------------------------------------------
        const uint FT_LIST_NUMBER_ONLY = 0x80000000;
        /// <summary>
        /// Used here as a list flag rather than an open flag. Combined with FT_LIST_BY_INDEX, it
        /// makes FT_ListDevices write the device description instead of the serial number.
        /// </summary>
        const uint FT_OPEN_BY_DESCRIPTION = 2;
        /// <summary>
        /// Selects one device by its zero-based position in the driver's list. FindDevices walks
        /// indexes 0 up to the count minus one.
        /// </summary>
        const uint FT_LIST_BY_INDEX = 0x40000000;
        const uint FT_LIST_ALL = 0x20000000;
        
        /// <summary>
        /// Both settings routines pass FT_FLOW_NONE to FT_SetFlowControl, so the link runs without
        /// hardware handshaking.
        /// </summary>
        const ushort FT_FLOW_NONE = 0x0000;
        const ushort FT_FLOW_RTS_CTS = 0x0100;

        /// <summary>
        /// Zero is the driver's success status. Every chained step in this class tests against it
        /// and stops at the first non-zero status.
        /// </summary>
        const uint FT_OK = 0;
        /// <summary>
        /// Codes 19 to 22 are set by this class's own checks, not taken from a driver call. 19
        /// means a read returned too few bytes, 20 means a write did, 21 means the authorisation
        /// reply was wrong, and 22 means a reply's checksum did not match.
        /// </summary>
        const uint FT_READ_TIMEOUT = 19;
        const uint FT_WRITE_TIMEOUT = 20;
        const uint FT_AUTHORISATION_ERROR = 21;
        const uint FT_CHECKSUM_ERROR = 22;
        
        /// <summary>
        /// Tells FT_OpenEx and FT_ListDevices that the pointer argument is a serial-number string.
        /// </summary>
        const uint FT_OPEN_BY_SERIAL_NUMBER = 1;
        /// <summary>
        /// Purge mask that drops only the transmit buffer. ClearQueue uses it when bytes are still
        /// waiting to go out.
        /// </summary>
        const uint FT_PURGE_TX = 2;

        //--------------------------------------------------------------------------
        private uint ConnectionSettings(int FTHandle)
        {
            // Configures a freshly opened handle for devices without the v2 description: reset,
            // 64-byte USB input transfers, 16 ms latency, divisor 3, 20 ms read and 1 ms write
            // timeouts, no flow control, and no event or error characters. Each call runs only if
            // every earlier one returned FT_OK. The result is therefore the first failing driver
            // status, or FT_OK when all steps succeed. The handle arrives as int and is cast back
            // to uint for each driver call.
            uint Error = 0;

            // The reset runs first so that the settings below are applied to a device in a freshly
            // reset state.
            Error = FT_ResetDevice((uint)FTHandle);
            if (Error == FT_OK) Error = FT_SetUSBParameters((uint)FTHandle, 64, 0);
            if (Error == FT_OK) Error = FT_SetLatencyTimer((uint)FTHandle, 16);
            // Divisor 3 here, against 13 in ConnectionSettings2, is the only difference between
            // the two routines. Which routine runs depends on the description string the device
            // reports.
            if (Error == FT_OK) Error = FT_SetDivisor((uint)FTHandle, 3);
            if (Error == FT_OK) Error = FT_SetDataCharacteristics((uint)FTHandle, 8, 0, 0);	            // 8 bits data, 1 stop bit, no parity
            // The 20 ms read timeout bounds each FT_Read attempt. With six attempts per read in
            // Write and Read, an unanswered reply costs about 6 × 20 = 120 ms before
            // FT_READ_TIMEOUT is reported.
            if (Error == FT_OK) Error = FT_SetTimeouts((uint)FTHandle, 20, 1);			                //	Rx,Tx timeout
            if (Error == FT_OK) Error = FT_SetFlowControl((uint)FTHandle, FT_FLOW_NONE, 1, 2);			//	Set flow control	        
            // Zero event and error characters with their enable flags off, so received bytes
            // arrive as plain data with no special character handling.
            if (Error == FT_OK) Error = FT_SetChars((uint)FTHandle, 0, 0, 0, 0);

            return Error;
        }//function ConnectionSettings

        //--------------------------------------------------------------------------
        private uint ConnectionSettings2(int FTHandle)
        {
            // Same short-circuit sequence as ConnectionSettings, step for step, except for the
            // divisor of 13. FindDevices and OpenDevices call it when the description read from
            // the device equals the v2 string.
            uint Error = 0;

            Error = FT_ResetDevice((uint)FTHandle);
            if (Error == FT_OK) Error = FT_SetUSBParameters((uint)FTHandle, 64, 0);
            if (Error == FT_OK) Error = FT_SetLatencyTimer((uint)FTHandle, 16);
            if (Error == FT_OK) Error = FT_SetDivisor((uint)FTHandle, 13);
            if (Error == FT_OK) Error = FT_SetDataCharacteristics((uint)FTHandle, 8, 0, 0);	            // 8 bits data, 1 stop bit, no parity
            if (Error == FT_OK) Error = FT_SetTimeouts((uint)FTHandle, 20, 1);			                //	Rx,Tx timeout
            if (Error == FT_OK) Error = FT_SetFlowControl((uint)FTHandle, FT_FLOW_NONE, 1, 2);			//	Set flow control	        
            if (Error == FT_OK) Error = FT_SetChars((uint)FTHandle, 0, 0, 0, 0);

            return Error;
        }//function ConnectionSettings2

        //**********************************************************************************************************************

        //Module constants
        const uint CReadTimeout = 20;
        const uint CWriteTimeout = 1;
        const uint CBaudRate = 691200;
        const ushort CDivisor = 3;
        const byte CWordLength = 8;
        const byte CStopBits = 0;
        const byte CParity = 0;
        /// <summary>
        /// Length of every outgoing frame: two header bytes, the opcode, two argument bytes and the
        /// checksum.
        /// </summary>
        const byte CByteNumber = 6;

        const uint CDeadmanTimeout = 2;
        const byte CLatencyTimer = 16;

        /// <summary>
        /// Attempt limit for the outer loops of the public methods. Each attempt calls Write, and
        /// Read for queries, and those have their own CIterationI limit. One failing command can
        /// therefore cause up to 6 × 6 = 36 FT_Write attempts.
        /// </summary>
        const byte CIterationJ = 6;
        /// <summary>
        /// Attempt limit for the driver-level loops in ClearQueue, Write and Read. It also limits
        /// the number of full handshakes in Authorisation.
        /// </summary>
        const byte CIterationI = 6;

        /// <summary>
        /// ReadVersionDll returns this as it is; it is never sent to or compared with the device.
        /// </summary>
        const double CVersion = 2.3;
        System.Text.ASCIIEncoding enc = new System.Text.ASCIIEncoding();

        /// <summary>
        /// First two bytes of every frame Write builds. Checksum folds them into the XOR along with
        /// the opcode and arguments.
        /// </summary>
        const byte HeaderA = 0x44;
        const byte HeaderB = 0x43;
        /// <summary>
        /// The opcodes below go into byte 2 of a frame. The meaning of the two argument bytes that
        /// follow depends on the opcode, as each public method shows.
        /// </summary>
        const byte AuthorisationCommand = 1;
        /// <summary>
        /// Not an opcode. It is the value Authorisation expects in the first byte of the device's
        /// reply, which is why it can equal WriteAllDigitalCommand without a clash.
        /// </summary>
        const byte AuthorisationKey = 2;
        const byte WriteAllDigitalCommand = 2;
        const byte ClearDigitalChannelCommand = 3;
        const byte ClearAllDigitalCommand = 4;
        const byte SetDigitalChannelCommand = 5;
        const byte SetAllDigitalCommand = 6;
        const byte ReadDigitalChannelCommand = 7;
        const byte ReadAllDigitalCommand = 8;
        const byte ReadCounterCommand = 9;
        const byte ResetCounterCommand = 10;
        const byte SetCounterDebounceTimeCommand = 11;
        const byte SetCounterMaxCommand = 12;
        const byte ReadCounterMaxCommand = 25;
        const byte SetCounterMinCommand = 13;
        const byte ReadCounterMinCommand = 26;
        const byte CCWRotationCommand = 14;
        const byte CWRotationCommand = 15;
        const byte ReadAnalogChannelCommand = 16;
        const byte ReadAllAnalogCommand = 17;
        const byte OutputAnalogChannel1Command = 18;
        const byte OutputAnalogChannel2Command = 24;
        const byte OutputAllAnalogCommand = 19;
        const byte ClearAnalogChannelCommand = 20;
        const byte SetAllAnalogCommand = 21;
        const byte ClearAllAnalogCommand = 22;
        const byte SetAnalogChannelCommand = 23;
        const byte ReadVersionFirmwareCommand = 27;
        const byte WriteAllRelaysCommand = 28;
        const byte ClearRelayCommand = 29;
        const byte SetRelayCommand = 30;
        const byte READSTATUSCommand = 31;
        const byte READTEMP1Command = 32;
        const byte READTEMP2Command = 33;
        const byte READTEMP3Command = 34;
        const byte READTEMP4Command = 35;
        const byte READTEMP5Command = 36;
        const byte READDSCNTCommand = 37;
        const byte READDIGITALCommand = 38;
        const byte READHUMCommand = 39;
        const byte READTEMPHUMCommand = 40;
        const byte READANALOG1Command = 41;
        const byte READANALOG2Command = 42;
        const byte READ230Command = 43;
        const byte EAUTOCLOSECommand = 44;
        const byte DAUTOCLOSECommand = 45;
        const byte GAUTOCLOSECommand = 60;
        const byte EPOSSAVECommand = 46;
        const byte DPOSSAVECommand = 47;
        const byte GPOSSAVECommand = 59;
        const byte ReadCounterCommandExt = 48;
        const byte ResetCounterCommandExt = 49;
        const byte SETCOUNTERDEBOUNCETIMEEXTCommand = 50;
        /// <summary>
        /// Setting a 32-bit maximum takes two frames. Command 1 carries the low 16 bits and command
        /// 2 the high 16 bits, and one opcode reads the whole value back.
        /// </summary>
        const byte SETCOUNTERMAXEXTCommand1 = 51;
        const byte SETCOUNTERMAXEXTCommand2 = 63;
        const byte GETCOUNTERMAXEXTCommand = 66;
        /// <summary>
        /// Same split into two frames as the maximum pair, low half first, with its own opcode for
        /// reading back.
        /// </summary>
        const byte SETCOUNTERMINEXTCommand1 = 52;
        const byte SETCOUNTERMINEXTCommand2 = 65;
        const byte GETCOUNTERMINEXTCommand = 64;
        const byte ReadAllDigitalExtCommand = 67;
        const byte STANDBYOFFCommand = 68;
        const byte STANDBYONCommand = 69;
        const byte GPOWERSTATECommand = 70;
        /// <summary>
        /// Pair used by SetImpPerTurn: the first opcode carries the low 16 bits and the second the
        /// high 16 bits.
        /// </summary>
        const byte SETIMPPERTURN1Command = 71;
        const byte SETIMPPERTURN2Command = 72;

        const byte UPDATEFIRMWARECommand = 73;
        const byte UPDATEROTARYFIRMWARESERIALCommand = 74;
        const byte UPDATEROTARYFIRMWARERFCommand = 75;

        const byte GoHomeCommand = 53;
        const byte READMAINANALOG1Command = 57;
        const byte READMAINANALOG2Command = 58;
        const byte READPRESSURECommand = 54;
        const byte READTEMPINCommand = 55;
        const byte READTEMPOUTCommand = 56;
        const byte ReadRotaryCounter1Command = 61;
        const byte ReadRotaryCounter2Command = 62;
        const byte ResetRotaryCounter1Command = 76;
        const byte ResetRotaryCounter2Command = 77;
        const byte RotaryAutoOpen1Command = 78;
        const byte RotaryAutoOpen2Command = 79;
        const byte RotaryAutoClose1Command = 80;
        const byte RotaryAutoClose2Command = 81;
        const byte ReadLinkStrengthCommand = 82;
        const byte GetLowVoltageMainCommand = 84;
        const byte SetLowVoltageMainCommand = 83;
        const byte GetLowVoltageRotaryCommand = 86;
        const byte SetLowVoltageRotaryCommand = 85;
        const byte GetHomeSensorPositionCommand = 88;
        const byte SetHomeSensorPositionCommand = 87;
        const byte GETIMPPERTURNCommand = 89;
        const byte StopCommand = 90;
        const byte ReadStartCntCommand = 91;
        const byte ReadyCommand = 92;
        const byte SetStopTimeCommand = 93;
        const byte GetStopTimeCommand = 94;
        const byte GetCounterDebounceTimeExtCommand = 95;
        const byte SetDebounceTimeInputsCommand = 96;
        const byte ReadDebounceTimeInputsCommand = 97;
        const byte FindHomeCommand = 98;
        const byte NegHomeSensorActiveStateCommand = 99;
        const byte PowerOnlyAtHomeCommand = 100;
        const byte SetAutoCloseEventsCommand = 101;
        const byte GetAutoCloseEventsCommand = 102;
        const byte SetAutoCloseTimeCommand = 103;
        const byte GetAutoCloseTimeCommand = 104;
        const byte SetShutterConfigCommand = 105;
        const byte GetShutterConfigCommand = 106;
        const byte ReadVersionFirmwareRotaryCommand = 107;
        const byte ReadCommunicationModeCommand = 108;
        const byte WriteCommunicationModeCommand = 109;

        const byte SETTHERM1MODECommand = 110;
        const byte SETTHERM1OUT1Command = 111;
        const byte SETTHERM1OUT2Command = 112;
        const byte SETTHERM1HISTCommand = 113;
        const byte SETTHERM1VALCommand = 114;
        const byte GETTHERM1MODECommand = 115;
        const byte GETTHERM1OUT1Command = 116;
        const byte GETTHERM1OUT2Command = 117;
        const byte GETTHERM1HISTCommand = 118;
        const byte GETTHERM1VALCommand = 119;
        const byte SETTHERM2MODECommand = 120;
        const byte SETTHERM2OUT1Command = 121;
        const byte SETTHERM2OUT2Command = 122;
        const byte SETTHERM2HISTCommand = 123;
        const byte SETTHERM2VALCommand = 124;
        const byte GETTHERM2MODECommand = 125;
        const byte GETTHERM2OUT1Command = 126;
        const byte GETTHERM2OUT2Command = 127;
        const byte GETTHERM2HISTCommand = 128;
        const byte GETTHERM2VALCommand = 129;
        const byte SETTHERM3MODECommand = 130;
        const byte SETTHERM3OUT1Command = 131;
        const byte SETTHERM3OUT2Command = 132;
        const byte SETTHERM3HISTCommand = 133;
        const byte SETTHERM3VALCommand = 134;
        const byte GETTHERM3MODECommand = 135;
        const byte GETTHERM3OUT1Command = 136;
        const byte GETTHERM3OUT2Command = 137;
        const byte GETTHERM3HISTCommand = 138;
        const byte GETTHERM3VALCommand = 139;

        //**********************************************************************************************************************
        //Error
        private string m_error_info = "";
        /// <summary>
        /// Zwraca informację o ostatnim błędzie.
        /// </summary>
        public string ErrorInfo { get { return m_error_info; } set { m_error_info = value; } }

        /// <summary>
        /// Kept as text. WriteToLog sets both strings and nothing clears them after a later
        /// success, so they describe the last failure, not the last call.
        /// </summary>
        private string m_error_num = "";
        /// <summary>
        /// Zwraca informację o liczbie ostatniego błędu.
        /// </summary>
        public string ErrorNum { get { return m_error_num; } set { m_error_num = value; } }

        //**********************************************************************************************************************

        private void WriteToLog(string Message, string Error_Num)
        {
            // Updates ErrorInfo and ErrorNum before touching the file, so the properties change
            // even when nothing is written to disk.
            ErrorInfo = Message;
            ErrorNum = Error_Num;
            // A line is written only if DCM.log already exists in the process's current directory.
            // This method never creates the file, so leaving the file absent leaves the properties
            // as the only record.
            if (File.Exists("DCM.log"))
            {
                FileInfo Info = new FileInfo("DCM.log");
                // Above 10485760 bytes (10 × 1024 × 1024) the file is emptied first and then gets
                // the new line, so the log restarts instead of growing without limit.
                if (Info.Length > 10485760)
                {
                    FileStream fs2 = new FileStream("DCM.log", FileMode.Truncate);
                    fs2.Close();
                    // Each line is the local time in the current culture's default format, a space
                    // and the message. The error number is not written to the file separately.
                    File.AppendAllText("DCM.log", DateTime.Now.ToString() + " " + Message + Environment.NewLine);
                }
                else File.AppendAllText("DCM.log", DateTime.Now.ToString() + " " + Message + Environment.NewLine);
            }
       }

       //**********************************************************************************************************************
       
        private uint ClearQueue(uint FTHandle)
        {
            // Drains stale input before a new frame so the next one-byte read in Write sees the
            // reply to that frame, not leftovers from an earlier or timed-out exchange. It returns
            // the last driver status.
            uint Error;
            uint AmountInRxQueue = 0;
            uint AmountInTxQueue = 0;
            uint EventStatus = 0;
            // The three counts come from the driver. If this call fails they stay 0, so nothing is
            // read or purged and the failure status is returned.
            Error = FT_GetStatus(FTHandle, ref AmountInRxQueue, ref AmountInTxQueue, ref EventStatus);

            if (AmountInRxQueue != 0)
            {
                uint Retval = 0;
                // Sized to the bytes queued at this moment. Bytes that arrive later stay queued
                // until the next call.
                Byte[] Buffer = new byte[AmountInRxQueue];
                unsafe
                {
                    fixed (byte* _Buffer = Buffer)
                    {
                        // Up to CIterationI reads, each one into the start of the same buffer. The
                        // loop ends when one read returns the full queued count, when the driver
                        // reports an error, or when the attempts run out.
                        int Iteration = CIterationI;                        

                        do
                        {
                            Error = FT_Read(FTHandle, _Buffer, AmountInRxQueue, ref Retval);
                            Iteration--;

                        } while (Error == FT_OK && Retval != AmountInRxQueue && Iteration > 0);                        
                    }
                }
            }

            // The purge status is not kept; only the read status can reach the caller.
            if (AmountInTxQueue != 0) FT_Purge(FTHandle, FT_PURGE_TX);

            // Write ignores this value, so a failed drain does not stop the frame from being sent.
            return Error;
        }//function ClearQueue

        //--------------------------------------------------------------------------
        
        private byte Checksum(Byte[] cbuf)
        {
            // XORs every byte except the last, which is the slot for the checksum itself. For the
            // frame 44 43 02 05 00: 44^43 = 07, ^02 = 05, ^05 = 00, ^00 = 00, so the checksum is
            // 00. An empty array throws IndexOutOfRangeException, and a one-byte array returns its
            // only byte.
            byte Check = cbuf[0];
            // A two-byte reply carries one data byte, so its expected checksum is that byte
            // itself. The loop would give the same result, since for length 2 it covers index 0
            // only.
            if (cbuf.Length == 2) return cbuf[0];
            for (int i = 1; i < (cbuf.Length - 1); i++)
            {
                Check = (byte)(Check ^ cbuf[i]);
            }
            return Check;
        }//function Checksum       
                
        //**********************************************************************************************************************       
        
        private uint Write(uint FTHandle, byte Command, byte Buff1, byte Buff2)
        {
            // Sends one framed command and waits for its one-byte acknowledgement. The result is
            // FT_OK, FT_WRITE_TIMEOUT, FT_READ_TIMEOUT, a driver status from the acknowledgement
            // read, or 30 plus a non-zero acknowledgement byte. No data reply is read here: a
            // query calls Read next on the same handle. Another Write must not come in between,
            // because its ClearQueue would discard the pending reply.
            uint Error = FT_OK;
            uint BytesToWrite = CByteNumber;
            uint BytesWritten = 0;

            Byte[] Buffer = new byte[BytesToWrite];

                        
            Buffer[0] = HeaderA;
            Buffer[1] = HeaderB;
            Buffer[2] = Command;
            Buffer[3] = Buff1;
            Buffer[4] = Buff2;
            // Computed while Buffer[5] is still 0 and over bytes 0 to 4 only, so the checksum slot
            // does not affect its own value.
            Buffer[5] = Checksum(Buffer);

            unsafe
            {
                fixed (byte* _Buffer = Buffer)
                {
                    // Clearing after the frame is built and just before it is sent means stale
                    // input cannot be taken as this command's acknowledgement.
                    ClearQueue(FTHandle);

                    int Iteration;

                    Iteration = CIterationI;
                    // Each attempt passes the whole six-byte frame to the driver from its first
                    // byte. The loop ends on a driver error, on a write of all six bytes, or after
                    // CIterationI tries.
                    do
                    {
                        Error = FT_Write(FTHandle, _Buffer, BytesToWrite, ref BytesWritten);
                        Iteration--;
                    } while (Error == FT_OK && BytesToWrite != BytesWritten && Iteration > 0);

                    // A driver error and a write that never reached six bytes both become
                    // FT_WRITE_TIMEOUT here, so the driver's own status is not passed on.
                    if (!(Error == FT_OK && BytesToWrite == BytesWritten)) Error = FT_WRITE_TIMEOUT;
                    else
                    {
                        if (Error == FT_OK)
                        {
                            uint BytesToRead = 1;
                            uint BytesReturned;
                            // A separate one-byte array, pinned on its own, receives the
                            // acknowledgement. The frame array is not needed after the write.
                            Buffer = new byte[BytesToRead];
                                                        
                            fixed (byte* _Buffer1 = Buffer)
                            {
                                
                                Iteration = CIterationI;
                                do
                                {
                                    BytesReturned = 0;
                                    Error = FT_Read(FTHandle, _Buffer1, BytesToRead, ref BytesReturned);
                                    Iteration--;
                                } while (Error == FT_OK && BytesToRead != BytesReturned && Iteration > 0);
                            }

                            // Any failed or short acknowledgement read is reported as
                            // FT_READ_TIMEOUT, whatever the driver returned.
                            if (!(Error == FT_OK && BytesToRead == BytesReturned)) Error = FT_READ_TIMEOUT;
                            else
                            {
                                // A non-zero acknowledgement is shifted by 30 to keep it apart
                                // from the codes 19 to 22 this class assigns. For example, an
                                // acknowledgement byte of 1 is reported as 31, and the public
                                // retry loop then tries again.
                                if (Buffer[0] != 0) Error = (uint)(Buffer[0] + 30);
                            }
                        }
                    }
                }

            }            
                                
            return Error;
        }//function Write     
        
        //**********************************************************************************************************************

        private uint Read(uint FTHandle, ref byte[] cbuf)
        {
            // Reads exactly cbuf.Length bytes into cbuf, the reply size the caller chose for its
            // opcode, and checks the last byte against Checksum of the rest. On success cbuf holds
            // the data. On failure it may hold a partial or unverified reply, which every caller
            // ignores because each decodes only after FT_OK.
            uint Error = FT_OK;
            uint BytesToRead = (uint)(cbuf.Length);
            uint BytesReturned = 0;
           
            // Unlike Write, Read does not clear the queue first. It relies on the Write just
            // before it on the same handle having done so.
            int Iteration = CIterationI;

            unsafe
            {                                
                fixed (byte* _Buffer = cbuf)
                {
                    do
                    {
                        BytesReturned = 0;
                        // Success needs a single attempt that returns all BytesToRead bytes. Each
                        // attempt writes from the start of cbuf, and BytesReturned is reset so a
                        // stale count cannot end the loop.
                        Error = FT_Read(FTHandle, _Buffer, BytesToRead, ref BytesReturned);
                        Iteration--;
                    } while (Error == FT_OK && BytesToRead != BytesReturned && Iteration > 0);
                }

                if (!(Error == FT_OK && BytesToRead == BytesReturned)) Error = FT_READ_TIMEOUT;
                else
                {
                    // Example for a five-byte float reply: bytes 0 to 3 are XORed and must equal
                    // byte 4. For a two-byte reply, byte 1 must equal byte 0.
                    if (cbuf[cbuf.Length - 1] != Checksum(cbuf)) Error = FT_CHECKSUM_ERROR;
                }
            }

            return Error;
        }//function Read
        
        //**********************************************************************************************************************

        private uint Authorisation(uint FTHandle)
        {
            // Handshake on a handle: send AuthorisationCommand with both arguments 0, read a
            // two-byte reply, and require its first byte to equal AuthorisationKey. The whole
            // exchange is retried up to CIterationI times. The status of the last attempt is
            // returned, which is FT_AUTHORISATION_ERROR when the key byte was wrong.
            uint Error;            
            // One data byte plus its checksum, which Read verifies as a copy of that data byte.
            byte[] Buffer = new Byte[2];
            Error = 0;

            int Iteration = CIterationI;
            do
            {
                Error = Write(FTHandle, AuthorisationCommand, 0, 0);
                if (Error == FT_OK) 
                {
                    Error = Read(FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        if (Buffer[0] == AuthorisationKey) Error = FT_OK;
                        else Error = FT_AUTHORISATION_ERROR;
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);     
            return Error;
        }//function Authorisation

        //**********************************************************************************************************************
        
        /// <summary>
        /// Znajduje i tworzy listę podłączonych urządzeń zwraca tablicę numerów seryjnych.
        /// </summary>        
        /// <param name="TDevices">Lista numerów seryjnych podłączonych urządzeń.</param>
        /// <param name="Error">Lista numerów błędów.</param>
        /// <returns>Liczba znalezionych urządzeń.</returns>
        public int FindDevices(ref Byte[][] TDevices, ref uint Error)
        {
            // Returns how many attached devices passed the description check, configuration and
            // authorisation, and fills TDevices with their serial-number buffers. Each matching
            // device is opened only for these checks and then closed, so OpenDevices is still
            // needed before sending commands. Error comes back through the ref argument and
            // reflects the last operation attempted.
            uint Index;
            uint Error2;
            uint Iteration;
                        
            uint NumDevices;
            unsafe
            {
                NumDevices = 0;
                void* _NumDevices = &NumDevices;
                // With FT_LIST_NUMBER_ONLY the driver writes the number of attached devices into
                // NumDevices. The second argument is not used in this mode, hence null.
                Error = FT_ListDevices(_NumDevices, null, FT_LIST_NUMBER_ONLY);
            }

            // Collects the serial buffers of devices that pass. Because it is a stack, TDevices
            // ends up in reverse discovery order.
            Stack<byte[]> Buffer = new Stack<Byte[]>();
            
            if (Error == FT_OK)
            {
                // With no attached devices, TDevices is left exactly as the caller passed it and 0
                // is returned.
                if (NumDevices != 0)
                {
                    
                    for (Iteration = 0; Iteration < NumDevices; Iteration++)
                    {
                        // Fresh 64-byte buffers for each device, because the serial buffer is kept
                        // in the result and must not be overwritten by the next index.
                        Byte[] Data1 = new byte[64];
                        Byte[] Data2 = new byte[64];

                        unsafe
                        {
                            fixed (byte* _Data1 = Data1, _Data2 = Data2)
                            {
                                // Two lookups for the same index: the serial number goes into
                                // Data2 and the description into Data1, each as a byte string.
                                Error = FT_ListDevices(Iteration, _Data2, FT_LIST_BY_INDEX | FT_OPEN_BY_SERIAL_NUMBER); // IDX -> SN                                                              
                                Error2 = FT_ListDevices(Iteration, _Data1, FT_LIST_BY_INDEX | FT_OPEN_BY_DESCRIPTION); //IDX -> ID
                                System.Text.ASCIIEncoding Decoder = new System.Text.ASCIIEncoding();
                                // All 64 bytes of Data1 are decoded as ASCII, including those
                                // after the text, and the resulting string is compared with the
                                // two accepted descriptions.
                                string Dec = Decoder.GetString(Data1);
                                // Only the two accepted description strings pass. A failure of
                                // either lookup also goes to the else branch, which logs the
                                // serial lookup's status even when only the description lookup
                                // failed.
                                if ((Error == FT_OK && Error2 == FT_OK && String.Compare(Dec, "MiveViaUSB Card") == 0) || (Error == FT_OK && Error2 == FT_OK && String.Compare(Dec, "MiveViaUSB Card v2") == 0))
                                {
                                    uint FTHandle1 = 0;
                                    // Opens by serial number using the Data2 buffer just filled,
                                    // so the device opened is the one at this index.
                                    Error = FT_OpenEx(_Data2, FT_OPEN_BY_SERIAL_NUMBER, ref FTHandle1);
                                    if (Error == FT_OK)
                                    {
                                        // The description picks the transfer settings: the v2
                                        // string gets ConnectionSettings2 and the other accepted
                                        // string gets ConnectionSettings. OpenDevices applies the
                                        // same rule.
                                        if (String.Compare(Dec, "MiveViaUSB Card v2") == 0) Error = ConnectionSettings2((int)FTHandle1);
                                        else Error = ConnectionSettings((int)FTHandle1);
                                        if (Error == FT_OK)
                                        {
                                            Error = Authorisation(FTHandle1);
                                            if (Error == FT_OK)
                                            {
                                                // Data2 itself is stored, so each result entry is
                                                // the 64-byte buffer the driver filled, ready to
                                                // pass to OpenDevices as it is.
                                                Buffer.Push(Data2); //tablica seryjnych 
                                            }
                                            else { WriteToLog("FindDevices: Błąd autoryzacji", Error.ToString()); }
                                        }
                                        else
                                        {
                                            WriteToLog("FindDevices: Błąd ustawiania parametrów transmisji", Error.ToString());
                                        }
                                        // The handle is closed whether configuration or
                                        // authorisation succeeded. The close status is not
                                        // checked, and Error keeps the earlier result.
                                        FT_Close(FTHandle1);
                                    }
                                    else
                                    {
                                        WriteToLog("FindDevices: błąd połączenia FT_OpenEx", Error.ToString());
                                    }
                                }
                                else
                                {
                                    WriteToLog("FindDevices: Brak podpisów FTDI", Error.ToString());
                                }
                            }
                        }
                    }
                    // From here the count means authorised devices, not attached ones. If none
                    // passed, TDevices becomes an empty array and 0 is returned.
                    NumDevices = (uint)(Buffer.Count);
                    TDevices = new byte[NumDevices][];

                    // Popping reverses the push order. If devices at indexes 0, 1 and 2 all pass,
                    // TDevices holds the serials of 2, 1 and 0 in that order.
                    for (int i = 0; i < (long)NumDevices; i++) TDevices[i] = Buffer.Pop();
                }
            }

            // Error here belongs to the last device tried. An earlier device's failure is logged
            // only in its own branch, and a success on the last device leaves Error at FT_OK even
            // if others failed.
            if (Error != FT_OK) WriteToLog("FindDevices: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());

            return (int)NumDevices;
        }//function FindDevices

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ponownie autoryzuje urządzenie. Wykorzystywane do sprawdzenia czy połączenie jest utrzymane.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>True gdy urządzenie zostało prawidłowo zautoryzowane.</returns>
        public bool ConnectionTest(int FTHandle, ref uint Error)
        {
            // Reuses the full authorisation handshake on a handle that is already open. True means
            // one whole exchange, including the key byte, succeeded within the retry limit.
            Error = Authorisation((uint)FTHandle);
            if(Error == FT_OK) return true;
            else
            {
                WriteToLog("ConnectionTest: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
                return false;
            }
        }//function ConnectionTest

        //**********************************************************************************************************************

        /// <summary>
        /// Otwiera połączenie z urządzeniem zwraca identyfikator połączenia używany do identyfikacji urządzenia.
        /// </summary>        
        /// <param name="sSerialNumber">Numer seryjny urządzenia używany do połączenia.</param>      
        /// <param name="Error">Numer błędu.</param>
        /// <returns> FTHandle - identyfikator połączenia</returns>
        public int OpenDevices(ref Byte[] sSerialNumber, ref uint Error)
        {
            // Opens the device whose serial number is the string in sSerialNumber, for example an
            // entry returned by FindDevices, and applies the transfer settings chosen from its
            // description. The handle is returned whenever the open succeeds, even if reading
            // device info or applying settings failed, so callers must check Error, which then
            // holds the settings result. Only a failed open gives -1. No authorisation is done
            // here.
            uint FTHandle = 0;
            unsafe
            {

                fixed (byte* SerialNumber = sSerialNumber)
                {
                    Error = FT_OpenEx(SerialNumber, FT_OPEN_BY_SERIAL_NUMBER, ref FTHandle);

                }
            }

                if(Error == FT_OK)
                {
                    uint FT_Device = 0;
                    uint FT_ID = 0;
                    Byte[] Data1 = new byte[64];
                    Byte[] Data2 = new byte[64];
                    unsafe
                    {
                            fixed (byte* _Data1 = Data1, _Data2 = Data2)
                            {
                                // FT_GetDeviceInfo fills Data2 with the serial number and Data1
                                // with the description. Its status is overwritten by the settings
                                // call below.
                                Error = FT_GetDeviceInfo(FTHandle, ref FT_Device, ref FT_ID, _Data2, _Data1, null);
                                                          
                            
                                System.Text.ASCIIEncoding Decoder = new System.Text.ASCIIEncoding();
                                string Dec = Decoder.GetString(Data1);
                                // Same description test as FindDevices: only the v2 string selects
                                // ConnectionSettings2, and every other description gets
                                // ConnectionSettings.
                                if (String.Compare(Dec, "MiveViaUSB Card v2") == 0)Error = ConnectionSettings2((int)FTHandle);
                                else Error = ConnectionSettings((int)FTHandle);
                            }
                    // The driver handle is cast to int for callers, and every public command casts
                    // it back to uint.
                    return (int)FTHandle;
                }
            }
            // Reached only when FT_OpenEx failed, so there is no handle to close.
            WriteToLog("OpenDevices: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            return -1;            
        }//function OpenDevices
        
        //**********************************************************************************************************************
        
        /// <summary>
        /// Zamyka połączenie z urządzeniem.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>        
        public void CloseDevice(int FTHandle, ref uint Error)
        {
            // After this the handle must not be passed to any other method. The driver status is
            // returned through Error and logged if it is non-zero.
            Error = FT_Close((uint)FTHandle);
            if (Error != FT_OK)
            {
                WriteToLog("CloseDevice: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function CloseDevice

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia cyfrowe wyjścia zgodnie z przekazaniem bajtem. 
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Data">Stan jaki osiągną wyjścia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void WriteAllDigital(int FTHandle, byte Data, ref uint Error)
        {
            // Sets all digital outputs at once from the bits of Data, sent as the first argument
            // byte with 0 as the second. The loop repeats the whole Write up to CIterationJ times
            // and stops at the first FT_OK, so Error ends as the status of the last attempt.
            int Iteration;

            Iteration = CIterationJ;
            do
            {                
                Error = Write((uint)FTHandle, WriteAllDigitalCommand, Data, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);

            if (Error != FT_OK)
            {
                WriteToLog("WriteAllDigital: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function WriteAllDigital

        //**********************************************************************************************************************
        
        /// <summary>
        /// Wystawia 0 poziom na wybranym cyfrowym wyjściu. 
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Channel">Kanał cyfrowy.</param>
        /// <param name="Error">Numer błędu.</param>
        public void ClearDigitalChannel(int FTHandle, byte Channel, ref uint Error)
        {
            // Callers number channels from 1 and the frame from 0, so channel 1 goes out as 0.
            // Channel 0 wraps to 255 unless the build enables overflow checking.
            Channel--;

            int Iteration;

            Iteration = CIterationJ;
            do
            {                                
                // The channel goes in the first argument byte and 0 in the second. Nothing beyond
                // the acknowledgement is read.
                Error = Write((uint)FTHandle, ClearDigitalChannelCommand, Channel, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ClearDigitalChannel: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function ClearDigitalChannel

        //**********************************************************************************************************************
        
        /// <summary>
        /// Wystawia 0 poziom na wszystkich cyfrowych wyjściach.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void ClearAllDigital(int FTHandle, ref uint Error)
        {
            // Sends the opcode with both argument bytes 0. Success means only that the
            // acknowledgement byte was 0.
            int Iteration;

            Iteration = CIterationJ;
            do
            {                
                Error = Write((uint)FTHandle, ClearAllDigitalCommand, 0, 0);                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("ClearAllDigital: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function ClearAllDigital

        //**********************************************************************************************************************
        
        /// <summary>
        /// Wystawia 1 poziom na wybranym cyfrowym wyjściu.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Channel">Kanał cyfrowy.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetDigitalChannel(int FTHandle, byte Channel, ref uint Error)
        {
            // Same shift from 1-based to 0-based as ClearDigitalChannel, so channel 3 is sent as
            // 2.
            Channel--;

            int Iteration;

            Iteration = CIterationJ;
            do
            {                
                Error = Write((uint)FTHandle, SetDigitalChannelCommand, Channel, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetDigitalChannel: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }

        }//function SetDigitalChannel

        //**********************************************************************************************************************
        
        /// <summary>
        /// Wystawia 1 poziom na wszystkich cyfrowych wyjściach.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetAllDigital(int FTHandle, ref uint Error)
        {
            // Counterpart of ClearAllDigital: the opcode alone with both arguments 0 and a single
            // acknowledged frame per attempt.
            int Iteration;

            Iteration = CIterationJ;
            do
            {                
                Error = Write((uint)FTHandle, SetAllDigitalCommand, 0, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);

            if (Error != FT_OK)
            {
                WriteToLog("SetAllDigital: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetAllDigital
        
        //**********************************************************************************************************************

        /// <summary>
        /// Odczytuje stan wybranego cyfrowego wejścia.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Channel">Kanał cyfrowy.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Low level = false/ Hight level = true</returns>
        public bool ReadDigitalChannel(int FTHandle, byte Channel, ref uint Error)
        {
            // The channel is shifted to 0-based as in the setters before it goes into the first
            // argument byte.
            Channel--;
            // Reply layout: one state byte followed by its checksum.
            Byte[] Buffer = new Byte[2];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadDigitalChannelCommand, Channel, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        // Returns false only for a verified reply of 0. Any other value returns
                        // true, and so does a call that failed every attempt, so callers must
                        // check Error before trusting true.
                        if (Buffer[0] == 0) return false; 
                    }
                    
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadDigitalChannel: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return true;
        }//function ReadDigitalChannel

        //**********************************************************************************************************************        

        /// <summary>
        /// Odczytuje stan wszystkich cyfrowych wejść.
        /// </summary>
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>ulong</returns>
        public UInt64 ReadAllDigitalExt(int FTHandle, ref uint Error)
        {
            // Six-byte reply: five state bytes, least significant first, then the checksum.
            Byte[] Buffer = new Byte[6];
            UInt64 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadAllDigitalExtCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        // Bytes 0 to 4 form a 40-bit value. For example, 01 02 00 00 00 gives
                        // 0x0201 = 513, and bit n of the result is bit n mod 8 of byte n / 8.
                        Data = (UInt64)Buffer[4] << 32;
                        Data += (UInt64)Buffer[3] << 24;
                        Data += (UInt64)Buffer[2] << 16;
                        Data += (UInt64)Buffer[1] << 8;
                        Data += Buffer[0];                        
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadAllDigitalExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            // Data stays 0 when every attempt fails, so a genuine all-low reading and a failure
            // both return 0; only Error tells them apart.
            return Data;
        }//function ReadAllDigitalExt

        //**********************************************************************************************************************
        
        /// <summary>
        /// Resetuje stan licznika.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void ResetCounter(int FTHandle, ref uint Error)
        {
            // Sends the opcode with zero arguments and waits for the acknowledgement only. Nothing
            // confirms the new counter value unless ReadCounter is called afterwards.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ResetCounterCommand, 0, 0);

                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ResetCounter: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function ResetCounter
        
        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje stan licznika.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Short</returns>
        public Int16 ReadCounter(int FTHandle, ref uint Error)
        {
            // Three-byte reply: counter low byte, high byte, then the checksum.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadCounterCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        // Rebuilds a signed 16-bit value: bytes 34 12 give 0x1234 = 4660, and
                        // bytes FE FF give -256 + 254 = -2.
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("ReadCounter: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; //ReadCounter
        }//function ReadCounter
        
        //**********************************************************************************************************************
        
        /// <summary>
        /// Uruchamia pracę licznika na w przeciwną stronę do ruchu wskazówek zegara. Licznik zostaje zresetowany.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Step">Liczba kroków jaką pokona silnik osi otwierania.</param>
        /// <param name="Error">Numer błędu.</param>
        public void CCWRotation(int FTHandle, ushort Step, ref uint Error)
        {
            // Step is split little-endian across the two argument bytes: 1000 = 0x03E8 is sent as
            // E8 then 03.
            byte Buffer1 = (byte)Step;
            byte Buffer2 = (byte)(Step >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                // Returns as soon as the device acknowledges the frame. Nothing here waits for the
                // requested steps to be completed.
                Error = Write((uint)FTHandle, CCWRotationCommand, Buffer1, Buffer2);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("CCWRotation: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function CCWRotation

        //**********************************************************************************************************************
        
        /// <summary>
        /// Uruchamia pracę licznika na wybraną liczbę kroków zgodnie z ruchem wskazówek zegara. Licznik zostaje zresetowany.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Step">Liczba kroków jaką pokona silnik osi zamykania.</param>
        /// <param name="Error">Numer błędu.</param>
        public void CWRotation(int FTHandle, ushort Step, ref uint Error)
        {
            // Same byte split as CCWRotation with a different opcode. A Step of 256 = 0x0100 is
            // sent as 00 then 01.
            byte Buffer1 = (byte)Step;
            byte Buffer2 = (byte)(Step >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, CWRotationCommand, Buffer1, Buffer2);
               
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("CWRotation: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function CWRotation

        //**********************************************************************************************************************
        
        /// <summary>
        /// Zwraca maksymalną wartość licznika jaką zarejestrował w czasie pracy silnika.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Maksymalna wartość licznika.</returns>
        public Int16 ReadCounterMax(int FTHandle, ref uint Error)
        {
            // Same three-byte reply and signed 16-bit decoding as ReadCounter, under its own
            // opcode. 0 is returned when every attempt fails.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadCounterMaxCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("ReadCounterMax: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function ReadCounterMax

        //**********************************************************************************************************************
        
        /// <summary>
        /// Zwraca minimalną wartość licznika jaką zarejestrował w czasie pracy silnika.
        /// </summary>                
        /// <param name="FTHandle">Identyfikaor urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Minimalna wartość licznika.</returns>
        public Int16 ReadCounterMin(int FTHandle, ref uint Error)
        {
            // Mirrors ReadCounterMax with the minimum opcode. A reply of 00 80 decodes to -32768,
            // the lowest value this format can carry.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadCounterMinCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("ReadCounterMin: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function ReadCounterMin

        //**********************************************************************************************************************
        
        /// <summary>
        /// Zwraca wersję DLL.
        /// </summary>                
        /// <returns>Numer wersji</returns>
        public double ReadVersionDll()
        {
            // Returns a local constant only: no device traffic and no Error argument.
            return CVersion;
        }//function ReadVersionDll

        //**********************************************************************************************************************
        
         /// <summary>
        /// Odczytuje wersję oprogramowania.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Numer wersji</returns>
        public double ReadVersionFirmware(int FTHandle, ref uint Error)
        {
            // Reply layout: one version byte followed by its checksum.
            double Version = 0;
            byte[] Buffer = new Byte[2];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadVersionFirmwareCommand, 0, 0);
                if (Error == FT_OK)                
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        // Maps the byte b to (b - 1) / 10 + 1, so 1 reads as 1.0, 11 as 2.0 and 13
                        // as 2.2, while a byte of 0 gives 0.9. Version stays 0 when all attempts
                        // fail.
                        Version = Convert.ToDouble(Buffer[0] - 1) / 10 + 1;
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("ReadVersionFirmware: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Version;
        }//function ReadVersionFirmware       

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje poziom wilgotności.
        /// </summary>
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Float</returns>
        public float READHUM(int FTHandle, ref uint Error)
        {

            // Five-byte reply: a four-byte float followed by the checksum byte.
            float Data = 0;
            Byte[] Buffer = new Byte[5];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, READHUMCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        // BitConverter reads the four bytes in the host's byte order. On a
                        // little-endian host, byte 0 is the least significant byte of the float.
                        Data = BitConverter.ToSingle(Buffer, 0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);

            if (Error != FT_OK)
            {
                WriteToLog("READHUM: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function READHUM

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje poziom temperatury i wilgotności jednocześnie.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator połączenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Float</returns>
        public float READTEMPHUM(int FTHandle, ref uint Error)
        {
            // Returns one float, decoded from a five-byte reply exactly as READHUM, under a
            // different opcode.
            float Data = 0;
            Byte[] Buffer = new Byte[5];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, READTEMPHUMCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToSingle(Buffer, 0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("READTEMPHUM: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function READTEMPHUM

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje napięcie z analogowego wejścia 1.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Wartość jakiej ciągnie urządzenie.</returns>
        public float READANALOG1(int FTHandle, ref uint Error)
        {
            // Same float reply layout. 0 is returned both for a real reading of 0 and when all
            // attempts fail, so Error is what tells them apart.
            float Data = 0;
            Byte[] Buffer = new Byte[5];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, READANALOG1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToSingle(Buffer, 0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("READANALOG1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }

            return Data;
        }//function READANALOG1
        
        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje napięcie z analogowego wejścia 2.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Wartość jakiej ciągnie urządzenie.</returns>
        public float READANALOG2(int FTHandle, ref uint Error)
        {
            // Identical to READANALOG1 apart from the opcode and the log text.
            float Data = 0;
            Byte[] Buffer = new Byte[5];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, READANALOG2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToSingle(Buffer, 0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("READANALOG2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function READANALOG2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje czy jest zasilanie podłączone do urządzenia.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>True/false</returns>
        public bool READ230(int FTHandle, ref uint Error)
        {
            // Reply layout: one status byte followed by its checksum.
            Byte[] Buffer = new Byte[2];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, READ230Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        // As in ReadDigitalChannel, only a verified 0 gives false. Running out of
                        // retries returns true.
                        if (Buffer[0] == 0) return false;
                    }

                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("READ230: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return true;
        }//function READ230

        //**********************************************************************************************************************
        
        /// <summary>
        /// Załącza funkcjonalność automatycznego wyłączania silnika po zamknięciu osłony.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void EAUTOCLOSE(int FTHandle, ref uint Error)
        {
            // Sends the opcode alone. It differs from DAUTOCLOSE only in the opcode, and
            // GAUTOCLOSE reads the resulting setting back.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, EAUTOCLOSECommand, 0, 0);                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("EAUTOCLOSE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function EAUTOCLOSE

        //**********************************************************************************************************************
        
        /// <summary>
        /// Wyłącza funkcjonalność automatycznego wyłączania silnika po zamknięciu osłony.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void DAUTOCLOSE(int FTHandle, ref uint Error)
        {
            // Opcode-only counterpart of EAUTOCLOSE. Acknowledgement 0 is the only success
            // condition.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, DAUTOCLOSECommand, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("DAUTOCLOSE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function DAUTOCLOSE

        //**********************************************************************************************************************        
        
        /// <summary>
        /// Odczytuje czy załączona jest funkcjonalność automatycznego wyłączania silnika po zamknięciu osłony.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Załączona -> true</returns>
        public bool GAUTOCLOSE(int FTHandle, ref uint Error)
        {
            // Two-byte reply, one flag byte plus checksum; a zero flag maps to false.
            Byte[] Buffer = new Byte[2];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GAUTOCLOSECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        // The early return happens only after a verified reply, so nothing needs
                        // logging on that path.
                        if (Buffer[0] == 0) return false;
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("GAUTOCLOSE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return true;
        }//function GAUTOCLOSE
        
        //**********************************************************************************************************************        
        
        /// <summary>
        /// Załącza funkcjonalność zapamiętania ostatniej pozycji osłony po odłączeniu zasilania urządzenia.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void EPOSSAVE(int FTHandle, ref uint Error)
        {
            // Opcode-only command, paired with DPOSSAVE and read back by GPOSSAVE.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, EPOSSAVECommand, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("EPOSSAVE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function EPOSSAVE

        //**********************************************************************************************************************        
        
        /// <summary>
        /// Wyłącza funkcjonalność zapamiętania ostatniej pozycji osłony po odłączeniu zasilania urządzenia.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void DPOSSAVE(int FTHandle, ref uint Error)
        {
            // Opcode-only counterpart of EPOSSAVE, retried up to CIterationJ times like the
            // others.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, DPOSSAVECommand, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("DPOSSAVE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function DPOSSAVE

        //**********************************************************************************************************************        
        
        /// <summary>
        /// Sprawdza czy załączona jest finkcjonalność zapamiętania ostatniej pozycji osłony po odlączeniu zasilania urządzenia.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Załączona -> true</returns>
        public bool GPOSSAVE(int FTHandle, ref uint Error)
        {
            // Same rule as GAUTOCLOSE of returning true on failure: only a verified zero byte
            // gives false.
            Byte[] Buffer = new Byte[2];
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GPOSSAVECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        if (Buffer[0] == 0) return false;
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GPOSSAVE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return true;
        }//function GPOSSAVE
                
        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje stan licznika.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Int</returns>
        public Int32 ReadCounterExt(int FTHandle, ref uint Error)
        {
            // BitConverter.ToInt32 takes bytes 0 to 3 in host byte order. On a little-endian host,
            // 10 27 00 00 gives 10000, and byte 4 is the checksum that Read has already verified.
            Byte[] Buffer = new Byte[5]; //4 + SUM
            Int32 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadCounterCommandExt, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToInt32(Buffer,0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("ReadCounterExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function ReadCounterExt

        //**********************************************************************************************************************
        
        /// <summary>
        /// Resetuje stan licznika.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void ResetCounterExt(int FTHandle, ref uint Error)
        {
            // Opcode-only reset of the 32-bit counter. A later ReadCounterExt shows the result.
            int Iteration;

            Iteration = CIterationJ;
            do
            {                
                Error = Write((uint)FTHandle, ResetCounterCommandExt, 0, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ResetCounterExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function ResetCounterExt

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia wartość licznika na wybrany poziom w trakcie otwierania osłony.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Min">Wartość jaką ma osiągnąć licznik.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetCounterMinExt(int FTHandle, Int32 Min, ref uint Error)
        {
            // Splits Min into four bytes, lowest first: 70000 = 0x00011170 gives 70 11 01 00, and
            // -1 gives FF FF FF FF.
            byte Buffer1 = (byte)Min;
            byte Buffer2 = (byte)(Min >> 8);
            byte Buffer3 = (byte)(Min >> 16);
            byte Buffer4 = (byte)(Min >> 24);

            uint Error2;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                // The low half goes first with command 1 and the high half second with command 2.
                // Both frames are sent on every attempt, even if the first one fails.
                Error2 = Write((uint)FTHandle, SETCOUNTERMINEXTCommand1, Buffer1, Buffer2);
                              
                // Error is the bitwise OR of the two statuses. It is FT_OK only if both are, but a
                // combined failure can be a number neither call returned: for example, 19 | 20 =
                // 23.
                Error = Error2 | Write((uint)FTHandle, SETCOUNTERMINEXTCommand2, Buffer3, Buffer4);

                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetCounterMinExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetCounterMinExt

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje minimalną wartość licznika w trakcie otwierania osłony.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Int</returns>
        public Int32 ReadCounterMinExt(int FTHandle, ref uint Error)
        {
            // Reads back, as one five-byte reply, the 32-bit value that SetCounterMinExt sends in
            // two halves.
            Byte[] Buffer = new Byte[5]; //4 + SUM
            Int32 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETCOUNTERMINEXTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToInt32(Buffer,0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadCounterMinExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function ReadCounterMinExt

        //**********************************************************************************************************************

        /// <summary>
        /// Ustawia wartość licznika na wybrany poziom, na którym ma zostać zakończona praca silnika w trakcie zamykania osłony.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Max">Wartość jaką ma osiągnąć licznik.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetCounterMaxExt(int FTHandle, Int32 Max, ref uint Error)
        {
            // Same split into two frames as SetCounterMinExt, using the maximum's command pair.
            // 70000 goes out as 70 11 and then 01 00.
            byte Buffer1 = (byte)Max;
            byte Buffer2 = (byte)(Max >> 8);
            byte Buffer3 = (byte)(Max >> 16);
            byte Buffer4 = (byte)(Max >> 24);

            uint Error2;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                // As with the minimum, both frames are always sent, and their statuses are
                // combined with OR on the next line.
                Error2 = Write((uint)FTHandle, SETCOUNTERMAXEXTCommand1, Buffer1, Buffer2);
                
                Error = Error2 | Write((uint)FTHandle, SETCOUNTERMAXEXTCommand2, Buffer3, Buffer4);

                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetCounterMaxExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetCounterMaxExt

        //**********************************************************************************************************************

        /// <summary>
        /// Odczytuje maksymalną wartość licznika w trakcie zamykania osłony.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Int</returns>
        public Int32 ReadCounterMaxExt(int FTHandle, ref uint Error)
        {
            // Reads the maximum back as one signed 32-bit value in a five-byte reply. It returns 0
            // on failure.
            Byte[] Buffer = new Byte[5]; //4 + SUM
            Int32 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETCOUNTERMAXEXTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToInt32(Buffer,0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadCounterMaxExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function ReadCounterMaxExt

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia czas usuwania efektu zakłóceń mechanicznych w systemie transmisji danych.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="DebounceTime">Czas eliminacji zakłóceń w milisekundach.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetCounterDebounceTimeExt(int FTHandle, ushort DebounceTime, ref uint Error)
        {
            // DebounceTime is split low byte first: 500 = 0x01F4 is sent as F4 then 01.
            byte Buffer1 = (byte)DebounceTime;
            byte Buffer2 = (byte)(DebounceTime >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETCOUNTERDEBOUNCETIMEEXTCommand, Buffer1, Buffer2);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            
            if (Error != FT_OK)
            {
                WriteToLog("SetCounterDebounceTimeExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetCounterDebounceTimeExt

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje czas usuwania efektu zakłóceń mechanicznych w systemie transmisji danych.
        /// </summary>                                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Czas eliminacji zakłóceń w milisekundach.</returns>
        public ushort ReadCounterDebounceTimeExt(int FTHandle, ref uint Error)
        {
            // Three-byte reply decoded as unsigned, so F4 01 reads as 500.
            ushort Data = 0;
            Byte[] Buffer = new Byte[3];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GetCounterDebounceTimeExtCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        // Casting through ushort keeps values from 32768 to 65535 positive, unlike
                        // the Int16 readers.
                        Data = (ushort)(Buffer[1] << 8);
                        Data = (ushort)(Data + Buffer[0]);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadCounterDebounceTimeExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function ReadCounterDebounceTimeExt

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość licznika osi otwierania.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Stan licznika [kroki].</returns>
        public Int32 ReadRotaryCounter1(int FTHandle, ref uint Error)
        {            
            // Four-byte signed count plus checksum, decoded as in ReadCounterExt.
            Byte[] Buffer = new Byte[5]; //4 + SUM
            Int32 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadRotaryCounter1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToInt32(Buffer,0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadRotaryCounter1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function ReadRotaryCounter1

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość licznika osi zamykania.
        /// </summary>      
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Stan licznika [kroki].</returns>
        public Int32 ReadRotaryCounter2(int FTHandle, ref uint Error)
        {            
            // Same as ReadRotaryCounter1 with the second opcode.
            Byte[] Buffer = new Byte[5]; //4 + SUM
            Int32 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadRotaryCounter2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToInt32(Buffer,0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadRotaryCounter2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function ReadRotaryCounter2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Resetuje stan licznika osi otwierania.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void ResetRotaryCounter1(int FTHandle, ref uint Error)
        {
            // Opcode-only reset. Success means the device acknowledged with 0; the counter is not
            // read back here.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ResetRotaryCounter1Command, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ResetRotaryCounter1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function ResetRotaryCounter1

        //**********************************************************************************************************************
        
        /// <summary>
        /// Resetuje stan licznika osi zamykania.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void ResetRotaryCounter2(int FTHandle, ref uint Error)
        {
            // Same as ResetRotaryCounter1 with the second opcode.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ResetRotaryCounter2Command, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ResetRotaryCounter2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function ResetRotaryCounter2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Uruchamia mechanizm automatycznego otwarcia osi otwierania.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void RotaryAutoOpen1(int FTHandle, ref uint Error)
        {
            // Opcode-only start command. It returns once the acknowledgement arrives, without
            // polling for progress.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, RotaryAutoOpen1Command, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("RotaryAutoOpen1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function RotaryAutoOpen1
        
        //**********************************************************************************************************************
        
        /// <summary>
        /// Uruchamia mechanizm automatycznego otwarcia osi zamykania.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void RotaryAutoOpen2(int FTHandle, ref uint Error)
        {
            // Same as RotaryAutoOpen1 with the second opcode.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, RotaryAutoOpen2Command, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("RotaryAutoOpen2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function RotaryAutoOpen2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Uruchamia mechanizm automatycznego zamknięcia osi otwierania.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void RotaryAutoClose1(int FTHandle, ref uint Error)
        {
            // Opcode-only start command, acknowledged like the open commands.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, RotaryAutoClose1Command, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("RotaryAutoClose1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function RotaryAutoClose1

        //**********************************************************************************************************************
        
        /// <summary>
        /// Uruchamia mechanizm automatycznego zamknięcia osi zamykania.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void RotaryAutoClose2(int FTHandle, ref uint Error)
        {
            // Same as RotaryAutoClose1 with the second opcode.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, RotaryAutoClose2Command, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("RotaryAutoClose2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function RotaryAutoClose2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Uruchamia mechanizm automatycznego powrotu do pozycji początkowej.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void GoHome(int FTHandle, ref uint Error)
        {
            // Opcode-only. If the device stops answering, the retries can add up to about 720 ms
            // of read timeouts (6 attempts × 6 reads × 20 ms) before the method returns.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GoHomeCommand, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GoHome: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function GoHome

        //**********************************************************************************************************************
        
        /// <summary>
        /// Natychmiast zatrzymuje pracę wszystkich silników.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void Stop(int FTHandle, ref uint Error)
        {
            // Uses the same retry loop as every other command, so even this call can take several
            // hundred milliseconds to give up on a device that does not answer.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, StopCommand, 0, 0);                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("Stop: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function Stop

        //**********************************************************************************************************************
        
        /// <summary>
        /// Wykonuje reset połączenia USB.
        /// </summary>
        /// <param name="FTHandle">Identyfikator połączenia</param>
        /// <param name="Error">Numer błędu.</param>
        public void FtReset(int FTHandle, ref uint Error)
        {
            // Calls the driver's port cycle directly, bypassing the framed protocol and the retry
            // loop. A single failure is logged at once.
            Error = FT_CyclePort((uint)FTHandle);

            if (Error != FT_OK)
            {
                WriteToLog("FtReset: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//FtReset

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość z analogowego wejścia 1.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Udział P1 [%].</returns>
        public float ReadMainAnalog1(int FTHandle, ref uint Error)
        {
            // Five-byte float reply like READANALOG1, under its own opcode.
            float Data = 0;
            Byte[] Buffer = new Byte[5];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, READMAINANALOG1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToSingle(Buffer, 0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("READMAINANALOG1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function ReadMainAnalog1
        
        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość z analogowego wejścia 2.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Udział P2 [%].</returns>
        public float ReadMainAnalog2(int FTHandle, ref uint Error)
        {
            // Same as ReadMainAnalog1 with the second opcode.
            float Data = 0;
            Byte[] Buffer = new Byte[5];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, READMAINANALOG2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToSingle(Buffer, 0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("READMAINANALOG2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function ReadMainAnalog2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość ciśnienia.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Float</returns>
        public float ReadPressure(int FTHandle, ref uint Error)
        {
            // Float reply: four data bytes plus checksum, 0 on failure.
            float Data = 0;
            Byte[] Buffer = new Byte[5];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, READPRESSURECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToSingle(Buffer,0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("READPRESSURE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function ReadPressure

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje temperaturę wewnętrzną.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Float</returns>
        public float ReadTempIn(int FTHandle, ref uint Error)
        {            
            // Same float decoding as ReadPressure, under its own opcode.
            float Data = 0;
            Byte[] Buffer = new Byte[5]; //4 + SUM

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, READTEMPINCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToSingle(Buffer,0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("READTEMPIN: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function ReadTempIn

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje temperaturę zewnętrzną.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Float</returns>
        public float ReadTempOut(int FTHandle, ref uint Error)
        {            
            // Same float decoding as ReadTempIn, under its own opcode.
            float Data = 0;
            Byte[] Buffer = new Byte[5]; //4 + SUM

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, READTEMPOUTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToSingle(Buffer,0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("READTEMPOUT: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function ReadTempOut

        //**********************************************************************************************************************
        
        /// <summary>
        /// Wprowadza system w stan oczekiwania.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void StandByOff(int FTHandle, ref uint Error)
        {
            // Opcode-only command. It and StandByOn differ only in opcode and log text.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, STANDBYOFFCommand, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("STANDBYOFF: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function StandByOff

        //**********************************************************************************************************************
        
        /// <summary>
        /// Wybudza system ze stanu oczekiwania.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void StandByOn(int FTHandle, ref uint Error)
        {
            // Opcode-only counterpart of StandByOff.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, STANDBYONCommand, 0, 0);                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("STANDBYON: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function StandByOn

        //**********************************************************************************************************************

        /// <summary>
        /// Odczytuje informację o trybie pracy: podpięte zasilanie, podłączony stand by, tryb stand by.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Informacji o stanie systemu</returns>
        public byte GetPowerState(int FTHandle, ref uint Error)
        {
            // Returns the raw status byte without interpreting its bits; it is 0 on failure.
            Byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GPOWERSTATECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GPOWERSTATE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function GetPowerState

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawienie liczby impulsów na jeden obrót silnika.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Max">Liczba impulsów na jeden obrót.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetImpPerTurn(int FTHandle, UInt32 Max, ref uint Error)
        {
            // Unsigned 32-bit value split like SetCounterMaxExt: 0x12345678 goes as 78 56 in the
            // first frame and 34 12 in the second.
            byte Buffer1 = (byte)Max;
            byte Buffer2 = (byte)(Max >> 8);
            byte Buffer3 = (byte)(Max >> 16);
            byte Buffer4 = (byte)(Max >> 24);
                        
            uint Error2;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error2 = Write((uint)FTHandle, SETIMPPERTURN1Command, Buffer1, Buffer2);                

                // Same OR-combined status as the other setters that use two frames.
                Error = Error2 | Write((uint)FTHandle, SETIMPPERTURN2Command, Buffer3, Buffer4);

                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SETIMPPERTURN: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetImpPerTurn

        //**********************************************************************************************************************

        /// <summary>
        /// Odczytuje wartość ilości impulsów na jeden obrót silnika.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Int</returns>
        public Int32 GetImpPerTurn(int FTHandle, ref uint Error)
        {
            // Decoded as signed Int32 although SetImpPerTurn takes UInt32. A stored value of
            // 0x80000000 or above reads back negative: 0x80000000 gives -2147483648.
            Byte[] Buffer = new Byte[5]; //4 + SUM
            Int32 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETIMPPERTURNCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = BitConverter.ToInt32(Buffer, 0);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetImpPerTurn: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetImpPerTurn

        //**********************************************************************************************************************
        
        /// <summary>
        /// Uruchamia tryb aktualizacji oprogramowania na USB.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void UpdateFirmware(int FTHandle, ref uint Error)
        {       
            // Opcode-only. After an acknowledged call, the device is expected to enter another
            // mode, and later commands on this handle may not be answered.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, UPDATEFIRMWARECommand, 0, 0);                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("UpdateFirmware: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function UpdateFirmware

        //**********************************************************************************************************************
        
        /// <summary>
        /// Rozpoczyna tryb aktualizacji rotary oprogramowania poprzez USB.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void UpdateRotaryFirmwareSerial(int FTHandle, ref uint Error)
        {
            // Opcode-only, like UpdateFirmware, with its own opcode.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, UPDATEROTARYFIRMWARESERIALCommand, 0, 0);                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("UPDATEROTARYFIRMWARESERIAL: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function UpdateRotaryFirmwareSerial

        //**********************************************************************************************************************

        /// <summary>
        /// Rozpoczyna tryb aktualizacji rotary oprogramowania poprzez RF.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void UpdateRotaryFirmwareRF(int FTHandle, ref uint Error)
        {
            // Opcode-only, like UpdateRotaryFirmwareSerial, with the RF opcode.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, UPDATEROTARYFIRMWARERFCommand, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("UPDATEROTARYFIRMWARERF: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function UpdateRotaryFirmwareRF
        
        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje poziom sygnału przyłączonego urządzenia Rotary.
        /// </summary>
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Wartość odebranego sygnału.</returns>
        public byte ReadLinkStrength(int FTHandle, ref uint Error)
        {
            // One raw byte plus checksum, returned without scaling.
            Byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadLinkStrengthCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadLinkStrength Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function ReadLinkStrength

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia progi zasilania silnikow głównego.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="voltage">Poziom napięcia bateryjnego</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetLowVoltageMain(int FTHandle, float voltage, ref uint Error)
        {
            // Scales volts to tenths and clamps: 12.5 becomes 125 = 0x007D, sent as 7D 00. 50 or
            // more becomes 500 and negative input becomes 0. Anything below a tenth is truncated,
            // so 12.56 becomes 125.
            byte Buffer1;
            byte Buffer2;
            // The cast runs before the clamps, and the clamps override its result for input
            // outside 0 to 50.
            Int16 Limit = (Int16)(voltage * 10);
            if (voltage >= 50) Limit = 500; 
            if (voltage < 0) Limit = 0;
            Buffer1 = (byte)Limit;
            Buffer2 = (byte)(Limit >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SetLowVoltageMainCommand, Buffer1, Buffer2);                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetLowVoltageMain: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetLowVoltageMain

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia progi zasilania silnikow rotary.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="voltage">Poziom napięcia bateryjnego.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetLowVoltageRotary(int FTHandle, float voltage, ref uint Error)
        {
            // Same scaling and clamping as SetLowVoltageMain, sent with the rotary opcode.
            byte Buffer1;
            byte Buffer2;
            Int16 Limit = (Int16)(voltage * 10);
            if (voltage >= 50) Limit = 500; 
            if (voltage < 0) Limit = 0;
            Buffer1 = (byte)Limit;
            Buffer2 = (byte)(Limit >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SetLowVoltageRotaryCommand, Buffer1, Buffer2);                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetLowVoltageRotary: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetLowVoltageRotary

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje progi zasilania silnikow głównego.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Poziom napięcia bateryjnego.</returns>
        public float GetLowVoltageMain(int FTHandle, ref uint Error)
        {
            // Reads the tenths value back as signed 16-bit and divides by 10, so 125 reads as
            // 12.5.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GetLowVoltageMainCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetLowVoltageMain: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data / 10f; 
        }//function GetLowVoltageMain

        //**********************************************************************************************************************

        /// <summary>
        /// Odczytuje progi zasilania silnikow rotary.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Poziom napięcia bateryjnego.</returns>
        public float GetLowVoltageRotary(int FTHandle, ref uint Error)
        {
            // Same decoding as GetLowVoltageMain with the rotary opcode.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GetLowVoltageRotaryCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetLowVoltageRotary: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data / 10f;
        }//function GetLowVoltageRotary

        //**********************************************************************************************************************
        
        /// <summary>
        /// Zapisuje wartość różnicy pomiędzy addresem początkowym enkodera a addresem w którym znajduje sie magnes.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">Liczba stanów enkodera pomiędzy przesunięciem osłony a czujnikiem home.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetHomeSensorPosition(int FTHandle, Int16 data, ref uint Error)
        {
            // Signed value split low byte first. -2 is sent as FE FF because the shift keeps the
            // sign.
            byte Buffer1 = (byte)data;
            byte Buffer2 = (byte)(data >> 8);            

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SetHomeSensorPositionCommand, Buffer1, Buffer2);                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetHomeSensorPosition: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetHomeSensorPosition

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość różnicy pomiędzy addresem początkowym enkodera a addresem w którym znajduje sie magnes.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Odległość w ticks.</returns>
        public Int16 GetHomeSensorPosition(int FTHandle, ref uint Error)
        {
            // Decoded with the same signed rule, so FE FF reads back as -2.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GetHomeSensorPositionCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetHomeSensorPosition: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function GetHomeSensorPosition

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje liczbę włączeń DC motora.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Stan licznika włączeń.</returns>
        public UInt16 ReadStartCnt(int FTHandle, ref uint Error)
        {
            // Unsigned 16-bit decoding: bytes FF FF give 65535.
            Byte[] Buffer = new Byte[3];
            UInt16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadStartCntCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (UInt16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadStartCnt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function ReadStartCnt

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje czy wykonana została poprzednia komenda i gotowe jest wykonywanie kolejnej.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tak lub Nie.</returns>
        public bool Ready(int FTHandle, ref uint Error)
        {
            // Same rule as READ230: false only for a verified zero byte, and a failed exchange
            // returns true.
            Byte[] Buffer = new Byte[2];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadyCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        if (Buffer[0] == 0) return false;
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("Ready: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return true;
        }//function Ready

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje czasowy zakres powoduący rejestrację zatrzymania silnika podczas ruchu osłony.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Zakres w ms.</returns>
        public ushort ReadStopTime(int FTHandle, ref uint Error)
        {
            // The one reply byte is multiplied by 100: 15 gives 1500 and 255 gives 25500.
            Byte[] Buffer = new Byte[2];
            ushort Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GetStopTimeCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (ushort)(Buffer[0] * 100);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadStopTime Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data; 
        }//function ReadStopTime

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość zakresu czasowego n aktóry moze zarejestrować zatrzymanie silnika.
        /// </summary>                    
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">Wartość jaką ma posiadać zakres w ms.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetStopTime(int FTHandle, uint data, ref uint Error)
        {
            // Converts to the same one-byte scale: 1550 becomes 15, so the remainder is dropped
            // and reads back as 1500. Anything above 25500 becomes 255, and the value is repeated
            // in both argument bytes.
            byte Buffer1;
            byte Buffer2;
            if (data > 25500) data = 255; else data = data / 100;

            Buffer1 = (byte)data;
            Buffer2 = (byte)data;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SetStopTimeCommand, Buffer1, Buffer2);                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetStopTime: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetStopTime

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia czas usuwania efektu zakłóceń mechanicznych w systemie transmisji danych.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="DebounceTime">Czas eliminacji zakłóceń w milisekundach.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetDebounceTimeInputs(int FTHandle, ushort DebounceTime, ref uint Error)
        {
            // Same split, low byte first, as SetCounterDebounceTimeExt, under the opcode for the
            // inputs.
            byte Buffer1 = (byte)DebounceTime;
            byte Buffer2 = (byte)(DebounceTime >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SetDebounceTimeInputsCommand, Buffer1, Buffer2);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);

            if (Error != FT_OK)
            {
                WriteToLog("SetDebounceTimeInputs: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetDebounceTimeInputs

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje czas usuwania efektu zakłóceń mechanicznych w systemie transmisji danych.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Czas eliminacji zakłóceń w milisekundach.</returns>
        public ushort ReadDebounceTimeInputs(int FTHandle, ref uint Error)
        {
            // Unsigned decoding like ReadCounterDebounceTimeExt: 2C 01 reads as 300.
            ushort Data = 0;
            Byte[] Buffer = new Byte[3];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadDebounceTimeInputsCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (ushort)(Buffer[1] << 8);
                        Data = (ushort)(Data + Buffer[0]);
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadDebounceTimeInputs: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function ReadDebounceTimeInputs

        //**********************************************************************************************************************
        
        /// <summary>
        /// Rozpoczyna proces szukania czujnika home podczas zamykania w obecno roll off.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public void FindHome(int FTHandle, ref uint Error)
        {
            // Opcode-only start command, acknowledged and not awaited.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, FindHomeCommand, 0, 0);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
           if (Error != FT_OK)
            {
                WriteToLog("FindHome: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function FindHome

        //**********************************************************************************************************************
        
        /// <summary>
        /// Sprawdza czy negatywny stan czujnika H nie startuje funkvji powrotu.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data"> Domyślnie w niższym stanie, ze enkodera optycznego jest przekazywany sygnał do urządzenia funkvji 
        ///                     powrotu, jeżeli opcja=1 to czujnik włączony odwróci sygnał.. </param>
        /// <param name="Error">Numer błędu.</param>
        public void NegHomeSensorActiveState(int FTHandle, byte data, ref uint Error)
        {
            // data is sent unchanged in both argument bytes, with no range check.
            byte Buffer1 = data;
            byte Buffer2 = data;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, NegHomeSensorActiveStateCommand, Buffer1, Buffer2);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("NegHomeSensorActiveState: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function NegHomeSensorActiveState

        //**********************************************************************************************************************
        
        /// <summary>
        /// Sprawdza czy zasilanie silnika ma zostać odcięte w momencie podejścia pod czujnik Home.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">0 - wyłączone, 1 - załączone.</param>
        /// <param name="Error">Numer błędu.</param>
        public void PowerOnlyAtHome(int FTHandle, byte data, ref uint Error)
        {
            // data is sent unchanged in both argument bytes, like NegHomeSensorActiveState.
            byte Buffer1 = data;
            byte Buffer2 = data;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, PowerOnlyAtHomeCommand, Buffer1, Buffer2);
                
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("PowerOnlyAtHome: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function PowerOnlyAtHome

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia wielkość przekroczenia limitu zamykania osłony.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">Poziom liczby impulsów.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetAutoCloseEvents(int FTHandle, uint data, ref uint Error)
        {
            // Clamped to one byte, then repeated in both argument bytes: 300 is sent as FF FF and
            // 40 as 28 28.
            byte Buffer1;
            byte Buffer2;
            if (data > 255) data = 255;

            Buffer1 = (byte)data;
            Buffer2 = (byte)data;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SetAutoCloseEventsCommand, Buffer1, Buffer2);               
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetAutoCloseEvents: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetAutoCloseEvents

        //**********************************************************************************************************************

        /// <summary>
        /// Odczytuje wartość limitu zamykania osłony.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>        
        /// <returns>Liczba impulsow.</returns>
        public byte GetAutoCloseEvents(int FTHandle, ref uint Error)
        {
            // Returns the raw setting byte, 0 on failure.
            Byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GetAutoCloseEventsCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetAutoCloseEvents: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetAutoCloseEvents
        
        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia wielkość przejechania silnika zamykania po zamknięciu kontaktronu.
        /// </summary>        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">Liczba impulsow za zamknięciem kontaktronu.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetAutoCloseTime(int FTHandle, uint data, ref uint Error)
        {
            // Same clamp-and-duplicate encoding as SetAutoCloseEvents.
            byte Buffer1;
            byte Buffer2;
            if (data > 255) data = 255;

            Buffer1 = (byte)data;
            Buffer2 = (byte)data;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SetAutoCloseTimeCommand, Buffer1, Buffer2);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetAutoCloseTime: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetAutoCloseTime

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość automatycznego zmniejszenia przemieszczenia osłony 
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Liczba impulsow.</returns>
        public byte GetAutoCloseTime(int FTHandle, ref uint Error)
        {
            // Returns the raw byte that SetAutoCloseTime stores, 0 on failure.
            Byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GetAutoCloseTimeCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetAutoCloseTime: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetAutoCloseTime

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia rodzaju dekodera.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">0 - 30 impulsów, 1 - 90 impulsów, 2,3 - HDP, 4 - magnetic.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetShutterConfig(int FTHandle, uint data, ref uint Error)
        {
            // Same clamp-and-duplicate encoding. Nothing limits data to the values listed in the
            // doc comment, so 5 to 255 are sent as given.
            byte Buffer1;
            byte Buffer2;
            
            if (data > 255) data = 255;

            Buffer1 = (byte)data;
            Buffer2 = (byte)data;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SetShutterConfigCommand, Buffer1, Buffer2);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetShutterConfig: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetShutterConfig

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje rodzaj dekodera.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tryb dekodera.</returns>
        public byte GetShutterConfig(int FTHandle, ref uint Error)
        {
            // Returns the raw configuration byte, 0 on failure.
            Byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GetShutterConfigCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetShutterConfig: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetShutterConfig

        //**********************************************************************************************************************

         /// <summary>
        /// Odczytuje wersję oprogramowania dla urządzenia rotary.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Wersja oprogramowania.</returns>
        public double ReadVersionFirmwareRotary(int FTHandle, ref uint Error)
        {
            // Same byte-to-version mapping as ReadVersionFirmware, (b - 1) / 10 + 1, under the
            // rotary opcode.
            double Version = 0;
            byte[] Buffer = new Byte[2];

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadVersionFirmwareRotaryCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Version = Convert.ToDouble(Buffer[0] - 1) / 10 + 1;
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadVersionFirmwareRotary: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Version;
        }//function ReadVersionFirmwareRotary

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje tryb komunikacji 0 - lora, 1 - rf.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tryb komunikacji.</returns>
        public byte ReadCommunicationMode(int FTHandle, ref uint Error)
        {
            // Returns the raw mode byte; a failed read also returns 0, the same value as one of
            // the documented modes.
            byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, ReadCommunicationModeCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("ReadCommunicationMode Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;

        }//function ReadCommunicationMode

        //**********************************************************************************************************************

        /// <summary>
        /// Ustawia rodzaj transmisji pomiędzy urządzeniem Rotary i Main, 0 - lora, 1 - rf.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="mode">Tryb komunikacji.</param>
        /// <param name="Error">Numer błędu.</param>
        public void WriteCommunicationMode(int FTHandle, byte mode, ref uint Error)
        {
            // mode goes in the first argument byte unchecked, so values other than 0 and 1 are
            // sent as given.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, WriteCommunicationModeCommand, mode, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog(" WriteCommunicationMode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function WriteCommunicationMode

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia tryb termostatu 1. 0 - wyłączony, 1 - włączony.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="mode">Tryb termostatu.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm1mode(int FTHandle, byte mode, ref uint Error)
        {
            // mode goes in the first argument byte with 0 in the second, without a range check.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM1MODECommand, mode, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm1mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm1mode

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia tryb wyjścia OUT1 termostatu 1.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="mode">Tryb termostatu.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm1out1(int FTHandle, byte mode, ref uint Error)
        {
            // Same one-byte encoding as SetTherm1mode with the OUT1 opcode.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM1OUT1Command, mode, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog(" SetTherm1out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm1out1

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia tryb wyjścia OUT2 termostatu 1.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="mode">Tryb termostatu.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm1out2(int FTHandle, byte mode, ref uint Error)
        {
            // Same one-byte encoding with the OUT2 opcode.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM1OUT2Command, mode, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm1out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm1out2

        //**********************************************************************************************************************

        /// <summary>
        /// Ustawia hysteryzę termostatu 1.
        /// </summary>      
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">Nastawa.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm1Hist(int FTHandle, float data, ref uint Error)
        {
            // Scales to hundredths as signed 16-bit, low byte first: 1.5 becomes 150 = 0x0096,
            // sent as 96 00. Digits beyond hundredths are truncated toward zero. The scaled value
            // must fit Int16 (about -327.68 to 327.67) to be sent as intended.
            byte Buffer1;
            byte Buffer2;
            Int16 temp = (Int16)(data * 100);
            Buffer1 = (byte)(temp);
            Buffer2 = (byte)(temp >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM1HISTCommand, Buffer1, Buffer2);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm1Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }

        }//function SetTherm1Hist

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia wartość termostatu 1.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">Nastawa.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm1Val(int FTHandle, float data, ref uint Error)
        {
            // Same hundredths encoding: 21.5 becomes 2150 = 0x0866, sent as 66 08, and -5.25
            // becomes -525 = 0xFDF3, sent as F3 FD.
            byte Buffer1;
            byte Buffer2;
            Int16 temp = (Int16)(data * 100);
            Buffer1 = (byte)(temp);
            Buffer2 = (byte)(temp >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM1VALCommand, Buffer1, Buffer2);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm1Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm1Val

        //**********************************************************************************************************************

        /// <summary>
        /// Odczytuje tryb termostatu 1.
        /// </summary>                        
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        public byte GetTherm1mode(int FTHandle, ref uint Error)
        {
            // Returns the raw mode byte from a two-byte reply, 0 on failure.
            byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM1MODECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm1mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetTherm1mode

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje tryb wyjścia OUT1 termostatu 1.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tryb.</returns>
        public byte GetTherm1out1(int FTHandle, ref uint Error)
        {
            // Raw OUT1 mode byte, decoded like GetTherm1mode.
            byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM1OUT1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm1out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetTherm1out1

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje tryb wyjścia OUT2 termostatu 1.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tryb.</returns>
        public byte GetTherm1out2(int FTHandle, ref uint Error)
        {
            // Raw OUT2 mode byte, decoded like GetTherm1mode.
            byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM1OUT2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm1out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetTherm1out2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość hystereza termostatu 1.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Wartość nastawy.</returns>
        public float GetTherm1Hist(int FTHandle, ref uint Error)
        {
            // Decodes signed hundredths: 96 00 gives 1.5, and 6A FF gives -256 + 106 = -150, which
            // is -1.5.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM1HISTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm1Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data / 100f;
        }//function GetTherm1Hist

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość termostatu 1.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Wartość nastawy.</returns>
        public float GetTherm1Val(int FTHandle, ref uint Error)
        {
            // Same decoding: 66 08 reads back as 2150 / 100 = 21.5. 0 on failure is
            // indistinguishable from a setpoint of 0 without Error.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM1VALCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm1Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data / 100f;
        }//function GetTherm1Val

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia tryb termostatu 2. 0 - wyłączony, 1 - włączony.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="mode">Tryb termostatu.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm2mode(int FTHandle, byte mode, ref uint Error)
        {
            // Thermostat 2 uses the same one-byte mode encoding as thermostat 1, under its own
            // opcode.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM2MODECommand, mode, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm2mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm2mode

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia tryb wyjścia OUT1 termostatu 2.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="mode">Tryb termostatu.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm2out1(int FTHandle, byte mode, ref uint Error)
        {
            // OUT1 mode for thermostat 2, encoded like SetTherm1out1.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM2OUT1Command, mode, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog(" SetTherm2out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm2out1

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia tryb wyjścia OUT2 termostatu 2.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="mode">Tryb termostatu.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm2out2(int FTHandle, byte mode, ref uint Error)
        {
            // OUT2 mode for thermostat 2, encoded like SetTherm1out2.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM2OUT2Command, mode, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm2out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm2out2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia wartość hysteryzę termostatu 2.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">Nastawa.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm2Hist(int FTHandle, float data, ref uint Error)
        {
            // Hundredths encoding as in SetTherm1Hist: 0.75 becomes 75 = 0x004B, sent as 4B 00.
            byte Buffer1;
            byte Buffer2;
            Int16 temp = (Int16)(data * 100);
            Buffer1 = (byte)(temp);
            Buffer2 = (byte)(temp >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM2HISTCommand, Buffer1, Buffer2);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm2Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm2Hist

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia wartość termostatu 2.
        /// </summary>
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">Nastawa.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm2Val(int FTHandle, float data, ref uint Error)
        {
            // Hundredths encoding as in SetTherm1Val: 18.25 becomes 1825 = 0x0721, sent as 21 07.
            byte Buffer1;
            byte Buffer2;
            Int16 temp = (Int16)(data * 100);
            Buffer1 = (byte)(temp);
            Buffer2 = (byte)(temp >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM2VALCommand, Buffer1, Buffer2);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm2Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm2Val

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje tryb termostatu 2.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tryb.</returns>
        public byte GetTherm2mode(int FTHandle, ref uint Error)
        {
            // Raw mode byte for thermostat 2, 0 on failure.
            byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM2MODECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm2mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetTherm2mode

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje tryb wyjścia OUT1 termostatu 2.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tryb.</returns>
        public byte GetTherm2out1(int FTHandle, ref uint Error)
        {
            // Raw OUT1 mode byte for thermostat 2.
            byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM2OUT1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm2out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetTherm2out1

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje tryb wyjścia OUT2 termostatu 2.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tryb.</returns>
        public byte GetTherm2out2(int FTHandle, ref uint Error)
        {
            // Raw OUT2 mode byte for thermostat 2.
            byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM2OUT2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm2out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetTherm2out2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość hysteryzę termostatu 2.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Wartość nastawy.</returns>
        public float GetTherm2Hist(int FTHandle, ref uint Error)
        {
            // Signed hundredths as in GetTherm1Hist: 4B 00 reads back as 0.75.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM2HISTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm2Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data / 100f;
        }//function GetTherm2Hist

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość termostatu 2.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Wartość nastawy.</returns>
        public float GetTherm2Val(int FTHandle, ref uint Error)
        {
            // Signed hundredths: 21 07 reads back as 1825 / 100 = 18.25.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM2VALCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm2Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data / 100f;
        }//function GetTherm2Val

        //**********************************************************************************************************************
        
        public void SetTherm3mode(int FTHandle, byte mode, ref uint Error)
        {
            // Thermostat 3 mode: one unchecked byte in the first argument, 0 in the second, like
            // the other thermostats.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM3MODECommand, mode, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm3mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm3mode

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia tryb wyjścia OUT1 termostatu 3.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="mode">Tryb termostatu.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm3out1(int FTHandle, byte mode, ref uint Error)
        {
            // OUT1 mode for thermostat 3, same encoding as the other OUT1 setters.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM3OUT1Command, mode, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog(" SetTherm3out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm3out1

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia tryb wyjścia OUT2 termostatu 3.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="mode">Tryb termostatu.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm3out2(int FTHandle, byte mode, ref uint Error)
        {
            // OUT2 mode for thermostat 3, same encoding as the other OUT2 setters.
            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM3OUT2Command, mode, 0);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm3out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm3out2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia wartość hysteryzę termostatu 3.
        /// </summary>               
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">Nastawa.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm3Hist(int FTHandle, float data, ref uint Error)
        {
            // Hundredths encoding: 2.0 becomes 200 = 0x00C8, sent as C8 00. Values are truncated,
            // so 2.009 also sends 200.
            byte Buffer1;
            byte Buffer2;
            Int16 temp = (Int16)(data * 100);
            Buffer1 = (byte)(temp);
            Buffer2 = (byte)(temp >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM3HISTCommand, Buffer1, Buffer2);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm3Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm3Hist

        //**********************************************************************************************************************
        
        /// <summary>
        /// Ustawia wartość termostatu 3.
        /// </summary>    
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="data">Nastawa.</param>
        /// <param name="Error">Numer błędu.</param>
        public void SetTherm3Val(int FTHandle, float data, ref uint Error)
        {
            // Hundredths encoding: -10.5 becomes -1050 = 0xFBE6, sent as E6 FB.
            byte Buffer1;
            byte Buffer2;
            Int16 temp = (Int16)(data * 100);
            Buffer1 = (byte)(temp);
            Buffer2 = (byte)(temp >> 8);

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, SETTHERM3VALCommand, Buffer1, Buffer2);
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("SetTherm3Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
        }//function SetTherm3Val

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje tryb termostatu 3.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tryb.</returns>
        public byte GetTherm3mode(int FTHandle, ref uint Error)
        {
            // Raw mode byte for thermostat 3, 0 on failure.
            byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM3MODECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm3mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetTherm3mode

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje tryb wyjścia OUT1 termostatu 3.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tryb.</returns>
        public byte GetTherm3out1(int FTHandle, ref uint Error)
        {
            // Raw OUT1 mode byte for thermostat 3.
            byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM3OUT1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm3out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetTherm3out1

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje tryb wyjścia OUT2 termostatu 3.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Tryb.</returns>
        public byte GetTherm3out2(int FTHandle, ref uint Error)
        {
            // Raw OUT2 mode byte for thermostat 3.
            byte[] Buffer = new Byte[2];
            byte Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM3OUT2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm3out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data;
        }//function GetTherm3out2

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość hysteryzę termostatu 3.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Wartość nastawy.</returns>
        public float GetTherm3Hist(int FTHandle, ref uint Error)
        {
            // Signed hundredths: C8 00 reads back as 2.0.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM3HISTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm3Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data / 100f;
        }//function GetTherm3Hist

        //**********************************************************************************************************************
        
        /// <summary>
        /// Odczytuje wartość termostatu 3.
        /// </summary>                
        /// <param name="FTHandle">Identyfikator urządzenia.</param>
        /// <param name="Error">Numer błędu.</param>
        /// <returns>Wartość nastawy.</returns>
        public float GetTherm3Val(int FTHandle, ref uint Error)
        {
            // Signed hundredths: E6 FB gives -1280 + 230 = -1050, which reads back as -10.5.
            Byte[] Buffer = new Byte[3];
            Int16 Data = 0;

            int Iteration;

            Iteration = CIterationJ;
            do
            {
                Error = Write((uint)FTHandle, GETTHERM3VALCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((uint)FTHandle, ref Buffer);
                    if (Error == FT_OK)
                    {
                        Data = (Int16)(Buffer[1] << 8);
                        Data += Buffer[0];
                    }
                }
                Iteration--;
            } while (Error != FT_OK && Iteration > 0);
            if (Error != FT_OK)
            {
                WriteToLog("GetTherm3Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString());
            }
            return Data / 100f;
        }//function GetTherm3Val
   }//class DCMClass_2_0
}//namespace
