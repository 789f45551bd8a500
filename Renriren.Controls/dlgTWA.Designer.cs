using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Renriren.Device;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{


	[DesignerGenerated]
	public class dlgTWA : Dialog
	{
		private IContainer components;
		internal TableLayoutPanel TableLayoutPanel1;

		internal Label lblLTWA2;
		internal Label lblSTWA2;
		internal Label lblLTWA1;
		internal Label lblSTWA1;
		internal Label lblChannel;
		internal Label lblChannel1;
		internal Label lblChannel5;
		internal Label lblChannel2;
		internal Label lblChannel4;
		internal Label lblChannel3;
		internal Label lblSTWA;
		internal Label lblLTWA;
		internal Label lblSTWA3;
		internal Label lblLTWA3;
		internal Label lblSTWA4;
		internal Label lblLTWA4;
		internal Label lblSTWA5;
		internal Label lblLTWA5;
		internal System.Windows.Forms.Timer tmrTWA;

		internal System.ComponentModel.BackgroundWorker bgwTWA;
		[DebuggerNonUserCode]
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
		[System.Diagnostics.DebuggerStepThrough]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.lblChannel1 = new Label();
			this.lblChannel2 = new Label();
			this.lblChannel3 = new Label();
			this.lblChannel4 = new Label();
			this.lblChannel5 = new Label();
			this.TableLayoutPanel1 = new TableLayoutPanel();
			this.lblLTWA2 = new Label();
			this.lblSTWA2 = new Label();
			this.lblLTWA1 = new Label();
			this.lblSTWA1 = new Label();
			this.lblChannel = new Label();
			this.lblSTWA = new Label();
			this.lblLTWA = new Label();
			this.lblSTWA3 = new Label();
			this.lblLTWA3 = new Label();
			this.lblSTWA4 = new Label();
			this.lblLTWA4 = new Label();
			this.lblSTWA5 = new Label();
			this.lblLTWA5 = new Label();
			this.tmrTWA = new System.Windows.Forms.Timer(this.components);
			this.bgwTWA = new System.ComponentModel.BackgroundWorker();
			this.pnlDialog.SuspendLayout();
			this.TableLayoutPanel1.SuspendLayout();
			this.SuspendLayout();
			//pnlDialog
			this.pnlDialog.BackColor = System.Drawing.SystemColors.Window;
			this.pnlDialog.Controls.Add(this.TableLayoutPanel1);
			this.pnlDialog.Controls.SetChildIndex(this.TableLayoutPanel1, 0);
			//lblChannel1
			this.lblChannel1.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblChannel1.AutoSize = true;
			this.lblChannel1.Identifier = null;
			this.lblChannel1.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblChannel1.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblChannel1.Location = new System.Drawing.Point(21, 37);
			this.lblChannel1.Name = "lblChannel1";
			this.lblChannel1.OverrideColor = true;
			this.lblChannel1.Prefix = null;
			this.lblChannel1.Size = new System.Drawing.Size(13, 13);
			this.lblChannel1.Suffix = null;
			this.lblChannel1.TabIndex = 3;
			this.lblChannel1.Text = "1";
			//lblChannel2
			this.lblChannel2.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblChannel2.AutoSize = true;
			this.lblChannel2.Identifier = null;
			this.lblChannel2.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblChannel2.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblChannel2.Location = new System.Drawing.Point(21, 61);
			this.lblChannel2.Name = "lblChannel2";
			this.lblChannel2.OverrideColor = true;
			this.lblChannel2.Prefix = null;
			this.lblChannel2.Size = new System.Drawing.Size(13, 13);
			this.lblChannel2.Suffix = null;
			this.lblChannel2.TabIndex = 4;
			this.lblChannel2.Text = "2";
			//lblChannel3
			this.lblChannel3.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblChannel3.AutoSize = true;
			this.lblChannel3.Identifier = null;
			this.lblChannel3.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblChannel3.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblChannel3.Location = new System.Drawing.Point(21, 81);
			this.lblChannel3.Name = "lblChannel3";
			this.lblChannel3.OverrideColor = true;
			this.lblChannel3.Prefix = null;
			this.lblChannel3.Size = new System.Drawing.Size(13, 13);
			this.lblChannel3.Suffix = null;
			this.lblChannel3.TabIndex = 5;
			this.lblChannel3.Text = "3";
			//lblChannel4
			this.lblChannel4.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblChannel4.AutoSize = true;
			this.lblChannel4.Identifier = null;
			this.lblChannel4.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblChannel4.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblChannel4.Location = new System.Drawing.Point(21, 101);
			this.lblChannel4.Name = "lblChannel4";
			this.lblChannel4.OverrideColor = true;
			this.lblChannel4.Prefix = null;
			this.lblChannel4.Size = new System.Drawing.Size(13, 13);
			this.lblChannel4.Suffix = null;
			this.lblChannel4.TabIndex = 6;
			this.lblChannel4.Text = "4";
			//lblChannel5
			this.lblChannel5.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblChannel5.AutoSize = true;
			this.lblChannel5.Identifier = null;
			this.lblChannel5.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblChannel5.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblChannel5.Location = new System.Drawing.Point(21, 121);
			this.lblChannel5.Name = "lblChannel5";
			this.lblChannel5.OverrideColor = true;
			this.lblChannel5.Prefix = null;
			this.lblChannel5.Size = new System.Drawing.Size(13, 13);
			this.lblChannel5.Suffix = null;
			this.lblChannel5.TabIndex = 7;
			this.lblChannel5.Text = "5";
			//TableLayoutPanel1
			this.TableLayoutPanel1.ColumnCount = 3;
			this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
			this.TableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
			this.TableLayoutPanel1.Controls.Add(this.lblLTWA2, 2, 2);
			this.TableLayoutPanel1.Controls.Add(this.lblSTWA2, 1, 2);
			this.TableLayoutPanel1.Controls.Add(this.lblLTWA1, 2, 1);
			this.TableLayoutPanel1.Controls.Add(this.lblSTWA1, 1, 1);
			this.TableLayoutPanel1.Controls.Add(this.lblChannel, 0, 0);
			this.TableLayoutPanel1.Controls.Add(this.lblChannel1, 0, 1);
			this.TableLayoutPanel1.Controls.Add(this.lblChannel5, 0, 5);
			this.TableLayoutPanel1.Controls.Add(this.lblChannel2, 0, 2);
			this.TableLayoutPanel1.Controls.Add(this.lblChannel4, 0, 4);
			this.TableLayoutPanel1.Controls.Add(this.lblChannel3, 0, 3);
			this.TableLayoutPanel1.Controls.Add(this.lblSTWA, 1, 0);
			this.TableLayoutPanel1.Controls.Add(this.lblLTWA, 2, 0);
			this.TableLayoutPanel1.Controls.Add(this.lblSTWA3, 1, 3);
			this.TableLayoutPanel1.Controls.Add(this.lblLTWA3, 2, 3);
			this.TableLayoutPanel1.Controls.Add(this.lblSTWA4, 1, 4);
			this.TableLayoutPanel1.Controls.Add(this.lblLTWA4, 2, 4);
			this.TableLayoutPanel1.Controls.Add(this.lblSTWA5, 1, 5);
			this.TableLayoutPanel1.Controls.Add(this.lblLTWA5, 2, 5);
			this.TableLayoutPanel1.Location = new System.Drawing.Point(56, 51);
			this.TableLayoutPanel1.Name = "TableLayoutPanel1";
			this.TableLayoutPanel1.RowCount = 6;
			this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
			this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
			this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0f));
			this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0f));
			this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0f));
			this.TableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0f));
			this.TableLayoutPanel1.Size = new System.Drawing.Size(205, 138);
			this.TableLayoutPanel1.TabIndex = 8;
			//lblLTWA2
			this.lblLTWA2.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblLTWA2.AutoSize = true;
			this.lblLTWA2.Identifier = null;
			this.lblLTWA2.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblLTWA2.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblLTWA2.Location = new System.Drawing.Point(159, 61);
			this.lblLTWA2.Name = "lblLTWA2";
			this.lblLTWA2.OverrideColor = true;
			this.lblLTWA2.Prefix = null;
			this.lblLTWA2.Size = new System.Drawing.Size(16, 13);
			this.lblLTWA2.Suffix = null;
			this.lblLTWA2.TabIndex = 14;
			this.lblLTWA2.Text = "...";
			//lblSTWA2
			this.lblSTWA2.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblSTWA2.AutoSize = true;
			this.lblSTWA2.Identifier = null;
			this.lblSTWA2.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblSTWA2.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblSTWA2.Location = new System.Drawing.Point(85, 61);
			this.lblSTWA2.Name = "lblSTWA2";
			this.lblSTWA2.OverrideColor = true;
			this.lblSTWA2.Prefix = null;
			this.lblSTWA2.Size = new System.Drawing.Size(16, 13);
			this.lblSTWA2.Suffix = null;
			this.lblSTWA2.TabIndex = 13;
			this.lblSTWA2.Text = "...";
			//lblLTWA1
			this.lblLTWA1.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblLTWA1.AutoSize = true;
			this.lblLTWA1.Identifier = null;
			this.lblLTWA1.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblLTWA1.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblLTWA1.Location = new System.Drawing.Point(159, 37);
			this.lblLTWA1.Name = "lblLTWA1";
			this.lblLTWA1.OverrideColor = true;
			this.lblLTWA1.Prefix = null;
			this.lblLTWA1.Size = new System.Drawing.Size(16, 13);
			this.lblLTWA1.Suffix = null;
			this.lblLTWA1.TabIndex = 12;
			this.lblLTWA1.Text = "...";
			//lblSTWA1
			this.lblSTWA1.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblSTWA1.AutoSize = true;
			this.lblSTWA1.Identifier = null;
			this.lblSTWA1.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblSTWA1.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblSTWA1.Location = new System.Drawing.Point(85, 37);
			this.lblSTWA1.Name = "lblSTWA1";
			this.lblSTWA1.OverrideColor = true;
			this.lblSTWA1.Prefix = null;
			this.lblSTWA1.Size = new System.Drawing.Size(16, 13);
			this.lblSTWA1.Suffix = null;
			this.lblSTWA1.TabIndex = 11;
			this.lblSTWA1.Text = "...";
			//lblChannel
			this.lblChannel.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblChannel.AutoSize = true;
			this.lblChannel.Font = new System.Drawing.Font("Segoe UI", 8.0f, System.Drawing.FontStyle.Bold);
			this.lblChannel.Identifier = null;
			this.lblChannel.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblChannel.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblChannel.Location = new System.Drawing.Point(3, 8);
			this.lblChannel.Name = "lblChannel";
			this.lblChannel.OverrideColor = true;
			this.lblChannel.Prefix = null;
			this.lblChannel.Size = new System.Drawing.Size(50, 13);
			this.lblChannel.Suffix = null;
			this.lblChannel.TabIndex = 10;
			this.lblChannel.Text = "Channel";
			//lblSTWA
			this.lblSTWA.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblSTWA.AutoSize = true;
			this.lblSTWA.Font = new System.Drawing.Font("Segoe UI", 8.0f, System.Drawing.FontStyle.Bold);
			this.lblSTWA.Identifier = null;
			this.lblSTWA.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblSTWA.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblSTWA.Location = new System.Drawing.Point(74, 8);
			this.lblSTWA.Name = "lblSTWA";
			this.lblSTWA.OverrideColor = true;
			this.lblSTWA.Prefix = null;
			this.lblSTWA.Size = new System.Drawing.Size(38, 13);
			this.lblSTWA.Suffix = null;
			this.lblSTWA.TabIndex = 8;
			this.lblSTWA.Text = "STWA";
			//lblLTWA
			this.lblLTWA.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblLTWA.AutoSize = true;
			this.lblLTWA.Font = new System.Drawing.Font("Segoe UI", 8.0f, System.Drawing.FontStyle.Bold);
			this.lblLTWA.Identifier = null;
			this.lblLTWA.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblLTWA.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblLTWA.Location = new System.Drawing.Point(148, 8);
			this.lblLTWA.Name = "lblLTWA";
			this.lblLTWA.OverrideColor = true;
			this.lblLTWA.Prefix = null;
			this.lblLTWA.Size = new System.Drawing.Size(38, 13);
			this.lblLTWA.Suffix = null;
			this.lblLTWA.TabIndex = 9;
			this.lblLTWA.Text = "LTWA";
			//lblSTWA3
			this.lblSTWA3.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblSTWA3.AutoSize = true;
			this.lblSTWA3.Identifier = null;
			this.lblSTWA3.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblSTWA3.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblSTWA3.Location = new System.Drawing.Point(85, 81);
			this.lblSTWA3.Name = "lblSTWA3";
			this.lblSTWA3.OverrideColor = true;
			this.lblSTWA3.Prefix = null;
			this.lblSTWA3.Size = new System.Drawing.Size(16, 13);
			this.lblSTWA3.Suffix = null;
			this.lblSTWA3.TabIndex = 17;
			this.lblSTWA3.Text = "...";
			//lblLTWA3
			this.lblLTWA3.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblLTWA3.AutoSize = true;
			this.lblLTWA3.Identifier = null;
			this.lblLTWA3.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblLTWA3.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblLTWA3.Location = new System.Drawing.Point(159, 81);
			this.lblLTWA3.Name = "lblLTWA3";
			this.lblLTWA3.OverrideColor = true;
			this.lblLTWA3.Prefix = null;
			this.lblLTWA3.Size = new System.Drawing.Size(16, 13);
			this.lblLTWA3.Suffix = null;
			this.lblLTWA3.TabIndex = 16;
			this.lblLTWA3.Text = "...";
			//lblSTWA4
			this.lblSTWA4.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblSTWA4.AutoSize = true;
			this.lblSTWA4.Identifier = null;
			this.lblSTWA4.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblSTWA4.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblSTWA4.Location = new System.Drawing.Point(85, 101);
			this.lblSTWA4.Name = "lblSTWA4";
			this.lblSTWA4.OverrideColor = true;
			this.lblSTWA4.Prefix = null;
			this.lblSTWA4.Size = new System.Drawing.Size(16, 13);
			this.lblSTWA4.Suffix = null;
			this.lblSTWA4.TabIndex = 15;
			this.lblSTWA4.Text = "...";
			//lblLTWA4
			this.lblLTWA4.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblLTWA4.AutoSize = true;
			this.lblLTWA4.Identifier = null;
			this.lblLTWA4.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblLTWA4.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblLTWA4.Location = new System.Drawing.Point(159, 101);
			this.lblLTWA4.Name = "lblLTWA4";
			this.lblLTWA4.OverrideColor = true;
			this.lblLTWA4.Prefix = null;
			this.lblLTWA4.Size = new System.Drawing.Size(16, 13);
			this.lblLTWA4.Suffix = null;
			this.lblLTWA4.TabIndex = 18;
			this.lblLTWA4.Text = "...";
			//lblSTWA5
			this.lblSTWA5.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblSTWA5.AutoSize = true;
			this.lblSTWA5.Identifier = null;
			this.lblSTWA5.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblSTWA5.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblSTWA5.Location = new System.Drawing.Point(85, 121);
			this.lblSTWA5.Name = "lblSTWA5";
			this.lblSTWA5.OverrideColor = true;
			this.lblSTWA5.Prefix = null;
			this.lblSTWA5.Size = new System.Drawing.Size(16, 13);
			this.lblSTWA5.Suffix = null;
			this.lblSTWA5.TabIndex = 20;
			this.lblSTWA5.Text = "...";
			//lblLTWA5
			this.lblLTWA5.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblLTWA5.AutoSize = true;
			this.lblLTWA5.Identifier = null;
			this.lblLTWA5.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblLTWA5.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblLTWA5.Location = new System.Drawing.Point(159, 121);
			this.lblLTWA5.Name = "lblLTWA5";
			this.lblLTWA5.OverrideColor = true;
			this.lblLTWA5.Prefix = null;
			this.lblLTWA5.Size = new System.Drawing.Size(16, 13);
			this.lblLTWA5.Suffix = null;
			this.lblLTWA5.TabIndex = 19;
			this.lblLTWA5.Text = "...";
			//tmrTWA
			this.tmrTWA.Interval = 1000;
			//dlgTWA
			this.AcceptButton = this.btnClose;
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.CancelButton = this.btnClose;
			this.ClientSize = new System.Drawing.Size(320, 240);
			this.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.GraphicsUnit.Pixel);
			this.HideCloseButton = false;
			this.Identifier = "";
			this.Image = null;
			this.Name = "dlgTWA";
			this.Text = "TWA";
			this.pnlDialog.ResumeLayout(false);
			this.TableLayoutPanel1.ResumeLayout(false);
			this.TableLayoutPanel1.PerformLayout();
			this.ResumeLayout(false);
			this.Load += dlgTWA_Load;
			this.tmrTWA.Tick += tmrTWA_Tick;
			this.bgwTWA.DoWork += bgwTWA_DoWork;
			this.bgwTWA.RunWorkerCompleted += bgwTWA_RunWorkerCompleted;
			this.FormClosing += dlgTWA_FormClosing;

		}

		public dlgTWA()
		{
			InitializeComponent();
		}

		private void dlgTWA_Load(object sender, System.EventArgs e)
		{
			if (AppGlobalsModule.ActiveDevice.Type == DeviceType.T4)
			{
				lblChannel5.Visible = false;
				lblSTWA5.Visible = false;
				lblLTWA5.Visible = false;
			}

			tmrTWA.Start();
		}

		private void tmrTWA_Tick(object sender, System.EventArgs e)
		{
			if (!bgwTWA.IsBusy)
			{
				bgwTWA.RunWorkerAsync();
			}
		}

		private void bgwTWA_DoWork(object sender, DoWorkEventArgs e)
		{
			AppGlobalsModule.ActiveDevice.GetMainOutput();
		}

		private void bgwTWA_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			Harmony device = (Harmony)AppGlobalsModule.ActiveDevice;
			lblSTWA1.Text = device.HarmonyOperational.ChannelData1.STWA.ToString("F");
			lblSTWA2.Text = device.HarmonyOperational.ChannelData2.STWA.ToString("F");
			lblSTWA3.Text = device.HarmonyOperational.ChannelData3.STWA.ToString("F");
			lblSTWA4.Text = device.HarmonyOperational.ChannelData4.STWA.ToString("F");
			lblSTWA5.Text = device.HarmonyOperational.ChannelData5.STWA.ToString("F");
			lblLTWA1.Text = device.HarmonyOperational.ChannelData1.LTWA.ToString("F");
			lblLTWA2.Text = device.HarmonyOperational.ChannelData2.LTWA.ToString("F");
			lblLTWA3.Text = device.HarmonyOperational.ChannelData3.LTWA.ToString("F");
			lblLTWA4.Text = device.HarmonyOperational.ChannelData4.LTWA.ToString("F");
			lblLTWA5.Text = device.HarmonyOperational.ChannelData5.LTWA.ToString("F");
		}
		private void dlgTWA_FormClosing(object sender, FormClosingEventArgs e)
		{
			tmrTWA.Stop();
		}

	}
}
