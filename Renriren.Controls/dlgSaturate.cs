/*
 * Runs repeated identification requests against the active device on background workers, one list
 * row per worker. Each Go click adds a row tagged with its worker, which loops on GetIDData until
 * cancelled and reports iteration and failure counts that bgw_ProgressChanged writes into that
 * row. Double-clicking a row cancels its worker and removes the row.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Renriren.Device;

namespace Renriren.Controls
{
    public partial class dlgSaturate
    {
        public dlgSaturate() : base()
        {
            InitializeComponent();
        }

        private void btnGo_Click(object sender, EventArgs e)
        {
            // Without an active device, no row or worker is created.
            if (AppGlobalsModule.ActiveDevice is null)
                return;

            var bgw = new BackgroundWorker();
            bgw.WorkerReportsProgress = true;
            bgw.WorkerSupportsCancellation = true;
            bgw.DoWork += bgw_DoWork;
            bgw.ProgressChanged += bgw_ProgressChanged;

            var lvi = new ListViewItem(AppGlobalsModule.ActiveDevice.Type.ToString());
            lvi.SubItems.Add(AppGlobalsModule.ActiveDevice.Serial);
            lvi.SubItems.Add("0");
            lvi.SubItems.Add("0");
            // The tag lets the double-click handler find this row's worker.
            lvi.Tag = bgw;
            lvwThreads.Items.Add(lvi);

            var parameters = new List<object>();
            parameters.Add(bgw);
            parameters.Add(AppGlobalsModule.ActiveDevice);
            parameters.Add(lvi);

            // Worker, device and row go in that order; bgw_DoWork casts them back by index.
            bgw.RunWorkerAsync(parameters);
        }

        private void bgw_DoWork(object sender, DoWorkEventArgs e)
        {
            var parameters = (List<object>)e.Argument;
            var bgw = (BackgroundWorker)parameters[0];
            var d = (Device.Device)parameters[1];
            int iter = 1;
            int fail = 0;
            var results = new object[3];
            while (true)
            {
                if (bgw.CancellationPending)
                    break;
                // A false return counts one failure; iter starts at 1, so the first report shows 1
                // iteration.
                if (!d.GetIDData())
                    fail += 1;
                results[0] = iter;
                results[1] = fail;
                var lvitem = (ListViewItem)parameters[2];
                results[2] = lvitem;
                // The percentage is unused; indices 0, 1 and 2 are what bgw_ProgressChanged reads.
                bgw.ReportProgress(0, results);
                iter += 1;
            }
        }

        private void bgw_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            var parameters = (object[])e.UserState;
            var lvitem = (ListViewItem)parameters[2];
            lvitem.SubItems[2].Text = parameters[0].ToString();
            lvitem.SubItems[3].Text = parameters[1].ToString();
        }

        private void lvwThreads_DoubleClick(object sender, EventArgs e)
        {
            if(lvwThreads.SelectedItems.Count > 0)
            {
                var lvi = lvwThreads.SelectedItems[0];
                var bgw = (BackgroundWorker)lvi.Tag;
                // This only sets a flag, so a GetIDData call already running still finishes before
                // the loop exits.
                bgw.CancelAsync();
                lvwThreads.Items.Remove(lvi);
            }
        }
    }
}
