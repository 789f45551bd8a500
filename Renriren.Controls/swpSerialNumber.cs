/*
 * Collects a serial number and either keeps it for a later wizard step or writes it to the
 * connected device on a background worker before the wizard moves on. Init adapts the page to the
 * wizard's process type and sets Abort when a serial-change process finds the device already holds
 * a serial. Clicking save copies the box text into Serial before the worker starts, and the worker
 * reads that copy. The completion handler logs the outcome, then either updates the device's
 * cached serial and advances or re-enables input for a retry. The home button stays locked while
 * the worker runs.
 */
using System;
using Renriren.Controls;
using Renriren.Device;
namespace Renriren.Controls
{
    public partial class swpSerialNumber : ServiceWizardPage
    {
        /// <summary>
        /// Filled from the text box on the UI thread before RunWorkerAsync, so the worker never
        /// touches the control itself.
        /// </summary>
        public string Serial;
        private bool PageResult;

        public swpSerialNumber(ServiceWizard wzd) : base(wzd)
        {
            InitializeComponent();
            this.txtSerial.TextChanged += new System.EventHandler(this.txtSerial_TextChanged);
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            this.bgwSerial.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwSerial_DoWork);
            this.bgwSerial.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwSerial_RunWorkerCompleted);
        }

        public override void Init()
        {
            base.Init();
            // In serial-change mode, a device that already reports a non-blank serial gets a
            // message and Abort is set, yet the button text is still set below.
            if (Wizard.ProcessType == pgServicing.ProcessType.SerialNumberChange)
            {
                if (!string.IsNullOrWhiteSpace(AppGlobalsModule.ActiveDevice.Serial))
                {
                    AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("SerialAlreadyExists"));
                    Abort = true;
                }

                this.btnSave.Text = AppGlobalsModule.LoadStr("Finish");
            }
            else
            {
                this.lblWarning.Visible = false;
                this.btnSave.Text = AppGlobalsModule.LoadStr("Next");
            }

            this.lblWarning.ForeColor = AppGlobalsModule.ActiveColourTheme.ErrorText;
            // Prefills the box with the device's current serial; when this changes the text,
            // TextChanged runs and the save button's enabled state follows it.
            this.txtSerial.Text = AppGlobalsModule.ActiveDevice.Serial;
        }

        private void txtSerial_TextChanged(object sender, System.EventArgs e)
        {
            // An empty box disables saving, but whitespace-only text still enables it.
            this.btnSave.Enabled = this.txtSerial.Text.Length > 0;
        }

        private void btnSave_Click(object sender, System.EventArgs e)
        {
            // Input stays disabled until RunWorkerCompleted re-enables it, so a second write
            // cannot start while one is running.
            this.btnSave.Enabled = false;
            this.txtSerial.Enabled = false;
            this.Serial = this.txtSerial.Text;

            if (Wizard.ProcessType == pgServicing.ProcessType.ReplaceXgardIQMainBoard) // Just record the serial now, we'll write to the new board once its in
            {
                OnNextPage();
            }
            else
            {
                this.bgwSerial.RunWorkerAsync();
                LockHomeButton(true);
            }
        }

        private void bgwSerial_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // Defaults to failure, so a failed ID read or a device type not matched below reports
            // false.
            e.Result = false;
            if (AppGlobalsModule.ActiveDevice.GetIDData())
            {
                if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQ)
                {
                    var cd = (IQ)AppGlobalsModule.ActiveDevice;
                    var sel = new System.Collections.Generic.List<int> { Convert.ToInt32(IQ.ConfigurationData.SectionID.Header) };
                    cd.IQConfiguration.ProdSerial = Serial;
                    e.Result = cd.IQConfiguration.WriteToDevice(sel);
                }
                else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQSensor)
                {
                    var cd = (IQSensor)AppGlobalsModule.ActiveDevice;
                    // Unlike the IQ branch, the configuration is read from the device first; then
                    // only the serial is changed and only the header section is written.
                    cd.IQSensorConfiguration.ReadFromDevice();
                    var sel = new System.Collections.Generic.List<int> { Convert.ToInt32(IQSensor.ConfigurationData.SectionID.Header) };
                    cd.IQSensorConfiguration.SerialNumber = Serial;
                    e.Result = cd.IQSensorConfiguration.WriteToDevice(sel);
                }
                else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQDisplay)
                {
                    var cd = (IQDisplay)AppGlobalsModule.ActiveDevice;
                    cd.IQDisplayConfiguration.ReadFromDevice();
                    var sel = new System.Collections.Generic.List<int> { Convert.ToInt32(IQDisplay.ConfigurationData.SectionID.Header) };
                    cd.IQDisplayConfiguration.SerialNumber = Serial;
                    e.Result = cd.IQDisplayConfiguration.WriteToDevice(sel);
                }
                else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.CRC1type || AppGlobalsModule.ActiveDevice.Type == DeviceType.Xgard)
                {
                    // For these types nothing is written here; the serial goes into the wizard's
                    // shared configuration data and the step reports success.
                    Wizard.Data.Config.Serial = Serial;
                    e.Result = true;
                }
            }
        }

        private void bgwSerial_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // An exception thrown in DoWork arrives as e.Error and counts as failure, as does a
            // false result.
            bool ok = e.Error == null && Convert.ToBoolean(e.Result);
            AddWizardEvent(ok, "Write");
            if (ok)
            {
                this.btnSave.Text = AppGlobalsModule.LoadStr("Save");
                // The cached device serial and the sidebar text change only after a successful
                // write.
                AppGlobalsModule.ActiveDevice.Serial = Serial;
                AppGlobals.Sidebar.ActiveControl.UpdateTypeText();
                OnNextPage();
            }
            else
            {
                this.btnSave.Text = AppGlobalsModule.LoadStr("Retry");
                this.txtSerial.Enabled = true;
            }

            // Runs on both outcomes, so the button is enabled again even after success.
            LockHomeButton(false);
            this.btnSave.Enabled = true;
        }
    }
}
