using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

using Renriren.Device;

namespace Renriren.Controls
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class swpCommonScan : ServiceWizardPage
	{
		
		//UserControl overrides dispose to clean up the component list.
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
		
		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.btnContinue = new Button();
			this.btnContinue.Click += new System.EventHandler(this.btnContinue_Click);
			
			this.lvwDevices = new ListViewEx();
			this.lvwDevices.SelectedItemChanged += new System.EventHandler<System.EventArgs>(this.lvwDevices_SelectedItemChanged);
			
			this.tlpParams = new TableLayoutPanel();
			this.lblDevices = new Label();
			this.pnlDevices = new Panel();
			this.lblOptions = new Label();
			this.lblInfo = new Label();
			this.tlpPage = new TableLayoutPanel();
			this.bgwNext = new System.ComponentModel.BackgroundWorker();
			this.bgwNext.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwNext_DoWork);
			this.bgwNext.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwNext_RunWorkerCompleted);
			
			this.bgwTime = new System.ComponentModel.BackgroundWorker();
			this.bgwTime.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwTime_DoWork);
			this.bgwTime.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwTime_RunWorkerCompleted);
			
			this.tlpParams.SuspendLayout();
			this.tlpPage.SuspendLayout();
			this.SuspendLayout();
			
			// btnContinue
			this.btnContinue.Anchor = ((AnchorStyles)(AnchorStyles.None));
			this.btnContinue.AutosizeWidthOnText = false;
			this.btnContinue.BackColor = System.Drawing.Color.Transparent;
			this.tlpParams.SetColumnSpan(this.btnContinue, 2);
			this.btnContinue.DialogResult = DialogResult.None;
			this.btnContinue.Flash = true;
			this.btnContinue.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.btnContinue.Identifier = "Next";
			this.btnContinue.Image = null;
			this.btnContinue.LicenseAction = LicenseManager.LicenseAction.None;
			this.btnContinue.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnContinue.Location = new System.Drawing.Point(248, 356);
			this.btnContinue.Margin = new Padding(3, 20, 3, 3);
			this.btnContinue.MenuStyle = false;
			this.btnContinue.MinimumAutosizeWidth = 20;
			this.btnContinue.Name = "btnContinue";
			this.btnContinue.PadAutosizeWidth = 5;
			this.btnContinue.Prefix = null;
			this.btnContinue.Selected = false;
			this.btnContinue.Size = new System.Drawing.Size(244, 34);
			this.btnContinue.Suffix = null;
			this.btnContinue.TabIndex = 4;
			this.btnContinue.Text = "[Next]";
			this.btnContinue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			
			// lvwDevices
			this.lvwDevices.AllowHeaderClick = true;
			this.lvwDevices.AllowSelection = true;
			this.lvwDevices.AutosizeColumns = false;
			this.lvwDevices.BlockSize = new System.Drawing.Size(100, 40);
			this.lvwDevices.CheckBoxes = false;
			this.lvwDevices.Dock = DockStyle.Fill;
			this.lvwDevices.Location = new System.Drawing.Point(373, 53);
			this.lvwDevices.Mode = ListViewEx.ListMode.ClassicList;
			this.lvwDevices.Name = "lvwDevices";
			this.lvwDevices.SelectedItem = null;
			this.lvwDevices.Size = new System.Drawing.Size(344, 280);
			this.lvwDevices.TabIndex = 0;
			this.lvwDevices.UseColumns = true;
			this.lvwDevices.UseGroups = true;
			
			
			// tlpParams
			this.tlpParams.Anchor = AnchorStyles.Top;
			this.tlpParams.AutoSize = true;
			this.tlpParams.ColumnCount = 2;
			this.tlpParams.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 350.0f));
			this.tlpParams.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 350.0f));
			this.tlpParams.Controls.Add(this.lblDevices, 1, 0);
			this.tlpParams.Controls.Add(this.lvwDevices, 1, 1);
			this.tlpParams.Controls.Add(this.pnlDevices, 0, 1);
			this.tlpParams.Controls.Add(this.btnContinue, 0, 2);
			this.tlpParams.Controls.Add(this.lblOptions, 0, 0);
			this.tlpParams.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.tlpParams.Location = new System.Drawing.Point(3, 117);
			this.tlpParams.Name = "tlpParams";
			this.tlpParams.Padding = new Padding(20);
			this.tlpParams.RowCount = 3;
			this.tlpParams.RowStyles.Add(new RowStyle(SizeType.Absolute, 30.0f));
			this.tlpParams.RowStyles.Add(new RowStyle(SizeType.Percent, 100.0f));
			this.tlpParams.RowStyles.Add(new RowStyle());
			this.tlpParams.Size = new System.Drawing.Size(717, 413);
			this.tlpParams.TabIndex = 7;
			
			// lblDevices
			this.lblDevices.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
			this.lblDevices.AutoSize = true;
			this.lblDevices.Font = new System.Drawing.Font("Segoe UI", 14.0f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
			this.lblDevices.Identifier = "DetectedDevices";
			this.lblDevices.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblDevices.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblDevices.Location = new System.Drawing.Point(373, 31);
			this.lblDevices.Name = "lblDevices";
			this.lblDevices.OverrideColor = true;
			this.lblDevices.Prefix = null;
			this.lblDevices.Size = new System.Drawing.Size(124, 19);
			this.lblDevices.Suffix = null;
			this.lblDevices.TabIndex = 9;
			this.lblDevices.Text = "Detected Devices";
			
			// pnlDevices
			this.pnlDevices.AutoScroll = true;
			this.pnlDevices.BackgroundStyle = Panel.PanelBackgroundStyle.Graduated;
			this.pnlDevices.BorderBottom = true;
			this.pnlDevices.BorderLeft = true;
			this.pnlDevices.BorderRight = true;
			this.pnlDevices.BorderTop = true;
			this.pnlDevices.Dock = DockStyle.Fill;
			this.pnlDevices.Highlight = false;
			this.pnlDevices.Location = new System.Drawing.Point(23, 53);
			this.pnlDevices.Name = "pnlDevices";
			this.pnlDevices.Size = new System.Drawing.Size(344, 280);
			this.pnlDevices.TabIndex = 7;
			
			// lblOptions
			this.lblOptions.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
			this.lblOptions.AutoSize = true;
			this.lblOptions.Font = new System.Drawing.Font("Segoe UI", 14.0f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
			this.lblOptions.Identifier = "ScanningOptions";
			this.lblOptions.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblOptions.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblOptions.Location = new System.Drawing.Point(23, 31);
			this.lblOptions.Name = "lblOptions";
			this.lblOptions.OverrideColor = true;
			this.lblOptions.Prefix = null;
			this.lblOptions.Size = new System.Drawing.Size(125, 19);
			this.lblOptions.Suffix = null;
			this.lblOptions.TabIndex = 8;
			this.lblOptions.Text = "Scanning Options";
			
			// lblInfo
			this.lblInfo.AutoSize = true;
			this.lblInfo.Dock = DockStyle.Fill;
			this.lblInfo.Font = new System.Drawing.Font("Segoe UI", 14.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.lblInfo.Identifier = "ScanSelectDevice";
			this.lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblInfo.Location = new System.Drawing.Point(3, 0);
			this.lblInfo.Name = "lblInfo";
			this.lblInfo.OverrideColor = true;
			this.lblInfo.Padding = new Padding(20, 75, 20, 20);
			this.lblInfo.Prefix = null;
			this.lblInfo.Size = new System.Drawing.Size(717, 114);
			this.lblInfo.Suffix = null;
			this.lblInfo.TabIndex = 8;
			this.lblInfo.Text = "Perform a scan and select the device you would like to work with.";
			this.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			
			// tlpPage
			this.tlpPage.BackColor = System.Drawing.Color.Transparent;
			this.tlpPage.ColumnCount = 1;
			this.tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
			this.tlpPage.Controls.Add(this.tlpParams, 0, 1);
			this.tlpPage.Controls.Add(this.lblInfo, 0, 0);
			this.tlpPage.Dock = DockStyle.Fill;
			this.tlpPage.Location = new System.Drawing.Point(0, 0);
			this.tlpPage.Name = "tlpPage";
			this.tlpPage.RowCount = 2;
			this.tlpPage.RowStyles.Add(new RowStyle());
			this.tlpPage.RowStyles.Add(new RowStyle());
			this.tlpPage.Size = new System.Drawing.Size(723, 537);
			this.tlpPage.TabIndex = 9;
			
			// swpCommonScan
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.BackColor = System.Drawing.Color.Transparent;
			this.Controls.Add(this.tlpPage);
			this.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.Name = "swpCommonScan";
			this.Size = new System.Drawing.Size(723, 537);
			this.tlpParams.ResumeLayout(false);
			this.tlpParams.PerformLayout();
			this.tlpPage.ResumeLayout(false);
			this.tlpPage.PerformLayout();
			this.ResumeLayout(false);
		}
		internal ListViewEx lvwDevices;
		internal Button btnContinue;
		internal TableLayoutPanel tlpParams;
		internal Label lblInfo;
		internal TableLayoutPanel tlpPage;
		internal BackgroundWorker bgwNext;
		internal Panel pnlDevices;
		internal Label lblDevices;
		internal Label lblOptions;
		internal BackgroundWorker bgwTime;
		[AccessedThroughProperty("Scanner")]
		private Renriren.Device.PortScanner _Scanner;
		
		private Renriren.Device.PortScanner Scanner
		{
			[DebuggerNonUserCode()]
			get
			{
				return _Scanner;
			}
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_Scanner != null)
				{
					_Scanner.DeviceDetected -= Scanner_DeviceDetected;
					_Scanner.ScanComplete -= Scanner_ScanComplete;
				}
				_Scanner = value;
				if (value != null)
				{
					_Scanner.DeviceDetected += Scanner_DeviceDetected;
					_Scanner.ScanComplete += Scanner_ScanComplete;
				}
			}
		}
	}
}
