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
	public partial class ScanOption : System.Windows.Forms.UserControl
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
		internal CheckButton btnEnable;
		internal TableLayoutPanel tlpOption;
		internal Label lblType;
		internal Label lblModbus;
		internal NumericUpDown nudModbus;
		internal FlowLayoutPanel flpType;
		internal PictureBox imgChecked;
		internal Label lblScanning;
		internal System.Windows.Forms.Timer tmrScan;

		// NOTE: The following procedure is required by the Windows Form Designer
		// It can be modified using the Windows Form Designer.  
		// Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.tmrScan = new System.Windows.Forms.Timer();
			this.tmrScan.Tick += new System.EventHandler(tmrScan_Tick);
			this.tlpOption = new TableLayoutPanel();
			this.btnEnable = new CheckButton();
			this.lblModbus = new Label();
			this.nudModbus = new NumericUpDown();
			this.flpType = new FlowLayoutPanel();
			this.lblType = new Label();
			this.imgChecked = new PictureBox();
			this.lblScanning = new Label();
			this.tlpOption.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.nudModbus).BeginInit();
			this.flpType.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)this.imgChecked).BeginInit();
			this.SuspendLayout();
			// 
			// tmrScan
			// 
			this.tmrScan.Interval = 500;
			// 
			// tlpOption
			// 
			this.tlpOption.AutoSize = true;
			this.tlpOption.ColumnCount = 3;
			this.tlpOption.ColumnStyles.Add(new ColumnStyle());
			this.tlpOption.ColumnStyles.Add(new ColumnStyle());
			this.tlpOption.ColumnStyles.Add(new ColumnStyle());
			this.tlpOption.Controls.Add(this.btnEnable, 0, 0);
			this.tlpOption.Controls.Add(this.lblModbus, 1, 1);
			this.tlpOption.Controls.Add(this.nudModbus, 2, 1);
			this.tlpOption.Controls.Add(this.flpType, 1, 0);
			this.tlpOption.Dock = DockStyle.Fill;
			this.tlpOption.Location = new Point(0, 0);
			this.tlpOption.Name = "tlpOption";
			this.tlpOption.RowCount = 2;
			this.tlpOption.RowStyles.Add(new RowStyle());
			this.tlpOption.RowStyles.Add(new RowStyle());
			this.tlpOption.Size = new Size(330, 70);
			this.tlpOption.TabIndex = 1;
			// 
			// btnEnable
			// 
			this.btnEnable.AutosizeWidthOnText = false;
			this.btnEnable.BackColor = Color.Transparent;
			this.btnEnable.Checked = false;
			this.btnEnable.DialogResult = DialogResult.None;
			this.btnEnable.Dock = DockStyle.Fill;
			this.btnEnable.Flash = false;
			this.btnEnable.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
			this.btnEnable.Identifier = null;
			this.btnEnable.Image = null;
			this.btnEnable.LicenseAction = LicenseManager.LicenseAction.None;
			this.btnEnable.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnEnable.Location = new Point(3, 3);
			this.btnEnable.MenuStyle = false;
			this.btnEnable.MinimumAutosizeWidth = 20;
			this.btnEnable.Name = "btnEnable";
			this.btnEnable.PadAutosizeWidth = 5;
			this.btnEnable.Prefix = null;
			this.tlpOption.SetRowSpan(this.btnEnable, 2);
			this.btnEnable.Selected = false;
			this.btnEnable.Size = new Size(64, 64);
			this.btnEnable.Suffix = null;
			this.btnEnable.TabIndex = 0;
			this.btnEnable.TextAlign = ContentAlignment.MiddleCenter;
			// 
			// lblModbus
			// 
			this.lblModbus.AutoSize = true;
			this.lblModbus.Dock = DockStyle.Fill;
			this.lblModbus.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
			this.lblModbus.Identifier = "ModbusAddress";
			this.lblModbus.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblModbus.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblModbus.Location = new Point(73, 30);
			this.lblModbus.Name = "lblModbus";
			this.lblModbus.OverrideColor = true;
			this.lblModbus.Prefix = null;
			this.lblModbus.Size = new Size(96, 40);
			this.lblModbus.Suffix = null;
			this.lblModbus.TabIndex = 2;
			this.lblModbus.Text = "Modbus Address";
			this.lblModbus.TextAlign = ContentAlignment.MiddleCenter;
			// 
			// nudModbus
			// 
			this.nudModbus.Anchor = AnchorStyles.Left;
			this.nudModbus.BackColor = Color.WhiteSmoke;
			this.nudModbus.BorderStyle = BorderStyle.FixedSingle;
			this.nudModbus.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
			this.nudModbus.ForeColor = Color.Black;
			this.nudModbus.InError = false;
			this.nudModbus.IsChanged = false;
			this.nudModbus.LicenseAction = LicenseManager.LicenseAction.None;
			this.nudModbus.LicenseType = LicenseManager.LicenseType.Standard;
			this.nudModbus.Location = new Point(175, 38);
			this.nudModbus.Maximum = new decimal(new int[] {247, 0, 0, 0});
			this.nudModbus.Minimum = new decimal(new int[] {1, 0, 0, 0});
			this.nudModbus.Name = "nudModbus";
			this.nudModbus.Size = new Size(62, 23);
			this.nudModbus.TabIndex = 3;
			this.nudModbus.TextAlign = HorizontalAlignment.Center;
			this.nudModbus.UnitString = "";
			this.nudModbus.Value = new decimal(new int[] {1, 0, 0, 0});
			// 
			// flpType
			// 
			this.flpType.AutoSize = true;
			this.flpType.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.tlpOption.SetColumnSpan(this.flpType, 2);
			this.flpType.Controls.Add(this.lblType);
			this.flpType.Controls.Add(this.imgChecked);
			this.flpType.Controls.Add(this.lblScanning);
			this.flpType.Dock = DockStyle.Fill;
			this.flpType.Location = new Point(70, 0);
			this.flpType.Margin = new Padding(0);
			this.flpType.Name = "flpType";
			this.flpType.Size = new Size(260, 30);
			this.flpType.TabIndex = 4;
			// 
			// lblType
			// 
			this.lblType.Anchor = AnchorStyles.Left;
			this.lblType.AutoSize = true;
			this.lblType.Font = new Font("Segoe UI", 14f, FontStyle.Bold, GraphicsUnit.Pixel);
			this.lblType.Identifier = null;
			this.lblType.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblType.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblType.Location = new Point(3, 5);
			this.lblType.Name = "lblType";
			this.lblType.OverrideColor = false;
			this.lblType.Prefix = null;
			this.lblType.Size = new Size(52, 19);
			this.lblType.Suffix = null;
			this.lblType.TabIndex = 1;
			this.lblType.Text = "[Type]";
			this.lblType.TextAlign = ContentAlignment.MiddleLeft;
			// 
			// imgChecked
			// 
			this.imgChecked.Image = Renriren.Controls.My_Project.Resources.ic_pageview_black_24dp1;
			this.imgChecked.Location = new Point(61, 3);
			this.imgChecked.Margin = new Padding(3, 3, 0, 3);
			this.imgChecked.Name = "imgChecked";
			this.imgChecked.Size = new Size(24, 24);
			this.imgChecked.TabIndex = 2;
			this.imgChecked.TabStop = false;
			// 
			// lblScanning
			// 
			this.lblScanning.Anchor = AnchorStyles.Left;
			this.lblScanning.AutoSize = true;
			this.lblScanning.Font = new Font("Segoe UI", 14f, FontStyle.Regular, GraphicsUnit.Pixel);
			this.lblScanning.Identifier = null;
			this.lblScanning.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblScanning.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblScanning.Location = new Point(85, 5);
			this.lblScanning.Margin = new Padding(0, 0, 3, 0);
			this.lblScanning.Name = "lblScanning";
			this.lblScanning.OverrideColor = false;
			this.lblScanning.Prefix = null;
			this.lblScanning.Size = new Size(64, 19);
			this.lblScanning.Suffix = null;
			this.lblScanning.TabIndex = 3;
			this.lblScanning.Text = "Scanning";
			this.lblScanning.TextAlign = ContentAlignment.MiddleLeft;
			this.lblScanning.Visible = false;
			// 
			// ScanOption
			// 
			this.AutoScaleMode = AutoScaleMode.None;
			this.AutoSize = true;
			this.Controls.Add(this.tlpOption);
			this.Name = "ScanOption";
			this.Size = new Size(330, 70);
			this.tlpOption.ResumeLayout(false);
			this.tlpOption.PerformLayout();
			((System.ComponentModel.ISupportInitialize)this.nudModbus).EndInit();
			this.flpType.ResumeLayout(false);
			this.flpType.PerformLayout();
			((System.ComponentModel.ISupportInitialize)this.imgChecked).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
			this.btnEnable.CheckedChanged += new System.EventHandler<System.EventArgs>(btnEnable_Click);
		}
	}
}
