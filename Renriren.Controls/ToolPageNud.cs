/*
 * Sends the number in nudValue to the active device as a process value, then polls the device's
 * process state on a background worker until it stops reporting busy. The completed handler turns
 * that state into a result message or advances the page. After a successful AOutZero step it first
 * switches the container to AOutCal and resets the device state on bgwSuccess. Working disables
 * the controls and shows the progress image while a worker runs. ReInit keeps the controls
 * disabled through one bgwReInit pass, and Cancel ends the device process and leaves the page.
 */
namespace Renriren.Controls
{
    public partial class ToolPageNud
    {
        public ToolPageNud(string id)
        {
            InitializeComponent();
            // The info label's text is looked up from the page id given to the constructor.
            AppGlobalsModule.LoadStr(lblInfo, id, "", "");
        }

        public override void Init()
        {
            base.Init();
            ResultText = "";
            // The page is reset to DefaultValue with no result text, so a reopened page does not
            // show a previous run.
            nudValue.Value = DefaultValue;
            Working = false;
        }

        protected void ReInit()
        {
            Working = true;
            // If a pass is already running, none is started and Working stays true until that pass
            // completes; the base DoWork is empty, so by default a pass only clears Working.
            if (!bgwReInit.IsBusy)
            {
                bgwReInit.RunWorkerAsync();
            }
        }

        protected virtual void bgwReInit_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
        }

        protected virtual void bgwReInit_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            Working = false;
        }

        private void btnApply_Click(object sender, System.EventArgs e)
        {
            ResultText = "";
            Working = true;
            // A click while bgwData is busy only clears the result text; the running pass still
            // completes and reports.
            if (!bgwData.IsBusy)
            {
                bgwData.RunWorkerAsync();
            }
        }

        protected virtual void bgwData_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // Starting at COMMS means a failed SetProcessValue skips polling and reports a comms
            // error, and the first poll runs without a sleep.
            ushort result = (ushort)Renriren.Device.IQ.AOUT_CAL_RESULT.COMMS;
            // A parse failure becomes e.Error and is shown as a comms error by the completed
            // handler.
            float val = float.Parse(nudValue.Text);
            int n = 0;
            if (AppGlobalsModule.ActiveDevice.SetProcessValue(Container.Type, val))
            {
                // With 50 reads at most and a 500 ms sleep before each read after a BUSY one,
                // polling gives up after about 24.5 s and returns BUSY.
                do
                {
                    if (result == (ushort)Renriren.Device.IQ.AOUT_CAL_RESULT.BUSY)
                    {
                        System.Threading.Thread.Sleep(500);
                    }

                    result = AppGlobalsModule.ActiveDevice.GetProcessState(Container.Type);
                    n++;
                }
                while (!(result != (ushort)Renriren.Device.IQ.AOUT_CAL_RESULT.BUSY || n >= 50));
            }

            e.Result = result;
        }

        protected virtual void bgwData_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                ResultText = AppGlobalsModule.LoadStr("CommsError");
                ReInit();
                return;
            }

            ushort result = System.Convert.ToUInt16(e.Result);
            if (AppGlobalsModule.ActiveDevice.Type == Renriren.Device.DeviceType.XgardIQ)
            {
                var state = (Renriren.Device.IQ.AOUT_CAL_RESULT)result;
                if (state == Renriren.Device.IQ.AOUT_CAL_RESULT.OK)
                {
                    if (Container.Type == Renriren.Device.FeatureType.AOutZero)
                    {
                        // Container.Type is changed before bgwSuccess starts, so the reset it
                        // sends targets AOutCal.
                        Container.Type = Renriren.Device.FeatureType.AOutCal;
                        if (!bgwSuccess.IsBusy)
                        {
                            bgwSuccess.RunWorkerAsync();
                        }
                    }
                    else
                    {
                        OnNextPage();
                        Working = false;
                    }
                }
                else if (state == Renriren.Device.IQ.AOUT_CAL_RESULT.SPAN_LOW)
                {
                    ResultText = AppGlobalsModule.LoadStr("AOutSpanTooLow");
                }
                else if (state == Renriren.Device.IQ.AOUT_CAL_RESULT.SPAN_HIGH)
                {
                    ResultText = AppGlobalsModule.LoadStr("AOutSpanTooHigh");
                }
                else if (state == Renriren.Device.IQ.AOUT_CAL_RESULT.FEEDBACK_ERROR)
                {
                    ResultText = AppGlobalsModule.LoadStr("AoutFeedbackError");
                }
                else if (state == Renriren.Device.IQ.AOUT_CAL_RESULT.TIMEOUT)
                {
                    ResultText = AppGlobalsModule.LoadStr("TimedOut");
                }
                else if (state == Renriren.Device.IQ.AOUT_CAL_RESULT.NO_ZERO)
                {
                    ResultText = AppGlobalsModule.LoadStr("AOutZeroFirst");
                }
                else if (state == Renriren.Device.IQ.AOUT_CAL_RESULT.COMMS)
                {
                    ResultText = AppGlobalsModule.LoadStr("CommsError");
                }
                else
                {
                    ResultText = AppGlobalsModule.LoadStr("Unknown") + ": " + result;
                }
            }
            else
            {
                // Only XgardIQ devices are handled by this page; others end the
                // completed handler with an exception.
                throw new System.ApplicationException();
            }

            // Any nonzero state restarts the ReInit pass, which keeps the page disabled until
            // bgwReInit completes.
            if (result != 0)
            {
                ReInit();
            }
        }

        private void btnCancel_Click(object sender, System.EventArgs e)
        {
            // Cancel is ignored during a ReInit pass; otherwise OnCancel runs at once without
            // waiting for the END state to reach the device.
            if (!bgwReInit.IsBusy)
            {
                bgwCancel.RunWorkerAsync();
                OnCancel();
            }
        }

        protected virtual void bgwCancel_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            AppGlobalsModule.ActiveDevice.SetProcessState(Container.Type, (ushort)Renriren.Device.IQ.AOUT_CAL_STATE.END);
        }

        protected virtual void bgwSuccess_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // Up to 5 tries, with a 500 ms sleep after each failure, so the result is false after
            // about 2.5 s of failed tries.
            short n = 0;
            e.Result = false;
            do
            {
                if (AppGlobalsModule.ActiveDevice.SetProcessState(Container.Type, (ushort)Renriren.Device.IQ.AOUT_CAL_STATE.INITIAL))
                {
                    e.Result = true;
                    return;
                }
                else
                {
                    n++;
                    System.Threading.Thread.Sleep(500);
                }
            }
            while (n < 5);
        }

        private void bgwSuccess_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            Working = false;
            // A failed or faulted reset cancels the page rather than leaving it on a half-done step.
            if (e.Error == null && System.Convert.ToBoolean(e.Result))
            {
                OnNextPage();
            }
            else
            {
                OnCancel();
            }
        }
    }
}
