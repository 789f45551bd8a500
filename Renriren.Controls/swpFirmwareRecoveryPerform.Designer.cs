using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Renriren.Controls
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public class swpFirmwareRecoveryPerform : ServiceWizardPage
	{

		// Designer support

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

		// Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		// NOTE: The following procedure is required by the Windows Form Designer
		// It can be modified using the Windows Form Designer.  
		// Do not modify it using the code editor.
		internal ProgressBar prgReprog;
		internal Label lblWarning;
		internal System.ComponentModel.BackgroundWorker bgwReprogram;
		internal Label lblReprog;
		internal Button btnNext;
		internal TableLayoutPanel tlpPage;
		internal TableLayoutPanel tlpReprog;
		internal TableLayoutPanel tlpButtons;
		internal Button btnAbort;
		internal System.Windows.Forms.Timer tmrReprog;

		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.bgwReprogram = new System.ComponentModel.BackgroundWorker();
			this.bgwReprogram.DoWork += this.bgwReprogram_DoWork;
			this.bgwReprogram.ProgressChanged += this.bgwReprogram_ProgressChanged;
			this.bgwReprogram.RunWorkerCompleted += this.bgwReprogram_RunWorkerCompleted;
			this.tlpPage = new TableLayoutPanel();
			this.tlpReprog = new TableLayoutPanel();
			this.lblReprog = new Label();
			this.prgReprog = new ProgressBar();
			this.lblWarning = new Label();
			this.tlpButtons = new TableLayoutPanel();
			this.btnAbort = new Button();
			this.btnAbort.Click += this.btnAbort_Click;
			this.btnNext = new Button();
			this.btnNext.Click += this.btnNext_Click;
			this.tmrReprog = new System.Windows.Forms.Timer(this.components);
			this.tmrReprog.Tick += this.tmrReprog_Tick;
			this.tlpPage.SuspendLayout();
			this.tlpReprog.SuspendLayout();
			this.tlpButtons.SuspendLayout();
			this.SuspendLayout();
			//
			//bgwReprogram
			//
			this.bgwReprogram.WorkerReportsProgress = true;
			//
			//tlpPage
			//
			this.tlpPage.AutoSize = true;
			this.tlpPage.ColumnCount = 1;
			this.tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.tlpPage.Controls.Add(this.tlpReprog, 0, 2);
			this.tlpPage.Controls.Add(this.lblWarning, 0, 0);
			this.tlpPage.Controls.Add(this.tlpButtons, 0, 4);
			this.tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tlpPage.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.tlpPage.Location = new System.Drawing.Point(0, 0);
			this.tlpPage.Name = "tlpPage";
			this.tlpPage.RowCount = 5;
			this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpPage.Size = new System.Drawing.Size(703, 453);
			this.tlpPage.TabIndex = 8;
			//
			//tlpReprog
			//
			this.tlpReprog.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.tlpReprog.AutoSize = true;
			this.tlpReprog.ColumnCount = 1;
			this.tlpReprog.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.tlpReprog.Controls.Add(this.lblReprog, 0, 0);
			this.tlpReprog.Controls.Add(this.prgReprog, 0, 1);
			this.tlpReprog.Location = new System.Drawing.Point(53, 149);
			this.tlpReprog.Name = "tlpReprog";
			this.tlpReprog.RowCount = 2;
			this.tlpReprog.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpReprog.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpReprog.Size = new System.Drawing.Size(597, 79);
			this.tlpReprog.TabIndex = 9;
			//
			//lblReprog
			//
			this.lblReprog.AutoSize = true;
			this.lblReprog.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblReprog.Font = new System.Drawing.Font("Segoe UI", 14F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
			this.lblReprog.Identifier = "PerformReprog";
			this.lblReprog.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblReprog.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblReprog.Location = new System.Drawing.Point(3, 0);
			this.lblReprog.Name = "lblReprog";
			this.lblReprog.OverrideColor = true;
			this.lblReprog.Padding = new System.Windows.Forms.Padding(0, 20, 0, 0);
			this.lblReprog.Prefix = null;
			this.lblReprog.Size = new System.Drawing.Size(591, 39);
			this.lblReprog.Suffix = null;
			this.lblReprog.TabIndex = 6;
			this.lblReprog.Text = "Perform Reprogramming";
			//
			//prgReprog
			//
			this.prgReprog.BackColor = Color.Transparent;
			this.prgReprog.HasBorder = false;
			this.prgReprog.Identifier = null;
			this.prgReprog.Location = new System.Drawing.Point(3, 42);
			this.prgReprog.Max = 100;
			this.prgReprog.Mode = ProgressBar.ProgressBarMode.Normal;
			this.prgReprog.Name = "prgReprog";
			this.prgReprog.Prefix = null;
			this.prgReprog.Size = new System.Drawing.Size(591, 34);
			this.prgReprog.Suffix = null;
			this.prgReprog.TabIndex = 1;
			this.prgReprog.Value = 0;
			//
			//lblWarning
			//
			this.lblWarning.AutoSize = true;
			this.lblWarning.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lblWarning.Font = new System.Drawing.Font("Segoe UI", 16F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
			this.lblWarning.Identifier = "DownloadWarning";
			this.lblWarning.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblWarning.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblWarning.Location = new System.Drawing.Point(3, 0);
			this.lblWarning.Name = "lblWarning";
			this.lblWarning.OverrideColor = false;
			this.lblWarning.Padding = new System.Windows.Forms.Padding(20, 75, 0, 50);
			this.lblWarning.Prefix = null;
			this.lblWarning.Size = new System.Drawing.Size(697, 146);
			this.lblWarning.Suffix = null;
			this.lblWarning.TabIndex = 3;
			this.lblWarning.Text = "DO NOT INTERRUPT THIS PROCESS, UNRECOVERABLE DAMAGE MAY OCCUR";
			this.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//tlpButtons
			//
			this.tlpButtons.Anchor = System.Windows.Forms.AnchorStyles.Top;
			this.tlpButtons.AutoSize = true;
			this.tlpButtons.ColumnCount = 2;
			this.tlpButtons.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpButtons.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpButtons.Controls.Add(this.btnAbort, 1, 0);
			this.tlpButtons.Controls.Add(this.btnNext, 0, 0);
			this.tlpButtons.Location = new System.Drawing.Point(212, 234);
			this.tlpButtons.Name = "tlpButtons";
			this.tlpButtons.RowCount = 1;
			this.tlpButtons.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.tlpButtons.Size = new System.Drawing.Size(278, 67);
			this.tlpButtons.TabIndex = 10;
			//
			//btnAbort
			//
			this.btnAbort.Anchor = System.Windows.Forms.AnchorStyles.Top;
			this.btnAbort.AutosizeWidthOnText = false;
			this.btnAbort.BackColor = Color.Transparent;
			this.btnAbort.DialogResult = System.Windows.Forms.DialogResult.None;
			this.btnAbort.Flash = false;
			this.btnAbort.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.btnAbort.Identifier = "Abort";
			this.btnAbort.Image = null;
			this.btnAbort.LicenseAction = LicenseManager.LicenseAction.None;
			this.btnAbort.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnAbort.Location = new System.Drawing.Point(142, 30);
			this.btnAbort.Margin = new System.Windows.Forms.Padding(3, 30, 3, 3);
			this.btnAbort.MenuStyle = false;
			this.btnAbort.MinimumAutosizeWidth = 20;
			this.btnAbort.Name = "btnAbort";
			this.btnAbort.PadAutosizeWidth = 5;
			this.btnAbort.Prefix = null;
			this.btnAbort.Selected = false;
			this.btnAbort.Size = new System.Drawing.Size(133, 34);
			this.btnAbort.Suffix = null;
			this.btnAbort.TabIndex = 8;
			this.btnAbort.Text = "[Abort]";
			this.btnAbort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//btnNext
			//
			this.btnNext.Anchor = System.Windows.Forms.AnchorStyles.Top;
			this.btnNext.AutosizeWidthOnText = false;
			this.btnNext.BackColor = Color.Transparent;
			this.btnNext.DialogResult = System.Windows.Forms.DialogResult.None;
			this.btnNext.Flash = true;
			this.btnNext.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.btnNext.Identifier = "Next";
			this.btnNext.Image = null;
			this.btnNext.LicenseAction = LicenseManager.LicenseAction.None;
			this.btnNext.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnNext.Location = new System.Drawing.Point(3, 30);
			this.btnNext.Margin = new System.Windows.Forms.Padding(3, 30, 3, 3);
			this.btnNext.MenuStyle = false;
			this.btnNext.MinimumAutosizeWidth = 20;
			this.btnNext.Name = "btnNext";
			this.btnNext.PadAutosizeWidth = 5;
			this.btnNext.Prefix = null;
			this.btnNext.Selected = false;
			this.btnNext.Size = new System.Drawing.Size(133, 34);
			this.btnNext.Suffix = null;
			this.btnNext.TabIndex = 7;
			this.btnNext.Text = "[Next]";
			this.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//tmrReprog
			//
			this.tmrReprog.Interval = 500;
			//
			//swpFirmwareRecoveryPerform
			//
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.BackColor = Color.Transparent;
			this.Controls.Add(this.tlpPage);
			this.Name = "swpFirmwareRecoveryPerform";
			this.Size = new System.Drawing.Size(703, 453);
			this.tlpPage.ResumeLayout(false);
			this.tlpPage.PerformLayout();
			this.tlpReprog.ResumeLayout(false);
			this.tlpReprog.PerformLayout();
			this.tlpButtons.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		private Renriren.Device.Reprogrammer _Reprogrammer;
		public Renriren.Device.Reprogrammer Reprogrammer
		{
			[DebuggerNonUserCode]
			get
			{
				return _Reprogrammer;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode]
			set
			{
				if (_Reprogrammer != null)
				{
					_Reprogrammer.ProgressReport -= Reprogrammer_ProgressReport;
				}
				_Reprogrammer = value;
				if (_Reprogrammer != null)
				{
					_Reprogrammer.ProgressReport += Reprogrammer_ProgressReport;
				}
			}
		}

		#region "Enums"

		private enum NextButtonAction
		{
			Proceed,
			RetryFirmware,
			RecoverFirmware,
			Abort
		}

		#endregion

		#region "Class Methods"

		public swpFirmwareRecoveryPerform(ServiceWizard wzd) : base(wzd)
		{

			// This call is required by the Windows Form Designer.
			InitializeComponent();

		}

		#endregion

		#region "Internal variables"

		private NextButtonAction NextAction;

		#endregion

		#region "Renriren.Device.Reprogrammer managment"

		private void bgwReprogram_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
		{
			e.Result = Reprogrammer.PerformReprogram(Convert.ToInt32(AppGlobalsModule.MainForm.Type), AppGlobalsModule.ActiveDevice);
		}

		private void Reprogrammer_ProgressReport(object sender, Renriren.Device.Reprogrammer.ProgressReportEventArgs e)
		{
			bgwReprogram.ReportProgress(e.Percent, e.IDString);
		}

		private void bgwReprogram_ProgressChanged(object sender, System.ComponentModel.ProgressChangedEventArgs e)
		{
			switch (((e.UserState != null) ? "String" : ""))
			{
				case "String":
					prgReprog.Text = AppGlobalsModule.LoadStr(Convert.ToString(e.UserState));
					break;

				default:
					prgReprog.Mode = ProgressBar.ProgressBarMode.Normal;
					prgReprog.Value = e.ProgressPercentage;
					break;
			}
		}

		private void bgwReprogram_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
		{
			Renriren.Device.Reprogrammer.ReprogResult Result;
			Result = e.Error != null ? Renriren.Device.Reprogrammer.ReprogResult.TimeoutError : (Renriren.Device.Reprogrammer.ReprogResult)e.Result;

			switch (Result)
			{
				// Good
				case Renriren.Device.Reprogrammer.ReprogResult.Success:
					prgReprog.Value = prgReprog.Max;
					prgReprog.Text = AppGlobalsModule.LoadStr("Completed");
					prgReprog.Refresh();
					SetNextAction(NextButtonAction.Proceed);
					break;

				// Bad - retry firmware
				case Renriren.Device.Reprogrammer.ReprogResult.WantBootloader:
					SetNextAction(NextButtonAction.RetryFirmware, AppGlobalsModule.LoadStr("ReprogFailedBootloader"));
					break;

				// Bad - reprogram
				case Renriren.Device.Reprogrammer.ReprogResult.WantRecovery:
					SetNextAction(NextButtonAction.RecoverFirmware);
					break;

				// Bad - abort
				case Renriren.Device.Reprogrammer.ReprogResult.WantAbort:
					SetNextAction(NextButtonAction.Abort);
					break;
			}
		}

		#endregion

		#region "Actions"

		private void SetNextAction(NextButtonAction action, string strText = "")
		{
			NextAction = action;

			switch (action)
			{
				case NextButtonAction.Proceed:
					AddWizardEvent(true, "Reprogram");
					btnNext.LoadString();
					break;

				case NextButtonAction.RecoverFirmware:
					// would be better to generate this text in the bgwReprogram thread, but LoadStr() causes exception
					strText = AppGlobalsModule.LoadStr("ReprogRecoveryRequired");

					AddWizardEvent(false, "Reprogram");

					prgReprog.Text = strText;
					tmrReprog.Start();
					btnNext.Text = AppGlobalsModule.LoadStr("Retry");

					break;

				case NextButtonAction.RetryFirmware:
					AddWizardEvent(false, "Reprogram");

					prgReprog.Text = strText;
					tmrReprog.Start();
					btnNext.Text = AppGlobalsModule.LoadStr("Retry");

					break;

				case NextButtonAction.Abort:
					// would be better to generate this text in the bgwReprogram thread, but LoadStr() causes exception
					strText = AppGlobalsModule.LoadStr("ReprogBricked");

					AddWizardEvent(false, "Reprogram");

					prgReprog.Text = strText;
					tmrReprog.Start();
					btnNext.Text = AppGlobalsModule.LoadStr("Abort");

					break;
			}

			// enable access to the main menu via the home button (for access to the support menu)
			LockHomeButton(false);

			btnNext.Visible = true;
			btnAbort.Visible = (!((action == NextButtonAction.Proceed) | (action == NextButtonAction.Abort)));
		}

		#endregion

		#region "Wizard Methods"

		public override void Init()
		{
			base.Init();

			// start hidden
			btnNext.Visible = false;
			btnAbort.Visible = false;

			lblWarning.ForeColor = AppGlobalsModule.ActiveColourTheme.ErrorText;

			prgReprog.Value = 0;
			prgReprog.Mode = ProgressBar.ProgressBarMode.Continuous;

			// kill off the home button (for access to the support menu)
			LockHomeButton(true);

			// perform reprogram
			bgwReprogram.RunWorkerAsync();

		}

		#endregion

		#region "Button and Timer Events"

		private void btnNext_Click(object sender, System.EventArgs e)
		{
			tmrReprog.Stop();

			btnNext.Visible = false;
			btnAbort.Visible = false;

			switch (NextAction)
			{
				case NextButtonAction.Proceed:
					OnNextPage();
					break;

				case NextButtonAction.RetryFirmware:
					prgReprog.Text = "";
					prgReprog.Mode = ProgressBar.ProgressBarMode.Normal;
					prgReprog.Refresh();
					// kill off the home button (for access to the support menu)
					LockHomeButton(true);
					bgwReprogram.RunWorkerAsync();
					break;

				case NextButtonAction.RecoverFirmware:
					prgReprog.Mode = ProgressBar.ProgressBarMode.Continuous;
					// kill off the home button (for access to the support menu)
					LockHomeButton(true);
					bgwReprogram.RunWorkerAsync();
					break;

				case NextButtonAction.Abort:
					OnNextPage();
					break;
			}
		}

		private void btnAbort_Click(object sender, System.EventArgs e)
		{
			Abort = true;
			tmrReprog.Stop();

			btnNext.Visible = false;
			btnAbort.Visible = false;

			OnNextPage();
		}

		private void tmrReprog_Tick(object sender, System.EventArgs e)
		{
			prgReprog.Mode = ProgressBar.ProgressBarMode.Normal;
			prgReprog.Value = ((prgReprog.Value == 0 ? (prgReprog.Max) : 0));
		}

		#endregion

	}
}
