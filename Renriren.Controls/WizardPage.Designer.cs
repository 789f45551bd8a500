using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class WizardPage : UserControl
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
			pnlPage = new Panel();
			tlpButtons = new TableLayoutPanel();
			btnBack = new Button();
			btnBack.Click += new EventHandler(btnBack_Click);
			btnNext = new Button();
			btnNext.Click += new EventHandler(btnNext_Click);
			pnlPage.SuspendLayout();
			tlpButtons.SuspendLayout();
			SuspendLayout();
			// 
			// pnlPage
			// 
			pnlPage.BackgroundStyle = Panel.PanelBackgroundStyle.None;
			pnlPage.BorderBottom = false;
			pnlPage.BorderLeft = false;
			pnlPage.BorderRight = false;
			pnlPage.BorderTop = false;
			pnlPage.Controls.Add(tlpButtons);
			pnlPage.Dock = DockStyle.Fill;
			pnlPage.Location = new Point(0, 0);
			pnlPage.Name = "pnlPage";
			pnlPage.Size = new Size(450, 387);
			pnlPage.TabIndex = 2;
			// 
			// tlpButtons
			// 
			tlpButtons.AutoSize = true;
			tlpButtons.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			tlpButtons.ColumnCount = 3;
			tlpButtons.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
			tlpButtons.ColumnStyles.Add(new ColumnStyle());
			tlpButtons.ColumnStyles.Add(new ColumnStyle());
			tlpButtons.Controls.Add(btnBack, 1, 0);
			tlpButtons.Controls.Add(btnNext, 2, 0);
			tlpButtons.Dock = DockStyle.Bottom;
			tlpButtons.Location = new Point(0, 351);
			tlpButtons.Name = "tlpButtons";
			tlpButtons.RowCount = 1;
			tlpButtons.RowStyles.Add(new RowStyle(SizeType.Percent, 100.0f));
			tlpButtons.Size = new Size(450, 36);
			tlpButtons.TabIndex = 1;
			// 
			// btnBack
			// 
			btnBack.AutosizeWidthOnText = false;
			btnBack.BackColor = Color.Transparent;
			btnBack.DialogResult = DialogResult.None;
			btnBack.Font = new Font("Segoe UI", 12.0f, GraphicsUnit.Pixel);
			btnBack.ForeColor = Color.FromArgb(Convert.ToInt32(Convert.ToByte(0)), Convert.ToInt32(Convert.ToByte(82)), Convert.ToInt32(Convert.ToByte(155)));
			btnBack.Identifier = null;
			btnBack.Image = null;
			btnBack.LicenseAction = LicenseManager.LicenseAction.None;
			btnBack.LicenseType = LicenseManager.LicenseType.Standard;
			btnBack.Location = new Point(241, 3);
			btnBack.MenuStyle = false;
			btnBack.MinimumAutosizeWidth = 20;
			btnBack.Name = "btnBack";
			btnBack.PadAutosizeWidth = 5;
			btnBack.Prefix = null;
			btnBack.Selected = false;
			btnBack.Size = new Size(100, 30);
			btnBack.Suffix = null;
			btnBack.TabIndex = 0;
			btnBack.Text = "Back";
			btnBack.TextAlign = ContentAlignment.MiddleCenter;
			// 
			// btnNext
			// 
			btnNext.AutosizeWidthOnText = false;
			btnNext.BackColor = Color.Transparent;
			btnNext.DialogResult = DialogResult.None;
			btnNext.Font = new Font("Segoe UI", 12.0f, GraphicsUnit.Pixel);
			btnNext.ForeColor = Color.FromArgb(Convert.ToInt32(Convert.ToByte(0)), Convert.ToInt32(Convert.ToByte(82)), Convert.ToInt32(Convert.ToByte(155)));
			btnNext.Identifier = null;
			btnNext.Image = null;
			btnNext.LicenseAction = LicenseManager.LicenseAction.None;
			btnNext.LicenseType = LicenseManager.LicenseType.Standard;
			btnNext.Location = new Point(347, 3);
			btnNext.MenuStyle = false;
			btnNext.MinimumAutosizeWidth = 20;
			btnNext.Name = "btnNext";
			btnNext.PadAutosizeWidth = 5;
			btnNext.Prefix = null;
			btnNext.Selected = false;
			btnNext.Size = new Size(100, 30);
			btnNext.Suffix = null;
			btnNext.TabIndex = 1;
			btnNext.Text = "Next";
			btnNext.TextAlign = ContentAlignment.MiddleCenter;
			// 
			// WizardPage
			// 
			Controls.Add(pnlPage);
			DoubleBuffered = true;
			Font = new Font("Segoe UI", 12.0f, GraphicsUnit.Pixel);
			Name = "WizardPage";
			Size = new Size(450, 387);
			pnlPage.ResumeLayout(false);
			pnlPage.PerformLayout();
			tlpButtons.ResumeLayout(false);
			ResumeLayout(false);
		}

		internal TableLayoutPanel tlpButtons;
		internal Button btnBack;
		internal Button btnNext;
		protected internal Panel pnlPage;
	}
}
