using System.Timers;
using System.Diagnostics;
using Microsoft.VisualBasic.CompilerServices;
using System.Collections.Generic;
using System;
using Microsoft.VisualBasic;
using System.Runtime.CompilerServices;
using Renriren.Device;
using System.ComponentModel;
using System.Windows.Forms;
using System.Threading;

namespace Renriren.Controls
{
    public partial class swpFirmwareReprogram : ServiceWizardPage
    {

        /// <summary>
        /// Carries the stage count with the label because Max can change between a report and its
        /// handling.
        /// </summary>
        private class ProgressInfo
        {
            public int Max;
            public string Data;

            public ProgressInfo(int max, string data)
            {
                Max = max;
                Data = data;
            }
        }

        /// <summary>
        /// This records the last outcome and decides what the shared Next button does when it is
        /// clicked.
        /// </summary>
        private enum NextButtonAction
        {
            Proceed,
            RetryExtract,
            RetryFirmware,
            RecoverFirmware,
            RetryCheck,
            RetryReload,
            Abort
        }

        public swpFirmwareReprogram() : base()
        {

            // This call is required by the designer.
            InitializeComponent();

        }

        public swpFirmwareReprogram(ServiceWizard wzd) : base(wzd)
        {

            // This call is required by the designer.
            InitializeComponent();

        }

        private Reprogrammer _Reprogrammer;
        public Reprogrammer Reprogrammer
        {
            [DebuggerNonUserCode()]
            get
            {
                return _Reprogrammer;
            }

            // The event is moved to the new reprogrammer so that progress is only received from
            // the current one.
            [MethodImpl(MethodImplOptions.Synchronized)]
            [DebuggerNonUserCode()]
            set
            {
                if (_Reprogrammer != null)
                {
                    _Reprogrammer.ProgressReport -= Reprogrammer_ProgressReport;
                }

                _Reprogrammer = value;
                if (value != null)
                {
                    _Reprogrammer.ProgressReport += Reprogrammer_ProgressReport;
                }
            }
        }

        private int Progress = 0;
        private int Max = 0;

        // Next button functionality changes on this page depending on what the last action was.
        private NextButtonAction NextAction;

        // Need to save old device time to restore after firmware reprog
        private DateTime OldDeviceTime;
        private DateTime StartTime;
        private bool UserAborted;

        public override void Init()                             // Override
        {
            base.Init();

            // Hide all non-error feedback
            btnNext.Visible = false;
            btnAbort.Visible = false;

            // Set the warning text colour
            lblWarning.ForeColor = AppGlobalsModule.ActiveColourTheme.ErrorText;

            // Show and hide extract stage and reload tfiromware update stage, based on whether extract should be done
            tlpExtract.Visible = Reprogrammer.ExtractFlag;
            tlpReload.Visible = Reprogrammer.ExtractFlag;

            // Reset progress bars to 0
            prgExtract.Value = 0;
            prgReload.Value = 0;
            prgReprog.Value = 0;

            // Disable home button
            LockHomeButton(true);

            // First part of reprogram, either extact config (then reprog firmware) or just reprog firmware
            if (Reprogrammer.ExtractFlag)
            {
                bgwExtract.RunWorkerAsync();
            }
            else
            {
                bgwReprogram.RunWorkerAsync();
            }

        }

        // Performs the extraction of configuration and calibration data 
        private void bgwExtract_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            bool blnResult;

            e.Result = false;

            // Progress and Max are shared with the reload worker, so each worker resets them at
            // the start.
            Progress = 0;

