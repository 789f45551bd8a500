/*
 * Runs a multi-page wizard inside pnlDialog: subclasses fill Pages in InitPages, the load handler
 * wires each page's Next and Back events, and SetPage shows pages by 1-based index. With
 * transitions enabled, SetPage places the new page off-panel and starts FadeWorker, whose progress
 * events slide both pages; CurrentIndex takes NewIndex only when the worker completes.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    public partial class WizardDialog
    {
        public WizardDialog() : base()
        {
            InitializeComponent();
        }

        private void dlgFirstRun_Load(object sender, System.EventArgs e)
        {
            // Centres on the primary screen; a 703-wide dialog on a 1920 screen gives 608.5, which
            // Convert.ToInt32 rounds to even, 608.
            int x = System.Convert.ToInt32((Screen.PrimaryScreen.Bounds.Width - this.Width) / 2.0d);
            int y = System.Convert.ToInt32((Screen.PrimaryScreen.Bounds.Height - this.Height) / 2.0d);
            SetDesktopLocation(x, y);
            InitPages();
            InitStrings();
            foreach (WizardPage page in Pages)
            {
                page.NextClicked += OnNextClicked;
                page.BackClicked += OnBackClicked;
            }
            SetPage(1);
        }

        protected virtual void InitPages()
        {
        }

        private void SetPage(int idx)
        {
            // idx is 1-based, so idx 0 or above Pages.Count throws from the list indexer.
            WizardPage page = Pages[idx - 1];
            if (AppGlobalsModule.AppSettings.DisableTransitions)
            {
                // Remove last page from the panel if it exists
                if (newPage != null)
                    pnlDialog.Controls.Remove(newPage);
                pnlDialog.Controls.Add(page);

                page.Dock = DockStyle.Fill;
                page.BringToFront();
                newPage = page;
                CurrentIndex = idx;
            }
            else
            {
                NewIndex = idx;
                pnlDialog.Controls.Add(page);
                // A 703x518 dialog gives a 697x492 page.
                var size = new Size(Width - 6, Height - 26);
                page.Size = size;
                // If we're navigating forwards, bring the new page in from below, 
                // if going backwards bring from the top
                if (NewIndex > CurrentIndex)
                    page.Location = new Point(0, Height);
                else
                    page.Location = new Point(0, -Height);

                oldPage = newPage;
                newPage = page;
                // A running slide is not restarted; its progress events read newPage and oldPage
                // each time, so they move the pages just assigned.
                if (!FadeWorker.IsBusy)
                    FadeWorker.RunWorkerAsync();
            }
        }

        protected virtual void OnFinalPageFinish()
        {
        }

        private void OnNextClicked(object sender, System.EventArgs e)
        {
            // True only on the last page: with 3 pages, index 3 gives 3 < 4 and finishes.
            if (Pages.Count < (CurrentIndex + 1))
            {
                OnFinalPageFinish();
                Close();
            }
            else
                SetPage(CurrentIndex + 1);
        }

        private void OnBackClicked(object sender, System.EventArgs e)
        {
            SetPage(CurrentIndex - 1);
        }

        private void FadeWorker_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            HandleFadeWorker(newPage, FadeWorker);
        }

        private void FadeWorker_ProgressChanged(object sender, System.ComponentModel.ProgressChangedEventArgs e)
        {
            // The new page lands at progress plus 20, with the old page one dialog height above it
            // going forward or below it going back.
            Point pt = new Point(0, (e.ProgressPercentage + 20));
            newPage.Location = pt;
            if (oldPage != null)
            {
                if (NewIndex > CurrentIndex)
                    pt.Y -= Height;
                else
                    pt.Y += Height;
                oldPage.Location = pt;
            }
            Application.DoEvents();
        }

        private void FadeWorker_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            CurrentIndex = NewIndex;
        }
    }
}
