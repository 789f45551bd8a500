using Renriren.Controls.My_Project;
namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class SidebarButton : System.Windows.Forms.Control, ITranslatable
    {
        private System.ComponentModel.IContainer components;
        internal System.ComponentModel.BackgroundWorker HeightThread;

        //Control overrides dispose to clean up the component list.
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

        //NOTE: The following procedure is required by the Component Designer
        //It can be modified using the Component Designer.
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            HeightThread = new System.ComponentModel.BackgroundWorker();
            SuspendLayout();
            HeightThread.WorkerReportsProgress = true;
            Font = new System.Drawing.Font("Segoe UI", 12 , System.Drawing.GraphicsUnit.Pixel);
            ResumeLayout(false);
            HeightThread.DoWork += new System.ComponentModel.DoWorkEventHandler(HeightThread_DoWork);
            HeightThread.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(HeightThread_ProgressChanged);
            HeightThread.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(HeightThread_RunWorkerCompleted);
            this.MouseHover += SidebarButton_MouseHover;
        }
    }
}