            if (AppGlobalsModule.ActiveDevice.Type == DeviceType.GasPro | AppGlobalsModule.ActiveDevice.Type == DeviceType.T4)
            {
                // Harmony
                Harmony object_Harmony = (Harmony)AppGlobalsModule.ActiveDevice;

                // Total number of read stages
                Max = 2 + object_Harmony.ChannelCount * 2 + object_Harmony.BayCount;

                // Read identification
                ReportProgress(AppGlobalsModule.LoadStr("Identification"), true);
                blnResult = object_Harmony.HarmonyIdentification.ReadFromDevice();
                if (!blnResult)
                    return;

                // Read configuration
                ReportProgress(AppGlobalsModule.LoadStr("Configuration"), true);
                blnResult = object_Harmony.HarmonyConfiguration.ReadFromDevice();
                if (!blnResult)
                    return;

                // Read bays
                foreach (HarmonyBay object_Bay in object_Harmony.Bays)
                {
                    ReportProgress(AppGlobalsModule.LoadStr("Bay") + " #" + object_Bay.Index, true);
                    blnResult = object_Bay.ReadFromDevice();
                    if (!blnResult)
                        return;
                }

                // Read channels and characterisation
                foreach (HarmonyChannel object_Channel in object_Harmony.Channels)
                {
                    ReportProgress(AppGlobalsModule.LoadStr("Channel") + " #" + object_Channel.Index, true);
                    blnResult = object_Channel.ReadFromDevice();
                    if (!blnResult)
                        return;
                    ReportProgress(AppGlobalsModule.LoadStr("Channel") + " #" + object_Channel.Index, true);
                    blnResult = object_Channel.Characterisation.ReadFromDevice();
                    if (!blnResult)
                        return;
                }
            }
            else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQ)
            {
                // IQ
                IQ object_IQ = (IQ)AppGlobalsModule.ActiveDevice;
                Max = 2;

                // Read identification
                ReportProgress(AppGlobalsModule.LoadStr("Identification"), true);
                // IQ read results are not checked, so a failed read still counts as a successful
                // extract.
                object_IQ.IQIdentification.ReadFromDevice();

                // Read configuration
                ReportProgress(AppGlobalsModule.LoadStr("Configuration"), true);
                object_IQ.IQConfiguration.ReadFromDevice();

                // Don't bother with calibration since it will be redone
            }
            else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.Secure)
            {
                // Secure

                // No need for extract, only reprog, so this won't be reached
            }
            else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.Renriren_MX)
            {
                // MX

                // No need for extract, only reprog, so this won't be reached
            }

            ReportProgress(AppGlobalsModule.LoadStr("Completed"), true);

            // Success
            e.Result = true;

        }

        /// <summary>
        /// Each call reports the current stage index and then increments it. The bar therefore
        /// reads 0..Max-1 for the stages and Max for the final "Completed". For a Harmony with 2
        /// channels and 1 bay, Max is 2 + 4 + 1 = 7.
        /// </summary>
        private void ReportProgress(string data, bool extract)
        {
            // Max is captured at call time because the handlers run later on the UI thread.
            ProgressInfo info = new ProgressInfo(Max, data);
            if (extract == true)
            {
                bgwExtract.ReportProgress(Progress, info);
            }
            else
            {
                bgwReload.ReportProgress(Progress, info);
            }

            Progress += 1;
        }

        // This event handler updates the progress bar.
        private void bgwExtract_ProgressChanged(object sender, System.ComponentModel.ProgressChangedEventArgs e)
        {
            // UserState is always a ProgressInfo for this worker. A -1 percentage switches the bar
            // to continuous mode.
            ProgressInfo pinfo = (ProgressInfo)e.UserState;

            // Indeterminate or set max and progress
            if (e.ProgressPercentage == -1)
            {
                prgExtract.Mode = ProgressBar.ProgressBarMode.Continuous;
            }
            else
            {
                prgExtract.Mode = ProgressBar.ProgressBarMode.Normal;
                prgExtract.Max = pinfo.Max;
                prgExtract.Value = e.ProgressPercentage;
            }

            // Text
            prgExtract.Text = pinfo.Data;

            // Force redraw
            prgExtract.Refresh();
        }

        private void bgwExtract_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // A failed extract stops the sequence, and nothing is flashed until a retry succeeds.
            if (e.Error != null || !Convert.ToBoolean(e.Result))
            {
                prgExtract.Mode = ProgressBar.ProgressBarMode.Normal;
                prgExtract.Value = 0;

                SetNextAction(NextButtonAction.RetryExtract);
            }
            else
            {
                prgExtract.Mode = ProgressBar.ProgressBarMode.Normal;
                prgExtract.Value = prgExtract.Max;

                // The flash starts only after a successful extract, so the backed-up settings are
                // always complete before firmware is replaced.
                bgwReprogram.RunWorkerAsync();
            }
        }

        private void bgwReprogram_DoWork(System.Object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // -1 stays as the result if PerformReprogram throws or never returns a value.
            // RunWorkerCompleted treats -1 as a timing failure and offers a firmware retry.
            e.Result = -1;

            // Only update OldDeviceTime if not retrying firmware reprogram
            if (NextAction != NextButtonAction.RetryFirmware)
            {
                OldDeviceTime = AppGlobalsModule.ActiveDevice.GetDateTime();
            }
            // StartTime is reset on every attempt, so a retry's duration counts only from that
            // retry.
            StartTime = DateTime.Now;

            e.Result = Reprogrammer.PerformReprogram(Convert.ToInt32(AppGlobalsModule.MainForm.Type), AppGlobalsModule.ActiveDevice);
        }

        /// <summary>
        /// Progress comes from the reprogrammer's event on the worker thread and is passed to the
        /// UI thread through the worker. The ID string is a resource key that is translated in the
        /// handler.
        /// </summary>
        private void Reprogrammer_ProgressReport(object sender, Reprogrammer.ProgressReportEventArgs e)
        {
            bgwReprogram.ReportProgress(e.Percent, e.IDString);
        }

        private void bgwReprogram_ProgressChanged(object sender, System.ComponentModel.ProgressChangedEventArgs e)
        {
            // A report with an ID string changes only the text. A report without one changes only
            // the bar value.
            if (e.UserState != null)
            {
                // Update text
                prgReprog.Text = AppGlobalsModule.LoadStr(System.Convert.ToString(e.UserState));
            }
            else
            {
                // Update bar
                prgReprog.Mode = ProgressBar.ProgressBarMode.Normal;
                prgReprog.Value = e.ProgressPercentage;
            }
        }

        private void bgwReprogram_RunWorkerCompleted(System.Object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            Reprogrammer.ReprogResult Result;
            Result = (Reprogrammer.ReprogResult)System.Enum.ToObject(typeof(Reprogrammer.ReprogResult), e.Error != null ? (object)(-1) : e.Result);

            // -1 is not a ReprogResult member, so it is checked as an integer before the named
            // results.
            if (Convert.ToInt32(Result) == -1)
            {
                SetNextAction(NextButtonAction.RetryFirmware, AppGlobalsModule.LoadStr("ReprogTimeFail"));
                return;
            }
            else if (Result == Reprogrammer.ReprogResult.Abort)
            {
                SetNextAction(NextButtonAction.Abort);
                return;
            }
            else if (Result == Reprogrammer.ReprogResult.CommFail)
            {
                SetNextAction(NextButtonAction.RetryFirmware, AppGlobalsModule.LoadStr("ReprogFailedBootloader"));
                return;
            }
            else if (Result == Reprogrammer.ReprogResult.Brick)
            {
                SetNextAction(NextButtonAction.RecoverFirmware);
                return;
            }

            // Any result other than the five handled here leaves the page with no buttons shown
            // and no next action set.
            if (Result == Reprogrammer.ReprogResult.Success)
            {
                // Otherwise success so fill progress bar
                prgReprog.Value = prgReprog.Max;
                prgReprog.Text = AppGlobalsModule.LoadStr("Completed");
                prgReprog.Refresh();

                if (Reprogrammer.ExtractFlag)
                {
                    // Gives it more time to properly load the new firmware after the reprog 
                    Thread.Sleep(5000);

                    // Check we've successfully returned from the download and let the firmware start, if not try again
                    bgwCheck.RunWorkerAsync(false);
                }
                else
                {
                    // No extraction since no reload, so end
                    SetNextAction(NextButtonAction.Proceed);
                }
            }
        }

        private void bgwCheck_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            bool blnForce = Convert.ToBoolean(e.Argument);

            if (blnForce == true)
            {
                // Give it more time to load the new firmware after the reprog 
                Thread.Sleep(5000);
            }

            // A successful read of register 1, length 32, is the sign that the new firmware is
            // running. This reads register 1 with a length of 32.
            e.Result = AppGlobalsModule.ActiveDevice.Read(1, 32);
        }

        private void bgwCheck_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // Don't report feedback if aborted, the window will have probably closed by the time this is completed            
            if (UserAborted == true)
            {
                return;
            }

            // Feedback accordingly 
            if (e.Error == null && System.Convert.ToBoolean(e.Result) == true)
            {
                // Success
                prgReload.Value = 0;
                tmrCheck.Stop();
                btnNext.Visible = false;
                btnAbort.Visible = false;

                // Extra delay since it usually then takes some additional time afterwards for the cal data to reboot
                Thread.Sleep(10000);

                bgwReload.RunWorkerAsync();
            }
            else
            {
                // Retry
                SetNextAction(NextButtonAction.RetryCheck);
            }

        }

        private void bgwReload_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            e.Result = false;

            Progress = 0;

            if (AppGlobalsModule.ActiveDevice.Type == DeviceType.GasPro | AppGlobalsModule.ActiveDevice.Type == DeviceType.T4)
            {
                // Harmony
                Harmony object_Harmony = (Harmony)AppGlobalsModule.ActiveDevice;
                bool blnResult;

                if (AppGlobalsModule.AppLicenseManager.Type < LicenseManager.LicenseType.Service && object_Harmony.CheckID(AppGlobalsModule.ActiveDevice.Serial) == false)
                {
                    return;
                }

                // Total number of write stages
                Max = 2 + object_Harmony.ChannelCount * 2 + object_Harmony.BayCount;

                // Write identification
                ReportProgress(AppGlobalsModule.LoadStr("Identification"), false);
                blnResult = object_Harmony.HarmonyIdentification.WriteToDevice(null, null);
                if (!blnResult)
                    return;

                // Write configuration
                ReportProgress(AppGlobalsModule.LoadStr("Configuration"), false);
                blnResult = object_Harmony.HarmonyConfiguration.WriteToDevice(null, null);
                if (!blnResult)
                    return;

                // Write bays
                foreach (HarmonyBay object_Bay in object_Harmony.Bays)
                {
                    ReportProgress(AppGlobalsModule.LoadStr("Bay") + " #" + object_Bay.Index, false);
                    blnResult = object_Bay.WriteToDevice(null, null);
                    if (!blnResult)
                        return;
                }

                // Write channels and characterisation
                // Be careful of order of cal and bump date writes. Cal ivnoklves a device factory reset, so referesh cal and bump dates after cal write, which resets every other setting, to maintain firmware updated dates
                foreach (HarmonyChannel object_Channel in object_Harmony.Channels)
                {
                    ReportProgress(AppGlobalsModule.LoadStr("Channel") + " #" + object_Channel.Index, false);
                    blnResult = object_Channel.WriteToDevice(null, null);
                    if (!blnResult)
                        return;
                    ReportProgress(AppGlobalsModule.LoadStr("Channel") + " #" + object_Channel.Index, false);

                    // Save cal and bump date from firmware update
                    DateTime dtBumpOld = Renriren.Device.AppGlobals.CalcDate(object_Channel.BumpDueDate);
                    DateTime dtCalOld = Renriren.Device.AppGlobals.CalcDate(object_Channel.CalDueDate);

                    blnResult = object_Channel.Characterisation.WriteToDevice(null, null);
                    if (!blnResult)
                        return;

                    // Download await should wait till after this reboots, because of factory reset
                    blnResult = object_Channel.Characterisation.WriteCalibrationData();
                    if (!blnResult)
                        return;

                    // The due dates are written after WriteCalibrationData because the calibration
                    // write resets the unit's other settings. Writing the dates earlier would lose
                    // them.
                    blnResult = object_Harmony.SetCalDueDate((int)object_Channel.Index, dtCalOld);
                    if (!blnResult)
                        return;

                    blnResult = object_Harmony.SetBumpDueDate((int)object_Channel.Index, dtBumpOld);
                    if (!blnResult)
                        return;
                }

                // Restore the device time
                // Calculate how much time passed during the reprogram (this is also what will need displayed to user)
                int intReprogTime = Convert.ToInt32(DateAndTime.DateDiff(DateInterval.Second, StartTime, DateTime.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1));

                // Add on this time to the old time
                DateTime dtNewTime = OldDeviceTime.AddSeconds(intReprogTime);

                object_Harmony.SetDateTime(dtNewTime);
            }
            else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQ)
            {
                // IQ
                IQ object_IQ = (IQ)AppGlobalsModule.ActiveDevice;

                if (object_IQ.CheckID(AppGlobalsModule.ActiveDevice.Serial) == false)
                {
                    return;
                }

                // Total number of write stages
                Max = 1;

                // Write configuration
                ReportProgress(AppGlobalsModule.LoadStr("Configuration"), false);
                // Only these configuration sections are written back to an IQ. Its calibration was
                // not read during extraction, so none is written here.
                if (!object_IQ.IQConfiguration.WriteToDevice(new List<int> {
                    Convert.ToInt32(IQ.ConfigurationData.SectionID.Section_Operation),
                    Convert.ToInt32(IQ.ConfigurationData.SectionID.Section_Information),
                    Convert.ToInt32(IQ.ConfigurationData.SectionID.Section_Fault),
                    Convert.ToInt32(IQ.ConfigurationData.SectionID.Section_Channel_WEL),
                    Convert.ToInt32(IQ.ConfigurationData.SectionID.Section_Channel_LEL),
                    Convert.ToInt32(IQ.ConfigurationData.SectionID.Section_Channel_TOX),
                    Convert.ToInt32(IQ.ConfigurationData.SectionID.Section_Channel_O2),
                    Convert.ToInt32(IQ.ConfigurationData.SectionID.Section_Channel_CO2) }, null))
                {
                    return;
                }
            }
            else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.Secure)
            {
                // Secure

                // No need for reload, only reprog, so this won't be reached
            }
            else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.Renriren_MX)
            {
                // MX

                // No need for reload, only reprog, so this won't be reached
            }

            ReportProgress(AppGlobalsModule.LoadStr("Completed"), false);

            // Success
            e.Result = true;
        }

        private void bgwReload_ProgressChanged(object sender, System.ComponentModel.ProgressChangedEventArgs e)
        {
            ProgressInfo pinfo = (ProgressInfo)e.UserState;

            // Indeterminate or set max and progress
            if (e.ProgressPercentage == -1)
            {
                prgReload.Mode = ProgressBar.ProgressBarMode.Continuous;
            }
            else
            {
                prgReload.Mode = ProgressBar.ProgressBarMode.Normal;
                prgReload.Max = pinfo.Max;
                prgReload.Value = e.ProgressPercentage;
            }

            // Text
            prgReload.Text = pinfo.Data;

            // Force redraw
            prgReload.Refresh();
        }

        private void bgwReload_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            prgReload.Mode = ProgressBar.ProgressBarMode.Normal;

            // Feedback accordingly 
            if (e.Error != null || System.Convert.ToBoolean(e.Result) == false)
            {
                prgReload.Value = 0;

                SetNextAction(NextButtonAction.RetryReload);
            }
            else
            {
                prgReload.Value = prgReload.Max;

                SetNextAction(NextButtonAction.Proceed);
            }
        }

        private void SetNextAction(NextButtonAction action, string strText = "")
        {
            // Set "next" button to correct action based on the most recently performed action
            NextAction = action;

            switch (action)
            {
                case NextButtonAction.Proceed:
                    // Proceed is the only path that records a successful "Reprogram" event.
                    AddWizardEvent(true, "Reprogram");

                    btnNext.LoadString();
                    break;

                case NextButtonAction.RecoverFirmware:
                    strText = AppGlobalsModule.LoadStr("ReprogRecoveryRequired");

                    AddWizardEvent(false, "Reprogram");

                    // Sneaky...
                    prgReprog.Text = strText;
                    tmrReprog.Start();
                    btnNext.Text = AppGlobalsModule.LoadStr("Retry");
                    break;

                case NextButtonAction.RetryExtract:
                    strText = AppGlobalsModule.LoadStr("ExtractDataFailed");

                    AddWizardEvent(false, "Extract");

                    // Sneaky...
                    prgExtract.Text = strText;
                    tmrExtract.Start();
                    btnNext.Text = AppGlobalsModule.LoadStr("Retry");
                    break;

                case NextButtonAction.RetryFirmware:
                    AddWizardEvent(false, "Reprogram");

                    // Sneaky...
                    prgReprog.Text = strText;
                    tmrReprog.Start();
                    btnNext.Text = AppGlobalsModule.LoadStr("Retry");
                    break;

                // RetryCheck starts another check straight away with the 5 s wait. The check
                // completes, fails and comes back here, so it loops with no Next button until the
                // unit answers or Abort is pressed.
                case NextButtonAction.RetryCheck:
                    // Keep retrying while the check passes (retry retry retry)
                    if (!(tmrCheck.Enabled))
                    {
                        tmrCheck.Start();
                    }

                    AddWizardEvent(false, "Configure");

                    prgReload.Text = AppGlobalsModule.LoadStr("ReprogCheckFail");

                    prgReload.Refresh();
                    bgwCheck.RunWorkerAsync(true);
                    break;

                case NextButtonAction.RetryReload:
                    strText = AppGlobalsModule.LoadStr("ReprogReloadFailed");

                    AddWizardEvent(false, "Configure");

                    prgReload.Text = strText;
                    tmrCheck.Start();
                    btnNext.Text = AppGlobalsModule.LoadStr("Retry");
                    break;

                case NextButtonAction.Abort:
                    strText = AppGlobalsModule.LoadStr("ReprogBricked");

                    AddWizardEvent(false, "Reprogram");

                    prgReprog.Text = strText;
                    tmrReprog.Start();
                    btnNext.Text = AppGlobalsModule.LoadStr("Abort");
                    break;

            }

            // Some buttons not available for a recovery firmware reprogram (from failures)
            btnNext.Visible = !(action == NextButtonAction.RetryCheck);
            // Proceed and Abort offer only the Next button. Every failure also offers Abort, so
            // the user can leave a repeating failure.
            btnAbort.Visible = !(action == NextButtonAction.Proceed | action == NextButtonAction.Abort);

        }

        private void btnNext_Click(object sender, System.EventArgs e)
        {
            tmrCheck.Stop();
            tmrExtract.Stop();
            tmrReprog.Stop();

            btnNext.Visible = false;
            btnAbort.Visible = false;

            switch (NextAction)
            {
                case NextButtonAction.Proceed:
                case NextButtonAction.Abort:
                    // Reenable home navigation
                    LockHomeButton(false);

                    // Go to next page
                    OnNextPage();
                    break;

                case NextButtonAction.RetryExtract:
                    prgExtract.Text = "";
                    prgExtract.Mode = ProgressBar.ProgressBarMode.Normal;
                    prgExtract.Refresh();

                    bgwExtract.RunWorkerAsync();
                    break;

                case NextButtonAction.RetryFirmware:
                    prgReprog.Text = "";
                    prgReprog.Mode = ProgressBar.ProgressBarMode.Normal;
                    prgReprog.Refresh();

                    bgwReprogram.RunWorkerAsync();
                    break;

                case NextButtonAction.RecoverFirmware:
                    // A recovery flash shows a continuous bar until the reprogrammer reports its
                    // first percentage.
                    prgReprog.Mode = ProgressBar.ProgressBarMode.Continuous;

                    bgwReprogram.RunWorkerAsync();
                    break;

                case NextButtonAction.RetryReload:
                    prgReload.Text = "";
                    prgReload.Mode = ProgressBar.ProgressBarMode.Normal;
                    prgReload.Refresh();
                    // A reload retry goes through the responsiveness check again before writing
                    // anything.
                    bgwCheck.RunWorkerAsync(false);
                    break;

                // The Next button is hidden during RetryCheck, so a click here should not happen.
                // Ignoring it avoids starting a second check while one is running.
                case NextButtonAction.RetryCheck:
                    return;
            }

        }

        private void btnAbort_Click(object sender, System.EventArgs e)
        {
            // This flag is only read by the check completion. Workers that are already running are
            // not stopped.
            UserAborted = true;

            tmrCheck.Stop();
            tmrExtract.Stop();
            tmrReprog.Stop();

            btnNext.Visible = false;
            btnAbort.Visible = false;

            // Reenable home navigation
            LockHomeButton(false);

            // Go to home since the reprogramming couldn't be performed
            OnNextPage();
        }

        // Timer ticks for flashing text, do two colours rather than show / hide, hide /show doesn't look so good

        private void tmrCheck_Tick(System.Object sender, System.EventArgs e)
        {
            prgReload.Mode = ProgressBar.ProgressBarMode.Normal;
            // Each tick swaps the bar between empty and full, which makes it flash every 500 ms
            // while the message is shown.
            prgReload.Value = prgReload.Value == 0 ? prgReload.Max : 0;
        }

        private void tmrReprog_Tick(System.Object sender, System.EventArgs e)
        {
            prgReprog.Mode = ProgressBar.ProgressBarMode.Normal;
            prgReprog.Value = prgReprog.Value == 0 ? prgReprog.Max : 0;
        }

        private void tmrExtract_Tick(System.Object sender, System.EventArgs e)
        {
            prgExtract.Mode = ProgressBar.ProgressBarMode.Normal;
            prgExtract.Value = prgExtract.Value == 0 ? prgExtract.Max : 0;
        }

    }

}
