using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.VisualBasic;
namespace Renriren.Controls
{
    /// <summary>
    /// Class to manage the display of the configuration progress
    /// </summary>
    [DefaultEvent("ClosingDialog")]
    public partial class ConfigSave
    {
        public ConfigSave (BackgroundWorker thread)
            {
            InitializeComponent();
            // The worker must have WorkerReportsProgress set, or no progress will arrive here.
            thread.ProgressChanged += this.ProgressChanged;
        }

        /// <summary>
        /// the progress bar has been updated, so update the form accordingly
        /// </summary>
        /// <param name="sender">the background worker thread</param>
        /// <param name="e">the event when the thread reports progress</param>
        public void ProgressChanged(System.Object sender, ProgressChangedEventArgs e)
        {
            var message = Convert.ToString(e.UserState);
            int percent = e.ProgressPercentage;
            var item = new ListViewExItem(lvwFeedback, null, null);
            item.AddSubItem(message);
            lvwFeedback.AddItem(item);
            prgBar.Text = message;
            prgBar.Value = percent;
            // Exactly 100 marks the end; only then is OK shown and the dot animation stopped, so a
            // run that stops short leaves OK hidden.
            if (percent == 100)
            {
                tmrDot.Stop();
                btnOK.Visible = true;
            }
        }

        private void ConfigSave_Load(System.Object sender, EventArgs e)
        {
            prgBar.Max = 100;
            btnOK.Visible = false;
            tmrDot.Start();
        }

        private void tmrDot_Tick(System.Object sender, EventArgs e)
        {
            if(lvwFeedback.Items.Count > 0)
            {
                // Appends a dot each second to the latest message as a sign of ongoing work.
                lvwFeedback.Items[lvwFeedback.Items.Count - 1].Text += ".";
            }
        }
    }
}
