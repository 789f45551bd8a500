/*
 * Shows and edits calibration values (zero level, user gain, original gain, ideal gain) for up to
 * five channels of the active Harmony device. Loading the form or clicking Refresh starts bgwInit,
 * which reads each channel's calibration data off the UI thread. Its completion handler then shows
 * only the rows whose channel exists and has a nonzero SensorID, and fills them in. Save copies
 * the control values into the four arrays on the UI thread. bgwCalDetails then writes those values
 * to each channel and requests a non-volatile save, ending with a single success or failure
 * message. The form is disabled while either worker runs.
 */
using Renriren.Device;
using System;
using System.ComponentModel;
using System.Data.SqlClient;
using System.Data.OleDb;

using System.Windows.Forms.DataVisualization.Charting;
using System.Drawing.Printing;

namespace Renriren.Controls
{
    public partial class dlgCalDetails : Dialog
    {

        /// <summary>
        /// Set in Load from the active device; every handler below dereferences it and assumes Load
        /// has already run.
        /// </summary>
        private Renriren.Device.Harmony Harmony;
        /// <summary>
        /// Four parallel buffers indexed by row number minus one, so row 1 is index 0.
        /// btnSave_Click fills them on the UI thread and bgwCalDetails_DoWork reads them, so the
        /// worker never touches a control.
        /// </summary>
        private short[] zeroLevel = new short[5];
        private float[] userGain = new float[5];
        private float[] origGain = new float[5];
        private float[] idealGain = new float[5];
        public dlgCalDetails()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Each get_ helper maps a 1-based row number to that row's control and returns null for
        /// any value outside 1..5. Callers must therefore stay within the loop range 1..5.
        /// </summary>
        private Label get_lblTxt(int idx)
        {
            switch (idx)
            {
                case 1:
                    {
                        return lbl1;
                    }

                case 2:
                    {
                        return lbl2;
                    }

                case 3:
                    {
                        return lbl3;
                    }

                case 4:
                    {
                        return lbl4;
                    }

                case 5:
                    {
                        return lbl5;
                    }

                default:
                    {
                        return null;
                    }
            }
        }

        private Label get_lblGasTxt(int idx)
        {
            switch (idx)
            {
                case 1:
                    {
                        return lblGas1;
                    }

                case 2:
                    {
                        return lblGas2;
                    }

                case 3:
                    {
                        return lblGas3;
                    }

                case 4:
                    {
                        return lblGas4;
                    }

                case 5:
                    {
                        return lblGas5;
                    }

                default:
                    {
                        return null;
                    }
            }
        }

        private NumericUpDown get_nudZero(int idx)
        {
            switch (idx)
            {
                case 1:
                    {
                        return nudZero1;
                    }

                case 2:
                    {
                        return nudZero2;
                    }

                case 3:
                    {
                        return nudZero3;
                    }

                case 4:
                    {
                        return nudZero4;
                    }

                case 5:
                    {
                        return nudZero5;
                    }

                default:
                    {
                        return null;
                    }
            }
        }

        private NumericUpDown get_nudGain(int idx)
        {
            switch (idx)
            {
                case 1:
                    {
                        return nudGain1;
                    }

                case 2:
                    {
                        return nudGain2;
                    }

                case 3:
                    {
                        return nudGain3;
                    }

                case 4:
                    {
                        return nudGain4;
                    }

                case 5:
                    {
                        return nudGain5;
                    }

                default:
                    {
                        return null;
                    }
            }
        }

        private NumericUpDown get_nudOrig(int idx)
        {
            switch (idx)
            {
                case 1:
                    {
                        return nudOrig1;
                    }

                case 2:
                    {
                        return nudOrig2;
                    }

                case 3:
                    {
                        return nudOrig3;
                    }

                case 4:
                    {
                        return nudOrig4;
                    }

                case 5:
                    {
                        return nudOrig5;
                    }

                default:
                    {
                        return null;
                    }
            }
        }

        private NumericUpDown get_nudIdeal(int idx)
        {
            switch (idx)
            {
                case 1:
                    {
                        return nudIdeal1;
                    }

                case 2:
                    {
                        return nudIdeal2;
                    }

                case 3:
                    {
                        return nudIdeal3;
                    }

                case 4:
                    {
                        return nudIdeal4;
                    }

                case 5:
                    {
                        return nudIdeal5;
                    }

                default:
                    {
                        return null;
                    }
            }
        }

        private void dlgCalDetails_Load(object sender, EventArgs e)
        {
            // This is an explicit cast, so an active device of another type throws here instead of
            // failing later.
            Harmony = (Device.Harmony)AppGlobalsModule.ActiveDevice;
            UpdateDetails();
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            for (int idx = 1, loopTo = 5; idx <= loopTo; idx++)
            {
                // Rows beyond ChannelCount are skipped. On a three-channel device, indices 0..2
                // are filled and 3..4 keep whatever they held before. Channels with SensorID 0 are
                // still copied here but are skipped by the worker.
                if (idx <= Harmony.ChannelCount)
                {
                    // Convert.ToInt16 takes only -32768..32767, yet the zero controls allow
                    // -1000000..1000000, so an out-of-range entry is refused here with a message
                    // before any background work starts.
                    if (get_nudZero(idx).Value < short.MinValue || get_nudZero(idx).Value > short.MaxValue)
                    {
                        AppGlobalsModule.RenrirenMessageBox("Zero level out of range.", "DEFAULT", System.Windows.Forms.MessageBoxButtons.OK);
                        // Returning here leaves the form enabled and starts no write. Values
                        // already copied for earlier rows stay in the arrays until the next Save
                        // overwrites them.
                        return;
                    }
                    zeroLevel[idx - 1] = System.Convert.ToInt16(get_nudZero(idx).Value);
                    // Convert.ToSingle narrows the six-decimal value to float precision of about
                    // seven significant digits. For example, 1234.567891 is kept only as roughly
                    // 1234.568.
                    userGain[idx - 1] = System.Convert.ToSingle(get_nudGain(idx).Value);
                    origGain[idx - 1] = System.Convert.ToSingle(get_nudOrig(idx).Value);
                    idealGain[idx - 1] = System.Convert.ToSingle(get_nudIdeal(idx).Value);
                }
            }

            // The form is disabled before the worker starts so Save and Refresh cannot be clicked
            // again, and RunWorkerCompleted re-enables it. If the worker is already busy, no new
            // run starts and the running one re-enables the form when it finishes.
            Enabled = false;
            if (!bgwCalDetails.IsBusy)
            {
                bgwCalDetails.RunWorkerAsync();
            }
        }

