using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class ToolStart : ToolPage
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
			bgwInit = new System.ComponentModel.BackgroundWorker();
			tlpPage = new TableLayoutPanel();
			lblInfo = new Label();
			btnStart = new Button();
			prcImage = new Processing();
			tlpPage.SuspendLayout();
			SuspendLayout();
			// 
			// tlpPage
			// 
			tlpPage.ColumnCount = 1;
			tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
			tlpPage.Controls.Add(lblInfo, 0, 2);
			tlpPage.Controls.Add(btnStart, 0, 1);
			tlpPage.Controls.Add(prcImage, 0, 0);
			tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
			tlpPage.Location = new System.Drawing.Point(0, 0);
			tlpPage.Name = "tlpPage";
			tlpPage.RowCount = 3;
			tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0f));
			tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
			tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
			tlpPage.Size = new System.Drawing.Size(399, 192);
			tlpPage.TabIndex = 0;
			// 
			// lblInfo
			// 
			lblInfo.Anchor = System.Windows.Forms.AnchorStyles.None;
			lblInfo.AutoSize = true;
			lblInfo.Identifier = null;
			lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
			lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
			lblInfo.Location = new System.Drawing.Point(169, 131);
			lblInfo.Name = "lblInfo";
			lblInfo.OverrideColor = true;
			lblInfo.Prefix = null;
			lblInfo.Size = new System.Drawing.Size(61, 15);
			lblInfo.Suffix = null;
			lblInfo.TabIndex = 1;
			lblInfo.Text = "[Message]";
			lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// btnStart
			// 
			btnStart.Anchor = System.Windows.Forms.AnchorStyles.None;
			btnStart.AutosizeWidthOnText = true;
			btnStart.BackColor = System.Drawing.Color.Transparent;
			btnStart.DialogResult = System.Windows.Forms.DialogResult.None;
			btnStart.Flash = false;
			btnStart.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			btnStart.Identifier = null;
			btnStart.Image = null;
			btnStart.LicenseAction = LicenseManager.LicenseAction.None;
			btnStart.LicenseType = LicenseManager.LicenseType.Standard;
			btnStart.Location = new System.Drawing.Point(139, 40);
			btnStart.Margin = new System.Windows.Forms.Padding(10);
			btnStart.MenuStyle = false;
			btnStart.MinimumAutosizeWidth = 120;
			btnStart.Name = "btnStart";
			btnStart.PadAutosizeWidth = 10;
			btnStart.Prefix = null;
			btnStart.Selected = false;
			btnStart.Size = new System.Drawing.Size(120, 35);
			btnStart.Suffix = null;
			btnStart.TabIndex = 0;
			btnStart.Text = "[Start]";
			btnStart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// prcImage
			// 
			prcImage.BackColor = System.Drawing.Color.Transparent;
			prcImage.DontDraw = false;
			prcImage.Dual = false;
			prcImage.GradientColorA = System.Drawing.Color.FromArgb(Conversions.ToInteger(Conversions.ToByte(242)), Conversions.ToInteger(Conversions.ToByte(242)), Conversions.ToInteger(Conversions.ToByte(242)));
			prcImage.GradientColorB = System.Drawing.Color.FromArgb(Conversions.ToInteger(Conversions.ToByte(247)), Conversions.ToInteger(Conversions.ToByte(151)), Conversions.ToInteger(Conversions.ToByte(38)));
			prcImage.GradientColorDualA = System.Drawing.Color.FromArgb(Conversions.ToInteger(Conversions.ToByte(242)), Conversions.ToInteger(Conversions.ToByte(242)), Conversions.ToInteger(Conversions.ToByte(242)));
			prcImage.GradientColorDualB = System.Drawing.Color.FromArgb(Conversions.ToInteger(Conversions.ToByte(247)), Conversions.ToInteger(Conversions.ToByte(151)), Conversions.ToInteger(Conversions.ToByte(38)));
			prcImage.Location = new System.Drawing.Point(3, 3);
			prcImage.MaximumSize = new System.Drawing.Size(26, 26);
			prcImage.MinimumSize = new System.Drawing.Size(26, 26);
			prcImage.Name = "prcImage";
			prcImage.Size = new System.Drawing.Size(26, 26);
			prcImage.TabIndex = 2;
			prcImage.Thickness = 4;
			prcImage.Visible = false;
			// 
			// ToolStart
			// 
			Controls.Add(tlpPage);
			Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			Name = "ToolStart";
			Size = new System.Drawing.Size(399, 192);
			tlpPage.ResumeLayout(false);
			tlpPage.PerformLayout();
			ResumeLayout(false);
			btnStart.Click += new System.EventHandler(btnStart_Click);
			bgwInit.DoWork += new System.ComponentModel.DoWorkEventHandler(bgwInit_DoWork);
			bgwInit.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(bgwInit_RunWorkerCompleted);
			lblInfo.TextChanged += new System.EventHandler(lblInfo_TextChanged);
		}
		internal TableLayoutPanel tlpPage;
		internal Button btnStart;
		internal Label lblInfo;
		internal System.ComponentModel.BackgroundWorker bgwInit;
		internal Processing prcImage;
	}
}
