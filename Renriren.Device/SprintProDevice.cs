/*
 * Drives a SprintPro analyser over a serial link: it identifies the device, sends it text
 * commands, parses the replies into device, configuration and log data, and stores the logs in the
 * database. A physical device is first opened through GetIDData. That opens a message processor on
 * COMPort, checks the USB device name, verifies the device and starts its comms. After that,
 * commands sent by the device class hold the processor's comms lock so they never interleave
 * across threads. SprintProConfigurationData reads settings with get commands, writes them back
 * with set commands, and sends save commands in a separate pass. LoggingData walks the device's
 * log catalogue and writes reports not yet stored to the database. Virtual devices skip the
 * hardware and take their identity from the database.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.IO.Ports;
using System.ComponentModel;
using System.Text;
using static Renriren.Device.DatabaseComms;
using System.Threading;

namespace Renriren.Device
{
    /// <summary>
    /// Physical devices must pass GetIDData before any command method is used, since those methods
    /// reach the device through _sprintProMessageSystem. Virtual devices (IsVirtual) answer
    /// identity and presence checks without hardware.
    /// </summary>
    public class SprintProDevice : FGA
    {
        /// <summary>
        /// The USB product and vendor markers are substrings searched for in the device name from
        /// the USB comms provider. Only the product marker decides whether IdentifySprintPro
        /// accepts the device.
        /// </summary>
        const string productID = "PID_8BCD";
        const string vendorID = "VID_10C4";
        const int versionIndex = 2;
        const int serialIndex = 4;

        /// <summary>
        /// Created afresh on each successful port open in OpenSprintProComms, and used only to
        /// fetch the device name there.
        /// </summary>
        ISprintProUsbCommsProvider sprintProUsbCommsProvider;
        public LoggingData TermLogging { get; set; }
        string sprintProPortConnectedToPort;
        
        /// <summary>
        /// Static, so every SprintProDevice instance reads and writes the same name through
        /// COMPortName.
        /// </summary>
        static String SprintProPortName;
        String deviceName;
        /// <summary>
        /// Static backing for IsDeviceFound, so setting it on one instance changes it for all
        /// instances.
        /// </summary>
        static bool DeviceFound;

        /// <summary>
        /// Reports only the SerialPort created by OpenPort, not the message processor's port, so it
        /// stays false for devices opened through GetIDData alone.
        /// </summary>
        public bool ComPortInitialised
        {
            get
            {
                if (sprintProPort != null)
                    return sprintProPort.IsOpen;
                else
                    return false;
            }
        }

        public string  SupervisorPassword { get; set; }
        public SprintProConfigurationData SproConfiguration { get; set; }

        /// <summary>
        /// These settings are used only by OpenPort, which ignores the BaudRate passed to the
        /// constructor.
        /// </summary>
        const int baudRate = 115200;
        const StopBits stopBits = StopBits.One;
        const Parity parity = Parity.None;
        const int dataBits = 8;

        /// <summary>
        /// Set by SetSysInfo from the first token of the "sys info" reply, with every 'V' turned
        /// into 'P'.
        /// </summary>
        public string ProductType = "";
        SerialPort sprintProPort = null;
        bool ValidSprintPro = false;
        /// <summary>
        /// Prefix for console trace lines written by the comms methods.
        /// </summary>
        const string TAG = "USBTerm.cs:    ";
        SprintProCommsResult SprintProCommsRes = new SprintProCommsResult(false, null);
        Object DeviceCommsLock = new Object();
        /// <summary>
        /// Created by ConnectToSprintPro for one verification attempt and cancelled as soon as that
        /// attempt ends, whether it passed or failed.
        /// </summary>
        CancellationTokenSource cts_SprintProConnectionTask;
        /// <summary>
        /// CloseSprintProComms cancels this token when it is set, before closing the port.
        /// </summary>
        CancellationTokenSource cts_SprintProRunCommsTask;

        /// <summary>
        /// Modbus address -1 marks a device that isn't reached over Modbus. InitComms runs here
        /// with no database factory.
        /// </summary>
        public SprintProDevice()
        {
            ModbusAddress = -1;
            InitComms();
        }
        /// <summary>
        /// Stores the port and rate, then lets InitComms look up the device's database key and gas
        /// database through the given factory.
        /// </summary>
        public SprintProDevice(String _Port, int _Rate, IDatabaseConnectionFactory _dbfactory = null)
        {
            COMPort = _Port;
            ModbusAddress = -1;
            BaudRate = _Rate;
            InitComms(_dbfactory);
        }
        /// <summary>
        /// Copies identity, sensor, region and comms state from another device, so a copy can talk
        /// through the same message processor and port objects. InitData is given the source
        /// device, so the configuration, logging, operational and language objects it builds are
        /// bound to that source device and send their commands through it.
        /// </summary>
        public SprintProDevice(SprintProDevice dev)
        {
            COMPort = dev.COMPort;
            ModbusAddress = -1;
            BaudRate = dev.BaudRate;
            Identifier = dev.Identifier;
            Manufacturer = dev.Manufacturer;
            Serial = dev.Serial;
            Version = dev.Version;
            CalibrationDue = dev.CalibrationDue;
            Sensor4Type = dev.Sensor4Type;
            Sensor3Type = dev.Sensor3Type;
            Sensor2Type = dev.Sensor2Type;
            Sensor1Type = dev.Sensor1Type;
            Type = dev.Type;
            _sprintProMessageSystem = dev._sprintProMessageSystem;
            ValidSprintPro = dev.ValidSprintPro;
            IsDeviceFound = dev.IsDeviceFound;
            sprintProPort = dev.sprintProPort;
            GasDBComms = dev.GasDBComms;
            DeviceRegioncode = dev.DeviceRegioncode;
            DeviceFuelRegion = dev.DeviceFuelRegion;
            Rtype = dev.Rtype;
            ProductType = dev.ProductType;
            InitComms();
            InitData(dev);
        }

        /// <summary>
        /// Replaces DBComms, then asks the database whether this FileName and Type already exist.
        /// The lookup can update DeviceKey through its ref argument. A failure to build the gas
        /// database is swallowed, so GasDBComms keeps any value it had before, such as the one the
        /// copy constructor copied.
        /// </summary>
        protected void InitComms(IDatabaseConnectionFactory dbFactory = null)
        {
            DBComms = new UserDatabaseComms(dbFactory);
            int key = DeviceKey;
            DBComms.ExistsInDatabase(FileName, Type, ref key);
            DeviceKey = key;
            try
            {
                GasDBComms = InitGasDB();
            }
            catch (Exception ex)
            {
            }
        }

        /// <summary>
        /// The configuration data reads its fuel names from this database.
        /// </summary>
        protected override GasDatabaseComms InitGasDB()
        {
            return new SprintProDatabaseComms(DBComms.DBFactory, null);
        }

        /// <summary>
        /// Intentionally empty override. The data objects are built by the SprintProDevice overload
        /// below.
        /// </summary>
        protected override void InitData(Device de)
        {

        }
        /// <summary>
        /// Hands this device's gas database to dev before the configuration object is built,
        /// because SprintProConfigurationData casts dev.GasDBComms to SprintProDatabaseComms in its
        /// constructor.
        /// </summary>
        protected void InitData(SprintProDevice dev)
        {
            dev.GasDBComms = GasDBComms;
            SproConfiguration = new SprintProConfigurationData(dev);
            TermLogging = new LoggingData(dev);
            Operational = new OperationalData(dev);
            Language = new LanguageData(dev);
        }

        /// <summary>
        /// Set by SetCalDate to the value reported by "sensor cal get" minus one.
        /// </summary>
        public UInt32 CalibrationDue { get; set; }

        public SprintEnums.SprintSensorType Sensor1Type { get; set; }
        public SprintEnums.SprintSensorType Sensor2Type { get; set; }
        public SprintEnums.SprintSensorType Sensor3Type { get; set; }
        public SprintEnums.SprintSensorType Sensor4Type { get; set; }

        #region Comms

        public void SetCommonIDData(string id, string manufacturer)
        {
            Identifier = id;
            Manufacturer = manufacturer;
        }

        /// <summary>
        /// Virtual devices always return true. They take Type and Identifier from the Device table
        /// row keyed by DeviceKey, or fall back to the type name when there is no database
        /// connection. Physical devices open the link and then verify it, and the port is closed
        /// again if either step fails.
        /// </summary>
        public override bool GetIDData()
        {
            bool retVal = false;
            if (IsVirtual)
            {
                if (DBComms == null)
                {
                    Identifier = Type.ToString();
                }
                else
                {
                    // The read objects are filled in order, so Dat[0] is Type and Dat[1] is
                    // Identifier.
                    List<DatabaseComms.ReadWriteObject> Dat = new List<DatabaseComms.ReadWriteObject>();
                    Dat.Add(new DatabaseComms.ReadWriteObject("Type"));
                    Dat.Add(new DatabaseComms.ReadWriteObject("Identifier"));
                    if (DBComms.GetValuesFromTable("Device", ref Dat, DeviceKey.ToString()) == DatabaseComms.DatabaseResult.Success)
                    {
                        Type = (DeviceType)Dat[0].Value;
                        Identifier = (string)Dat[1].Value;
                    }
                }

                retVal = true;
            }
            else
            {

                retVal = OpenSprintProComms();
                if (retVal)
                {
                    retVal = ConnectToSprintPro();
                }

                if (!retVal)
                {
                    CloseSprintProComms();
                }
            }

            return retVal;
        }

        /// <summary>
        /// Opens the processor's COM port and then checks that the USB comms provider is running
        /// and reports a SprintPro device name. It returns false if the port won't open, the
        /// provider isn't running, the name lacks the product marker, or anything throws. The
        /// message processor is created only once and reused on later calls.
        /// </summary>
        public bool OpenSprintProComms()
        {
            bool retVal = false;
            try
            {
                if (_sprintProMessageSystem == null)
                    _sprintProMessageSystem = new SprintProMessageProc(COMPort);

                retVal = _sprintProMessageSystem.OpenCOMPort();
                if (retVal)
                {
                    sprintProUsbCommsProvider = new SprintProUsbCommsProvider();
                    if (sprintProUsbCommsProvider.Running)
                    {

                        deviceName = sprintProUsbCommsProvider.ProvideDeviceName();
                        retVal = IdentifySprintPro(deviceName);
                    }
                    else
                    {
                        retVal = false;
                    }

                }
            }
            catch (Exception ex)
            {
                return false;
            }
            return retVal;
        }

        /// <summary>
        /// Cancels the running comms token when one exists and then closes the COM port. Errors
        /// while closing are ignored, so the call can be repeated.
        /// </summary>
        public void CloseSprintProComms()
        {
            try
            {
                if (_sprintProMessageSystem != null)
                {
                    cts_SprintProRunCommsTask?.Cancel();
                    _sprintProMessageSystem.CloseCOMPort();
                }
            }
            catch (Exception ex)
            {
            }
        }
        /// <summary>
        /// Verification gets its own cancellation source. On success the processor starts its
        /// comms; on failure the link is closed. The source is cancelled afterwards in both cases.
        /// An exception during verification is logged and treated as an invalid device.
        /// </summary>
        private bool ConnectToSprintPro()
        {
            cts_SprintProConnectionTask = new CancellationTokenSource();

            try
            {
                ValidSprintPro = _sprintProMessageSystem.VerifySprintProDevice(cts_SprintProConnectionTask);

            }
            catch (Exception e)
            {
                Console.WriteLine(TAG + e.Message);
            }
            if (ValidSprintPro)
            {
                _sprintProMessageSystem.RunComms();
            }
            else
            {
                ValidSprintPro = false;
                CloseSprintProComms();
            }

            cts_SprintProConnectionTask?.Cancel();
            return ValidSprintPro;

        }

        /// <summary>
        /// For physical devices, presence means a non-empty reply to "sys info" within the retries
        /// made by IsDeviceAlive.
        /// </summary>
        public override bool AreYouThere()
        {
            bool retVal = true;

            if (IsVirtual)
            {
                retVal = true;
            }
            else
            {
                retVal = IsDeviceAlive();                
            }
            return retVal;
        }
        public bool IsDeviceFound
        {
            get { return DeviceFound; }
            set { DeviceFound = value; }
        }
        public string COMPortName
        {
            get
            {
                return SprintProPortName;
            }

            set
            {
                SprintProPortName = value;
            }
        }


        /// <summary>
        /// No-op. Closing is done through ClosePort or CloseSprintProComms.
        /// </summary>
        public void CloseConnection()
        {

        }

        /// <summary>
        /// An empty reply is taken as a lost device: the processor program is closed, the processor
        /// disconnected and the field cleared. OpenSprintProComms must build a new processor before
        /// any further command. With update true, a good reply also refreshes the identity fields
        /// through SetSysInfo.
        /// </summary>
        public SprintProCommsResult GetSysInfo(bool update = true)
        {
            SprintProCommsResult result = new SprintProCommsResult(false, null);
            String message = "sys info";
            String response = "";

            response = TalkToDevice(message,50);
            if (String.IsNullOrEmpty(response))
            {
                _sprintProMessageSystem.CloseProgram();
                _sprintProMessageSystem.DisconnectMessageProc();
                _sprintProMessageSystem = null;
            }
            else
            {
                if (update)
                {
                    SetSysInfo(response);
                }
                result.DeviceResponse = response;
                result.RetVal = true;

            }
            return result;
        }
        /// <summary>
        /// Reads the device clock and resets it to the PC's time when they drift apart. Only the
        /// first space-separated token of the reply is used, as a seconds count added to
        /// AppGlobals.BaseDate. The clock is reset when the minutes part of the difference exceeds
        /// 10 or when any whole hours or days differ. For example, 25 minutes apart gives Minutes
        /// 25, which triggers SetTime, while 8 minutes does not. It returns false on an empty reply
        /// or a failed reset.
        /// </summary>
        public bool CheckTime()
        {
            bool retVal = true;
            String message = "time";
            String response = "";

            response = TalkToDevice(message,50);
            if (String.IsNullOrEmpty(response))
            {
                retVal = false;
            }
            else
            {
                string[] responseArray = response.Split(' ');
                string[] datestr = responseArray[1].Split('/');
                string[] timestr = responseArray[2].Split(':');

                DateTime computerTime = DateTime.Now;
                DateTime deviceTime = UnixTimeStampToDateTime(Convert.ToInt32(responseArray[0]));
                TimeSpan difference = computerTime.Subtract(deviceTime);
                TimeSpan deviation = new TimeSpan(0, 10, 0); // 10 mins

                if ((Math.Abs(difference.Minutes) > 10) || (Math.Abs(difference.Hours) > 0) || (Math.Abs(difference.Days) > 0))
                {
                    retVal = SetTime();
                }
            }
            return retVal;
        }

        /// <summary>
        /// Counts seconds forward from AppGlobals.BaseDate, the base used when reading the device's
        /// time reply.
        /// </summary>
        static DateTime UnixTimeStampToDateTime(Int64 unixTimeStamp)
        {
            DateTime dateTime = AppGlobals.BaseDate;
            dateTime = dateTime.AddSeconds(Convert.ToDouble(unixTimeStamp));
            return dateTime;
        }
        /// <summary>
        /// DateTime subtraction ignores Kind, so a local DateTime.Now is counted by its wall-clock
        /// value from 1970-01-01.
        /// </summary>
        public static Int64 ConvertToUnixTime(DateTime datetime)
        {
            DateTime sTime = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);
            return (long)(datetime - sTime).TotalSeconds;
        }
        /// <summary>
        /// Sends "time" followed by the PC's current seconds count. Any non-empty reply counts as
        /// success.
        /// </summary>
        bool SetTime()
        {
            bool retVal = true;

            String message = String.Format("time {0}", ConvertToUnixTime(DateTime.Now));
            String response = "";

            response = TalkToDevice(message,50);
            if (String.IsNullOrEmpty(response))
            {
                retVal = false;
            }

            return retVal;
        }

        /// <summary>
        /// On a non-empty reply, the reply text is parsed as an unsigned number by SetCalDate.
        /// </summary>
        public bool GetCalibDueDate()
        {
            bool retVal = true;
            String message = "sensor cal get";
            String response = "";

            response = TalkToDevice(message,50);
            if (String.IsNullOrEmpty(response))
            {
                retVal = false;
            }
            else
            {
                SetCalDate(response);
            }
            return retVal;
        }

        /// <summary>
        /// Uses a longer 250 ms response wait because the fuel table reply is long. On success
        /// DeviceResponse holds the whole list, which SprintProConfigurationData.ReadFromDevice
        /// parses.
        /// </summary>
        public SprintProCommsResult GetFuelList()
        {
            SprintProCommsResult result = new SprintProCommsResult(false, null);
            String message = "fuel prod get";
            String response = "";

            response = TalkToDevice(message,250);

            response = response.TrimEnd();

            if (String.IsNullOrEmpty(response))
            {

            }
            else
            {
                Console.WriteLine(response);

                result.DeviceResponse = response;
                result.RetVal = true;
            }
            return result;
        }

        /// <summary>
        /// Returns the fuel slot number the device reports, or -1 when the reply is empty.
        /// ReadFromDevice retries while it gets -1.
        /// </summary>
        public Int16 GetSelectedFuelSlot()
        {
            SprintProCommsResult result = new SprintProCommsResult(false, null);
            Int16 fuelslot = -1;
            String message = "fuel cfg get";
            String response = "";

            response = TalkToDevice(message,50);

            if (String.IsNullOrEmpty(response))
            {
            }
            else
            {
                Console.WriteLine(response);
                fuelslot = Convert.ToInt16(response);
            }
            return fuelslot;
        }

        /// <summary>
        /// RetVal is true only for a non-empty reply. The raw reply ("C" or "F" when recognised) is
        /// passed on for ReadFromDevice to map.
        /// </summary>
        public SprintProCommsResult GetTemperatureUnit()
        {
            SprintProCommsResult result = new SprintProCommsResult(false, null);
            String message = "temp cfg get";
            String response = "";

            response = TalkToDevice(message,50);
            if (String.IsNullOrEmpty(response))
            {

            }
            else
            {
                Console.WriteLine(response);
                result.DeviceResponse = response;
                result.RetVal = true;
            }
            return result;
        }
        /// <summary>
        /// The reply is trimmed before the empty check, so a reply of only whitespace counts as a
        /// failure.
        /// </summary>
        public SprintProCommsResult GetPressureUnit()
        {
            SprintProCommsResult result = new SprintProCommsResult(false, null);
            String message = "pressure cfg get";
            String response = "";

            response = TalkToDevice(message,50);
            response = response.TrimEnd();
            if (String.IsNullOrEmpty(response))
            {

            }
            else
            {
                Console.WriteLine(response);
                result.DeviceResponse = response;
                result.RetVal = true;
            }
            return result;
        }

        /// <summary>
        /// The raw reply is returned for ReadFromDevice to match against BackLightSetArgs.
        /// </summary>
        public SprintProCommsResult GetBackLightSetting()
        {
            SprintProCommsResult result = new SprintProCommsResult(false, null);
            String[] response_array = null;
            String message = "blight cfg get";
            String response = "";

            response = TalkToDevice(message,50);

            response = response.TrimEnd();
            if (String.IsNullOrEmpty(response))
            {
            }
            else
            {
                Console.WriteLine(response);
                result.DeviceResponse = response;
                result.RetVal = true;
            }
            return result;
        }
        /// <summary>
        /// The reply is a comma-separated list of settings groups, which ReadFromDevice splits and
        /// reads by position.
        /// </summary>
        public SprintProCommsResult GetUISettings()
        {
            SprintProCommsResult result = new SprintProCommsResult(false, null);
            String[] response_array = null;
            String message = "ui cfg get";
            String response = "";

            response = TalkToDevice(message,50);
            response = response.TrimEnd();
            if (String.IsNullOrEmpty(response))
            {
            }
            else
            {
                Console.WriteLine(response);

                result.DeviceResponse = response;
                result.RetVal = true;
            }
            return result;
        }
        /// <summary>
        /// The reply's comma-separated fields are read as: 0 the auto-off timeout, 1 and 2 the two
        /// headers, 3 the supervisor password. A header starting with '?' is reset on the device
        /// with a set command and returned blank. A password starting with '?' is reset as well.
        /// The returned text joins fields 0 to 2 with spaces; headers use '^' for spaces, so
        /// splitting that text on spaces still yields three fields. For example, "30,My^Co,?x,pw"
        /// returns "30 My^Co " and sends "sys cfg set header 2".
        /// </summary>
        public SprintProCommsResult ReadDeviceCfg()
        {
            SprintProCommsResult result = new SprintProCommsResult(false, null);
            String[] response_array = null;
            String header;
            String message = "sys cfg get";
            String response = "";

            response = TalkToDevice(message,250);

            response = response.TrimEnd();
            if (String.IsNullOrEmpty(response))
            {
                result.RetVal = false;
            }
            else
            {
                Console.WriteLine(response);

                response_array = response.Split(',');

                header = response_array[1];
                string header2 = response_array[2];
                SupervisorPassword = response_array[3];
                if (SupervisorPassword.StartsWith("?"))
                {
                    SetDevicePassword("");
                }

                if (header.StartsWith("?"))
                {
                    SetDeviceCfg("sys cfg set header 1",100);
                    response_array[1] = "";
                }
                if (header2.StartsWith("?"))
                {
                    SetDeviceCfg("sys cfg set header 2",100);
                    response_array[2] = "";
                }

                result.DeviceResponse = response_array[0] + " " + response_array[1] + " " + response_array[2];
                result.RetVal = true;
            }
            return result;
        }

        /// <summary>
        /// Appends the password directly to the command text and sends it with a 100 ms response
        /// wait.
        /// </summary>
        bool SetDevicePassword(String password)
        {
            bool retVal = true;

            retVal = SetDeviceCfg("sys cfg set password" + password,100);
            return retVal;
        }

        /// <summary>
        /// Success is defined as an empty reply. Any text coming back makes this return false, and
        /// every WriteToDevice and SaveDeviceProdCfg step stops at the first false.
        /// </summary>
        public bool SetDeviceCfg(String cmd, int ExpectedResponseDelayms = 100)
        {
            bool retVal = false;
            String rxmessage = "";
            rxmessage =TalkToDevice(cmd, ExpectedResponseDelayms);
            if (!String.IsNullOrEmpty(rxmessage))
            {
                retVal = false;
            }
            else
            {
                Console.WriteLine(rxmessage);
                retVal = true;

            }
            return retVal;
        }


        /// <summary>
        /// Takes the message processor's comms lock so a command and its reply never interleave
        /// with another thread's command, including the heartbeat in IsDeviceAlive. Throws if the
        /// processor has been cleared by GetSysInfo.
        /// </summary>
        string TalkToDevice(string MessageToWrite, int ExpectedResponseDelayms = 50)
        {
            String DeviceResponse = "";

            Console.WriteLine(TAG + "TalkToDevice Waiting for COM Port lock release for command:    " + MessageToWrite);
            lock (_sprintProMessageSystem.GetSprintProCommsLock)
            {
                Console.WriteLine(TAG + "TalkToDevice got key to COM Port lock:    " + MessageToWrite);
                DeviceResponse = _sprintProMessageSystem.TalkToDevice(MessageToWrite,ExpectedResponseDelayms);
                Console.WriteLine(TAG + "DeviceResponse:   " + DeviceResponse);
                return DeviceResponse;
            }
        }


        /// <summary>
        /// Makes up to 4 attempts. Each one takes the comms lock, reopens the COM port and sends
        /// "sys info". The first non-empty reply ends the loop at once. Failed attempts, including
        /// exceptions, wait 100 ms before the next try, so a dead device costs about 400 ms plus
        /// the reply waits.
        /// </summary>
        bool IsDeviceAlive()
        {
            String MessageToWrite = "sys info";
            String response = "";
            bool retVal = false;
            int retries = 4;
            while(retries > 0)
            {
                try
                {
                    Console.WriteLine(TAG + "Heartbeat check Waiting for COM Port lock release");
                    lock (_sprintProMessageSystem.GetSprintProCommsLock)
                    {
                        Console.WriteLine(TAG + "Heartbeat check got key to COM Port lock");
                        if (_sprintProMessageSystem.OpenCOMPort())
                        {
                            response = _sprintProMessageSystem.TalkToDevice(MessageToWrite,50);
                            if (!String.IsNullOrEmpty(response))
                            {
                                retVal = true;
                                break;
                            }
                        }
                    }
                }
                catch
                {
                }
                finally
                {
                }

                Thread.Sleep(100);
                retries--;

            }

            return retVal;
        }

        /// <summary>
        /// Type is set to SprintPro even when the name doesn't match. Manufacturer is set only when
        /// the vendor marker is present.
        /// </summary>
        bool IdentifySprintPro(string device)
        {

            bool retVal = false;
            if (device.Contains(productID))
            {
                Identifier = "SprintPro";
                retVal = true;
            }
            if (device.Contains(vendorID))
                Manufacturer = "Renriren";

            Type = DeviceType.SprintPro;

            return retVal;
        }

        /// <summary>
        /// Parses the second comma-separated field of the "sys info" reply as "type version
        /// serial". A type such as "V4.1" gives ProductType "P4" and region code 1, which selects
        /// USA. Only for region 1 is the suffix stripped before the sensor switch, so "V4.1" fits
        /// case "V4". A type without a dot gives region 0 and the UK. The version token is trimmed
        /// of 'i' and read as a number up to its first '_', so "1.09_3" gives VersionNumber 1.09.
        /// Sensors 1 and 2 are always CO and oxygen. Sensors 3 and 4 depend on the model.
        /// </summary>
        bool SetSysInfo(string sysinfo)
        {
            bool retVal = true;
            string[] responseArray = sysinfo.Split(',');
            string[] sysinfoStrings = responseArray[1].Split(' ');

            string typetemp = sysinfoStrings[0];
            string[] type;
            if (typetemp.Contains("."))
            {
                type = typetemp.Split('.');
                String producttype = type[0];
                ProductType = producttype;
                Version = sysinfoStrings[1];
                DeviceRegioncode = Convert.ToInt32(type[1]);
                if (DeviceRegioncode.Equals(1))
                    typetemp = producttype;
            }
            else
            {
                DeviceRegioncode = 0;
                ProductType = typetemp;
            }
            switch (DeviceRegioncode)
            {
                case 1:
                    Rtype = RegionType.USA;
                    DeviceFuelRegion = "USA";
                    break;
                default:
                    Rtype = RegionType.UK;
                    DeviceFuelRegion = "UK";
                    break;

            }
            ProductType = ProductType.Replace('V', 'P');
            Version = sysinfoStrings[1].Trim('i');
            VersionNumber = (float)Convert.ToDouble(Version.Split('_').First());
            Serial = sysinfoStrings[2];
            Sensor1Type = SprintEnums.SprintSensorType.CO;
            Sensor2Type = SprintEnums.SprintSensorType.Oxygen;

            switch (typetemp)
            {
                case "V1":
                    break;
                case "V2":
                    break;
                case "V3":
                    break;
                case "V4":
                    Sensor3Type = SprintEnums.SprintSensorType.CO2;
                    break;
                case "V5":
                    Sensor3Type = SprintEnums.SprintSensorType.NO;
                    break;
                case "V6":
                    Sensor3Type = SprintEnums.SprintSensorType.NO;
                    Sensor4Type = SprintEnums.SprintSensorType.CO2;
                    break;
                default:
                    break;
            }

            return retVal;
        }

        void SetCalDate(String unixDate)
        {
            // For example, a reply of "1000" stores 999.
            CalibrationDue = Convert.ToUInt32(unixDate) - 1;
        }

        #endregion
        /// <summary>
        /// Read-only alias for Identifier.
        /// </summary>
        public string ID
        {
            get
            {
                return Identifier;
            }
        }
        /// <summary>
        /// Exposes the same LoggingData object that InitData stored in TermLogging.
        /// </summary>
        public override DeviceDataObject LoggingObject
        {
            get { return TermLogging; }
        }
        /// <summary>
        /// Opens a separate SerialPort on COMPort at the fixed 115200 baud, 8 data bits, no parity,
        /// one stop bit. This port is independent of the message processor's port. It returns true
        /// only when this call opened it, so a port that is already open gives false.
        /// </summary>
        public bool OpenPort()
        {
            bool retval = false;
            if (sprintProPort == null)
                sprintProPort = new SerialPort(COMPort, baudRate, parity, dataBits, stopBits);
            if (!sprintProPort.IsOpen)
            {
                try
                {
                    sprintProPort.Open();
                    retval = true;
                }
                catch
                {
                    Console.WriteLine("Failed to open Serial port {0}", SprintProPortName);
                }
            }
            return retval;
        }

        /// <summary>
        /// Closes only the message processor's COM port, not the SerialPort from OpenPort. Errors
        /// are ignored.
        /// </summary>
        public override void ClosePort()
        {
            try
            {
                _sprintProMessageSystem?.CloseCOMPort();

            }
            catch
            {

            }
        }

        #region Writing Back to Renriren Device
        String headerOne;
        String headerTwo;

        /// <summary>
        /// Only stores the headers. WriteConfigurationData sends them.
        /// </summary>
        public void SetConfiguration(String header1 , String header2)
        {
            headerOne = header1;
            headerTwo = header2;
        }

        public bool WriteConfigurationData()
        {
            return SprintProMesageSystem.WriteConfiguration(headerOne, headerTwo);
        }
        #endregion
        /// <summary>
        /// Holds the device settings as small integer codes, each an index into the option arrays
        /// below, with -1 meaning the last read reply wasn't recognised. It also holds a table of
        /// fuel slots. Reading uses the device's get commands. Writing uses set commands per
        /// section, and SaveDeviceProdCfg then sends the matching save commands.
        /// </summary>
        public class SprintProConfigurationData : ConfigurationData
        {
            public String HeaderOne { get; set; }
            public String HeaderTwo { get; set; }
            public Int16 TemperatureUnit { get; set; }
            public Int16 PressureUnit { get; set; }
            public Int16 FuelSelection { get; set; }
            public Int16 BacklightLevel { get; set; }
            public Int16 AutoOffTimeout { get; set; }
            public Int16 DisplayContrast { get; set; }
            public Int16 KeyClickDisabled { get; set; }
            public Int16 Efficiency { get; set; }
            public Int16 COAlarm { get; set; }
            public Int16 CO2Alarm { get; set; }
            public Int16 NOAlarm { get; set; }
            
            /// <summary>
            /// No bounds check: idx must be within the 10-slot table, and USA tables leave slot 9
            /// null.
            /// </summary>
            public SprintProFuelData get_FuelData(int idx)
            {
                return _FuelData[idx];
            }
            public void set_FuelData(int idx, SprintProFuelData value)
            {
                _FuelData[idx] = value;
            }
            /// <summary>
            /// PressureUnits holds display names and PressureArgs the matching command words. A
            /// PressureUnit value indexes both arrays, so they must keep the same order and length.
            /// </summary>
            public String[] PressureUnits = new String[] { "mBar", "Pa", "hPa", "kPa", "PSI", "inWG", "mmWG", "inHg", "mmHG" };
            public String[] PressureArgs = new String[]   { "mBar", "Pa", "hPa", "kPa", "psi" , "inWg", "mmWg" , "inHg", "mmHg" };
            public String[] TemperatureUnitsDisplay = new String[] { "°C", "°F" };
            /// <summary>
            /// Indexed by TemperatureUnit: 0 sends "C" and 1 sends "F".
            /// </summary>
            String[] TemperatureUnitsRead = new String[] { "C", "F" };
            public String[] EfficiencyOptions = new String[] { "Net", "Gross" };
            public String[] BackLightOptions = new String[] { "Dim", "Mid", "Bright" };
            /// <summary>
            /// Command words for BacklightLevel, in the same order as BackLightOptions.
            /// </summary>
            String[] BackLightSetArgs = new String[] { "lo", "mid", "hi" };
            /// <summary>
            /// Indexed by KeyClickDisabled: 0 sends "on" and 1 sends "off".
            /// </summary>
            String[] KeyClickOptions = new String[] { "on", "off" };


            SprintProFuelData[] _FuelData = new SprintProFuelData[10];

            SprintProDevice dev;
            SprintProDatabaseComms db;
            List<SprintProFuelData> DBFuelData;
            /// <summary>
            /// The slot count depends on the device's Rtype when this object is built: 10 slots for
            /// the UK and any other region, 9 for the USA, with slot 9 left null. Each slot starts
            /// as default fuel data for the current VersionNumber. The database fuel list is then
            /// loaded for the device's region code, version and fuel region, so SetSysInfo should
            /// have run before construction.
            /// </summary>
            public SprintProConfigurationData(SprintProDevice par) : base(par)
            {
                switch (par.Rtype)
                {
                    case RegionType.UK:
                    default:
                        {
                            for (int i = 0; i <= 9; i++)
                            {
                                set_FuelData(i, new SprintProFuelData(par.VersionNumber));
                            }
                            break;
                        }
                    case RegionType.USA:
                        {
                            for (int i = 0; i <= 8; i++)
                            {
                                set_FuelData(i, new SprintProFuelData(par.VersionNumber));
                            }
                            break;
                        }
                }
                dev = par;
                db = (SprintProDatabaseComms)dev.GasDBComms;
                DBFuelData = db.GetFuelList(par.DeviceRegioncode, par.VersionNumber, par.DeviceFuelRegion);
            }

            /// <summary>
            /// Returns the position of the first database fuel whose name matches ignoring case, or
            /// -1. For example, with DBFuelData ["Natural Gas", "Propane"], "PROPANE" gives 1.
            /// </summary>
            Int16 GetFuelID(String FuelName)
            {
                Int16 retVal = -1;
                Int16 count = 0;
                foreach (SprintProFuelData dat in DBFuelData)
                {
                    if (dat.Name.ToLower().Equals(FuelName.ToLower()))
                    {
                        retVal = count;
                        break;
                    }
                    ++count;

                }
                return retVal;
            }

            #region Serial Comms functions
            /// <summary>
            /// Reads every settings group in turn and always returns true. A group whose read fails
            /// keeps its previous values. The fuel slot is asked for up to 6 times in all while the
            /// reply is -1. Errors while parsing a reply are not caught here.
            /// </summary>
            public override bool ReadFromDevice()
            {
                SprintProCommsResult result = new SprintProCommsResult(false, null);
                FuelSelection = dev.GetSelectedFuelSlot();
                int retries = 5;
                while (FuelSelection == -1 && retries > 0)
                {
                    Console.WriteLine(string.Format("USBTerm.cs:    Fuel Selection Get Retries pending: {0}", retries));
                    FuelSelection = dev.GetSelectedFuelSlot();
                    retries--;
                }

                result = dev.GetFuelList();
                // Expected reply: the fuel count, then one comma-separated entry per fuel of the
                // form "name c1 c2 ...", with '^' standing for spaces in the name. For example,
                // "1,Natural^Gas 0.5 1.2" fills slot 0 with "Natural Gas" and constants [0.5,
                // 1.2]. Slots beyond the count keep their previous data.
                string[] fuellist = result.DeviceResponse.Split(',');
                int numberoffuels = Convert.ToInt16(fuellist[0]);
                Int16 fuelID = -1;
                for (int i = 1; i <= numberoffuels; i++)
                {
                    String[] fuel = fuellist[i].Split(' ');
                    String fuelName = fuel[0].Replace('^', ' ');
                    int constcount = fuel.Length - 1;
                    float[] constants = new float[constcount];
                    for (int j = 1; j <= constcount; j++)
                    {
                        constants[j - 1] = (float)Convert.ToDouble(fuel[j]);
                    }

                    fuelID = GetFuelID(fuelName);
                    SprintProFuelData fuelData = new SprintProFuelData(fuelID, fuelName, constants);
                    set_FuelData(i - 1, fuelData);
                }

                result = dev.GetTemperatureUnit();
                if (result.RetVal)
                {
                    if (result.DeviceResponse.Equals("C"))
                    {
                        TemperatureUnit = 0;
                    }
                    else if (result.DeviceResponse.Equals("F"))
                    {
                        TemperatureUnit = 1;
                    }
                    else
                    {
                        TemperatureUnit = -1;
                    }
                }
                result = dev.GetPressureUnit();
                if (result.RetVal)
                {
                    // Reset to -1 first, so a reply that matches no entry in PressureArgs
                    // (ignoring case) leaves -1.
                    PressureUnit = -1;
                    for (Int16 i = 0; i < PressureUnits.Length; i++)
                    {
                        if (result.DeviceResponse.ToLower().Equals(PressureArgs[i].ToLower()))
                        {
                            PressureUnit = i;
                            break;
                        }
                    }
                }
                result = dev.GetBackLightSetting();
                if (result.RetVal)
                {
                     BacklightLevel = -1;
                    for (Int16 i = 0; i < BackLightOptions.Length; i++)
                    {
                        if (result.DeviceResponse.ToLower().Equals(BackLightSetArgs[i].ToLower()))
                        {
                            BacklightLevel = i;
                            break;
                        }
                    }
                }
                // Field 0 of the reply carries the key-click word in its second token, field 1 the
                // net/gross word, and field 5, if present, the CO, NO and CO2 alarm levels in that
                // order. AutoOffTimeout is cleared to -1 here and refilled from ReadDeviceCfg.
                result = dev.GetUISettings();
                if (result.RetVal)
                {
                    Efficiency = -1;
                    AutoOffTimeout = -1;
                    string[] UISettings = result.DeviceResponse.Split(',');
                    string[] AutoShutdown = UISettings[0]?.Split(' ');
                    string[] NetGross = UISettings[1]?.Split(' ');
                    string[] Alarms = new string[3];
                    try
                    {
                        // A reply with fewer than 6 fields throws here, which leaves Alarms null
                        // so all three alarms become -1.
                        Alarms = UISettings[5]?.Split(' ');
                    }
                    catch
                    {
                        Alarms = null;
                    }
                    
                    if (AutoShutdown[1].Equals("off"))
                    {
                        KeyClickDisabled = 1;
                    }
                    else if (AutoShutdown[1].Equals("on"))
                    {
                        KeyClickDisabled = 0;
                    }
                    
                    // USA devices leave Efficiency at -1, so WriteToDevice never sends an
                    // efficiency command for them.
                    switch(dev.Rtype)
                    {
                        case RegionType.USA:
                            {
                                
                                break;
                            }
                        default:
                            {
                                for (Int16 i = 0; i < EfficiencyOptions.Length; i++)
                                {
                                    if (NetGross[1].Equals(EfficiencyOptions[i].ToLower()))
                                    {
                                        Efficiency = i;
                                        break;
                                    }
                                }

                                break;
                            }
                    }
                    if (Alarms != null)
                    {
                        COAlarm = Convert.ToInt16(Alarms[0]);
                        NOAlarm = Convert.ToInt16(Alarms[1]);
                        CO2Alarm = Convert.ToInt16(Alarms[2]);
                    }
                    else
                    {
                        COAlarm = -1;
                        NOAlarm = -1;
                        CO2Alarm = -1;
                    }
                }

                // This read can itself send reset commands when a header or the password comes
                // back starting with '?'.
                result = dev.ReadDeviceCfg();
                if (result.RetVal)
                {
                    string[] devcfg = result.DeviceResponse.Split(' ');
                    AutoOffTimeout = Convert.ToInt16(devcfg[0]);
                    HeaderOne = devcfg[1].Replace('^', ' ');
                    HeaderTwo = devcfg[2].Replace('^', ' ');
                }

                return true;
            }

            #endregion
            /// <summary>
            /// sections lists SectionID values as ints, and null means every section. Commands are
            /// sent in a fixed order, and the first command that fails ends the write with false.
            /// Nothing here sends a save command; that is done by SaveDeviceProdCfg.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null,BackgroundWorker thread=null)
            {
                string COAlarmS;
                string NOAlarmS;
                string CO2AlarmS;
                if (sections == null || sections.Contains((int)SectionID.Configuration))
                {
                    // Alarms not read default to "0", and the alarm command is sent only when the
                    // CO alarm is known. For example, CO 200, NO -1 and CO2 5000 send "ui cfg set
                    // alarm 200 0 5000".
                    COAlarmS = "0";
                    CO2AlarmS = "0";
                    NOAlarmS = "0";
                    if (!dev.SetDeviceCfg("fuel cfg set " + FuelSelection.ToString())) return false;
                    // Temperature, pressure and backlight values of -1, left by an unreadable reply,
                    // are not sent; the key-click value indexes its array directly.
                    if (TemperatureUnit != -1 && !dev.SetDeviceCfg("temp cfg set " + TemperatureUnitsRead[TemperatureUnit])) return false;
                    if (PressureUnit != -1 && !dev.SetDeviceCfg("pressure cfg set " + PressureArgs[PressureUnit])) return false;
                    if (BacklightLevel != -1 && !dev.SetDeviceCfg("blight cfg set " + BackLightSetArgs[BacklightLevel])) return false;
                    if (!dev.SetDeviceCfg("ui cfg set keyclick " + KeyClickOptions[KeyClickDisabled])) return false;
                    if (Efficiency != -1)
                    {
                        if (!dev.SetDeviceCfg("ui cfg set efficiency " + EfficiencyOptions[Efficiency].ToLower())) return false;
                    }
                    if (COAlarm != -1)
                    {
                        COAlarmS = COAlarm.ToString();
                    }
                    if (CO2Alarm != -1)
                    {
                        CO2AlarmS = CO2Alarm.ToString();
                    }
                    if (NOAlarm != -1)
                    {
                        NOAlarmS = NOAlarm.ToString();
                    }
                    if (COAlarm != -1)
                    {
                        if (!dev.SetDeviceCfg("ui cfg set alarm " + COAlarmS + " " + NOAlarmS + " " + CO2AlarmS)) return false;
                    }
                }
                if (sections == null || sections.Contains((int)SectionID.Headers))
                {
                    // Spaces become '^' to match the device's header encoding. This changes the
                    // properties themselves, so after a write they hold the '^' form.
                    HeaderOne = HeaderOne.Replace(' ', '^');
                    HeaderTwo = HeaderTwo.Replace(' ', '^');
                    if (!dev.SetDeviceCfg(string.Format("sys cfg set header 1 {0}", HeaderOne))) return false;
                    if (!dev.SetDeviceCfg(string.Format("sys cfg set header 2 {0}", HeaderTwo))) return false;
                }
                if (sections == null || sections.Contains((int)SectionID.Fuels))
                {
                    // Sent before the slots are written. Its result isn't checked.
                    dev.SetDeviceCfg("fuel prod init", 250);
                    // Null slots, such as slot 9 on a USA device, are skipped. Each fuel goes out
                    // as "fuel prod set Name c0 ... cN" with 12 constants when the device version
                    // is at least 1.09 and 9 otherwise. The name's spaces are sent as '^'.
                    for (int i = 0; i < _FuelData.Length; i++)
                    {
                        SprintProFuelData TempFuelData = get_FuelData(i);
                        if (TempFuelData != null)
                        {
                            StringBuilder buildCfgFuelString = new StringBuilder("fuel prod set ");
                            String fuelName = TempFuelData.Name.Replace(' ', '^');
                            buildCfgFuelString.Append(fuelName);
                            buildCfgFuelString.Append(" ");
                            int count = 0;
                            if (dev.VersionNumber >= 1.09)
                                count = 12;
                            else
                                count = 9;
                            for (int j = 0; j < count; j++)
                            {
                                buildCfgFuelString.Append(TempFuelData.get_Constants(j));
                                buildCfgFuelString.Append(" ");
                            }
                            if (!dev.SetDeviceCfg(buildCfgFuelString.ToString().TrimEnd())) return false;
                        }
                    }
                }

                return true;
            }
            /// <summary>
            /// Sends the save commands for the same sections WriteToDevice takes, in the same
            /// order. Each save allows a 1000 ms reply wait and is followed by a fixed pause. The
            /// first save that fails returns false.
            /// </summary>
            public bool SaveDeviceProdCfg(List<int> sections = null)
            {

                if (sections == null || sections.Contains((int)SectionID.Configuration))
                {
                    if (!dev.SetDeviceCfg("fuel cfg save", 1000)) return false;
                    Thread.Sleep(200);
                    if (!dev.SetDeviceCfg("temp cfg save", 1000)) return false;
                    Thread.Sleep(200);
                    if (!dev.SetDeviceCfg("pressure cfg save", 1000)) return false;
                    Thread.Sleep(100);
                    if (!dev.SetDeviceCfg("blight cfg save", 1000)) return false;
                    Thread.Sleep(200);
                    if (!dev.SetDeviceCfg("ui cfg save", 1000)) return false;
                    Thread.Sleep(500);
                }
                if ( sections == null || sections.Contains((int)SectionID.Headers))
                {
                    if (!dev.SetDeviceCfg("sys cfg save", 1000)) return false;
                    Thread.Sleep(500);
                }
                if (sections == null ||  sections.Contains((int)SectionID.Fuels))
                {
                    if (!dev.SetDeviceCfg("fuel prod save", 1000)) return false;
                    Thread.Sleep(500);
                }
                return true;
            }
            

            /// <summary>
            /// The int values of these members (0, 1, 2) are what callers put into the sections
            /// lists.
            /// </summary>
            public enum SectionID
            {
                Configuration, Headers,Fuels
            }
        }

        /// <summary>
        /// Collects the device's log catalogue into Reports, then reads each entry's record and
        /// writes it to the Reports and ReportFGA_Data tables. Entries already in the database are
        /// skipped.
        /// </summary>
        public class LoggingData : DeviceDataObject
        {
            public int DBKey { get; set; }
            public bool ReadCancelFlag { get; set; }
            public List<SprintProLog> Reports = new List<SprintProLog>();
            public LoggingData(Device par) : base(par)
            {
                device = par;
            }
            Device device;

            public override bool ReadFromDevice()
            {
                return ReadFromDeviceThread(null);
            }

            /// <summary>
            /// A log count of -1 from the message system is taken as busy.
            /// </summary>
            public override bool IsDeviceBusy(BackgroundWorker thread)
            {
                int LogCount = SprintProMesageSystem.LogCount();
                if (LogCount == -1)
                    return true;
                else
                    return false;
            }
            /// <summary>
            /// Returns false when the device reports no logs or is busy (a count of 0 or -1).
            /// Otherwise it walks the catalogue from InitLogIterator until an empty or "Busy"
            /// entry. Each entry reports progress as (entry number, total count), and BLANK entries
            /// are dropped. Reports is cleared first, so it holds only this read's entries.
            /// </summary>
            public override bool ReadFromDeviceThread(BackgroundWorker thread)
            {

                int LogCount = SprintProMesageSystem.LogCount();
                ReadCancelFlag = false;
                Reports.Clear();

                if (LogCount > 0)
                {
                    String NextLogstr = SprintProMesageSystem.InitLogIterator();
                    int PointsToDraw = 1;
                    while (!String.IsNullOrEmpty(NextLogstr) && !NextLogstr.Contains("Busy"))
                    {
                        SprintProLog Log = new SprintProLog(NextLogstr, (SprintProDevice)device);
                        if (thread != null)
                        {
                            thread.ReportProgress(PointsToDraw, LogCount);
                        }

                        ++PointsToDraw;
                        if (Log.GetSprintType() != SprintEnums.SprintLogType.BLANK)
                        {
                            Reports.Add(Log);
                        }
                        NextLogstr = SprintProMesageSystem.NextLog();
                    }
                }
                else
                {
                    return false;
                }
                return FlushReports();

            }
            /// <summary>
            /// Restarts the catalogue iterator and moves it only forward. Reports was built in
            /// catalogue order, so the search for each report resumes where the previous one
            /// stopped. A report whose entry isn't reached before the catalogue ends is skipped as
            /// "Corrupt". It returns false only when writing a report's data rows fails, and
            /// reports written before that point stay in the database.
            /// </summary>
            private bool FlushReports()
            {
                int prevID = 0;
                int savedCount = 0;
                UserDatabaseComms db = Parent.DBComms;

                String NextLogstr=SprintProMesageSystem.InitLogIterator();
                foreach (SprintProLog log in Reports)
                {
                    List<DatabaseComms.ReadWriteObject> WriteHeader = log.GetReportHeader();
                    //check for alarmsDuplication and skip writing to database
                    if (db.ReportExists(Parent.Serial, Convert.ToInt32(Parent.Type), log.TimeInt, log.ReportType, log.LogNumber))
                    {
                        continue;
                    }
                    // The search starts from the iterator's current entry, which may already be
                    // the one wanted.
                    SprintProLog templog = new SprintProLog(NextLogstr, (SprintProDevice)device);

                   
                    String data = "Corrupt";
                    while(templog.CatalogIndex != log.CatalogIndex)
                    {
                        NextLogstr = SprintProMesageSystem.NextLog();
                        if (String.IsNullOrEmpty(NextLogstr) || NextLogstr.Contains("Busy"))
                        {
                            break;
                        }
                        templog = new SprintProLog(NextLogstr, (SprintProDevice)device);
                    }
                    if (templog.CatalogIndex == log.CatalogIndex)
                        data =SprintProMesageSystem.ReadLog();

                    if (data.Contains("Corrupt"))
                    {
                        continue;
                    }

                    //on 2.17 hardware the same record can get attached to multiple reports
                    char[] delimiterChars = { ' ', ',' };
                    string[] readResultsWholeRecord = data.Split(delimiterChars);
                    if (log.Type != LogType.CO2RoomSafety && log.Type != LogType.AmbientAirMonitor)
                    {
                        if (readResultsWholeRecord.Count() > 38)
                        {
                            continue;
                        }
                    }

                    // Fills the report's calibration date, results and fuel from the parsed record
                    // before the header is rebuilt, so the written header carries these values.
                    SprintProLogData logData2 = new SprintProLogData(data, log.Type);
                    log.CalibrationDue = logData2.CalibrationDate;
                    log.LogData = logData2.Results;
                    log.Fuel = logData2.FuelName;

                    WriteHeader = log.GetReportHeader();
                    String output = prevID.ToString();
                    // The new row's ID comes back through output. When the header write fails, its
                    // data rows are not written and the loop moves on.
                    if (db.WriteValuesToTable("Reports", WriteHeader, ref output,true) != DatabaseResult.Success)
                    {
                        prevID = Convert.ToInt32(output);
                    }
                    else
                    {
                        prevID = Convert.ToInt32(output);
                        int prevID2 = 0;
                        List<ReadWriteObject> WriteGeneric;
                        WriteGeneric = log.GetReportData(prevID);
                        String output2 = prevID2.ToString();
                        // Room-safety and ambient-air reports carry several data rows, so they use
                        // the multi-row write. Other report types write a single row.
                        if (log.Type == LogType.CO2RoomSafety || log.Type == LogType.AmbientAirMonitor)
                        {
                            if (db.WriteMultiRowsToTable("ReportFGA_Data", WriteGeneric, ref output2) != DatabaseResult.Success)
                            {
                                prevID2  = Convert.ToInt32(output2);
                                return false;
                            }
                            else
                                prevID2 = Convert.ToInt32(output2);
                        }
                        else
                        {
                            if (db.WriteValuesToTable("ReportFGA_Data", WriteGeneric, ref output2) != DatabaseResult.Success)
                            {
                                prevID2 = Convert.ToInt32(output2);
                                return false;
                            }
                            else
                                prevID2 = Convert.ToInt32(output2);
                        }
                        ++savedCount;
                    }
                }
                return true;
            }

        }

    }
}
