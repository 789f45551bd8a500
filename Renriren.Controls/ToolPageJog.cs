/*
 * A page for nudging a device's process output by a signed offset from -3 to 3, entered in the
 * numeric box or set with the trackbar, which copies its value into the box. Init resets the page
 * and, on a background worker, sets the device's process state to Zero. Jog runs the offset
 * through bgwData, whose completion shows the outcome and re-enables the controls via Working.
 * Finish sets the state to Fail and Save sets it to Pass, each on its own worker, then both call
 * OnCancel.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Renriren.Device;
using static Renriren.Device.Command;

namespace Renriren.Controls
{
    public partial class ToolPageJog
    {
        public ToolPageJog(string id)
        {
            // This call is required by the Windows Form Designer.
            InitializeComponent();

            // Add any initialization after the InitializeComponent() call
            AppGlobals.ActiveLanguage.SetControl(this.lblInfo, id, "", "");
        }

        public override void Init()
        {
            base.Init();
            btnSave.Visible = false;
            btnCancel.Text = "Finish";
            // Replacement text based on configured input range
            if (AppGlobalsModule.ActiveDevice.Type == DeviceType.IREX)
            {
                // On IREX devices the info text's 4mA to 20mA range becomes 0 to 100 in
                // millivolts; only those literal substrings are replaced.
                lblInfo.Text = lblInfo.Text.Replace("4mA", "0" + AppGlobalsModule.LoadStr("UNITMILLIVOLTS"));
                lblInfo.Text = lblInfo.Text.Replace("20mA", "100" + AppGlobalsModule.LoadStr("UNITMILLIVOLTS"));
            }

            UpdateUnitText(lblInfo);
            ResultText = "";

            // Setting the trackbar raises ValueChanged, which writes the same value into nudJog
            // again.
            nudJog.Value = DefaultValue;
            trkJog.Value = DefaultValue;
            Working = false;
            ReInit();
        }

        private void lblInfo_TextChanged(object sender, System.EventArgs e)
        {
            // UpdateUnitText is skipped while the page has no Container.
            if (this.Container == null)
            {
                return;
            }
            UpdateUnitText(lblInfo);
        }

        protected void ReInit()
        {
            // A ReInit requested while one is still running is dropped, not queued.
            if (!bgwReInit.IsBusy)
            {
                bgwReInit.RunWorkerAsync();
            }
        }

        protected void bgwReInit_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            AppGlobalsModule.ActiveDevice.SetProcessState(this.Container.Type, ProcessState.Zero);
        }

        private void btnJog_Click(object sender, System.EventArgs e)
        {
            float offset = 0;
            // Unparsable text does nothing; 3.5, for example, shows JogOutsideRange and sends
            // nothing to the device.
            if (Single.TryParse(nudJog.Text, out offset))
            {
                if (offset < -3 || offset > 3)
                {
                    AppGlobals.RenrirenMessageBox(AppGlobalsModule.LoadStr("JogOutsideRange"), "DEFAULT", MessageBoxButtons.OK, null, false, "");
                    return;
                }

                DoJog(offset);
            }
        }

        private void DoJog(float val)
        {
            ResultText = "";
            Working = true;
            // If a jog is already running, this request is dropped, and the controls stay disabled
            // until the running jog completes.
            if (!bgwData.IsBusy)
            {
                bgwData.RunWorkerAsync(val);
            }
        }

        protected virtual void bgwData_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            float value = Convert.ToSingle(e.Argument);
            e.Result = AppGlobalsModule.ActiveDevice.SetProcessValue(this.Container.Type, value);
        }

        protected void bgwData_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // Result is read only when Error is null, because reading Result after an error
            // throws; an exception and a false result both show Failed.
            if (e.Error == null && Convert.ToBoolean(e.Result))
            {
                ResultText = AppGlobalsModule.LoadStr("OutputAltered");
            }
            else
            {
                ResultText = AppGlobalsModule.LoadStr("Failed");
            }

            Working = false;
        }

        private void btnCancel_Click(object sender, System.EventArgs e)
        {
            // Pumps messages until any earlier run ends, since RunWorkerAsync throws on a busy
            // worker; OnCancel does not wait for the new state to be sent.
            while (bgwCancel.IsBusy)
                AppGlobalsModule.DoEvents();
            bgwCancel.RunWorkerAsync();
            OnCancel();
        }

        protected void bgwCancel_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            AppGlobalsModule.ActiveDevice.SetProcessState(this.Container.Type, ProcessState.Fail);
        }

        private void trkJog_ValueChanged(object sender, EventArgs e)
        {
            // Only slider-to-box syncing is wired.
            nudJog.Value = trkJog.Value;
        }

        private void btnSave_Click(object sender, System.EventArgs e)
        {
            while (bgwSuccess.IsBusy)
                AppGlobalsModule.DoEvents();
            bgwSuccess.RunWorkerAsync();
            OnCancel();
        }

        private void bgwSuccess_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            AppGlobalsModule.ActiveDevice.SetProcessState(this.Container.Type, ProcessState.Pass);
        }
    }
}
