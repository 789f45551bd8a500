using System;
using System.Text.RegularExpressions;
using System.Collections.Generic;
using System.Linq;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Renriren.Device.My;
using System.Threading;

namespace Renriren.Device
{
    public class PortScanner
    {
        private const string TAG = "PortScanner.cs:   ";
        int _value = 0;
        private static SprintProDevice dev = new SprintProDevice();

        /// <summary>
        /// Thrown if the scanner is started without any com ports to scan.
        /// </summary>
        public class NoCOMPortException : Exception
        {
            public NoCOMPortException()
            {
            }
        }

        /// <summary>
        /// Thrown if the scanner is started without any baud rates to scan.
        /// </summary>
        public class NoBaudRateException : Exception
        {
            public NoBaudRateException()
            {
            }
        }

        /// <summary>
        /// Thrown if the scanner is started with either modbus address less than 1 or greater than 247.
        /// </summary>
        public class BadModbusAddressException : Exception
        {
            public BadModbusAddressException()
            {
            }
        }

        public enum ScanTypes
        {
            All,
            Fixed,
            Portable,
            Panel,
            FGA,
            T4Only,
            SprintV1,
            Basic,
            Gas = Portable,
            TX = Fixed,
            FireDetection = Panel,
            FGAFleet = FGA,
            Sprint = FGA,
            RS422 = Fixed,
            USBSerial = Portable
        }

        #region events
        /// <summary>
        /// Event raised when a scan starts.
        /// </summary>
        public event EventHandler<EventArgs> ScanStarting;
        public event EventHandler<DeviceEventArgs> DeviceDetected;
        public event EventHandler<COMPortEventArgs> ComPortFailed;
        public event EventHandler<DeviceListEventArgs> ScanComplete;
        public event EventHandler<EventArgs> ValueIncremented;
        #endregion


        #region Props and Fields

