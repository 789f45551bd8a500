using Renriren.Device;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class DeviceScan : UserControl
	{

		//UserControl overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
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
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.tlpScan = new TableLayoutPanel();
			this.prgScan = new ProgressBar();
			this.btnStop = new Button();
			this.tlpScan.SuspendLayout();
			this.SuspendLayout();
			//
			//tlpScan
			//
			this.tlpScan.ColumnCount = 2;
			this.tlpScan.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
			this.tlpScan.ColumnStyles.Add(new ColumnStyle());
			this.tlpScan.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 20f));
			this.tlpScan.Controls.Add(this.prgScan, 0, 0);
			this.tlpScan.Controls.Add(this.btnStop, 1, 0);
			this.tlpScan.Dock = DockStyle.Fill;
			this.tlpScan.Location = new Point(0, 0);
			this.tlpScan.Name = "tlpScan";
			this.tlpScan.RowCount = 1;
			this.tlpScan.RowStyles.Add(new RowStyle());
			this.tlpScan.Size = new Size(200, 34);
			this.tlpScan.TabIndex = 0;
			//
			//prgScan
			//
			this.prgScan.BackColor = Color.Transparent;
			this.prgScan.Dock = DockStyle.Fill;
			this.prgScan.Font = new Font("Segoe UI", 14f, FontStyle.Bold, GraphicsUnit.Pixel);
			this.prgScan.HasBorder = false;
			this.prgScan.Identifier = null;
			this.prgScan.Location = new Point(3, 2);
			this.prgScan.Margin = new Padding(3, 2, 3, 3);
			this.prgScan.Max = 100;
			this.prgScan.Mode = Renriren.Controls.ProgressBar.ProgressBarMode.Normal;
			this.prgScan.Name = "prgScan";
			this.prgScan.Prefix = null;
			this.prgScan.Size = new Size(167, 29);
			this.prgScan.Suffix = null;
			this.prgScan.TabIndex = 3;
			this.prgScan.Text = "Scan in progress...";
			this.prgScan.Value = 0;
			//
			//btnStop
			//
			this.btnStop.Anchor = AnchorStyles.None;
			this.btnStop.AutosizeWidthOnText = false;
			this.btnStop.BackColor = Color.Transparent;
			this.btnStop.DialogResult = DialogResult.None;
			this.btnStop.Flash = false;
			this.btnStop.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
			this.btnStop.Identifier = null;
			this.btnStop.Image = null;
			this.btnStop.LicenseAction = LicenseManager.LicenseAction.None;
			this.btnStop.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnStop.Location = new Point(176, 7);
			this.btnStop.Margin = new Padding(3, 3, 4, 3);
			this.btnStop.MenuStyle = false;
			this.btnStop.MinimumAutosizeWidth = 20;
			this.btnStop.Name = "btnStop";
			this.btnStop.PadAutosizeWidth = 5;
			this.btnStop.Prefix = null;
			this.btnStop.Selected = false;
			this.btnStop.Size = new Size(20, 20);
			this.btnStop.Suffix = null;
			this.btnStop.TabIndex = 2;
			this.btnStop.TextAlign = ContentAlignment.MiddleCenter;
			//
			//DeviceScan
			//
			this.AutoScaleMode = AutoScaleMode.None;
			this.AutoSize = true;
			this.BackColor = Color.Transparent;
			this.Controls.Add(this.tlpScan);
			this.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
			this.ForeColor = Color.FromArgb(Convert.ToInt32(Convert.ToByte(0)), Convert.ToInt32(Convert.ToByte(82)), Convert.ToInt32(Convert.ToByte(155)));
			this.MaximumSize = new Size(200, 34);
			this.MinimumSize = new Size(10, 34);
			this.Name = "DeviceScan";
			this.Size = new Size(200, 34);
			this.tlpScan.ResumeLayout(false);
			this.ResumeLayout(false);
			this.btnStop.Click += btnStop_Click;
			this.EnabledChanged += DeviceScan_EnabledChanged;
		}

		internal TableLayoutPanel tlpScan;
		internal ProgressBar prgScan;
		internal Button btnStop;
	}
}
