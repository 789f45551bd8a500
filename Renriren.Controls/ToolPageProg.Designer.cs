using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls;

[DesignerGenerated]
public partial class ToolPageProg : ToolPage
{
	private System.ComponentModel.IContainer components;

	internal System.Windows.Forms.TableLayoutPanel tlpPage;

	internal Renriren.Controls.Label lblInfo;

	protected internal Renriren.Controls.ProgressBar prgStatus;

	protected internal System.ComponentModel.BackgroundWorker bgwRun;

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

	[DebuggerStepThrough]
	private void InitializeComponent()
	{
		this.tlpPage = new System.Windows.Forms.TableLayoutPanel();
		this.prgStatus = new Renriren.Controls.ProgressBar();
		this.lblInfo = new Renriren.Controls.Label();
		this.bgwRun = new System.ComponentModel.BackgroundWorker();
		this.tlpPage.SuspendLayout();
		base.SuspendLayout();
		this.tlpPage.ColumnCount = 1;
		this.tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100f));
		this.tlpPage.Controls.Add(this.prgStatus, 0, 1);
		this.tlpPage.Controls.Add(this.lblInfo, 0, 0);
		this.tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
		this.tlpPage.Location = new System.Drawing.Point(0, 0);
		this.tlpPage.Name = "tlpPage";
		this.tlpPage.RowCount = 2;
		this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50f));
		this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50f));
		this.tlpPage.Size = new System.Drawing.Size(694, 320);
		this.tlpPage.TabIndex = 2;
		this.prgStatus.Anchor = System.Windows.Forms.AnchorStyles.Top;
		this.prgStatus.BackColor = System.Drawing.Color.Transparent;
		this.prgStatus.HasBorder = false;
		this.prgStatus.Identifier = null;
		this.prgStatus.Location = new System.Drawing.Point(72, 160);
		this.prgStatus.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
		this.prgStatus.Max = 100;
		this.prgStatus.Mode = Renriren.Controls.ProgressBar.ProgressBarMode.Normal;
		this.prgStatus.Name = "prgStatus";
		this.prgStatus.Prefix = null;
		this.prgStatus.Size = new System.Drawing.Size(549, 30);
		this.prgStatus.Suffix = null;
		this.prgStatus.TabIndex = 8;
		this.prgStatus.Value = 0;
		this.lblInfo.Anchor = System.Windows.Forms.AnchorStyles.None;
		this.lblInfo.AutoSize = true;
		this.lblInfo.Identifier = null;
		this.lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
		this.lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
		this.lblInfo.Location = new System.Drawing.Point(308, 72);
		this.lblInfo.Name = "lblInfo";
		this.lblInfo.OverrideColor = true;
		this.lblInfo.Prefix = null;
		this.lblInfo.Size = new System.Drawing.Size(78, 15);
		this.lblInfo.Suffix = null;
		this.lblInfo.TabIndex = 0;
		this.lblInfo.Text = "[Information]";
		this.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		this.bgwRun.WorkerReportsProgress = true;
		base.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
		base.Controls.Add(this.tlpPage);
		this.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
		base.Name = "ToolPageProg";
		base.Size = new System.Drawing.Size(694, 320);
		this.tlpPage.ResumeLayout(false);
		this.tlpPage.PerformLayout();
		base.ResumeLayout(false);
		System.ComponentModel.BackgroundWorker obj = this.bgwRun;
		obj.DoWork += new System.ComponentModel.DoWorkEventHandler(bgwRun_DoWork);
		obj.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(bgwRun_ProgressChanged);
		obj.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(bgwRun_RunWorkerCompleted);
	}
}
