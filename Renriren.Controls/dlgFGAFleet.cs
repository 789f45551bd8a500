/*
 * Collects two header text lines from the user and writes them to a Sprint or SprintPro device.
 * Apply first copies the text boxes into fields. It then either scans COM ports for a device or
 * passes the already active device straight to the scan-finished handler, and the dialog stays
 * disabled until the sequence ends. Two background workers run in turn: bgwCheck reads the device
 * configuration, its completion asks for the supervisor password when one is set, and bgwWrite
 * then sends the headers and shows the outcome. Device and SprintProDevice hold the chosen device
 * between these steps.
 */
using Renriren.Device;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class dlgFGAFleet
    {
        private bool InstanceFieldsInitialized;

        private Sprint Device;
        private SprintPro SprintProDevice;

        /// <summary>
        /// Each object is assigned through its property, which hooks up its events, so all three
        /// must exist before Apply can be clicked.
        /// </summary>
        private void InitializeInstanceFields()
        {
            bgwCheck = new System.ComponentModel.BackgroundWorker();
            bgwWrite = new System.ComponentModel.BackgroundWorker();
            Scanner = new PortScanner(null, null);
        }

        public dlgFGAFleet()
        {
            if (!InstanceFieldsInitialized)
            {
                // Runs before InitializeComponent, so the workers and scanner already exist once
                // the designer wires the event handlers.
                InitializeInstanceFields();
                InstanceFieldsInitialized = true;
            }
            InitializeComponent();
            Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_folder_shared_18pt);
        }

        /// <summary>
        /// The header text is captured on the UI thread in btnApply_Click, so bgwWrite_DoWork never
        /// reads the text boxes from the worker thread.
        /// </summary>
        private string LineOne;
        private string LineTwo;

        private void dlgFGAFleet_Load(object sender, EventArgs e)
        {
            InitStrings();
        }
        private void btnApply_Click(object sender, EventArgs e)
        {

            LineOne = txtLineOne.Text;
            LineTwo = txtLineTwo.Text;

            if (AppGlobalsModule.ActiveDevice is null)
            {
                // With no active device, the scan covers a single Modbus address (1), uses only
                // 9600 baud, searches the configured ports and stops at the first device found.
                // The result arrives through ScanComplete.
                Scanner.ModbusStart = 1;
                Scanner.ModbusEnd = 1;

                Scanner.BaudRates = new List<string>() { "9600" };

                Scanner.AllCOMPorts = AppGlobalsModule.AppSettings.ScanAllPorts;
                Scanner.COMPorts = AppGlobalsModule.AppSettings.COMPorts;
                Scanner.StopScanOnFirst = true;
                Scanner.ScanPorts(PortScanner.ScanTypes.Sprint);

            }
            else
            {
                // With an active device, scanning is skipped. That device is handed to the same
                // handler as a one-item list, so both paths continue the same way.
                var devices = new List<Renriren.Device.Device>() { AppGlobalsModule.ActiveDevice };
                var e2 = new DeviceListEventArgs(devices);
                Scanner_ScanFinished(sender, e2);
            }

            // The dialog stays disabled until a later step sets Enabled back to true: an empty
            // device list, a read error, a refused password, or write completion.
            Enabled = false;
        }

        private PortScanner _Scanner;
        private PortScanner Scanner
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _Scanner;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // Moves the ScanComplete subscription from the old scanner to the new one, so only
                // the current scanner drives this dialog.
                if (_Scanner != null)
                {
                    _Scanner.ScanComplete -= Scanner_ScanFinished;
                }

                _Scanner = value;
                if (value != null)
                {
                    _Scanner.ScanComplete += Scanner_ScanFinished;
                }
            }
        }

        private void Scanner_ScanFinished(object sender, DeviceListEventArgs e)
        {
            // An empty device list ends the attempt with a message and re-enables the dialog.
            if (!e.Devices.Any() )
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("NoDevicesFound"), "DEFAULT", MessageBoxButtons.OK, null, false);
                Enabled = true;
                return;
            }

            // Only the first device is used. A SprintPro type goes to SprintProDevice, and any
            // other type is cast to Sprint.
            var device = (CommsObject)e.Devices.First();

            if (device.Type == DeviceType.SprintPro)
            {
                SprintProDevice = (SprintPro)e.Devices.First();
            }
            else
            {
                Device = (Sprint)e.Devices.First();
            }

            bgwCheck.RunWorkerAsync();
        }

        private System.ComponentModel.BackgroundWorker _bgwCheck;
        private System.ComponentModel.BackgroundWorker bgwCheck
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _bgwCheck;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // The same rewiring as Scanner, applied to DoWork and RunWorkerCompleted.
                if (_bgwCheck != null)
                {
                    _bgwCheck.DoWork -= bgwCheck_DoWork;
                    _bgwCheck.RunWorkerCompleted -= bgwCheck_RunWorkerCompleted;
                }

                _bgwCheck = value;
                if (value != null)
                {
                    _bgwCheck.DoWork += bgwCheck_DoWork;
                    _bgwCheck.RunWorkerCompleted += bgwCheck_RunWorkerCompleted;
                }
            }
        }

        private void bgwCheck_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // SprintProDevice takes precedence when both fields are set, and the same order is
            // followed in the completion handler and in bgwWrite.
            if (SprintProDevice != null)
            {
                SprintProDevice.ReadDeviceCfg();
            }
            else if (Device != null)
            {
                Device.SprintConfiguration.ReadFromDevice();
            }
        }

        private void bgwCheck_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // On a read error, a SprintPro port is closed only when no app-wide active device
            // exists, while a Sprint port is closed either way. Both fields are then cleared.
            if (e.Error != null)
            {
                AppGlobalsModule.RenrirenMessageBox("Failed", "DEFAULT", MessageBoxButtons.OK, null, false);
                Enabled = true;
                if (SprintProDevice != null && AppGlobalsModule.ActiveDevice == null) SprintProDevice.ClosePort();
                else if (SprintProDevice == null && Device != null) Device.ClosePort();
                SprintProDevice = null;
                Device = null;
                return;
            }
            if (SprintProDevice != null)
            { 
                bool pass = true;

                // A SprintPro password starting with '?' skips the prompt. Otherwise dlgPassword
                // receives the stored password, and any result other than OK cancels the write and
                // closes the port.
                if ( !SprintProDevice.SupervisorPassword.StartsWith("?"))
                {
                    using (var dlg = new dlgPassword(SprintProDevice.SupervisorPassword))
                    {
                        if ( dlg.ShowDialog() != DialogResult.OK)
                        {
                            pass = false;
                            AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("IncorrectPassword"), "DEFAULT", MessageBoxButtons.OK, null, false);
                            Enabled = true;
                            SprintProDevice.ClosePort();
                            SprintProDevice = null;
                        }
                    }
                }

                // The write starts only when the prompt was passed or was not needed.
                if (pass) bgwWrite.RunWorkerAsync();
            }
            else if (Device != null)
            {
                bool pass = true;
                // For a Sprint, an empty password skips the prompt, and the dialog receives the
                // whole device. On refusal the port is closed, but Device keeps its value until
                // the next scan result replaces it.
                if (Device.SupervisorPassword != "")
                {
                    using (var dlg = new dlgPassword(Device))
                    {
                        if (dlg.ShowDialog() != DialogResult.OK)
                        {
                            pass = false;
                            AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("IncorrectPassword"), "DEFAULT", MessageBoxButtons.OK, null, false);
                            Enabled = true;
                            Device.ClosePort();
                        }
                    }
                }
                if ( pass ) bgwWrite.RunWorkerAsync();
            }
        }

        private System.ComponentModel.BackgroundWorker _bgwWrite;
        private System.ComponentModel.BackgroundWorker bgwWrite
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _bgwWrite;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_bgwWrite != null)
                {
                    _bgwWrite.DoWork -= bgwWrite_DoWork;
                    _bgwWrite.RunWorkerCompleted -= bgwWrite_RunWorkerCompleted;
                }

                _bgwWrite = value;
                if (value != null)
                {
                    _bgwWrite.DoWork += bgwWrite_DoWork;
                    _bgwWrite.RunWorkerCompleted += bgwWrite_RunWorkerCompleted;
                }
            }
        }

        private void bgwWrite_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // SprintPro path: the headers go in through SetConfiguration and the write outcome
            // becomes Result. The port is closed only when there is no active device, so an active
            // device stays connected.
            if (SprintProDevice != null)
            {
                SprintProDevice.SetConfiguration(LineOne, LineTwo);

                e.Result = SprintProDevice.WriteConfigurationData();

                if (AppGlobalsModule.ActiveDevice == null)
                {
                    SprintProDevice.ClosePort();
                }
            }
            else if (Device != null)
            {
                // Sprint path: Result starts as false, the headers are set, and only the
                // MenuProgramming section is listed for WriteToDevice. Afterwards ResetDevice is
                // set to 1 and the port is closed.
                e.Result = false;
                Device.SprintConfiguration.HeaderOne = LineOne;
                Device.SprintConfiguration.HeaderTwo = LineTwo;

                var visited = new List<int>();

                visited.Add(Convert.ToInt32(Sprint.ConfigurationData.SectionID.MenuProgramming));

                e.Result = Device.SprintConfiguration.WriteToDevice(visited);
                Device.SetProcessState(FeatureType.ResetDevice, 1);
                Device.ClosePort();
            }
        }

        private void bgwWrite_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        { 
            // The outcome depends on the worker finishing without error and Result being true.
            // The Sprint path assigns Result before writing.
            AppGlobalsModule.RenrirenMessageBox(e.Error == null && Equals(e.Result, true) ? "Success" : "Failed", "DEFAULT", MessageBoxButtons.OK, null, false);
            Enabled = true;
            // Both fields are cleared after every write, so each Apply has to obtain its device
            // again from a scan or from the active device.
            SprintProDevice = null;
            Device = null;
        }
    }
}
