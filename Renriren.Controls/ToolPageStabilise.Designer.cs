using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class ToolPageStabilise : ToolPage
	{
		
		
		//UserControl overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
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
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			tlpPage = new TableLayoutPanel();
			btnSkip = new Button();
			prgStatus = new ProgressBar();
			lblInfo = new Label();
			tmrStab = new System.Windows.Forms.Timer(components);
			tlpPage.SuspendLayout();
			SuspendLayout();
			// 
			// tlpPage
			// 
			tlpPage.ColumnCount = 1;
			tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
			tlpPage.Controls.Add(btnSkip, 0, 2);
			tlpPage.Controls.Add(prgStatus, 0, 1);
			tlpPage.Controls.Add(lblInfo, 0, 0);
			tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
			tlpPage.Location = new System.Drawing.Point(0, 0);
			tlpPage.Name = "tlpPage";
			tlpPage.RowCount = 3;
			tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
			tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
			tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.00001f));
			tlpPage.Size = new System.Drawing.Size(764, 347);
			tlpPage.TabIndex = 3;
			// 
			// btnSkip
			// 
			btnSkip.Anchor = System.Windows.Forms.AnchorStyles.None;
			btnSkip.AutosizeWidthOnText = true;
			btnSkip.BackColor = System.Drawing.Color.Transparent;
			btnSkip.DialogResult = System.Windows.Forms.DialogResult.None;
			btnSkip.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			btnSkip.Identifier = "Skip";
			btnSkip.Image = null;
			btnSkip.LicenseAction = LicenseManager.LicenseAction.None;
			btnSkip.LicenseType = LicenseManager.LicenseType.Standard;
			btnSkip.Location = new System.Drawing.Point(322, 250);
			btnSkip.Margin = new System.Windows.Forms.Padding(10);
			btnSkip.MenuStyle = false;
			btnSkip.MinimumAutosizeWidth = 120;
			btnSkip.Name = "btnSkip";
			btnSkip.PadAutosizeWidth = 10;
			btnSkip.Prefix = null;
			btnSkip.Selected = false;
			btnSkip.Size = new System.Drawing.Size(120, 35);
			btnSkip.Suffix = null;
			btnSkip.TabIndex = 9;
			btnSkip.Text = "Skip";
			btnSkip.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// prgStatus
			// 
			prgStatus.Anchor = System.Windows.Forms.AnchorStyles.Top;
			prgStatus.BackColor = System.Drawing.Color.Transparent;
			prgStatus.HasBorder = false;
			prgStatus.Identifier = null;
			prgStatus.Location = new System.Drawing.Point(107, 158);
			prgStatus.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
			prgStatus.Max = 100;
			prgStatus.Mode = ProgressBar.ProgressBarMode.Normal;
			prgStatus.Name = "prgStatus";
			prgStatus.Prefix = null;
			prgStatus.Size = new System.Drawing.Size(549, 30);
			prgStatus.Suffix = null;
			prgStatus.TabIndex = 8;
			prgStatus.Value = 0;
			// 
			// lblInfo
			// 
			lblInfo.Anchor = System.Windows.Forms.AnchorStyles.None;
			lblInfo.AutoSize = true;
			lblInfo.Identifier = "StabiliseInfo";
			lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
			lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
			lblInfo.Location = new System.Drawing.Point(192, 59);
			lblInfo.Name = "lblInfo";
			lblInfo.OverrideColor = true;
			lblInfo.Prefix = null;
			lblInfo.Size = new System.Drawing.Size(379, 39);
			lblInfo.Suffix = null;
			lblInfo.TabIndex = 0;
			lblInfo.Text = "Waiting for readings to stabilise...\r\n\r\nClick \'Skip\' if you wish to proceed straight to performing the calibration.";
			lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// tmrStab
			// 
			tmrStab.Interval = 1000;
			// 
			// ToolPageStabilise
			// 
			AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			Controls.Add(tlpPage);
			Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			Name = "ToolPageStabilise";
			Size = new System.Drawing.Size(764, 347);
			tlpPage.ResumeLayout(false);
			tlpPage.PerformLayout();
			ResumeLayout(false);
			tmrStab.Tick += new System.EventHandler(tmrStab_Tick);
			btnSkip.Click += new System.EventHandler(btnSkip_Click);
		}
		internal TableLayoutPanel tlpPage;
		internal ProgressBar prgStatus;
		internal Label lblInfo;
		internal Button btnSkip;
		internal System.Windows.Forms.Timer tmrStab;
	}
}
