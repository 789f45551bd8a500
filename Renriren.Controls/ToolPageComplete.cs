using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace Renriren.Controls
{
    /// <summary>
    /// Splash screen for tool applications that require no result, such as Turn Off Assistance.
    /// </summary>
    public partial class ToolPageComplete : ToolPage
    {
        /// <summary>
        /// Gets or sets the text of the information label.
        /// </summary>
        /// <value>The information text.</value>
        public string InfoText
        {
            // Reads and writes the label text directly, so setting this replaces whatever text the
            // id constructor loaded.
            get { return lblInfo.Text; }
            set { lblInfo.Text = value; }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="Renriren.Controls.ToolPageComplete"/> class.
        /// </summary>
        public ToolPageComplete()
        {

            // This call is required by the designer.
            InitializeComponent();

        }

        /// <summary>
        /// Creates the page with the information label text loaded from the given string key.
        /// </summary>
        public ToolPageComplete(string id)
        {

            // This call is required by the designer.
            InitializeComponent();

            // Loads the text for id into the information label, replacing the [Information]
            // placeholder.
            AppGlobalsModule.LoadStr(lblInfo, id, "", "");

        }

        /// <summary>
        /// Handles the Click event of the btnFinish control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
        protected virtual void btnFinish_Click(object sender, EventArgs e)
        {
            // Finish ends the tool through Cancel, since this page has no result to report and no
            // further page.
            this.OnCancel();
        }

        /// <summary>
        /// Handles the InitPage event of the page class.
        /// Uses <see cref="ToolPage"/>.
        /// </summary>
        public override void Init()
        {
            // The worker starts only after base initialisation, and the busy check stops a
            // repeated Init from restarting a run that has not finished.
            base.Init();

            if (!bgwData.IsBusy)
                bgwData.RunWorkerAsync();
        }

        #region "Background Threads"

        /// <summary>
        /// Empty by default; derived pages override this to do their work off the UI thread.
        /// </summary>
        protected virtual void bgwData_DoWork(object sender, DoWorkEventArgs e)
        {

        }

        /// <summary>
        /// Runs on the UI thread once DoWork ends, so derived pages should update controls here,
        /// not in DoWork.
        /// </summary>
        protected virtual void bgwData_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {

        }

        #endregion
    }
}
