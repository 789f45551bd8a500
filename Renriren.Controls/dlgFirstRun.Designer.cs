using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Renriren.Controls.My_Project;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class dlgFirstRun : WizardDialog
    {
        private IContainer components;
        internal BackgroundWorker FadeWorker;

        // Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.FadeWorker = new BackgroundWorker();
            this.SuspendLayout();
            pnlDialog.Size = new Size(703, 518);
            // FadeWorker
            this.FadeWorker.WorkerReportsProgress = true;
            // Me
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(703, 518);
            this.HideCloseButton = false;
            this.Identifier = "FirstRunWizard";
            this.Image = null;
            this.Name = "dlgFirstRun";
            this.ShowInTaskbar = true;
            this.Text = "First Run Wizard";
            this.ResumeLayout(false);
        }
    }
}
