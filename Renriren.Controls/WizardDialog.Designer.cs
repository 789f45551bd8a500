using Renriren.Controls.My_Project;
using Microsoft.VisualBasic.CompilerServices;
using System.ComponentModel;
using System.Diagnostics;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class WizardDialog : Dialog
	{

		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try {
				if (disposing && components != null) {
					components.Dispose();
				}
			} finally {
				base.Dispose(disposing);
			}
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
            this.FadeWorker = new System.ComponentModel.BackgroundWorker();
            this.SuspendLayout();
            // 
            // pnlDialog
            // 
            this.pnlDialog.Size = new System.Drawing.Size(703, 518);
            // 
            // FadeWorker
            // 
            this.FadeWorker.WorkerReportsProgress = true;
            // 
            // WizardDialog
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(703, 518);
            this.HideCloseButton = false;
            this.Identifier = "FirstRunWizard";
            this.Image = null;
            this.Name = "dlgFirstRun";
            this.ShowInTaskbar = true;
            this.Text = "First Run Wizard";
            this.ResumeLayout(false);
            this.Load += new System.EventHandler(this.dlgFirstRun_Load);
            this.FadeWorker.DoWork += new System.ComponentModel.DoWorkEventHandler(this.FadeWorker_DoWork);
            this.FadeWorker.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(this.FadeWorker_ProgressChanged);
            this.FadeWorker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.FadeWorker_RunWorkerCompleted);

        }

        internal BackgroundWorker FadeWorker;
		protected List<WizardPage> Pages = new List<WizardPage>();
		private int CurrentIndex;
		private int NewIndex;
		private WizardPage oldPage;
		private WizardPage newPage;
	}
}