        [AccessedThroughProperty("Worker")]
        private BackgroundWorker _Worker;
        protected BackgroundWorker Worker
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _Worker;
            }
            [System.Diagnostics.DebuggerNonUserCode(), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (_Worker != null)
                {
                    _Worker.DoWork -= new DoWorkEventHandler(Worker_DoWork);
                    _Worker.ProgressChanged -= new ProgressChangedEventHandler(Worker_ProgressChanged);
                    _Worker.RunWorkerCompleted -= new RunWorkerCompletedEventHandler(Worker_RunWorkerCompleted);
                }
                _Worker = value;
                if (value != null)
                {
                    _Worker.DoWork += new DoWorkEventHandler(Worker_DoWork);
                    _Worker.ProgressChanged += new ProgressChangedEventHandler(Worker_ProgressChanged);
                    _Worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(Worker_RunWorkerCompleted);
                }
            }
        }

        public bool StopScanOnFirst { get; set; } = false;

        public virtual int ModbusStart { get; set; } = 01;

        public virtual int ModbusEnd { get; set; } = 5;

        public bool AllCOMPorts { get; set; } = true;

        public List<string> COMPorts { get; set; } = new List<string>();

        public virtual List<string> BaudRates { get; set; } = new List<string>();

        public ScanTypes ScanType { get; set; } = ScanTypes.All;

        private bool InstanceFieldsInitialized = false;

        private void InitializeInstanceFields()
        {
            Worker = new BackgroundWorker { WorkerSupportsCancellation = true };
        }

        public int Value
        {
            get
            {
                return _value;
            }
            set
            {
                _value = value;
            }
        }

        public int Max { get; set; } = 0;

        #endregion

        #region Constructors

        public PortScanner(IDeviceFactory factory = null, IDatabaseConnectionFactory dbFactory = null)
        {
            if (!InstanceFieldsInitialized)
            {
                InitializeInstanceFields();
                InstanceFieldsInitialized = true;
            }
            if (factory == null)
                Factory = new DeviceFactory();
            else
                Factory = factory;
        }

        public List<string> COMPortsAlreadyScanned = new List<string>();

        #endregion

        #region Implementation

        /// <summary>
        /// List of devices currently detected.
        /// </summary>
        protected List<Device> Devices;

        /// <summary>
        /// Object that handles creation of devices.
        /// </summary>
        protected IDeviceFactory Factory;

        /// <summary>
        /// Whether the scanner is currently scanning or not.
        /// </summary>
        public bool IsBusy
        {
            get { return Worker.IsBusy; }
        }

        /// <summary>
        /// Initializes a scan and begins scanning com ports
        /// </summary>
        /// <remarks>
        /// It's important to note that there will typically be a delay in the running of the scanner (it will start as soon as it 
        /// can afford to) and any arbitrary length of time may elapse between calling ScanPorts and the start of the scanning functionality.
        /// </remarks>
        public void ScanPorts(ScanTypes t)
        {
            ScanType = t;

            if (!(AllCOMPorts) && COMPorts.Count == 0)
                throw new NoCOMPortException();
            if (BaudRates.Count == 0)
                throw new NoBaudRateException();

            if (ModbusStart < 1)
                throw new BadModbusAddressException();
            if (ModbusStart > 247)
                throw new BadModbusAddressException();
            if (ModbusEnd < 1)
                throw new BadModbusAddressException();
            if (ModbusEnd > 247)
                throw new BadModbusAddressException();
            if (ModbusEnd < ModbusStart)
                throw new BadModbusAddressException();

            if (AllCOMPorts)
            {
                // We don't allow specific addition of com ports so we will always top up with all the available ports.
                COMPorts.Clear();
                foreach (string temp in TheComputer.Computer.Ports.SerialPortNames)
                    COMPorts.Add(Convert.ToString(temp));
            }

            _value = 0;

            Max = ((ModbusEnd - ModbusStart + 1) * BaudRates.Count * COMPorts.Count);

            Devices = new List<Device>();

            if (ScanStarting != null)
                ScanStarting(this, null);

            // Start the Workers main method which will get us going on scanning ports.
            Worker.WorkerSupportsCancellation = true;
            Worker.WorkerReportsProgress = true;
            if (!(Worker.IsBusy))
                // See https://msdn.microsoft.com/en-us/library/system.componentmodel.backgroundworker.runworkerasync(v=vs.110).aspx
                Worker.RunWorkerAsync();
        }

        /// <summary>
        /// Thread main method
        /// </summary>
        private void Worker_DoWork(object sender, DoWorkEventArgs e)
        {
            DoScan();
        }

        /// <summary>
        /// Workhorse of the port scanner - parses ports and baud rates and adds to scan queue
        /// </summary>
        private void DoScan()
        {
            //Get a list of all USB device with a matching VID/PID, and their corresponding comm port
            List<string> USBPorts = SearchSprintProUSBDevices();

            object l_device = "No Data";

            foreach (string port in COMPorts)
            {
                if (!TheComputer.Computer.Ports.SerialPortNames.Contains(port))
                {
                    // Skip absent ports. Eg - if we are doing a targetted scan.
                    continue;
                }

                if (COMPortsAlreadyScanned.Contains(port))
                {
                    Worker.ReportProgress(int.Parse(Regex.Match(port, @"\d+$").Value), "Already Scanned");
                    Thread.Sleep(100);
                    continue;
                }

                if (Worker.CancellationPending)
                    return;

                int pIdx = int.Parse(Regex.Match(port, @"\d+$").Value);

                try
                {
                    bool SearchAllDevices = true;

                    //loop through all our USB device (Sprint Pro docks), and scan for a Sprint Pro instrument for each one
                    if (USBPorts.Contains(port))
                    {
                        SprintProDevice pro = ScanSprintProDevice(port);
                        
                        if (pro != null)
                        {
                            pIdx = -1;
                            l_device = pro;

                            SearchAllDevices = false;
                        }
                    }

                    if(SearchAllDevices)
                    {

                        Device device = ScanModbusDevice(port);
                        // we found something!
                        if (device != null)
                        {
                            pIdx = -1;
                            l_device = device;
                        }
                    }
                }
                catch (DeviceFactory.FailedIdentException)
                {
                    l_device = "Unknown Device";
                }
                catch (Exception ex)
                {
                    l_device = ex.Message;
                }

                Worker.ReportProgress(pIdx, l_device);
            }
        }

        /// <summary>
        /// Scans USB port to see if SprintPro device is present
        /// </summary>
        private SprintProDevice ScanSprintProDevice(string port)
        {
            //Firstly, check to see if there is device at the given port using Modbus and the standard Sprint Evo addresses
            SprintProDevice dev = new SprintProDevice(port, 115200);

            bool deviceFound = false;

            try
            {
                //Returns true if found with Modbus and sprint evo sprint pro addresses
                deviceFound = dev.GetIDData();

                if (deviceFound)
                {
                    if (ScanType == ScanTypes.Basic)
                    {
                        //Do nothing
                    }
                    else
                    {
                        //Consediered a basic scan if we are JUST going for device detection
                        //ScanType == ScanTypes.Basic assumes we just want a basic device found result
                        dev.GetSysInfo(update: true);
                        dev.CheckTime();
                        dev.GetCalibDueDate();

                        //Factory needs a little clean up..
                        if (dev.Identifier == "SprintPro")
                        {
                            dev = new SprintPro(dev);
                            return dev;
                        }
                        else
                        {
                            throw new DeviceFactory.FailedIdentException();
                        }
                    }
                }
                else
                {
                    dev.ClosePort();
                    return null;
                }

            }
            catch (DeviceFactory.FailedIdentException)
            {
                throw;
            }
            catch (Exception)
            {
                throw;
            }

            return dev;
        }

        /// <summary>
        /// Scans a serial port for a device at each baud rate and Modbus address
        /// </summary>
        private Device ScanModbusDevice(string port)
        {
            bool deviceFound = false;

            Device dev;

            while (true)
            {
                // Baud rates are iterated first here because we need to support devices that auto-baud too.
                // Eg. Gasman.
                for (int b = BaudRates.Count - 1; b >= 0; b += -1)
                {
                    string brate = BaudRates[b];

                    for (int i = ModbusStart; i <= ModbusEnd; i++)
                    {
                        int intBaud = int.Parse(brate);

                        dev = Factory.GetDevice(port, i, intBaud);
                    
                        try
                        {
                            if (ScanType == ScanTypes.SprintV1)
                            {
                                dev.Write(217, 1, ModbusComms.IntegerType.Int16);
                            }
                            deviceFound = dev.GetIDData();
                            if (deviceFound)
                            {
                                if (ScanType == ScanTypes.Basic)
                                {
                                    //Do nothing
                                }
                                else
                                {
                                    //Consediered a basic scan if we are JUST going for device detection
                                    //ScanType == ScanTypes.Basic assumes we just want a basic device found result

                                    switch (dev.Identifier)
                                    {
                                        case "IQ-Main":
                                        case "XgardIQ":
                                            dev = Factory.GetDevice<IQ>(dev);
                                            break;
                                        case "IQ-Sensor":
                                        case "XgardIQSensor":
                                            dev = Factory.GetDevice<IQSensor>(dev);
                                        
                                            break;
                                        case "IQ-Display":
                                        case "XgardIQDisplay":
                                            dev = Factory.GetDevice<IQDisplay>(dev);
                                            break;
                                        case "T4":
                                            dev = Factory.GetDevice<T4>(dev);
                                            break;
                                        case "GasPro":
                                        case "Gas-Pro":
                                            dev = Factory.GetDevice<GasPro>(dev);
                                            break;
                                        case "XgardBright":
                                        case "Xgard Bright":
                                            dev = Factory.GetDevice<XgardBright>(dev);
                                            break;
                                        case "Nimbus":
                                            dev = Factory.GetDevice<Nimbus>(dev);
                                            break;
                                        case "IREX":
                                            break;
                                        case "IRmax":
                                            break;
                                        case "GasMasterII":
                                            dev = Factory.GetDevice<GasmasterII>(dev);
                                            break;
                                        case "GasMasterIII":
                                            dev = Factory.GetDevice<GasmasterIII>(dev);
                                            break;
                                        case "SprintEVO1":
                                        case "SprintEVO2":
                                        case "SprintEVO3":
                                            dev = Factory.GetDevice<SprintEVO>(dev);
                                            break;
                                        case "SprintV":
                                        case "SprintV1":
                                        case "SprintV2":
                                        case "SprintV3":
                                        case "SprintV4":
                                        case "SprintV5":
                                            dev = Factory.GetDevice<SprintV>(dev);
                                            break;
                                        case "Gasman":
                                            dev = Factory.GetDevice<GasMan>(dev);
                                            break;
                                        default:
                                            throw new DeviceFactory.FailedIdentException();
                                    }
                                }
                                
                                if (ValidateDevice(dev))
                                {
                                    //Return the device to indicate it has been found and recorded
                                    if (StopScanOnFirst)
                                    {
                                        Worker.CancelAsync();
                                    }
                                    return dev;
                                }
                                else
                                {
                                    dev.ClosePort();
                                    return null;
                                }
                            }
                            else
                            {
                                dev.ClosePort();
                            }
                        }
                        catch (DeviceFactory.FailedIdentException)
                        {
                            throw;
                        }
                        catch (Exception)
                        {
                            throw;
                        }
                    }
                }

                //Return null to indicate no device was found
                return null;
            }


        }

        private void Worker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            DoProgress(e);
        }

        private void DoProgress(ProgressChangedEventArgs e)
        {
            Device l_device;
            switch (e.ProgressPercentage)
            {
                // Cases should contain any states which are not port numbers.
                case -1:
                    l_device = (Device)e.UserState;
                    // Now we check the found device against currently found devices to avoid duplicates.
                    foreach (Device d in Devices)
                    {
                        if (d.Matches(l_device))
                        {
                            // We've already found this device, and it's a duplicate. Ignore it.
                            _value += 1;
                            if (ValueIncremented != null)
                                ValueIncremented(this, null);
                            return;
                        }
                    }

                    Devices.Add(l_device);
                    if (DeviceDetected != null)
                        DeviceDetected(this, new DeviceEventArgs(l_device));
                    break;

                default:
                    {
                        if (ComPortFailed != null)
                            ComPortFailed(this, new COMPortEventArgs(e.ProgressPercentage, Convert.ToString(e.UserState)));
                        break;
                    }
            }
            _value += 1;
            if (ValueIncremented != null)
                ValueIncremented(this, null);
        }

        /// <summary>
        /// Called when the backgroundworker completes its task and shuts down.
        /// </summary>
        private void Worker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (ScanComplete != null)
                ScanComplete(this, new DeviceListEventArgs(Devices));
        }

        /// <summary>
        /// Scans a single port at the given Modbus address and baud rate.
        /// </summary>
        protected virtual void ScanPort(string port, int addr, int rate = 9600)
        {
            Device dev = Factory.GetDevice(port, addr, rate);
            int pIdx = int.Parse(Regex.Match(port, @"\d+$").Value);
            object l_device = "No Data";
            int i = 0;

            while (i < 1)
            {
                try
                {
                    if (ScanType == ScanTypes.SprintV1)
                    {
                        dev.Write(217, 1, ModbusComms.IntegerType.Int16);
                    }
                    if (dev.GetIDData())
                    {
                        if (!(ScanType == ScanTypes.Basic))
                        {
                            switch (dev.Identifier)
                            {
                                case "IQ-Main":
                                case "XgardIQ":
                                    dev = Factory.GetDevice<IQ>(dev);
                                    break;
                                case "IQ-Sensor":
                                case "XgardIQSensor":
                                    dev = Factory.GetDevice<IQSensor>(dev);
                                    break;
                                case "IQ-Display":
                                case "XgardIQDisplay":
                                    dev = Factory.GetDevice<IQDisplay>(dev);
                                    break;
                                case "T4":
                                    dev = Factory.GetDevice<T4>(dev);
                                    break;
                                case "GasPro":
                                case "Gas-Pro":
                                    dev = Factory.GetDevice<GasPro>(dev);
                                    break;
                                case "XgardBright":
                                case "Xgard Bright":
                                    dev = Factory.GetDevice<XgardBright>(dev);
                                    break;
                                case "Nimbus":
                                    dev = Factory.GetDevice<Nimbus>(dev);
                                    break;
                                case "IREX":
                                    break;
                                case "IRmax":
                                    break;
                                case "GasMasterII":
                                    dev = Factory.GetDevice<GasmasterII>(dev);
                                    break;
                                case "GasMasterIII":
                                    dev = Factory.GetDevice<GasmasterIII>(dev);
                                    break;
                                case "SprintEVO3":
                                case "SprintEVO2":
                                case "SprintEVO1":
                                    dev = Factory.GetDevice<SprintEVO>(dev);
                                    break;
                                case "SprintV":
                                case "SprintV1":
                                case "SprintV2":
                                case "SprintV3":
                                case "SprintV4":
                                case "SprintV5":
                                    dev = Factory.GetDevice<SprintV>(dev);
                                    break;
                                case "Gasman":
                                    dev = Factory.GetDevice<GasMan>(dev);
                                    break;
                                default:
                                    throw new DeviceFactory.FailedIdentException();
                            }
                        }

                        if (ValidateDevice(dev))
                        {
                            pIdx = -1;
                            l_device = dev;
                            if (StopScanOnFirst)
                            {
                                Worker.CancelAsync();
                            }
                        }
                        else
                        {
                            dev.ClosePort();
                        }
                    }
                    else
                    {
                        dev.ClosePort();
                    }
                }
                catch (DeviceFactory.FailedIdentException)
                {
                    l_device = "Unknown Device";
                }
                catch (Exception ex)
                {
                    l_device = ex.Message;
                }
                break;
            }
            Worker.ReportProgress(pIdx, l_device);
        }

        /// <summary>
        /// Similar to ScanPort, but only scans for a new device (quicker) 
        /// </summary>
        protected virtual bool ScanNewPort()
        {
            bool deviceFound = false;

            //Get a list of all USB ports that we know of that match the VID PID of a Sprint Pro
            // It is usually 1.
            List<string> USBPorts = SearchSprintProUSBDevices();            

            //If they are none, then we exit now
            if (USBPorts.Count == 0)
            {
                return false;
            }

            //However, there is usually a device at the first so we probe that one. If it's already been found
            //we don't break the link, just return false.

            //USBPort Sample = COM13

            string port = USBPorts[0];

            //Have to pick something ..
            int rate = 115200;

            

            if (dev.COMPortName != null)
            {
                if (dev.IsDeviceFound)
                {
                    //Nothing has changed and the dev link is already established
                    if (dev.COMPortName == port)
                    {
                        return false;
                    }
                }
            }

            //Update the current link
            dev.COMPort = port;
            dev.BaudRate = rate;

            int pIdx = int.Parse(Regex.Match(port, @"\d+$").Value);
            object l_device = "No Data";

            try
            {
                //Returns true if found with Modbus and sprint evo sprint pro addresses
                deviceFound = dev.GetIDData();

                if (deviceFound)
                {
                    if (ScanType == ScanTypes.Basic)
                    {
                        //Do nothing
                    }
                    else
                    {
                        //Consediered a basic scan if we are JUST going for device detection
                        //ScanType == ScanTypes.Basic assumes we just want a basic device found result
                        dev.GetSysInfo(update: true);
                        dev.CheckTime();
                        dev.GetCalibDueDate();

                        //Factory needs a little clean up..
                        switch (dev.Identifier)
                        {
                            case "SprintPro":
                                // Just return the latest connected one.
                                dev = new SprintPro(dev);

                                deviceFound = true;

                                break;
                            default:
                                throw new DeviceFactory.FailedIdentException();
                        }
                    }

                    if (ValidateDevice(dev))
                    {
                        pIdx = -1;
                        l_device = dev;
                        if (StopScanOnFirst)
                        {
                            Worker.CancelAsync();
                        }
                    }
                    else
                    {
                        dev.ClosePort();
                    }
                }
            }
            catch (DeviceFactory.FailedIdentException)
            {
                l_device = "Unknown Device";
            }
            catch (Exception ex)
            {
                l_device = ex.Message;
            }
            
            Worker.ReportProgress(pIdx, l_device);

            return deviceFound;
        }

        public void DisconnectDevice(Device DeviceToDisconnect)
        {
            if (DeviceToDisconnect?.Type == DeviceType.SprintPro)
            {
                //Special call to release memory and close port
                SprintProDevice SprintProDeviceToDisconnect = (SprintProDevice)DeviceToDisconnect;
                SprintProDeviceToDisconnect.ClosePort();
            }
            else
            {
                if (DeviceToDisconnect == null)
                {
                   
                }
                else
                    DeviceToDisconnect.ClosePort();
            }
        }

        private List<string> SearchSprintProUSBDevices()
        {
            // 'NOTE : The USB scanner relies on the relevant COM port being already provided by the Windows OS
            List<string> ComPortList = new List<string>();

            SprintProUsbCommsProvider UsbProvider = new SprintProUsbCommsProvider();

            if (UsbProvider.Running)
            {
                //Get a list containing COM ports that match our preset VID/PID
                ComPortList = UsbProvider.ProvideUsbPortNames();

                if (ComPortList == null)
                {
                    Console.WriteLine(TAG + "No USB device (with matching VID/PID) was found");
                    ComPortList = new List<string>();
                }
                else
                {

                }
            }
            else
            {
                Console.WriteLine(TAG + "Sprint Pro USB Comms provider is not running.. ???");
            }

            return ComPortList;
        }

        private bool ValidateDevice(Device dev)
        {
            bool isValid = true;

            // This should utilise standard objects. Like - devices.
            // This switch thing is inefficient.
            switch (ScanType)
            {
                case ScanTypes.All:
                    break;
                case ScanTypes.Fixed:
                    if (dev as Fixed == null)
                    {
                        isValid = false;
                    }
                    break;
                case ScanTypes.Portable:
                    if (dev as Portable == null)
                    {
                        isValid = false;
                    }
                    break;
                case ScanTypes.Panel:
                    if (dev as Panel == null)
                    {
                        isValid = false;
                    }
                    break;
                case ScanTypes.FGA:
                    if (dev as FGA == null)
                    {
                        isValid = false;
                    }
                    break;
                case ScanTypes.T4Only:
                    if (dev as T4 == null)
                    {
                        isValid = false;
                    }
                    break;
                case ScanTypes.Basic:
                    break;
            }

            return isValid;
        }

        public void StopScan()
        {
            Worker.CancelAsync();
        }

        #endregion

        #region PUBLIC METHODS

        public List<Device> GetDevices()
        {
            return Devices;
        }

        #endregion
    }
}
