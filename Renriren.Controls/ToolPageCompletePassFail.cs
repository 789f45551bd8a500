using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace Renriren.Controls
{
    /// <summary>
    /// Splash screen for tool applications that have a simple Pass or Fail result, such as Safe Start.
    /// </summary>
    public partial class ToolPageCompletePassFail : ToolPage
    {

        /// <summary>
        /// Initializes a new instance of the <see cref="Renriren.Controls.ToolPageCompletePassFail"/> class.
        /// </summary>
        public ToolPageCompletePassFail()
        {

            // This call is required by the designer.
            InitializeComponent();

        }

        /// <summary>
        /// Initializes a new instance of the <see cref="Renriren.Controls.ToolPageCompletePassFail"/> class.<paramref name="id">Label key for the pre and/or post information.</paramref>
        /// </summary>
        /// <remarks>pre and/or post is controlled by setting the visibility of the post information label (anchored to bottom, above the result which is the centre).</remarks>
        public ToolPageCompletePassFail(string id)
        {

            // This call is required by the designer.
            InitializeComponent();

            // The id is a string key: the text loaded for it goes into the pre-information label,
            // replacing the [PreInfo] placeholder.
            AppGlobalsModule.LoadStr(lblPreInfo, id, "", "");
        }

        /// <summary>
        /// Handles the Click event of the btnFinish control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
        protected virtual void btnFinish_Click(object sender, EventArgs e)
        {
            // Finishing raises Cancel, which per the event remarks ends the test, rather than
            // moving on to another page.
            OnCancel();
        }

        /// <summary>
        /// Handles the InitPage event of the page class.
        /// Uses <see cref="ToolPage"/>.
        /// </summary>
        public override void Init()
        {
            // The base initialisation runs first, so the page is ready before the background work
            // starts.
            base.Init();

            // The busy check keeps a repeated Init from calling RunWorkerAsync again while a run
            // is still in progress, since that call throws when the worker is busy.
            if (!bgwData.IsBusy)
                bgwData.RunWorkerAsync();
        }

        #region "Background Threads"

        /// <summary>
        /// Handles the DoWork event of the bgwData control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.ComponentModel.DoWorkEventArgs"/> instance containing the event data.</param>
        protected virtual void bgwData_DoWork(object sender, DoWorkEventArgs e)
        {

        }

        /// <summary>
        /// Handles the RunWorkerCompleted event of the bgwData control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.ComponentModel.RunWorkerCompletedEventArgs"/> instance containing the event data.</param>
        protected virtual void bgwData_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {

        }

        #endregion
    }
}
