/*
 * Polls the active device on a timer, plots its battery readings on four time charts and exports
 * the history to CSV. Each tmrUpdate tick starts bgwUpdate, which reads the device off the UI
 * thread. The completion handler then appends one point per series on success, or an empty gap
 * point on failure. tmrRefresh slides the charts' shared X window, or, once a read has failed and
 * pause is ticked, stops polling and writes a CSV. Failed, IsInit and bClosing are the flags
 * passed between these handlers.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using Renriren.Device;


namespace Renriren.Controls
{
    public partial class dlgBattery : Dialog
    {
        /// <summary>
        /// Device type and serial, set in Load; used in the window title and in both CSV file
        /// names.
        /// </summary>
        private string Header = "";
        /// <summary>
        /// Stays true until Load finishes, so nudInterval_ValueChanged ignores changes made during
        /// loading.
        /// </summary>
        private bool IsInit = true;
        /// <summary>
        /// Set by any failed read and cleared only in Load and btnStart_Click; tmrRefresh_Tick
        /// reads it.
        /// </summary>
        private bool Failed;
        private Harmony Harmony;

        public dlgBattery() : base()
        {
            InitializeComponent();
        }

        private void dlgBattery_Load(object sender, EventArgs e)
        {
            IsInit = true;
            bClosing = false;
            this.Harmony = (Harmony)AppGlobalsModule.ActiveDevice;
            Header = AppGlobalsModule.ActiveDevice.Type.ToString() + " - " + AppGlobalsModule.ActiveDevice.Serial;
            Text = "Battery Tool: " + Header;
            chrtPercent.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
            chrtVoltage.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
            chrtTemp.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
            chrtCurrent.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
            // Starts every series with an empty point at the opening time, before the axis window
            // is first set.
            BlankPoint();
            DrawGraph();
            Failed = false;

            tmrUpdate.Start();
            tmrRefresh.Start();
            IsInit = false;
        }

        /// <summary>
        /// Stops both timers so that no further read or automatic export starts while the dialog
        /// closes.
        /// </summary>
        protected override bool PreClose()
        {
            tmrUpdate.Stop();
            tmrRefresh.Stop();
            return true;
        }

        private void tmrUpdate_Tick(object sender, EventArgs e)
        {
            // A read slower than the interval skips ticks; RunWorkerAsync throws if called while
            // the worker is busy.
            if (!bgwUpdate.IsBusy)
                bgwUpdate.RunWorkerAsync();
        }

        private void bgwUpdate_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            e.Result = null;
            // Runs on the worker thread; the readings themselves are taken from HarmonyOperational
            // properties in the completion handler.
            e.Result = Harmony.HarmonyOperational.ReadFromDevice();
        }

        private void bgwUpdate_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // The worker can finish after FormClosing has fired, so chart updates are skipped
            // then.
            if (bClosing) return;
            // X values are OLE Automation dates, the same unit DrawGraph uses for the axis bounds.
            var dt = DateTime.Now.ToOADate();
            // Error is tested first because reading Result throws when the worker raised an
            // exception.
            if (e.Error is null && Convert.ToBoolean(e.Result))
            {
                chrtPercent.Series[0].Points.AddXY(dt, Harmony.HarmonyOperational.BatteryPercent);
                chrtPercent.Series[1].Points.AddXY(dt, Harmony.HarmonyOperational.BatteryLevel);
                chrtVoltage.Series[0].Points.AddXY(dt, Harmony.HarmonyOperational.BatteryVolts);
                // The raw temperature is in tenths of a degree, e.g. 253 plots as 25.3 °C.
                chrtTemp.Series[0].Points.AddXY(dt, Convert.ToSingle(Harmony.HarmonyOperational.Temperature) / 10);
                chrtCurrent.Series[0].Points.AddXY(dt, Harmony.HarmonyOperational.BatteryCurrent);

                // The level is shown by its enum name, e.g. 3 prints TwoBars.
                chrtPercent.Titles[0].Text = "Percent = " + Harmony.HarmonyOperational.BatteryPercent.ToString("F") + "%, " + ((BatteryLevel)Harmony.HarmonyOperational.BatteryLevel).ToString();
                chrtVoltage.Titles[0].Text = "Voltage = " + Harmony.HarmonyOperational.BatteryVolts.ToString("F") + "V";
                chrtTemp.Titles[0].Text = "Temperature = " + (Convert.ToSingle(Harmony.HarmonyOperational.Temperature) / 10).ToString("F") + "°C";
                chrtCurrent.Titles[0].Text = "Current = " + Harmony.HarmonyOperational.BatteryCurrent.ToString("F") + "mA";

                // Bit 7 (value 128) of Faults3 triggers one dismissal; unticking the box stops it
                // repeating on later reads.
                if (chkDismiss.Checked && (Harmony.HarmonyOperational.Faults3 & 128u) == 128UL)
                {
                    Harmony.SetProcessState(FeatureType.HB_FEATURE_LOWBATTERY, Command.ProcessState.Dismiss);
                    chkDismiss.Checked = false;
                }
            }
            else
            {
                // The empty point breaks each line, so the outage shows as a gap.
                Failed = true;
                BlankPoint();
                chrtPercent.Titles[0].Text = "Percent = ---%, ---";
                chrtVoltage.Titles[0].Text = "Voltage = ---V";
                chrtTemp.Titles[0].Text = "Temperature --- °C";
                chrtCurrent.Titles[0].Text = "Current = ---mA";
            }
        }

        /// <summary>
        /// An empty point adds a gap to each line at the current time; all five series grow
        /// together, keeping their counts equal for ExportToCSV.
        /// </summary>
        private void BlankPoint()
        {
            var pt = new System.Windows.Forms.DataVisualization.Charting.DataPoint();
            pt.IsEmpty = true;
            pt.XValue = DateTime.Now.ToOADate();
            chrtPercent.Series[0].Points.Add(pt);
            chrtPercent.Series[1].Points.Add(pt);
            chrtVoltage.Series[0].Points.Add(pt);
            chrtTemp.Series[0].Points.Add(pt);
            chrtCurrent.Series[0].Points.Add(pt);
        }

        /// <summary>
        /// Values 0–6 line up with the custom labels centred on the secondary axis, whose range is
        /// 0–6.
        /// </summary>
        private enum BatteryLevel
        {
            AutoShutDown = 0, 
            LowWarning = 1,
            OneBar = 2,
            TwoBars = 3,
            ThreeBars = 4,
            Charging = 5,
            ChargingFull = 6
        }

        private void tmrRefresh_Tick(object sender, EventArgs e)
        {
            // Because both timers stop here, the export runs once per failure until Start is
            // pressed. The file name is the header with slashes removed plus CalcSecs of the
            // current time.
            if (Failed && chkPause.Checked)
            {
                tmrUpdate.Stop();
                tmrRefresh.Stop();
                btnStart.Enabled = true;
                string path = @"C:\Temp\";
                string csvpath = @"C:\Temp\" + Header.Replace(@"\", "").Replace("/", "") + Renriren.Device.AppGlobals.CalcSecs(DateTime.Now) + ".csv";
                Directory.CreateDirectory(path);
                ExportToCSV(csvpath);
            }
            else DrawGraph();
        }

        private void DrawGraph()
        {
            double minx, maxx;

            // The window runs from nudSecs minutes back to half a minute ahead. For example, a
            // value of 5 shows the last 5 minutes plus a 30-second margin.
            minx = DateTime.Now.AddMinutes(Convert.ToDouble(-nudSecs.Value)).ToOADate();
            maxx = DateTime.Now.AddMinutes(0.5d).ToOADate();

            chrtPercent.ChartAreas[0].AxisX.Maximum = maxx;
            chrtPercent.ChartAreas[0].AxisX.Minimum = minx;
            chrtVoltage.ChartAreas[0].AxisX.Minimum = minx;
            chrtVoltage.ChartAreas[0].AxisX.Maximum = maxx;
            chrtTemp.ChartAreas[0].AxisX.Minimum = minx;
            chrtTemp.ChartAreas[0].AxisX.Maximum = maxx;
            chrtCurrent.ChartAreas[0].AxisX.Minimum = minx;
            chrtCurrent.ChartAreas[0].AxisX.Maximum = maxx;
        }

        private void btnCSV_Click(object sender, EventArgs e)
        {
            dlgSave.FileName = Header + ".csv";
            if (dlgSave.ShowDialog() == DialogResult.OK)
                ExportToCSV(dlgSave.FileName);
        }

        /// <summary>
        /// Writes one row per point of the percent series and reads the same index from the other
        /// series, so it relies on all five having equal counts. The file is then handed to
        /// Process.Start.
        /// </summary>
        public void ExportToCSV(string path)
        {
            using (var sw = new StreamWriter(path, false))
            {
                // This is the last index; with no points it is -1 and only the header row is
                // written.
                var ptCount = chrtPercent.Series[0].Points.Count - 1;
                var dt = new List<List<string>>();
                var aux = new List<string>();
                aux.Add("Time");
                aux.Add("Percent");
                aux.Add("Segments");
                aux.Add("Temperature");
                aux.Add("Voltage");
                aux.Add("Current");
                dt.Add(aux);
                for (var i = 0; i <= ptCount; i++)
                {
                    var pt2 = new List<string>();
                    pt2.Add(DateTime.FromOADate(chrtPercent.Series[0].Points[i].XValue).ToString("dd/MMM/yyyy HH:mm:ss"));
                    pt2.Add(chrtPercent.Series[0].Points[i].YValues[0].ToString());
                    pt2.Add(chrtPercent.Series[1].Points[i].YValues[0].ToString());
                    pt2.Add(chrtTemp.Series[0].Points[i].YValues[0].ToString());
                    pt2.Add(chrtVoltage.Series[0].Points[i].YValues[0].ToString());
                    pt2.Add(chrtCurrent.Series[0].Points[i].YValues[0].ToString());
                    dt.Add(pt2);
                }
                foreach (var l in dt)
                {
                    var row = l.ToArray();
                    sw.WriteLine(string.Join(",", row));
                }
                sw.Flush();
            }
            Process.Start(path);
        }

        private void nudInterval_ValueChanged(object sender, EventArgs e)
        {
            if (IsInit) return;
            // Converts seconds to milliseconds, e.g. 3 gives 3000.
            tmrUpdate.Interval = Convert.ToInt32(nudInterval.Value * 1000);
        }

        private void btnStart_Click(object sender, EventArgs e)
        {
            btnStart.Enabled = false;
            // Failed must be cleared here, or the next refresh tick would stop polling and export
            // again at once.
            Failed = false;
            tmrUpdate.Start();
            tmrRefresh.Start();
        }

        private void btnClear_Click(object sender, EventArgs e)
        {
            // All five series are cleared together so that their point counts stay aligned for
            // export.
            chrtPercent.Series[0].Points.Clear();
            chrtPercent.Series[1].Points.Clear();
            chrtTemp.Series[0].Points.Clear();
            chrtVoltage.Series[0].Points.Clear();
            chrtCurrent.Series[0].Points.Clear();
        }

        /// <summary>
        /// Set in FormClosing and read by bgwUpdate_RunWorkerCompleted.
        /// </summary>
        private bool bClosing = false;
        private void dlgBattery_FormClosing(object sender, FormClosingEventArgs e)
        {
            bClosing = true;
        }
    }
}
