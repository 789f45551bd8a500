using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.CompilerServices;

namespace Renriren.Controls
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class swpFirmwareNoDevice : ServiceWizardPage
	{
		// UserControl overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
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

		// Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		internal Label lblNoDevice;
		internal srvCustomItem srvScan;
		internal srvCustomItem srvRecover;
		internal TableLayoutPanel tlpPage;


		// NOTE: The following procedure is required by the Windows Form Designer
		// It can be modified using the Windows Form Designer.  
		// Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(swpFirmwareNoDevice));
			this.tlpPage = new TableLayoutPanel();
			this.lblNoDevice = new Label();
			this.srvRecover = new srvCustomItem();
			this.srvScan = new srvCustomItem();
			this.srvScan.Clicked += new System.EventHandler(srvScan_Clicked);
			this.srvRecover.Clicked += new System.EventHandler(srvRecover_Clicked);
			this.tlpPage.SuspendLayout();
			this.SuspendLayout();
			// 
			// tlpPage
			// 
			this.tlpPage.ColumnCount = 1;
			this.tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
			this.tlpPage.Controls.Add(this.lblNoDevice, 0, 0);
			this.tlpPage.Controls.Add(this.srvRecover, 0, 2);
			this.tlpPage.Controls.Add(this.srvScan, 0, 1);
			this.tlpPage.Dock = DockStyle.Fill;
			this.tlpPage.Location = new Point(0, 0);
			this.tlpPage.Name = "tlpPage";
			this.tlpPage.RowCount = 3;
			this.tlpPage.RowStyles.Add(new RowStyle());
			this.tlpPage.RowStyles.Add(new RowStyle());
			this.tlpPage.RowStyles.Add(new RowStyle());
			this.tlpPage.Size = new Size(737, 510);
			this.tlpPage.TabIndex = 3;
			// 
			// lblNoDevice
			// 
			this.lblNoDevice.Anchor = AnchorStyles.Top;
			this.lblNoDevice.AutoSize = true;
			this.lblNoDevice.Font = new Font("Segoe UI", 14f, FontStyle.Regular, GraphicsUnit.Pixel);
			this.lblNoDevice.Identifier = "FirmwareSelectRecover";
			this.lblNoDevice.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblNoDevice.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblNoDevice.Location = new Point(144, 0);
			this.lblNoDevice.Name = "lblNoDevice";
			this.lblNoDevice.OverrideColor = true;
			this.lblNoDevice.Padding = new Padding(20, 75, 0, 50);
			this.lblNoDevice.Prefix = null;
			this.lblNoDevice.Size = new Size(449, 144);
			this.lblNoDevice.Suffix = null;
			this.lblNoDevice.TabIndex = 0;
			this.lblNoDevice.Text = "There is no active device. Select one of the options below to proceed.";
			this.lblNoDevice.TextAlign = ContentAlignment.MiddleCenter;
			// 
			// srvRecover
			// 
			this.srvRecover.Anchor = AnchorStyles.Top;
			this.srvRecover.AutoSize = true;
			this.srvRecover.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.srvRecover.ButtonImage = (Image)resources.GetObject("srvRecover.ButtonImage");
			this.srvRecover.Devices = "";
			this.srvRecover.Font = new Font("Microsoft Sans Serif", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
			this.srvRecover.Header = "FirmwareAttemptRecovery";
			this.srvRecover.Location = new Point(68, 284);
			this.srvRecover.Margin = new Padding(0);
			this.srvRecover.MaximumSize = new Size(600, 140);
			this.srvRecover.MinimumSize = new Size(600, 140);
			this.srvRecover.Name = "srvRecover";
			this.srvRecover.Padding = new Padding(0, 0, 20, 0);
			this.srvRecover.ProcessType = pgServicing.ProcessType.None;
			this.srvRecover.Size = new Size(600, 140);
			this.srvRecover.TabIndex = 2;
			// 
			// srvScan
			// 
			this.srvScan.Anchor = AnchorStyles.Top;
			this.srvScan.AutoSize = true;
			this.srvScan.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.srvScan.ButtonImage = (Image)resources.GetObject("srvScan.ButtonImage");
			this.srvScan.Devices = "";
			this.srvScan.Font = new Font("Microsoft Sans Serif", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
			this.srvScan.Header = "FirmwareScanForDevices";
			this.srvScan.Location = new Point(68, 144);
			this.srvScan.Margin = new Padding(0);
			this.srvScan.MaximumSize = new Size(600, 140);
			this.srvScan.MinimumSize = new Size(600, 140);
			this.srvScan.Name = "srvScan";
			this.srvScan.Padding = new Padding(0, 0, 20, 0);
			this.srvScan.ProcessType = pgServicing.ProcessType.None;
			this.srvScan.Size = new Size(600, 140);
			this.srvScan.TabIndex = 1;
			// 
			// swpFirmwareNoDevice
			// 
			this.AutoScaleMode = AutoScaleMode.None;
			this.BackColor = Color.Transparent;
			this.Controls.Add(this.tlpPage);
			this.Name = "swpFirmwareNoDevice";
			this.Size = new Size(737, 510);
			this.tlpPage.ResumeLayout(false);
			this.tlpPage.PerformLayout();
			this.ResumeLayout(false);
		}
	}
}
