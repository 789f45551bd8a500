using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class dlgProgress : Dialog
	{


		//Form overrides dispose to clean up the component list.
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
		internal TableLayoutPanel tlpProgress;
		internal Label lblInfo;
		internal ProgressBar prgProgress;
		internal Button btnOK;
		internal TextBox txtMessages;
		internal System.Windows.Forms.Timer tmrTick;
		internal Panel pnlMessages;
		internal ScrollBar scrMessages;
		// NOTE: The following procedure is required by the Windows Form Designer
		// It can be modified using the Windows Form Designer.  
		// Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			tlpProgress = new TableLayoutPanel();
			lblInfo = new Label();
			prgProgress = new ProgressBar();
			btnOK = new Button();
			pnlMessages = new Panel();
			scrMessages = new ScrollBar();
			txtMessages = new TextBox();
			tmrTick = new System.Windows.Forms.Timer(components);
			pnlDialog.SuspendLayout();
			tlpProgress.SuspendLayout();
			pnlMessages.SuspendLayout();
			SuspendLayout();
			// 
			// pnlDialog
			// 
			pnlDialog.BackColor = SystemColors.Window;
			pnlDialog.Controls.Add(tlpProgress);
			pnlDialog.Size = new Size(465, 345);
			pnlDialog.Controls.SetChildIndex(tlpProgress, 0);
			// 
			// tlpProgress
			// 
			tlpProgress.ColumnCount = 1;
			tlpProgress.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
			tlpProgress.Controls.Add(lblInfo, 0, 0);
			tlpProgress.Controls.Add(prgProgress, 0, 1);
			tlpProgress.Controls.Add(btnOK, 0, 3);
			tlpProgress.Controls.Add(pnlMessages, 0, 2);
			tlpProgress.Dock = DockStyle.Fill;
			tlpProgress.Location = new Point(0, 29);
			tlpProgress.Name = "tlpProgress";
			tlpProgress.RowCount = 4;
			tlpProgress.RowStyles.Add(new RowStyle(SizeType.Percent, 50f));
			tlpProgress.RowStyles.Add(new RowStyle());
			tlpProgress.RowStyles.Add(new RowStyle());
			tlpProgress.RowStyles.Add(new RowStyle(SizeType.Percent, 50f));
			tlpProgress.Size = new Size(463, 314);
			tlpProgress.TabIndex = 3;
			// 
			// lblInfo
			// 
			lblInfo.Anchor = AnchorStyles.None;
			lblInfo.AutoSize = true;
			lblInfo.Font = new Font("Segoe UI", 14f, FontStyle.Regular, GraphicsUnit.Pixel);
			lblInfo.Identifier = "SavingInfo";
			lblInfo.ImageAlign = ContentAlignment.MiddleLeft;
			lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
			lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
			lblInfo.Location = new Point(133, 20);
			lblInfo.Name = "lblInfo";
			lblInfo.OverrideColor = false;
			lblInfo.Prefix = null;
			lblInfo.Size = new Size(196, 19);
			lblInfo.Suffix = null;
			lblInfo.TabIndex = 0;
			lblInfo.Text = "Writing to device, please wait...";
			// 
			// prgProgress
			// 
			prgProgress.Anchor = AnchorStyles.Left | AnchorStyles.Right;
			prgProgress.BackColor = Color.Transparent;
			prgProgress.Font = new Font("Segoe UI", 14f, FontStyle.Bold, GraphicsUnit.Pixel);
			prgProgress.HasBorder = false;
			prgProgress.Identifier = null;
			prgProgress.Location = new Point(20, 62);
			prgProgress.Margin = new Padding(20, 3, 20, 3);
			prgProgress.Max = 100;
			prgProgress.Mode = ProgressBar.ProgressBarMode.Normal;
			prgProgress.Name = "prgProgress";
			prgProgress.Prefix = null;
			prgProgress.Size = new Size(423, 34);
			prgProgress.Suffix = null;
			prgProgress.TabIndex = 2;
			prgProgress.Text = "[Percent]";
			prgProgress.Value = 0;
			// 
			// btnOK
			// 
			btnOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			btnOK.AutosizeWidthOnText = false;
			btnOK.BackColor = Color.Transparent;
			btnOK.DialogResult = DialogResult.OK;
			btnOK.Flash = false;
			btnOK.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
			btnOK.Identifier = "OK";
			btnOK.Image = null;
			btnOK.LicenseAction = LicenseManager.LicenseAction.None;
			btnOK.LicenseType = LicenseManager.LicenseType.Standard;
			btnOK.Location = new Point(348, 270);
			btnOK.Margin = new Padding(3, 3, 10, 10);
			btnOK.MenuStyle = false;
			btnOK.MinimumAutosizeWidth = 20;
			btnOK.Name = "btnOK";
			btnOK.PadAutosizeWidth = 5;
			btnOK.Prefix = null;
			btnOK.Selected = false;
			btnOK.Size = new Size(105, 34);
			btnOK.Suffix = null;
			btnOK.TabIndex = 3;
			btnOK.Text = "OK";
			btnOK.TextAlign = ContentAlignment.MiddleCenter;
			btnOK.Visible = false;
			// 
			// pnlMessages
			// 
			pnlMessages.BackgroundStyle = Panel.PanelBackgroundStyle.None;
			pnlMessages.BorderBottom = false;
			pnlMessages.BorderLeft = false;
			pnlMessages.BorderRight = false;
			pnlMessages.BorderTop = false;
			pnlMessages.Controls.Add(scrMessages);
			pnlMessages.Controls.Add(txtMessages);
			pnlMessages.Dock = DockStyle.Fill;
			pnlMessages.Highlight = false;
			pnlMessages.Location = new Point(20, 102);
			pnlMessages.Margin = new Padding(20, 3, 20, 3);
			pnlMessages.Name = "pnlMessages";
			pnlMessages.Size = new Size(423, 150);
			pnlMessages.TabIndex = 5;
			// 
			// scrMessages
			// 
			scrMessages.Control = txtMessages;
			scrMessages.Dock = DockStyle.Right;
			scrMessages.Location = new Point(405, 0);
			scrMessages.Name = "scrMessages";
			scrMessages.Orientation = ScrollBar.ScrollBarOrientation.Vertical;
			scrMessages.Size = new Size(18, 150);
			scrMessages.TabIndex = 5;
			scrMessages.Text = "ScrollBar1";
			scrMessages.Value = 0;
			// 
			// txtMessages
			// 
			txtMessages.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			txtMessages.BorderStyle = BorderStyle.FixedSingle;
			txtMessages.Identifier = null;
			txtMessages.IsChanged = false;
			txtMessages.IsError = false;
			txtMessages.IsReadOnly = false;
			txtMessages.LicenseAction = LicenseManager.LicenseAction.None;
			txtMessages.LicenseType = LicenseManager.LicenseType.Standard;
			txtMessages.Location = new Point(0, 0);
			txtMessages.Margin = new Padding(0);
			txtMessages.Multiline = true;
			txtMessages.Name = "txtMessages";
			txtMessages.Prefix = null;
			txtMessages.ScrollBars = ScrollBars.Vertical;
			txtMessages.Size = new Size(423, 150);
			txtMessages.Suffix = null;
			txtMessages.TabIndex = 4;
			// 
			// tmrTick
			// 
			tmrTick.Interval = 500;
			// 
			// dlgProgress
			// 
			AutoScaleMode = AutoScaleMode.None;
			ClientSize = new Size(465, 345);
			Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
			Identifier = "Progress";
			Name = "dlgProgress";
			Text = "Progress";
			TopMost = true;
			pnlDialog.ResumeLayout(false);
			tlpProgress.ResumeLayout(false);
			tlpProgress.PerformLayout();
			pnlMessages.ResumeLayout(false);
			pnlMessages.PerformLayout();
			ResumeLayout(false);
			Load += new EventHandler(dlgProgress_Load);
			btnOK.Click += new EventHandler(btnOK_Click);
			tmrTick.Tick += new EventHandler(tmrTick_Tick);
		}
	}
}
