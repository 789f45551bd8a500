/*
 * Time configuration section that shows the device's clock and lets the user pick a new date and
 * time. Init reads the device time on a background worker. On completion the label and pickers are
 * filled and a one-second timer advances a local copy of that time instead of reading the device
 * again. GetDateTime builds the chosen value from the pickers.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [DefaultEvent("ItemChanged")]
    public partial class confTime
    {
        public confTime()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Written by the worker in DoWork and read on the UI thread after it completes and on each
        /// tick.
        /// </summary>
        DateTime Time = DateTime.Now;
        
        public override void Init()
        {
            base.Init();
            InitStrings();
            // RunWorkerAsync throws while the worker is busy, so a repeated Init during a read is
            // skipped.
            if (!bgwTime.IsBusy)
            {
                bgwTime.RunWorkerAsync();
            }
        }

        public override void InitStrings()
        {
            AppGlobalsModule.LoadStr(this, "Time", "", "");
            AppGlobalsModule.LoadStr(lblCurrent, "DeviceTime", "", "");
            AppGlobalsModule.LoadStr(lblDate, "SetDate", "", "");
            AppGlobalsModule.LoadStr(lblTime, "SetTime", "", "");
        }

        private void tmrTime_Tick(System.Object sender, EventArgs e)
        {
            Time = Time.AddSeconds(1);
            lblCurrentTime.Text = Time.ToString("dd/MMM/yyyy HH:mm:ss");
        }

        public DateTime GetDateTime()
        {
            var date = dtpDate.Value;
            int hour = System.Convert.ToInt32(nudHour.Value);
            int min = System.Convert.ToInt32(nudMin.Value);
            // Seconds are always zero. For example, a date of 5 March with hour 14 and minute 30
            // gives 14:30:00 on 5 March.
            return new DateTime(date.Year, date.Month, date.Day, hour, min, 0);
        }

        public override void LoadConfig(Renriren.Device.Device dev)
        {
        }

        public override void ToDataStructure()
        {
        }

        public override void ValidateData()
        {
        }

        private void bgwTime_DoWork(object sender, DoWorkEventArgs e)
        {
            if(this.Device == null)
            {
                // With no device, a fixed date of 1 January 1990 is shown.
                Time = new DateTime(1990,1,1);
                return;
            }
            Time = this.Device.GetDateTime();
        }

        private void bgwTime_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                // On a failed read, the clock stops and the controls keep their earlier values.
                tmrTime.Stop();
                return;
            }
            lblCurrentTime.Text = Time.ToString("dd/MMM/yyyy HH:mm:ss");
            dtpDate.InitValue(Time, new DateTime(2014,01,01));
            nudHour.InitValue(Time.Hour,0);
            nudMin.InitValue(Time.Minute,0);
            tmrTime.Start();
            this.Refresh();
        }
    }
}