        private void bgwCalDetails_DoWork(object sender, DoWorkEventArgs e)
        {
            // Preset to false so every early return below reports failure. Only reaching the end,
            // after all channel writes and the NVM save succeed, sets it to true.
            e.Result = false;
            for (int idx = 1, loopTo = 5; idx <= loopTo; idx++)
            {
                // Only existing channels with a nonzero SensorID are written, which matches the
                // rows bgwInit_RunWorkerCompleted makes visible.
                if (idx <= Harmony.ChannelCount && Harmony.get_HarmonyChannel(idx - 1).SensorID != 0)
                {
                    Harmony.get_HarmonyChannel(idx - 1).Characterisation.ZeroLevel = zeroLevel[idx - 1];
                    Harmony.get_HarmonyChannel(idx - 1).Characterisation.UserGain = userGain[idx - 1];
                    Harmony.get_HarmonyChannel(idx - 1).Characterisation.CalOriginalGain = origGain[idx - 1];
                    Harmony.get_HarmonyChannel(idx - 1).Characterisation.IdealGain = idealGain[idx - 1];
                    // Stops at the first channel whose write fails, so later channels are not
                    // written and the NVM save below is never requested.
                    if (!Harmony.get_HarmonyChannel(idx - 1).Characterisation.WriteCalibrationData())
                        return;
                }
            }

            // Requested once, only after every channel write has succeeded.
            if (!Harmony.SetProcessState(FeatureType.ForceNVMSave, 1))
                return;
            e.Result = true;
        }

        private void bgwCalDetails_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            Enabled = true;
            // The order of the && checks matters: reading e.Result after the worker threw raises
            // an exception, so Error is checked first. A thrown exception and a false result both
            // lead to the failure message.
            if (e.Error == null && System.Convert.ToBoolean(e.Result))
            {
                AppGlobalsModule.RenrirenMessageBox("Successfully updated.", "DEFAULT", System.Windows.Forms.MessageBoxButtons.OK);
            }
            else
            {
                AppGlobalsModule.RenrirenMessageBox("Failed update.", "DEFAULT", System.Windows.Forms.MessageBoxButtons.OK);
            }
        }

        private void btnRefresh_Click(object sender, EventArgs e)
        {
            UpdateDetails();
        }

        private void UpdateDetails()
        {
            Enabled = false;
            Focus();
            // If a read is already running, no second one starts, and that run's completion
            // re-enables the form.
            if (!bgwInit.IsBusy)
            {
                bgwInit.RunWorkerAsync();
            }
        }

        private void bgwInit_DoWork(object sender, DoWorkEventArgs e)
        {
            for (int idx = 1, loopTo = 5; idx <= loopTo; idx++)
            {
                if (idx <= Harmony.ChannelCount)
                {
                    // Runs off the UI thread, so it only refreshes the channel objects; the
                    // controls are updated afterwards in bgwInit_RunWorkerCompleted.
                    Harmony.get_HarmonyChannel(idx - 1).Characterisation.ReadCalibrationData();
                }
            }
        }

        private void bgwInit_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            for (int idx = 1, loopTo = 5; idx <= loopTo; idx++)
            {
                // A row is shown only when its channel exists and reports a nonzero SensorID. For
                // example, with ChannelCount 2 and channel 2 reporting SensorID 0, only row 1 is
                // visible.
                bool visible = idx <= Harmony.ChannelCount && Harmony.get_HarmonyChannel(idx - 1).SensorID != 0;
                get_lblTxt(idx).Visible = visible;
                get_lblGasTxt(idx).Visible = visible;
                get_nudZero(idx).Visible = visible;
                get_nudGain(idx).Visible = visible;
                get_nudOrig(idx).Visible = visible;
                get_nudIdeal(idx).Visible = visible;
                if (visible)
                {
                    // Values come from the channel objects just refreshed by bgwInit_DoWork.
                    // Hidden rows keep their previous values, which Save still copies but the
                    // worker never writes.
                    get_nudZero(idx).Value = Harmony.get_HarmonyChannel(idx - 1).Characterisation.ZeroLevel;
                    get_nudGain(idx).Value = System.Convert.ToDecimal(Harmony.get_HarmonyChannel(idx - 1).Characterisation.UserGain);
                    get_nudOrig(idx).Value = System.Convert.ToDecimal(Harmony.get_HarmonyChannel(idx - 1).Characterisation.CalOriginalGain);
                    get_nudIdeal(idx).Value = System.Convert.ToDecimal(Harmony.get_HarmonyChannel(idx - 1).Characterisation.IdealGain);
                    get_lblGasTxt(idx).Text = Harmony.get_HarmonyChannel(idx - 1).Name;
                }
            }

            Enabled = true;
        }

    }
}
