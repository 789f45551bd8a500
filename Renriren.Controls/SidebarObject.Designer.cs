using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.DataVisualization.Charting;
using Renriren.Device;

namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class SidebarObject : UserControl
    {
        private System.ComponentModel.IContainer components;
        internal System.ComponentModel.BackgroundWorker FadeWorker;

        //UserControl overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components is object)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            FadeWorker = new System.ComponentModel.BackgroundWorker();
            SuspendLayout();
            FadeWorker.WorkerReportsProgress = true;
            AutoScaleDimensions = new System.Drawing.SizeF(96.0f, 96.0f);
            AutoScaleMode = AutoScaleMode.None;
            DoubleBuffered = true;
            Name = "SidebarObject";
            ResumeLayout(false);
            FadeWorker.DoWork += new System.ComponentModel.DoWorkEventHandler(FadeWorker_DoWork);
            FadeWorker.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(FadeWorker_ProgressChanged);
            FadeWorker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(FadeWorker_RunWorkerCompleted);
        }
    }
}
