/*
 * Talks to an IQ display unit through Modbus register reads and writes, adding display-specific
 * configuration, language and status handling to Fixed. Production and PCB trace data are written
 * inside a section handshake: write 0 to 8000, open 8001 by polling it and writing 1, write the
 * data, copy 8004 into 8002, write 2 to 8001, then read the device's result code from 8003. The
 * language upload uses a similar handshake around a stream of 220-byte string packets. Two status
 * words read from register 1500 are cached in fields shared by the notification, status and
 * overall-status methods.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Threading;

namespace Renriren.Device
{
    public class IQDisplay : Fixed
    {
        #region Special types and data
        /// <summary>
        /// Last two 32-bit status words read from register 1500; GetOverallStatus reads only these
        /// fields, so they stay 0 on a virtual device and keep their old values when a status read
        /// fails.
        /// </summary>
        private uint Status1 = 0;
        private uint Status2 = 0;
        #endregion Special types and data

        #region Properties
        /// <summary>
        /// The cast only holds because the Language setter below wraps every assigned value in
        /// IQDisplay.LanguageData.
        /// </summary>
        public new LanguageData IQLanguage
        {
            get => (LanguageData)this.Language;
        }

        /// <summary>
        /// Holds because InitData assigns an IQDisplay.ConfigurationData; any other Configuration
        /// object assigned later would make this cast throw InvalidCastException.
        /// </summary>
        public new ConfigurationData IQDisplayConfiguration
        {
            get => (ConfigurationData)base.Configuration;
        }

        public override Device.LanguageData Language
        {
            get
            {
                return base.Language;
            }
            set
            {
                // Wrapping the incoming object with this device as parent keeps base.Language an
                // IQDisplay.LanguageData after every assignment, which the IQLanguage cast relies
                // on.
                base.Language = new LanguageData(this, value);
            }
        }
        #endregion Properties

        #region Useful values
        /// <summary>
        /// Only language changes and bootloader entry are reported as supported; every other
        /// feature returns false.
        /// </summary>
        public override bool SupportsFeature(FeatureType feature)
        {
            switch (feature)
            {
                case FeatureType.ChangeLanguage: return true;
                case FeatureType.Bootloader: return true;
                default: return false;
            }
        }
        #endregion Useful values

        #region Initialisation and setup
        protected override void InitData(Device dev)
        {
            // This assignment runs the overridden Language setter, so the new object is wrapped
            // once more with this device as parent.
            Language = new LanguageData(dev);
            // ConfigurationData here resolves to the nested IQDisplay.ConfigurationData, not the
            // Fixed one.
            Configuration = new ConfigurationData(dev);
        }

        /// <summary>
        /// The setter discards its value, so the type is always XgardIQDisplay.
        /// </summary>
        public override DeviceType Type { get { return DeviceType.XgardIQDisplay; } set { } }

        public override void InitVirtual(string _filename, IDatabaseConnectionFactory dbFactory = null)
        {
            base.InitVirtual(_filename, dbFactory);
            Identifier = "IQ-Display";
        }
        /// <summary>
        /// A failed write returns false at once without waiting; only a successful one is followed
        /// by WaitOnBuffer(8001) before the result is returned.
        /// </summary>
        public override bool Write(int Address, byte[] bytes)
        {
            bool resultOk = base.Write(Address, bytes);
            if (resultOk == true)
            {
                WaitOnBuffer(8001);
            }
            return resultOk;
        }
        #endregion Initialisation and setup

        #region Configuration
        public class ConfigurationData : Fixed.ConfigurationData
        {
            /// <summary>
            /// Values are compared as ints against the sections list given to WriteToDevice; Header
            /// is an alias of Production, both 0.
            /// </summary>
            public enum SectionID
            {
                Production,
                Config,
                Language,
                PCBTrace,
                Header = Production
            }

            public override string TableName
            {
                get
                {
                    return "IQDisplay_Configuration";
                }
            }

            public string SerialNumber { get; set; } = "";
            public int DateOfManufacture { get; set; } = 0;
            public uint HARTID { get; set; } = 0;
            public string PartCode { get; set; } = "";
            public string CertificationCode { get; set; } = "";
            public string PCBTrace { get; set; } = "";
            public string IncrementingSerialNumber { get; set; } = "";
            public string ProgrammingTraceNumber { get; set; } = "";
            public ushort SelectedLanguage { get; set; } = 0;
            public ushort Brightness { get; set; } = 50;

            public ConfigurationData(Device par) : base(par) { }

            /// <summary>
            /// Database storage is a no-op for this configuration: both database methods report
            /// success without touching any table.
            /// </summary>
            public override bool WriteToDatabase(bool insert = false)
            {
                return true;
            }

            public override bool ReadFromDatabase()
            {
                return true;
            }

            /// <summary>
            /// Reads 66 registers (132 bytes) at 8500 and decodes them by byte offset: serial 0–15,
            /// manufacture date 16–19, part code 20–55, certification 56–63, incrementing serial
            /// 64–79, PCB trace 80–111, HART ID 112–115, programming trace 116–131. Two words at
            /// 8006 then give language and brightness. If the first read fails, no field changes.
            /// </summary>
            public override bool ReadFromDevice()
            {
                // Read production data
                if (!Read(8500, 66))
                {
                    return false;
                }
                else
                {
                    byte[] dataBytes = MBComms.ResultBytes;
                    this.SerialNumber = AppGlobals.StringFromBytes(dataBytes, 0, 16);
                    this.DateOfManufacture = AppGlobals.Int32FromBytes(dataBytes, 16);
                    this.PartCode = AppGlobals.StringFromBytes(dataBytes, 20, 36);
                    this.CertificationCode = AppGlobals.StringFromBytes(dataBytes, 56, 8);
                    this.IncrementingSerialNumber = AppGlobals.StringFromBytes(dataBytes, 64, 16);
                    this.PCBTrace = AppGlobals.StringFromBytes(dataBytes, 80, 32);
                    this.HARTID = AppGlobals.UInt32FromBytes(dataBytes, 112);
                    this.ProgrammingTraceNumber = AppGlobals.StringFromBytes(dataBytes, 116, 16);

                    // Basic configuration
                    if (!Read(8006, 2))
                    {
                        return false;
                    }
                    else
                    {
                        // Byte 0 is the word at 8006 and byte 2 the word at 8007, the same
                        // registers WriteToDevice uses for language and brightness.
                        dataBytes = MBComms.ResultBytes;
                        this.SelectedLanguage = AppGlobals.UInt16FromBytes(dataBytes, 0);
                        this.Brightness = AppGlobals.UInt16FromBytes(dataBytes, 2);

                        return true;
                    }
                }

            }


            /// <summary>
            /// Null sections means every section. Production and PCB trace go through the section
            /// handshake; Language and then Config are single register writes. Any failed step
            /// returns false immediately, so later sections are not written.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                byte[] bytes = null;

                // Preset so an early return during the production handshake leaves SaveResult at
                // INTERNAL_ERROR rather than an earlier device code.
                this.SaveResult = Convert.ToInt32(IQ.LAST_ERROR.INTERNAL_ERROR);

                // Production and PCB trace share one open/close cycle: writing 0 to 8000 and
                // opening 8001 must both succeed before either block is sent.
                if (sections == null || sections.Contains((int)SectionID.Production) || sections.Contains((int)SectionID.PCBTrace))
                {
                    // Open the production section for writing
                    if (!Write(8000, 0, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }

                    // Open section
                    if (!OpenSection(8001))
                    {
                        return false;
                    }

                    // The 80-byte production write stops before the PCB trace at byte 80, so the
                    // trace is written separately.
                    if (sections == null || sections.Contains((int)SectionID.Production))
                    {
                        // Production
                        bytes = new byte[80];
                        // Offsets 0, 16, 20, 56 and 64 match the layout ReadFromDevice decodes
                        // from register 8500.
                        AppGlobals.AddStringToArray(ref bytes, 0, this.SerialNumber);
                        AppGlobals.AddInt32ToArray(ref bytes, 16, this.DateOfManufacture);
                        AppGlobals.AddStringToArray(ref bytes, 20, this.PartCode);
                        AppGlobals.AddStringToArray(ref bytes, 56, this.CertificationCode);
                        AppGlobals.AddStringToArray(ref bytes, 64, this.IncrementingSerialNumber);
                        if (!Write(8500, bytes))
                        {
                            return false;
                        }
                    }
                    if (sections == null || sections.Contains((int)SectionID.PCBTrace))
                    {
                        // PCB trace separately
                        bytes = new byte[32];
                        AppGlobals.AddStringToArray(ref bytes, 0, this.PCBTrace);
                        // Registers are counted as words, so byte 80 of the production block is
                        // register 8500 + 80 bytes / 2 = 8540.
                        if (!Write(8540, bytes))
                        {
                            return false;
                        }
                    }

                    // Issue
                    UInt16 newIssue = 0;
                    // The value read from 8004 is written back unchanged to 8002 before the
                    // section is closed; for example, reading 3 writes 3.
                    if (!Read(8004, 1))
                    {
                        return false;
                    }
                    else
                    {
                        newIssue = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                        bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, newIssue);
                        if (!Write(8002, bytes))
                        {
                            return false;
                        }
                    }

                    // Close section
                    if (!CloseSection(8001, sections))
                    {
                        return false;
                    }

                    // Test result
                    if (!Read(8003, 1))
                    {
                        return false;
                    }
                    else
                    {
                        // After closing, the device's own result code from 8003 replaces the
                        // preset; anything other than OK stops the write before Language and
                        // Config.
                        this.SaveResult = Renriren.Device.AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                        if (this.SaveResult != Convert.ToInt32(IQ.LAST_ERROR.OK))
                        {
                            return false; // Save failed
                        }
                    }
                }

                // Language and Config are written without the section handshake, one word each to
                // 8006 and 8007.
                if (sections == null || sections.Contains((int)SectionID.Language))
                {
                    bytes = new byte[2];
                    AppGlobals.AddUInt16ToArray(ref bytes, 0, this.SelectedLanguage);
                    if (!Write(8006, bytes))
                    {
                        return false;
                    }
                }

                if (sections == null || sections.Contains((int)SectionID.Config))
                {
                    bytes = new byte[2];
                    AppGlobals.AddUInt16ToArray(ref bytes, 0, this.Brightness);
                    if (!Write(8007, bytes))
                    {
                        return false;
                    }
                }

                return true;
            }

            /// <summary>
            /// Polls the register until it reads 0 or less, sleeping 100 ms after each positive
            /// read, and gives up after 10 reads (about one second). It then writes 1 whether or
            /// not the register cleared. For example, reads of 1, 1, 0 cost two sleeps before the
            /// open write.
            /// </summary>
            protected override bool OpenSection(int register)
            {
                // Wait for any opening to finish
                Int16 isOpen = -1;
                Int16 count = 0;
                do
                {
                    if (!Read(register, 1))
                    {
                        return false;
                    }
                    isOpen = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                    if (isOpen > 0)
                    {
                        Thread.Sleep(100);
                    }
                    if (++count >= 10)
                    {
                        break;
                    }
                } while (isOpen > 0);

                // Open
                if (!Write(register, 1, ModbusComms.IntegerType.Int16))
                {
                    // A failed open write is still accepted when the last Modbus exception is a
                    // slave failure; any other failure, or none recorded, returns false.
                    if (MBComms.LastModbusException == null || MBComms.LastModbusException.SlaveExceptionCode != ModbusComms.ModbusExceptionCode.SLAVE_FAILURE)
                    {
                        return false;
                    }
                }
                
                return true;
            }

            /// <summary>
            /// Writes 2 to close; the sections list is not used.
            /// </summary>
            protected override bool CloseSection(int register, List<int> sections)
            {
                return Write(register, 2, ModbusComms.IntegerType.Int16);
            }
        }

        public class LanguageData : Device.LanguageData
        {
            /// <summary>
            /// Each key is one character replaced by one character, so mapping never changes a
            /// string's length and the MaxLength cut in WriteToDevice still holds after it.
            /// </summary>
            Dictionary<string, string> CharacterMap = new Dictionary<string, string>()
            {
                { "Ą", "\x80" }, // U+0104 -> 0x80
                { "Ć", "\x81" }, // U+0106 -> 0x81
                { "Ę", "\x82" }, // U+0118 -> 0x82
                { "Ł", "\x83" }, // U+0141 -> 0x83
                { "Ń", "\x84" }, // U+0143 -> 0x84
                { "Ś", "\x85" }, // U+015A -> 0x85
                { "Ź", "\x86" }, // U+0179 -> 0x86
                { "Ż", "\x87" }, // U+017B -> 0x87
                { "ą", "\x88" }, // U+0105 -> 0x88
                { "ć", "\x89" }, // U+0107 -> 0x89
                { "ę", "\x8a" }, // U+0119 -> 0x8a
                { "ł", "\x8b" }, // U+0142 -> 0x8b
                { "ń", "\x8c" }, // U+0144 -> 0x8c
                { "ś", "\x8d" }, // U+015b -> 0x8d
                { "ź", "\x8e" }, // U+017a -> 0x8e
                { "ż", "\x8f" }, // U+017c -> 0x8f
            };

            public LanguageData()
            {
            }

            public LanguageData(Device dev) : base(dev)
            {
            }
            public LanguageData(Device par, Device.LanguageData lang) : base(par, lang) { }

            /// <summary>
            /// Uploads the language. It checks the device's expected string count at 9005, recovers
            /// a table left open, writes the issue and name header to 9000 and a 1 to 9006, streams
            /// strings to 9003 in 220-byte packets ending with a NUL-only packet, copies 8004 into
            /// 8002 and writes 2 to 8001. Any failed step returns false at once.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                int numStringsWritten = 0;
                string strNext = "";
                // Names longer than 16 characters are cut to 16 so they fit the 16 name bytes
                // after the 2-byte issue in the header.
                string strName = this.Name;
                // ToDictionary throws ArgumentException if two strings share an ID; the
                // dictionary's Count is what gets checked against the device's expected number.
                Dictionary<int, LanguageString> stringsToWrite = this.Strings.ToDictionary(x => x.ID);
                byte[] bytes = null;
                IQ.LAST_ERROR openError = IQ.LAST_ERROR.OK;

                // Truncate name
                if (strName.Length > 16) strName = strName.Substring(0, 16);

                // Number of strings expected by the device
                if (!Read(9005, 1))
                {
                    return false;
                }
                // With fewer strings than the device expects, the method returns false before
                // anything is written; strings past that count are never sent.
                int numStrings = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                if (stringsToWrite.Count < numStrings)
                {
                    return false;
                }

                // Close language table (incase it is already open)
                bytes = new byte[4];
                // Two words, both 1, are written starting at 8000. If that write fails, the method
                // recovers only from a last error of ALREADY_OPEN read from 8003; any other code
                // or a failed read aborts.
                AppGlobals.AddUInt16ToArray(ref bytes, 0, 1);
                AppGlobals.AddUInt16ToArray(ref bytes, 2, 1);
                if (!Write(8000, bytes))
                {
                    if (!Read(8003, 1))
                    {
                        return false;
                    }
                    else
                    {
                        openError = (IQ.LAST_ERROR)AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                        if (openError != IQ.LAST_ERROR.ALREADY_OPEN)
                        {
                            return false;
                        }
                        else
                        {
                            // Clear any error flags
                            ushort tmpVal = 2; // (2 = read back and clear flags)
                            // The result of writing 2 is ignored; the following write of 1 to the
                            // same register must succeed for the upload to continue.
                            Write(8001, tmpVal, ModbusComms.IntegerType.UInt16);
                            if (!Write(8001, 1, ModbusComms.IntegerType.UInt16))
                            {
                                return false;
                            }
                        }
                    }
                }

                // Open language table
                bytes = new byte[18];
                // Header is 18 bytes: issue as a word at byte 0 and the name from byte 2;
                // ReadFromDevice reads it back as 9 registers.
                AppGlobals.AddUInt16ToArray(ref bytes, 0, System.Convert.ToUInt16(this.Issue));
                AppGlobals.AddStringToArray(ref bytes, 2, strName);
                if (!Write(9000, bytes))
                {
                    return false;
                }

                // Blank first item in strings table
                bytes = new byte[2];
                AppGlobals.AddUInt16ToArray(ref bytes, 0, 1);
                if (!Write(9006, bytes))
                {
                    return false;
                }

                // Strings table
                // Limit packet length
                int numChars = 0;
                // Each pass sends one packet. With strings "ab" and "c", the first packet is ab,
                // NUL, c, NUL (5 characters) in a 220-byte buffer. The next pass holds only the
                // single NUL left in strNext, so its length is 1, the loop stops, and that packet
                // is still written as the end marker.
                bool keepGoing = true;
                while (keepGoing) // Once we have written a block of zeroes we know we have reached the end of the data
                {
                    // Construct next packet
                    string strNextPacket = "";

                    // A string that would push the packet past 220 characters stays in strNext and
                    // starts the next packet, so strings are never split across packets.
                    while (strNextPacket.Length + strNext.Length <= 220)
                    {
                        strNextPacket += strNext;

                        if (numStringsWritten < numStrings)
                        {
                            // A translation longer than MaxLength is cut to MaxLength before the
                            // NUL terminator is added; with MaxLength 5, "Calibrate" becomes
                            // "Calib" plus NUL, 6 characters.
                            if (this.Strings[numStringsWritten].Translation.Length > this.Strings[numStringsWritten].MaxLength)
                            {
                                strNext = this.Strings[numStringsWritten].Translation.Substring(0, this.Strings[numStringsWritten].MaxLength) + Convert.ToChar(0).ToString();
                            }
                            else
                            {
                                strNext = this.Strings[numStringsWritten].Translation + Convert.ToChar(0).ToString();
                            }

                            strNext = this.PerformCharacterMapping(strNext);

                            numChars = numChars + strNext.Length;
                            numStringsWritten = numStringsWritten + 1; // Move on
                        }
                        else
                        {
                            // Keep writing until we get to the 220 mark
                            strNext = Convert.ToChar(0).ToString();
                            break;
                        }
                    }

                    // No more strings to write
                    if (strNextPacket.Length == 1) // We are holding a 0 so we are done
                    {
                        keepGoing = false;
                    }

                    // Write next packet
                    bytes = new byte[220];
                    AppGlobals.AddStringToArray(ref bytes, 0, strNextPacket);                    
                    if (!Write(9003, bytes))
                    {
                        return false;
                    }
                }

                // Notify strings table finished
                if (!Read(8004, 1))
                {
                    return false;
                }
                UInt16 numUpdated = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                bytes = new byte[2];
                AppGlobals.AddUInt16ToArray(ref bytes, 0, numUpdated);
                if (!Write(8002, bytes))
                {
                    return false;
                }
                
                // Close
                AppGlobals.AddUInt16ToArray(ref bytes, 0, 2);
                // The 2-byte buffer is reused and now holds 2, the same close value
                // ConfigurationData.CloseSection writes.
                if (!Write(8001, bytes))
                {
                    return false;
                }

                return true; // If we have got this far we are all done
            }

            public override bool ReadFromDevice()
            {
                // Nine registers are the 18-byte header written by WriteToDevice: issue word at
                // byte 0, name in bytes 2–17; the strings themselves are not read back.
                if (!Read(9000, 9))
                {
                    return false;
                }
                else
                {
                    this.Issue = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                    this.Name = AppGlobals.StringFromBytes(MBComms.ResultBytes, 2, 16);

                    return true;
                }
            }

            /// <summary>
            /// Makes one Replace pass per key over the whole string; order does not matter because
            /// no replacement value is also a key.
            /// </summary>
            private string PerformCharacterMapping(string strNext)
            {
                // Look for keys to swap in
                foreach (string key in CharacterMap.Keys)
                {
                    string mapTo = CharacterMap[key];
                    strNext = strNext.Replace(key, mapTo);
                }

                return strNext;
            }
        }

        #endregion Configuration

        #region Notifications
        /// <summary>
        /// Reads four registers (8 bytes) at 1500 as two 32-bit words, caches them, and adds one
        /// InFault alarm notification if any bit in either word is set. Virtual devices and failed
        /// reads give an empty list.
        /// </summary>
        public override List<NotificationData> GetNotifications()
        {
            List<NotificationData> notificationInfoList = new List<NotificationData>();
            if (!this.IsVirtual)
            {
                if (Read(1500, 4))
                {
                    Status1 = Renriren.Device.AppGlobals.UInt32FromBytes(MBComms.ResultBytes, 0);
                    Status2 = Renriren.Device.AppGlobals.UInt32FromBytes(MBComms.ResultBytes, 4);
                    if (Status1 > 0 || Status2 > 0)
                    {
                        notificationInfoList.Add(new NotificationData(this, NotificationType.InFault, (int)NotificationListType.AlarmNotification));
                    }
                }

            }
            return notificationInfoList;
        }

        /// <summary>
        /// Performs no read; returns Fault only if the words cached by the last GetNotifications or
        /// GetStatusData call have any bit set.
        /// </summary>
        public override Status GetOverallStatus()
        {
            Status result = Status.OK;
            if (Status1 > 0 || Status2 > 0)
            {
                result = Status.Fault;
            }
            return result;
        }

        #endregion Notifications

        #region StatusData
        /// <summary>
        /// Same status read as GetNotifications, but each word is passed to ProcessStateBitData
        /// with its own category; the cached fields are updated too, so GetOverallStatus reflects
        /// this read.
        /// </summary>
        public override List<StatusData> GetStatusData()
        {
            List<StatusData> statusList = new List<StatusData>();

            if (!this.IsVirtual)
            {

                if (Read(1500, 4))
                {
                    Status1 = Renriren.Device.AppGlobals.UInt32FromBytes(MBComms.ResultBytes, 0);
                    Status2 = Renriren.Device.AppGlobals.UInt32FromBytes(MBComms.ResultBytes, 4);
                    ProcessStateBitData(ref statusList, Status1, StatusData.StatusCategory.IQ_Display1);
                    ProcessStateBitData(ref statusList, Status2, StatusData.StatusCategory.IQ_Display2);
                }

            }
            return statusList;
        }

        #endregion StatusData

        #region IQDisplayFunctions
        /// <summary>
        /// A failed read is reported as ReadError; otherwise the word at 8003 is cast to the enum
        /// without a range check, so unknown codes pass through as numeric values.
        /// </summary>
        public IQ.ConfigLastError ReadConfigLastError()
        {
            if (!Read(8003, 1))
            {
                return IQ.ConfigLastError.ReadError;
            }
            return (IQ.ConfigLastError)AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
        }


        #endregion IQDisplayFunctions

        #region Bootloader functions

        public override bool EnterBootloaderMode(object code)
        {
            // Convert.ToUInt32 throws if the code is not convertible or is outside the unsigned
            // 32-bit range; the 4-byte value goes to two registers starting at 20000.
            uint pass = Convert.ToUInt32(code);
            byte[] bytes = new byte[4];
            AppGlobals.AddUInt32ToArray(ref bytes, 0, pass, false);
            return Write(20000, bytes);
        }

        #endregion Bootloader functions
    }
}
