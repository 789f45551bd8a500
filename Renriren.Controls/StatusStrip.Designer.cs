using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class StatusStrip : UserControl
	{

		//UserControl overrides dispose to clean up the component list.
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

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			imgGrip = new PictureBox();
			imgGrip.MouseMove += new MouseEventHandler(pnlMain_MouseMove);
			imgGrip.MouseDown += new MouseEventHandler(pnlMain_MouseDown);
			imgGrip.MouseUp += new MouseEventHandler(pnlMain_MouseUp);
			imgGrip.MouseEnter += new EventHandler(imgGrip_MouseEnter);
			imgGrip.MouseLeave += new EventHandler(imgGrip_MouseLeave);
			tlpStrip = new TableLayoutPanel();
			lblSlogan1 = new Label();
			lblSlogan2 = new Label();
			lblMessage = new Label();
			((System.ComponentModel.ISupportInitialize)imgGrip).BeginInit();
			tlpStrip.SuspendLayout();
			SuspendLayout();
			// 
			// imgGrip
			// 
			imgGrip.Anchor = (AnchorStyles)(AnchorStyles.Bottom | AnchorStyles.Right);
			imgGrip.Image = My_Project.Resources.grip;
			imgGrip.Location = new Point(589, 9);
			imgGrip.Margin = new Padding(2);
			imgGrip.Name = "imgGrip";
			imgGrip.Size = new Size(11, 11);
			imgGrip.TabIndex = 0;
			imgGrip.TabStop = false;
			// 
			// tlpStrip
			// 
			tlpStrip.BackColor = Color.Transparent;
			tlpStrip.ColumnCount = 4;
			tlpStrip.ColumnStyles.Add(new ColumnStyle());
			tlpStrip.ColumnStyles.Add(new ColumnStyle());
			tlpStrip.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
			tlpStrip.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 20f));
			tlpStrip.Controls.Add(imgGrip, 3, 0);
			tlpStrip.Controls.Add(lblSlogan1, 0, 0);
			tlpStrip.Controls.Add(lblSlogan2, 1, 0);
			tlpStrip.Controls.Add(lblMessage, 2, 0);
			tlpStrip.Dock = DockStyle.Fill;
			tlpStrip.Location = new Point(0, 0);
			tlpStrip.Name = "tlpStrip";
			tlpStrip.RowCount = 1;
			tlpStrip.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
			tlpStrip.Size = new Size(602, 22);
			tlpStrip.TabIndex = 1;
			// 
			// lblSlogan1
			// 
			lblSlogan1.AutoSize = true;
			lblSlogan1.Dock = DockStyle.Fill;
			lblSlogan1.Font = new Font("Segoe UI", 12.0f, FontStyle.Bold, GraphicsUnit.Pixel);
			
			lblSlogan1.Identifier = "";
			lblSlogan1.LicenseAction = LicenseManager.LicenseAction.None;
			lblSlogan1.LicenseType = LicenseManager.LicenseType.Standard;
			lblSlogan1.Location = new Point(3, 0);
			lblSlogan1.Name = "lblSlogan1";
			lblSlogan1.OverrideColor = false;
			lblSlogan1.Prefix = null;
			lblSlogan1.Size = new Size(94, 22);
			lblSlogan1.Suffix = null;
			lblSlogan1.TabIndex = 1;
			lblSlogan1.Text = "[Detecting Gas]";
			lblSlogan1.TextAlign = ContentAlignment.MiddleRight;
			// 
			// lblSlogan2
			// 
			lblSlogan2.AutoSize = true;
			lblSlogan2.Dock = DockStyle.Fill;
			lblSlogan2.Font = new Font("Segoe UI", 12.0f, FontStyle.Bold, GraphicsUnit.Pixel);
			
			lblSlogan2.Identifier = "";
			lblSlogan2.LicenseAction = LicenseManager.LicenseAction.None;
			lblSlogan2.LicenseType = LicenseManager.LicenseType.Standard;
			lblSlogan2.Location = new Point(103, 0);
			lblSlogan2.Name = "lblSlogan2";
			lblSlogan2.OverrideColor = false;
			lblSlogan2.Prefix = null;
			lblSlogan2.Size = new Size(83, 22);
			lblSlogan2.Suffix = null;
			lblSlogan2.TabIndex = 2;
			lblSlogan2.Text = "[Saving Lives]";
			lblSlogan2.TextAlign = ContentAlignment.MiddleLeft;
			// 
			// lblMessage
			// 
			lblMessage.AutoSize = true;
			lblMessage.Dock = DockStyle.Right;
			lblMessage.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
			lblMessage.Identifier = null;
			lblMessage.LicenseAction = LicenseManager.LicenseAction.None;
			lblMessage.LicenseType = LicenseManager.LicenseType.Standard;
			lblMessage.Location = new Point(473, 0);
			lblMessage.Name = "lblMessage";
			lblMessage.OverrideColor = true;
			lblMessage.Prefix = null;
			lblMessage.Size = new Size(106, 22);
			lblMessage.Suffix = null;
			lblMessage.TabIndex = 0;
			lblMessage.Text = "[Custom Message]";
			lblMessage.TextAlign = ContentAlignment.MiddleRight;
			// 
			// StatusStrip
			// 
			AutoScaleMode = AutoScaleMode.None;
			Controls.Add(tlpStrip);
			DoubleBuffered = true;
			Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
			Margin = new Padding(0);
			Name = "StatusStrip";
			Size = new Size(602, 22);
			((System.ComponentModel.ISupportInitialize)imgGrip).EndInit();
			tlpStrip.ResumeLayout(false);
			tlpStrip.PerformLayout();
			ResumeLayout(false);
			Load += new EventHandler(StatusStrip_Load);
			Paint += new PaintEventHandler(StatusStrip_Paint);
		}

		internal PictureBox imgGrip;
		internal TableLayoutPanel tlpStrip;
		internal Label lblSlogan1;
		internal Label lblSlogan2;
		internal Label lblMessage;
	}
}
