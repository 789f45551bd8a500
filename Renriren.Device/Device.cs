/*
 * Models a device reached over Modbus, either directly, through a parent device's link, or as a
 * virtual device backed by a file and a database. One of the Init methods, or the port
 * constructor, sets up MBComms and DBComms. After that, Read and Write move registers and leave
 * replies in MBComms.ResultBytes, which GetIDData, AreYouThere, CheckID and WaitOnBuffer then
 * parse. In this class each Read and Write first asks SetModbusMapMode for the private map. A
 * passthrough device forwards that request to its parent, and PrivateMapExpiration lets repeat
 * requests skip the register write. Gas name, unit, range and reading arrays take 1-based channel
 * indexes, while most feature, status and process-value methods are virtual defaults that return
 * fixed values.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime;
using System.Threading;

namespace Renriren.Device
{
    public class Device : CommsObject, ILogging
    {
        public enum RegionType
        {
            UK,
            USA
        }

        public float VersionNumber { get; set; }
        public RegionType Rtype { get; set; }

        public int DeviceRegioncode { get; set; }
        public string DeviceFuelRegion { get; set; }
        /// <summary>
        /// Reads the number after a "V" in Version. "V12" gives 12, while "UNKNOWN", "N/A" or
        /// "V1.2" all leave int.MaxValue, so an unreadable version ranks above any parsed one.
        /// </summary>
        public virtual int VersionValue
        {
            get
            {
                int val = int.MaxValue;

                if (Version != null)
                {
                    if (Version.Contains("V"))                                     
                    {
                        // The text after the first "V" is parsed; val is kept only if parsing succeeds.
                        int parsed;
                        if (int.TryParse(Version.Split(new char[] { 'V' })[1], out parsed))
                        {
                            val = parsed;
                        }
                    }
          
                }

                return val;
            }
        }

        protected IDeviceFactory Factory;

        /// <summary>
        /// These stay at their defaults until GetIDData, SetCommonIDData or one of the Init methods
        /// fills them.
        /// </summary>
        public string Identifier { get; set; } = "UNKNOWN";
        public string Manufacturer { get; set; } = "Renriren";
        public string Version { get; set; } = "UNKNOWN";
        public string Serial { get; set; } = "UNKNOWN";

        /// <summary>
        /// A non-null Parent makes this a passthrough device: IsPassthrough becomes true, comms
        /// objects are shared with the parent, and map-mode requests are sent to the parent.
        /// </summary>
        public Device Parent { get; set; } = null;
        /// <summary>
        /// Passed with each passthrough read and write so the parent can route the request; both
        /// stay 0 for a directly connected device.
        /// </summary>
        public int PassThroughAddress { get; set; } = 0;
        public int PassThroughMaxSize { get; set; } = 0;
        public AOutType AOutMode { get; set; } = AOutType.Source;

        /// <summary>
        /// Each array has eight channel slots. The accessors below subtract 1 from the index, so
        /// valid indexes are 1 to 8, and 0 or 9 throws IndexOutOfRangeException.
        /// </summary>
        private string[] _GasName = new string[8];
        private string[] _Unit = new string[8];
        private float[] _Range = new float[8];

        public virtual Device.ConfigurationData Configuration { get; set; }
        public virtual Device.OperationalData Operational {get; set; }
        public virtual Device.LanguageData Language { get; set; }

        public AssetData AssetData { get; set; }

        public virtual AOutUnit AOutUnit { get; set; } = AOutUnit.MilliAmp;

        public ushort StateTimeout { get; set; }

        protected bool IsPassthrough { get { return Parent != null; } }

        /// <summary>
        /// Seconds used in the expiry check of SetModbusMapMode.
        /// </summary>
        protected int PrivateMapTimeout = 10;
        /// <summary>
        /// The time until which the map is taken to be private already. SetModbusMapMode moves it
        /// forward after a successful private write and back to now after any other outcome.
        /// </summary>
        protected DateTime PrivateMapExpiration { get; set; } = DateTime.Now;

        /// <summary>
        /// The register that selects the map mode. Null, as here, makes SetModbusMapMode return
        /// true without writing anything.
        /// </summary>
        protected virtual int? PrivateMapAddress { get; } = null;
        public virtual bool AllowDBConfigurations { get
            {
                return false;
            }
        }

        /// <summary>
        /// Channel 1 shortcut. A null slot is replaced with an empty string on first read, so
        /// callers get "" instead of null; Unit below does the same, while Range reads 0 when unset
        /// because the float array starts zeroed.
        /// </summary>
        public string GasName
        {
            get
            {
                if (get_GasName(1) == null)
                {
                    set_GasName(1, "");
                }
                return get_GasName(1);
            }
            set
            {
                set_GasName(1, value);
            }
        }

        public virtual string get_GasName(int idx)
        {
            return _GasName[idx - 1];
        }

        public virtual void set_GasName(int idx, string value)
        {
            _GasName[idx - 1] = value;
        }

        public string Unit
        {
            get
            {
                if (get_Unit(1) == null)
                {
                    set_Unit(1, "");
                }
                return get_Unit(1);
            }
            set
            {
                set_Unit(1, value);
            }
        }

        public virtual string get_Unit(int idx)
        {
            return _Unit[idx - 1];
        }

        public virtual void set_Unit(int idx, string value)
        {
            _Unit[idx - 1] = value;
        }

        public float Range
        {
            get
            {
                return get_Range(1);
            }
            set
            {
                set_Range(1, value);
            }
        }

        public virtual float get_Range(int idx)
        {
            return _Range[idx - 1];
        }

        public virtual void set_Range(int idx, float value)
        {
            _Range[idx - 1] = value;
        }

        /// <summary>
        /// The base class supports no feature, so every query returns false unless a subclass
        /// overrides this.
        /// </summary>
        public virtual bool SupportsFeature(FeatureType feature)
        {
            return false;
        }

        /// <summary>
        /// Runs the InitData hook, which is empty in this class. No comms are set up until an Init
        /// method runs.
        /// </summary>
        public Device()
        {
            InitData(this);
        }

        /// <summary>
        /// The serial settings are stored before InitComms because InitComms builds ModbusComms
        /// from BaudRate, COMPort and ModbusAddress.
        /// </summary>
        public Device(string _Port, int _Address, int _Rate, IConnectionFactory _mbfactory = null, IDatabaseConnectionFactory _dbfactory = null)
        {
            COMPort = _Port;
            ModbusAddress = _Address;
            BaudRate = _Rate;

            InitComms(_mbfactory, _dbfactory);
        }

        /// <summary>
        /// IsVirtual is set before InitComms, so no ModbusComms is built and only database comms
        /// are opened. Version "N/A" makes VersionValue int.MaxValue.
        /// </summary>
        public virtual void InitVirtual(string _filename, IDatabaseConnectionFactory dbFactory = null)
        {
            IsVirtual = true;
            FileName = _filename;
            Identifier = Type.ToString();
            Manufacturer = "Renriren";
            Serial = _filename;
            Version = "N/A";

            InitComms(null, dbFactory);
        }

        /// <summary>
        /// Sets the same identity as InitVirtual but opens no comms, so MBComms and DBComms keep
        /// whatever they held.
        /// </summary>
        public virtual void InitXML(string _filename)
        {
            IsVirtual = true;
            FileName = _filename;
            Identifier = Type.ToString();
            Manufacturer = "Renriren";
            Serial = _filename;
            Version = "N/A";
        }

        /// <summary>
        /// Copies the link settings and identity from an already identified device, builds Modbus
        /// and database comms with a null database factory, then switches the map to public.
        /// </summary>
        public virtual void InitPhysical(Device dev, IConnectionFactory modbusFactory = null)
        {
            COMPort = dev.COMPort;
            ModbusAddress = dev.ModbusAddress;
            BaudRate = dev.BaudRate;

            Identifier = dev.Identifier;
            Manufacturer = dev.Manufacturer;
            Serial = dev.Serial;
            Version = dev.Version;

            InitComms(modbusFactory, null);
            SetModbusMapMode(ModbusMapMode.ModePublic);
        }

        /// <summary>
        /// The self-parent check matters because SetModbusMapMode forwards to Parent and would
        /// otherwise call itself without end. Parent is set before InitComms so that IsPassthrough
        /// is true there and the parent's comms are reused. For a non-virtual device, GetIDData
        /// then reads the identity through the parent.
        /// </summary>
        public virtual void InitPassthrough(Device parent, int modbusAddress, int passthroughAddress, int passthroughMaxSize)
        {
            if (parent == this)
            {
                throw new ArgumentException();
            }

            Parent = parent;

            ModbusAddress = modbusAddress;
            PassThroughAddress = passthroughAddress;
            PassThroughMaxSize = passthroughMaxSize;

            InitComms();

            GetIDData();
        }

        protected override void InitComms(IConnectionFactory modbusFactory = null, IDatabaseConnectionFactory dbFactory = null)
        {
            if (IsPassthrough && Parent != null)
            {
                // The objects are shared rather than new, so ClosePort on a passthrough device
                // closes the parent's link too.
                MBComms = Parent.MBComms;
                DBComms = Parent.DBComms;
            }
            else
            {
                if (!IsVirtual)
                {
                    // Virtual devices get no ModbusComms; database comms are created for both
                    // virtual and physical devices.
                    MBComms = new ModbusComms(BaudRate, COMPort, ModbusAddress, modbusFactory);
                }
                    DBComms = new UserDatabaseComms(dbFactory, (IDeviceFactory)null);


                // DeviceKey goes through a local so ExistsInDatabase can update it by ref; the
                // updated key is then written back.
                int temp = DeviceKey;

                DBComms.ExistsInDatabase(FileName, Type, ref temp);

                DeviceKey = temp;

                // Any exception from InitGasDB is swallowed and GasDBComms keeps its previous
                // value, so a gas database problem does not stop comms setup.
                try
                {
                    GasDBComms = InitGasDB();
                }
                catch (Exception)
                { }
            }

        }


        protected virtual void InitData(Device dev)
        {
        }

        /// <summary>
        /// Returns null here, so a base Device ends up with a null GasDBComms.
        /// </summary>
        protected virtual GasDatabaseComms InitGasDB()
        {
            return null;
        }

        /// <summary>
        /// Write a block of bytes to an int address. Wrapper for ModbusComms.WriteRegisters.
        /// </summary>
        /// <param name="Address">destination int offset in modbus Address space</param>
        /// <param name="bytes">byte array containing data to write</param>
        /// <returns>success state</returns>
        public virtual bool Write(int Address, byte[] bytes)
        {
            bool result = false;

            // The result of the mode change is not used, so the write is attempted even when the
            // mode switch fails.
            SetModbusMapMode(ModbusMapMode.ModePrivate);

            if (IsPassthrough)
            {
                result = MBComms.PTWriteRegisters(Address, ModbusAddress, PassThroughAddress, PassThroughMaxSize, bytes);
            }
            else
            {
                result = MBComms.WriteRegisters(Address, bytes);
            }

            return result;
        }

        /// <summary>
        /// Packs Value into 2 bytes for the 16-bit types and 4 bytes for the 32-bit types. The
        /// casts keep only the low bits, so 70000 sent as Int16 becomes 4464 and -1 sent as UInt16
        /// becomes 65535. An unlisted type returns false without touching the device.
        /// </summary>
        public virtual bool Write(int Address, int Value, ModbusComms.IntegerType Type)
        {
            byte[] bytes = null;

            switch (Type)
            {
                case ModbusComms.IntegerType.Int16:
                    bytes = new byte[2];
                    short Temp16 = (short)Value;
                    AppGlobals.AddInt16ToArray(ref bytes, 0, Temp16);
                    break;
                case ModbusComms.IntegerType.UInt16:
                    bytes = new byte[2];
                    ushort _UTemp16 = (ushort)Value;
                    AppGlobals.AddUInt16ToArray(ref bytes, 0, _UTemp16, false);
                    break;
                case ModbusComms.IntegerType.Int32:
                    bytes = new byte[4];
                    int Temp32 = (int)Value;
                    AppGlobals.AddInt32ToArray(ref bytes, 0, Temp32, false);
                    break;
                case ModbusComms.IntegerType.UInt32:
                    bytes = new byte[4];
                    uint _UTemp32 = (uint)Value;
                    AppGlobals.AddUInt32ToArray(ref bytes, 0, _UTemp32, false);
                    break;
                default:
                    return false;
            }

            return Write(Address, bytes);
        }

        /// <summary>
        /// Goes through the byte-array Write, so it also takes the private map first.
        /// </summary>
        public virtual bool Write(int Address, float Value)
        {
            byte[] bytes = new byte[4];
            AppGlobals.AddFloatToArray(ref bytes, 0, Value, false);

            return Write(Address, bytes);
        }

        /// <summary>
        /// Count is in registers. The reply bytes are left in MBComms.ResultBytes for the caller,
        /// and the next read replaces them.
        /// </summary>
        public virtual bool Read(int Address, int Count)
        {
            bool result = false;

            SetModbusMapMode(ModbusMapMode.ModePrivate);

            if (IsPassthrough)
            {
                 result = MBComms.PTReadRegisters(Address, ModbusAddress, PassThroughAddress, PassThroughMaxSize, Count);
             }
            else
            {
                result = MBComms.ReadRegisters(Address, Count);
            }
            return result;
        }

        public virtual void ClosePort()
        {
            MBComms.ClosePort();
        }

        /// <summary>
        /// Splits a 64-byte identity block into four 16-byte strings: identifier at 0, manufacturer
        /// at 16, version at 32 and serial at 48. The array must hold at least 64 bytes.
        /// </summary>
        public void SetCommonIDData(byte[] bytes)
        {
            Identifier = AppGlobals.StringFromBytes(bytes, 0, 16, true);
            Manufacturer = AppGlobals.StringFromBytes(bytes, 16, 16, true);
            Version = AppGlobals.StringFromBytes(bytes, 32, 16, true);
            Serial = AppGlobals.StringFromBytes(bytes, 48, 16, true);
        }

        public virtual bool Reset(int count=1)
        {
            return false;
        }

        /// <summary>
        /// Virtual devices report success without reading anything. Otherwise Operational must
        /// already be set, because this class does not assign it.
        /// </summary>
        public virtual bool GetMainOutput()
        {
            bool result = false;

            if (IsVirtual)
            {
                result = true;
            }
            else
            {
                result = Operational.ReadFromDevice();
            }

            return result;
        }

        public class UnoverriddenException : NotImplementedException
        {
            public UnoverriddenException() : base() { }
        }

        public class IncorrectDeviceException : ArgumentException
        {
            public IncorrectDeviceException() : base("Incorrect type of device passed in to function.") { }
        }

        /// <summary>
        /// A passthrough device hands the request to its parent, which owns the link and the map
        /// register. A private request is handled as forced private: the write is skipped while
        /// PrivateMapExpiration is more than PrivateMapTimeout seconds ahead. A successful forced
        /// write pushes the expiry a year ahead, so later private requests cost no traffic until
        /// ModeResetToPublic, a public write or a failed write brings it back to now. Devices
        /// without a PrivateMapAddress, and virtual devices, return true without writing.
        /// </summary>
        public virtual bool SetModbusMapMode(ModbusMapMode mode)
        {
            if (Parent != null)
            {
                return Parent.SetModbusMapMode(mode);
            }

            if (mode == ModbusMapMode.ModePrivate)
            {
                mode = ModbusMapMode.ModeForcePrivate;
            }

            if (!PrivateMapAddress.HasValue)
            {
                return true;
            }

            if (IsVirtual)
            {
                return true;
            }

            bool success = false;
            ushort val = 0;

            // The public mode writes 0 to the register and forced private writes 2.
            switch (mode)
            {
                case ModbusMapMode.ModePublic:
                    val = 0;
                    break;

                case ModbusMapMode.ModePrivate:
                    if (PrivateMapExpiration > DateTime.Now.AddSeconds(1))
                    {
                        // skip a write - the map is still private from a previous call
                        return true;
                    }
                    val = 1;
                    break;

                case ModbusMapMode.ModeForcePrivate:
                    if (PrivateMapExpiration > DateTime.Now.AddSeconds(PrivateMapTimeout))
                    {
                        // skip a write - the map is still private from a previous call
                        return true;
                    }
                    val = 2;
                    break;

                // Only clears the cached expiry, so the next private request writes the register
                // again; the device's map is not changed here.
                case ModbusMapMode.ModeResetToPublic:
                    PrivateMapExpiration = DateTime.Now;
                    return true;
            }

            int address = PrivateMapAddress.Value;

            // Writes straight through MBComms rather than Write, because Write calls
            // SetModbusMapMode and would recurse.
            success = MBComms.WriteRegisters(address, val);

            if (mode == ModbusMapMode.ModeForcePrivate && success)
            {
                PrivateMapExpiration = DateTime.Now.AddYears(1);
            }
            else if(mode == ModbusMapMode.ModePrivate && success)
            {
                PrivateMapExpiration = DateTime.Now.AddSeconds(PrivateMapTimeout);
            }
            else
            {
                PrivateMapExpiration = DateTime.Now;
            }

            return success;
        }

        public virtual bool SetDateTime(DateTime? dt = null)
        {
            if (!dt.HasValue)
            {
                dt = AppGlobals.BaseDate;
            }

            return false;
        }

        /// <summary>
        /// The base version returns the local clock, not a time read from the device.
        /// </summary>
        public virtual DateTime GetDateTime()
        {
            return DateTime.Now;
        }

        /// <summary>
        /// Check whether the device is there
        /// </summary>
        /// <returns>Success</returns>
        public virtual bool AreYouThere()
        {
            if (IsVirtual)
            {
                return true;
            }

            bool Answer = false;
            byte[] bytes = null;

            // Reads the 32-register identity block at address 1 and requires all four strings to
            // equal the cached ones. A different unit on the same port and address therefore reads
            // as absent, and so does a failed read.
            if (Read(1, 32))
            {
                bytes = MBComms.ResultBytes;

                // check against known id
                if (Identifier == AppGlobals.StringFromBytes(bytes, 0, 16, true)
                    && Manufacturer == AppGlobals.StringFromBytes(bytes, 16, 16, true)
                    && Version == AppGlobals.StringFromBytes(bytes, 32, 16, true)
                    && Serial == AppGlobals.StringFromBytes(bytes, 48, 16, true)
                    )
                {
                    Answer = true;
                }
            }

            return Answer;
        }

        public void GetAssetData()
        {

            // Replaces any earlier AssetData and fetches the new one at once.
            AssetData = new AssetData(this);
            AssetData.Retrieve();

        }

        /// <summary>
        /// The channel overloads here ignore the channel and call the channel-less form. A subclass
        /// that overrides only the channel-less form therefore also serves channelled calls.
        /// </summary>
        public virtual bool SetProcessState(FeatureType type, ushort state, ushort channel)
        {
            return SetProcessState(type, state);
        }

        public virtual bool SetProcessState(FeatureType type, ushort state)
        {
            return true;
        }

        public virtual bool SetProcessValue(FeatureType type, object val, ushort channel)
        {
            return SetProcessValue(type, val);
        }

        public virtual bool SetProcessValue(FeatureType type, object val)
        {
            return true;
        }

        public virtual ushort GetProcessState(FeatureType type, ushort channel)
        {
            return  GetProcessState(type);
        }

        public virtual ushort GetProcessState(FeatureType type)
        {
            return 0;
        }

        public virtual object GetProcessValue(FeatureType type, ushort channel)
        {
            return GetProcessValue(type);
        }
        public virtual object GetProcessValue(FeatureType type)
        {
            return null;
        }

        /// <summary>
        /// For a virtual device, the identity comes from the row of the Device table whose ID
        /// equals DeviceKey, or from the type name when there is no database. A failed lookup keeps
        /// the old values and still returns true. A physical device reads the 64-byte block at
        /// register 1 and returns false only when that read fails.
        /// </summary>
        public virtual bool GetIDData()
        {
            byte[] bytes = null;

            if (IsVirtual)
            {
                if (DBComms == null)
                {
                    Identifier = Type.ToString();
                }
                else
                {
                    List<DatabaseComms.ReadWriteObject> objlist = new List<DatabaseComms.ReadWriteObject>();

                    objlist.Add(new DatabaseComms.ReadWriteObject("Type"));
                    objlist.Add(new DatabaseComms.ReadWriteObject("Identifier"));

                    // Values come back in request order, so index 0 holds Type and index 1 holds
                    // Identifier.
                    if (DBComms.GetValuesFromTable("Device", ref objlist,
                        DeviceKey.ToString(), "ID") == DatabaseComms.DatabaseResult.Success)
                    {
                        Type = (DeviceType)objlist[0].Value;
                        Identifier = (string)objlist[1].Value;
                    }
                }
            }
            else
            {
                if (!Read(1, 32))
                {
                    return false;
                }

                bytes = MBComms.ResultBytes;

                SetCommonIDData(bytes);
            }

            return true;
        }

        /// <summary>
        /// The status and notification methods below return fixed defaults in this class: OK, empty
        /// lists and true.
        /// </summary>
        public virtual Status GetOverallStatus()
        {
            return Status.OK;
        }

        public virtual List<StatusData> GetStatusData()
        {
            return new List<StatusData>();
        }

        /// <summary>
        /// Adds one StatusData for each set bit, from bit 31 down to bit 0; value 5 (binary 101)
        /// adds bit 2 and then bit 0. Entries are appended to the list, which is not cleared first.
        /// </summary>
        public void ProcessStateBitData(ref List<StatusData> list, UInt32 value, StatusData.StatusCategory field)
        {
            #region bitScan
            // The uint goes through the long overload, which gives up to 32 binary digits. PadLeft
            // makes exactly 32, so the first character is bit 31.
            string bits = Convert.ToString(value, 2);

            bits = bits.PadLeft(32, '0');

            int bitpos = 31;

            foreach (char c in bits)
            {
                if (c == '1')
                {
                    list.Add(new StatusData(bitpos, field));
                }

                --bitpos;
            }

            #endregion
        }

        public virtual bool AcknowledgeNotification(NotificationType t, bool bPositive)
        {
            return true;
        }

        public virtual List<NotificationData> GetNotifications()
        {
            return new List<NotificationData>();
        }

        /// <summary>
        /// Polls the single register at address until it reads 0, for at most 50 reads. It waits 10
        /// ms between polls after the first one, which is about half a second of sleeping in all.
        /// It returns false on a failed read or when the count is still non-zero after the last
        /// read.
        /// </summary>
        public virtual bool WaitOnBuffer(int address)
        {
            ushort buff_count = 0;
            int ctr = 0;

            do
            {
                if (buff_count > 0)
                {
                    Thread.Sleep(10);
                }

                if (!Read(address, 1))
                {
                    return false;
                }

                buff_count = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);

                ctr += 1;
            } while (buff_count > 0 && ctr < 50);

            return (buff_count == 0);
        }

        /// <summary>
        /// Compares the 16 bytes from 8 registers at address 4 with serial by exact ordinal match.
        /// Virtual devices always pass, and a failed read returns false.
        /// </summary>
        public bool CheckID(string serial)
        {
            if (IsVirtual)
            {
                return true;
            }

            if (!Read(4, 8))
            {
                return false;
            }

            string id = AppGlobals.StringFromBytes(MBComms.ResultBytes, 0, 16, true);

            return (string.Equals(id, serial));
        }

        public virtual bool EnterBootloaderMode(object code)
        {
            return false;
        }

        /// <summary>
        /// Matches on the virtual flag, Type, Serial, Identifier and COMPort but not ModbusAddress,
        /// whereas CommsMatch checks only port and address. A null dev gives false.
        /// </summary>
        public bool Matches(Device dev)
        {
            if (dev == null)
            {
                return false;
            }

            if (IsVirtual != dev.IsVirtual)
            {
                return false;
            }

            if (Type != dev.Type)
            {
                return false;
            }

            if (Serial != dev.Serial)
            {
                return false;
            }

            if (Identifier != dev.Identifier)
            {
                return false;
            }

            if (COMPort != dev.COMPort)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// dev must not be null; a null argument throws NullReferenceException.
        /// </summary>
        public bool CommsMatch(Device dev)
        {
            if (dev.COMPort == COMPort && dev.ModbusAddress == ModbusAddress)
            {
                return true;
            }

            return false;
        }

        public virtual bool IsClandestine()
        {
            return false;
        }

        public class LanguageData : DeviceDataObject
        {
            public string Name { get; set; } = "";
            public int Issue { get; set; }
            public List<LanguageString> Strings { get; set; } = new List<LanguageString>();

            public LanguageData() : this(null)
            {
            }

            public LanguageData(Device par) : base(par)
            {
                Strings = new List<LanguageString>();
            }

            /// <summary>
            /// The copy shares lang's Strings list, so adding to or clearing either object changes
            /// both.
            /// </summary>
            public LanguageData(Device par, LanguageData lang) : this(par)
            {
                Name = lang.Name;
                Issue = lang.Issue;
                Strings = lang.Strings;
            }


            public void Clear()
            {
                Strings.Clear();
            }

            /// <summary>
            /// Appends without checking for an existing ID, so the same ID can appear more than
            /// once.
            /// </summary>
            public void AddString(int id, string txt)
            {
                LanguageString ls = new LanguageString();
                ls.ID = id;
                ls.Translation = txt;

                Strings.Add(ls);
            }
            
        }

        public class ConfigurationData : DeviceDataObject
        {
            public ConfigurationData(Device par) : base(par)
            {
            }
        }

        public class OperationalData : DeviceDataObject
        {
            public short RawGasAvg { get; set; }
            /// <summary>
            /// RawGas, Value and MaxValue are channel 1 views of eight-slot arrays indexed 1 to 8.
            /// RawGasAvg and the other readings hold a single value each.
            /// </summary>
            public short RawGas
            {
                get
                {
                    return get_RawGas(1);
                }
                set
                {
                    set_RawGas(1, value);
                }
            }

            public short get_RawGas(int idx)
            {
                return _RawGas[idx - 1];
            }

            public void set_RawGas(int idx, short value)
            {
                _RawGas[idx - 1] = value;
            }
            public ushort WarmupCountdown { get; set; }
            public UInt32 Status1 { get; set; }
            public UInt32 Status2 { get; set; }

            public float Value
            {
                get
                {
                    return get_Value(1);
                }
                set
                {
                    set_Value(1, value);
                }
            }

            public virtual float get_Value(int idx)
            {
                return _Value[idx - 1];
            }

            public virtual void set_Value(int idx, float value)
            {
                _Value[idx - 1] = value;
            }

            public float MaxValue
            {
                get
                {
                    return get_MaxValue(1);
                }
                set
                {
                    set_MaxValue(1, value);
                }
            }

            public float get_MaxValue(int idx)
            {
                return _MaxValue[idx - 1];
            }

            public void set_MaxValue(int idx, float value)
            {
                _MaxValue[idx - 1] = value;
            }
            public float Obscuration { get; set; }
            public float AOut { get; set; }
            public float SupplyVoltage { get; set; }
            public float AnalogueOutputFeedback { get; set; }
            public float OutputLevel { get; set; }
            public float ProcessorVcc { get; set; }
            public float Temperature { get; set; }

            private short[] _RawGas = new short[8];
            private float[] _Value = new float[8];
            private float[] _MaxValue = new float[8];
            public OperationalData(Device par) : base(par)
            {
            }
        }

        public virtual string ID
        {
            get
            {
                return Identifier;
            }
        }

        public virtual DeviceDataObject LoggingObject
        {
            get
            {
                return null;
            }
        }

    }
}
