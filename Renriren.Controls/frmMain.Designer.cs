using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
	[DesignerGenerated()]
	public abstract partial class frmMain : Form
	{

	//Form overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try
			{
				while (bgwKeepAlive.IsBusy)
				{
					Renriren.Controls.AppGlobalsModule.DoEvents();
					continue;
				}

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

	//Required by the Windows Form Designer

		private System.ComponentModel.IContainer components;

		protected internal Renriren.Controls.SideBar pnlSideBar;



		protected internal System.Windows.Forms.Timer tmrKeepAlive;
		protected internal Renriren.Controls.Panel pnlPage;
		protected internal System.ComponentModel.BackgroundWorker bgwKeepAlive;
		protected internal System.ComponentModel.BackgroundWorker bgwTimeCheck;
		protected internal System.ComponentModel.BackgroundWorker bgwTimeSet;
		protected internal System.ComponentModel.BackgroundWorker bgwNotifications;

		protected internal System.Windows.Forms.Timer tmrNotifications;
		protected internal System.Windows.Forms.Timer tmrScanOnStartup;

	//NOTE: The following procedure is required by the Windows Form Designer
	//It can be modified using the Windows Form Designer.
	//Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.pnlSideBar = new Renriren.Controls.SideBar();
			this.tmrKeepAlive = new System.Windows.Forms.Timer(this.components);
			this.pnlPage = new Renriren.Controls.Panel();
			this.bgwKeepAlive = new System.ComponentModel.BackgroundWorker();
			this.bgwTimeCheck = new System.ComponentModel.BackgroundWorker();
			this.bgwTimeSet = new System.ComponentModel.BackgroundWorker();
			this.bgwNotifications = new System.ComponentModel.BackgroundWorker();
			this.tmrNotifications = new System.Windows.Forms.Timer(this.components);
			this.tmrScanOnStartup = new System.Windows.Forms.Timer(this.components);
			this.pnlMain.SuspendLayout();
			this.SuspendLayout();
//
//pnlMain
//
			this.pnlMain.BackColor = System.Drawing.SystemColors.Control;
			this.pnlMain.Controls.Add(this.pnlPage);
			this.pnlMain.Controls.Add(this.pnlSideBar);
			this.pnlMain.Size = new System.Drawing.Size(1000, 700);
			this.pnlMain.Controls.SetChildIndex(this.stsStrip, 0);
			this.pnlMain.Controls.SetChildIndex(this.pnlSideBar, 0);
			this.pnlMain.Controls.SetChildIndex(this.pnlPage, 0);
//
//stsStrip
//
			this.stsStrip.Location = new System.Drawing.Point(0, 676);
			this.stsStrip.Size = new System.Drawing.Size(998, 22);
//
//pnlSideBar
//
			this.pnlSideBar.AutoScroll = true;
			this.pnlSideBar.BackColor = System.Drawing.Color.WhiteSmoke;
			this.pnlSideBar.Collapsed = false;
			this.pnlSideBar.Dock = System.Windows.Forms.DockStyle.Left;
			this.pnlSideBar.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.pnlSideBar.Location = new System.Drawing.Point(0, 29);
			this.pnlSideBar.Margin = new System.Windows.Forms.Padding(0);
			this.pnlSideBar.Name = "pnlSideBar";
			this.pnlSideBar.Size = new System.Drawing.Size(200, 647);
			this.pnlSideBar.TabIndex = 1;
//
//tmrKeepAlive
//
			this.tmrKeepAlive.Interval = 15000;
//
//pnlPage
//
			this.pnlPage.BackColor = System.Drawing.Color.Transparent;
			this.pnlPage.BackgroundStyle = Renriren.Controls.Panel.PanelBackgroundStyle.Standard;
			this.pnlPage.BorderBottom = false;
			this.pnlPage.BorderLeft = false;
			this.pnlPage.BorderRight = false;
			this.pnlPage.BorderTop = false;
			this.pnlPage.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pnlPage.Highlight = false;
			this.pnlPage.Location = new System.Drawing.Point(200, 29);
			this.pnlPage.Name = "pnlPage";
			this.pnlPage.Size = new System.Drawing.Size(798, 647);
			this.pnlPage.TabIndex = 2;
//
//tmrNotifications
//
			this.tmrNotifications.Enabled = false;
			this.tmrNotifications.Interval = 5000;
//
//tmrScanOnStartup
//
			this.tmrScanOnStartup.Interval = 2500;
//
//frmMain
//
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.BackColor = System.Drawing.Color.WhiteSmoke;
			this.ClientSize = new System.Drawing.Size(1000, 700);
			this.ForeColor = System.Drawing.SystemColors.ControlText;
			this.MinimumSize = new System.Drawing.Size(1000, 700);
			this.Name = "frmMain";
			this.SaveSizingToRegistry = true;
			this.Text = "frmMain";
			this.pnlMain.ResumeLayout(false);
			this.ResumeLayout(false);
//
//Event handlers
//
			this.Load += this.frmMain_Load;
			this.bgwTimeCheck.DoWork += this.bgwTimeCheck_DoWork;
			this.bgwTimeCheck.RunWorkerCompleted += this.bgwTimeCheck_RunWorkerCompleted;
			this.bgwTimeSet.DoWork += this.bgwTimeSet_DoWork;
			this.bgwTimeSet.RunWorkerCompleted += this.bgwTimeSet_RunWorkerCompleted;
			this.pnlSideBar.RequestActive += this.pnlSideBar_RequestActive;
			this.pnlSideBar.ReleaseCOMPortRequest += this.pnlSideBar_ReleaseCOMPortRequest;
			this.pnlSideBar.RequestScan += this.pnlSideBar_RequestScan;
			this.pnlSideBar.RequestDisconnect += this.pnlSideBar_RequestDisconnect;
			this.pnlSideBar.ButtonClicked += this.pnlSideBar_ButtonClicked;
			this.pnlSideBar.ScanStopRequested += this.pnlSideBar_ScanStopRequested;
			this.pnlSideBar.AcknowledgeBump += this.Sidebar_BumpPage;
			this.pnlSideBar.AcknowledgeCal += this.Sidebar_CalPage;
			this.pnlSideBar.AcknowledgeStatus += this.Sidebar_StatusPage;
			this.pnlSideBar.AcknowledgeLicensing += this.Sidebar_LicensingPage;
			this.pnlSideBar.AcknowledgeUpgrade += this.Sidebar_UpgradeDlg;
			this.tmrKeepAlive.Tick += this.tmrKeepAlive_Tick;
			this.bgwKeepAlive.DoWork += this.bgwKeepAlive_DoWork;
			this.bgwKeepAlive.RunWorkerCompleted += this.bgwKeepAlive_RunWorkerCompleted;
			this.tmrNotifications.Tick += this.tmrNotifications_Tick;
			this.tmrScanOnStartup.Tick += this.tmrScanOnStartup_Tick;
			this.bgwNotifications.DoWork += this.bgwNotifications_DoWork;
			this.bgwNotifications.RunWorkerCompleted += this.bgwNotifications_RunWorkerCompleted;
			this.pnlSideBar.AcknowledgeOccurred += this.pnlSideBar_AcknowledgeOccurred;
			this.SizeChanged += this.frmMain_SizeChanged;

		}


	}
}
