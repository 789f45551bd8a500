using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
	[DesignerGenerated]
	public partial class dlgAbout : Dialog
	{
		private IContainer components;

		[DebuggerNonUserCode]
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && this.components != null)
				{
					this.components.Dispose();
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
            lblVersion = new Label();
            lblProductName = new Label();
            imgRenriren = new PictureBox();
            pnlScroll = new Panel();
            scrVertical = new ScrollBar();
            txtCopyright = new TextBox();
            tlpAbout = new TableLayoutPanel();
            imgApp = new PictureBox();
            tcAbout = new TabControl();
            tpCopyright = new TabPage();
            tpVersion = new TabPage();
            tlpVersion = new TableLayoutPanel();
            lblProd1 = new Label();
            lblProd4 = new Label();
            lblProd3 = new Label();
            lblProd2 = new Label();
            lblSWVersion = new Label();
            lblBuildNo = new Label();
            lblVer1 = new Label();
            lblVer2 = new Label();
            lblVer3 = new Label();
            lblVer4 = new Label();
            lblBuild1 = new Label();
            lblBuild2 = new Label();
            lblBuild3 = new Label();
            lblBuild4 = new Label();
            tpContact = new TabPage();
            lblContact = new Label();
            tpNotes = new TabPage();
            scrVertText = new ScrollBar();
            txtReleaseNotes = new TextBox();
            this.pnlDialog.SuspendLayout();
            ((ISupportInitialize)(this.imgRenriren)).BeginInit();
            this.pnlScroll.SuspendLayout();
            this.tlpAbout.SuspendLayout();
            ((ISupportInitialize)(this.imgApp)).BeginInit();
            this.tcAbout.SuspendLayout();
            this.tpCopyright.SuspendLayout();
            this.tpVersion.SuspendLayout();
            this.tlpVersion.SuspendLayout();
            this.tpContact.SuspendLayout();
            this.tpNotes.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlDialog
            // 
            this.pnlDialog.BackColor = SystemColors.Window;
            this.pnlDialog.Controls.Add(this.tlpAbout);
            this.pnlDialog.Size = new Size(554, 489);
            this.pnlDialog.Controls.SetChildIndex(this.tlpAbout, 0);
            // 
            // lblVersion
            // 
            this.lblVersion.AutoSize = true;
            this.lblVersion.Dock = DockStyle.Fill;
            this.lblVersion.Identifier = null;
            this.lblVersion.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblVersion.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblVersion.Location = new Point(126, 135);
            this.lblVersion.Margin = new Padding(10, 0, 10, 0);
            this.lblVersion.Name = "lblVersion";
            this.lblVersion.OverrideColor = true;
            this.lblVersion.Padding = new Padding(0, 0, 0, 10);
            this.lblVersion.Prefix = null;
            this.lblVersion.Size = new Size(416, 25);
            this.lblVersion.Suffix = null;
            this.lblVersion.TabIndex = 3;
            this.lblVersion.Text = "[Version]";
            this.lblVersion.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // lblProductName
            // 
            this.lblProductName.AutoSize = true;
            this.lblProductName.Dock = DockStyle.Fill;
            this.lblProductName.Font = new Font("Segoe UI", 14f, FontStyle.Bold, GraphicsUnit.Pixel);
            this.lblProductName.Identifier = "";
            this.lblProductName.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblProductName.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblProductName.Location = new Point(126, 116);
            this.lblProductName.Margin = new Padding(10, 0, 10, 0);
            this.lblProductName.Name = "lblProductName";
            this.lblProductName.OverrideColor = true;
            this.lblProductName.Prefix = null;
            this.lblProductName.Size = new Size(416, 19);
            this.lblProductName.Suffix = null;
            this.lblProductName.TabIndex = 2;
            this.lblProductName.Text = "[Product Name]";
            this.lblProductName.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // imgRenriren
            // 
            this.imgRenriren.Anchor = AnchorStyles.None;
            this.imgRenriren.Image = global::Renriren.Controls.My_Project.Resources.renriren_logo;
            this.imgRenriren.Location = new Point(234, 10);
            this.imgRenriren.Margin = new Padding(10);
            this.imgRenriren.Name = "imgRenriren";
            this.imgRenriren.Size = new Size(200, 96);
            this.imgRenriren.TabIndex = 1;
            this.imgRenriren.TabStop = false;
            // 
            // pnlScroll
            // 
            this.pnlScroll.BackColor = Color.SteelBlue;
            this.pnlScroll.BackgroundStyle = Panel.PanelBackgroundStyle.Standard;
            this.pnlScroll.BorderBottom = false;
            this.pnlScroll.BorderLeft = false;
            this.pnlScroll.BorderRight = false;
            this.pnlScroll.BorderTop = false;
            this.pnlScroll.Controls.Add(this.scrVertical);
            this.pnlScroll.Controls.Add(this.txtCopyright);
            this.pnlScroll.Dock = DockStyle.Fill;
            this.pnlScroll.Highlight = false;
            this.pnlScroll.Location = new Point(3, 3);
            this.pnlScroll.Margin = new Padding(0);
            this.pnlScroll.Name = "pnlScroll";
            this.pnlScroll.Size = new Size(412, 278);
            this.pnlScroll.TabIndex = 6;
            // 
            // scrVertical
            // 
            this.scrVertical.Control = this.txtCopyright;
            this.scrVertical.Dock = DockStyle.Right;
            this.scrVertical.Location = new Point(394, 0);
            this.scrVertical.Margin = new Padding(0);
            this.scrVertical.Name = "scrVertical";
            this.scrVertical.Orientation = ScrollBar.ScrollBarOrientation.Vertical;
            this.scrVertical.Size = new Size(18, 278);
            this.scrVertical.TabIndex = 6;
            this.scrVertical.Value = 0;
            // 
            // txtCopyright
            // 
            this.txtCopyright.BorderStyle = BorderStyle.FixedSingle;
            this.txtCopyright.Dock = DockStyle.Fill;
            this.txtCopyright.Identifier = null;
            this.txtCopyright.IsChanged = false;
            this.txtCopyright.IsError = false;
            this.txtCopyright.IsReadOnly = false;
            this.txtCopyright.LicenseAction = LicenseManager.LicenseAction.None;
            this.txtCopyright.LicenseType = LicenseManager.LicenseType.Standard;
            this.txtCopyright.Location = new Point(0, 0);
            this.txtCopyright.Margin = new Padding(20);
            this.txtCopyright.Multiline = true;
            this.txtCopyright.Name = "txtCopyright";
            this.txtCopyright.Prefix = null;
            this.txtCopyright.ScrollBars = ScrollBars.Vertical;
            this.txtCopyright.Size = new Size(412, 278);
            this.txtCopyright.Suffix = null;
            this.txtCopyright.TabIndex = 4;
            // 
            // tlpAbout
            // 
            this.tlpAbout.ColumnCount = 2;
            this.tlpAbout.ColumnStyles.Add(new ColumnStyle());
            this.tlpAbout.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            this.tlpAbout.Controls.Add(this.imgApp, 0, 0);
            this.tlpAbout.Controls.Add(this.imgRenriren, 1, 0);
            this.tlpAbout.Controls.Add(this.lblProductName, 1, 1);
            this.tlpAbout.Controls.Add(this.lblVersion, 1, 2);
            this.tlpAbout.Controls.Add(this.tcAbout, 0, 3);
            this.tlpAbout.Dock = DockStyle.Fill;
            this.tlpAbout.Location = new Point(0, 29);
            this.tlpAbout.Name = "tlpAbout";
            this.tlpAbout.RowCount = 4;
            this.tlpAbout.RowStyles.Add(new RowStyle());
            this.tlpAbout.RowStyles.Add(new RowStyle());
            this.tlpAbout.RowStyles.Add(new RowStyle());
            this.tlpAbout.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
            this.tlpAbout.Size = new Size(552, 458);
            this.tlpAbout.TabIndex = 6;
            // 
            // imgApp
            // 
            this.imgApp.Anchor = AnchorStyles.None;
            this.imgApp.Image = null;
            this.imgApp.Location = new Point(10, 32);
            this.imgApp.Margin = new Padding(10);
            this.imgApp.Name = "imgApp";
            this.tlpAbout.SetRowSpan(this.imgApp, 3);
            this.imgApp.Size = new Size(96, 96);
            this.imgApp.TabIndex = 8;
            this.imgApp.TabStop = false;
            // 
            // tcAbout
            // 
            this.tcAbout.Alignment = TabAlignment.Left;
            this.tlpAbout.SetColumnSpan(this.tcAbout, 2);
            this.tcAbout.Controls.Add(this.tpCopyright);
            this.tcAbout.Controls.Add(this.tpVersion);
            this.tcAbout.Controls.Add(this.tpContact);
            this.tcAbout.Controls.Add(this.tpNotes);
            this.tcAbout.Cursor = Cursors.Default;
            this.tcAbout.Dock = DockStyle.Fill;
            this.tcAbout.Font = new Font("Segoe UI", 14f, FontStyle.Regular, GraphicsUnit.Pixel);
            this.tcAbout.ItemSize = new Size(30, 120);
            this.tcAbout.Location = new Point(3, 163);
            this.tcAbout.Multiline = true;
            this.tcAbout.Name = "tcAbout";
            this.tcAbout.SelectedIndex = 0;
            this.tcAbout.Size = new Size(546, 292);
            this.tcAbout.SizeMode = TabSizeMode.Fixed;
            this.tcAbout.TabChangeLock = false;
            this.tcAbout.TabIndex = 7;
            this.tcAbout.TextAlign = StringAlignment.Near;
            // 
            // tpCopyright
            // 
            this.tpCopyright.Controls.Add(this.pnlScroll);
            this.tpCopyright.Identifier = 0;
            this.tpCopyright.Location = new Point(124, 4);
            this.tpCopyright.Name = "tpCopyright";
            this.tpCopyright.Padding = new Padding(3);
            this.tpCopyright.Prefix = null;
            this.tpCopyright.Size = new Size(418, 284);
            this.tpCopyright.Suffix = null;
            this.tpCopyright.TabIndex = 0;
            this.tpCopyright.Text = "Copyright";
            this.tpCopyright.TxtIdentifier = "Copyright";
            this.tpCopyright.UseVisualStyleBackColor = true;
            // 
            // tpVersion
            // 
            this.tpVersion.Controls.Add(this.tlpVersion);
            this.tpVersion.Identifier = 1;
            this.tpVersion.Location = new Point(124, 4);
            this.tpVersion.Name = "tpVersion";
            this.tpVersion.Padding = new Padding(3);
            this.tpVersion.Prefix = null;
            this.tpVersion.Size = new Size(418, 282);
            this.tpVersion.Suffix = null;
            this.tpVersion.TabIndex = 1;
            this.tpVersion.Text = "Version";
            this.tpVersion.TxtIdentifier = "Version";
            this.tpVersion.UseVisualStyleBackColor = true;
            // 
            // tlpVersion
            // 
            this.tlpVersion.ColumnCount = 4;
            this.tlpVersion.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 60f));
            this.tlpVersion.ColumnStyles.Add(new ColumnStyle());
            this.tlpVersion.ColumnStyles.Add(new ColumnStyle());
            this.tlpVersion.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 40f));
            this.tlpVersion.Controls.Add(this.lblProd1, 0, 1);
            this.tlpVersion.Controls.Add(this.lblProd4, 0, 4);
            this.tlpVersion.Controls.Add(this.lblProd3, 0, 3);
            this.tlpVersion.Controls.Add(this.lblProd2, 0, 2);
            this.tlpVersion.Controls.Add(this.lblSWVersion, 1, 0);
            this.tlpVersion.Controls.Add(this.lblBuildNo, 2, 0);
            this.tlpVersion.Controls.Add(this.lblVer1, 1, 1);
            this.tlpVersion.Controls.Add(this.lblVer2, 1, 2);
            this.tlpVersion.Controls.Add(this.lblVer3, 1, 3);
            this.tlpVersion.Controls.Add(this.lblVer4, 1, 4);
            this.tlpVersion.Controls.Add(this.lblBuild1, 2, 1);
            this.tlpVersion.Controls.Add(this.lblBuild2, 2, 2);
            this.tlpVersion.Controls.Add(this.lblBuild3, 2, 3);
            this.tlpVersion.Controls.Add(this.lblBuild4, 2, 4);
            this.tlpVersion.Dock = DockStyle.Fill;
            this.tlpVersion.Location = new Point(3, 3);
            this.tlpVersion.Name = "tlpVersion";
            this.tlpVersion.RowCount = 5;
            this.tlpVersion.RowStyles.Add(new RowStyle(SizeType.Percent, 40f));
            this.tlpVersion.RowStyles.Add(new RowStyle());
            this.tlpVersion.RowStyles.Add(new RowStyle());
            this.tlpVersion.RowStyles.Add(new RowStyle());
            this.tlpVersion.RowStyles.Add(new RowStyle(SizeType.Percent, 60f));
            this.tlpVersion.Size = new Size(412, 276);
            this.tlpVersion.TabIndex = 0;
            // 
            // lblProd1
            // 
            this.lblProd1.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.lblProd1.AutoSize = true;
            this.lblProd1.Identifier = null;
            this.lblProd1.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblProd1.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblProd1.Location = new Point(89, 85);
            this.lblProd1.Margin = new Padding(3, 10, 3, 0);
            this.lblProd1.Name = "lblProd1";
            this.lblProd1.OverrideColor = true;
            this.lblProd1.Prefix = null;
            this.lblProd1.Size = new Size(82, 19);
            this.lblProd1.Suffix = null;
            this.lblProd1.TabIndex = 0;
            this.lblProd1.Text = "[App Name]";
            // 
            // lblProd4
            // 
            this.lblProd4.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.lblProd4.AutoSize = true;
            this.lblProd4.Identifier = null;
            this.lblProd4.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblProd4.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblProd4.Location = new Point(101, 172);
            this.lblProd4.Margin = new Padding(3, 10, 3, 0);
            this.lblProd4.Name = "lblProd4";
            this.lblProd4.OverrideColor = true;
            this.lblProd4.Prefix = null;
            this.lblProd4.Size = new Size(70, 19);
            this.lblProd4.Suffix = null;
            this.lblProd4.TabIndex = 3;
            this.lblProd4.Text = "NModbus";
            // 
            // lblProd3
            // 
            this.lblProd3.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.lblProd3.AutoSize = true;
            this.lblProd3.Identifier = null;
            this.lblProd3.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblProd3.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblProd3.Location = new Point(53, 143);
            this.lblProd3.Margin = new Padding(3, 10, 3, 0);
            this.lblProd3.Name = "lblProd3";
            this.lblProd3.OverrideColor = true;
            this.lblProd3.Prefix = null;
            this.lblProd3.Size = new Size(118, 19);
            this.lblProd3.Suffix = null;
            this.lblProd3.TabIndex = 2;
            this.lblProd3.Text = "Renriren.Controls";
            // 
            // lblProd2
            // 
            this.lblProd2.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.lblProd2.AutoSize = true;
            this.lblProd2.Identifier = null;
            this.lblProd2.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblProd2.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblProd2.Location = new Point(65, 114);
            this.lblProd2.Margin = new Padding(3, 10, 3, 0);
            this.lblProd2.Name = "lblProd2";
            this.lblProd2.OverrideColor = true;
            this.lblProd2.Prefix = null;
            this.lblProd2.Size = new Size(106, 19);
            this.lblProd2.Suffix = null;
            this.lblProd2.TabIndex = 1;
            this.lblProd2.Text = "Renriren.Device";
            // 
            // lblSWVersion
            // 
            this.lblSWVersion.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
            this.lblSWVersion.AutoSize = true;
            this.lblSWVersion.Identifier = "Version";
            this.lblSWVersion.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblSWVersion.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblSWVersion.Location = new Point(177, 56);
            this.lblSWVersion.Name = "lblSWVersion";
            this.lblSWVersion.OverrideColor = true;
            this.lblSWVersion.Prefix = null;
            this.lblSWVersion.Size = new Size(62, 19);
            this.lblSWVersion.Suffix = null;
            this.lblSWVersion.TabIndex = 4;
            this.lblSWVersion.Text = "[Version]";
            // 
            // lblBuildNo
            // 
            this.lblBuildNo.Anchor = AnchorStyles.Bottom;
            this.lblBuildNo.AutoSize = true;
            this.lblBuildNo.Identifier = null;
            this.lblBuildNo.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblBuildNo.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblBuildNo.Location = new Point(251, 56);
            this.lblBuildNo.Name = "lblBuildNo";
            this.lblBuildNo.OverrideColor = true;
            this.lblBuildNo.Prefix = null;
            this.lblBuildNo.Size = new Size(34, 19);
            this.lblBuildNo.Suffix = null;
            this.lblBuildNo.TabIndex = 5;
            this.lblBuildNo.Text = "Rev.";
            // 
            // lblVer1
            // 
            this.lblVer1.Anchor = AnchorStyles.Top;
            this.lblVer1.AutoSize = true;
            this.lblVer1.Identifier = null;
            this.lblVer1.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblVer1.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblVer1.Location = new Point(177, 85);
            this.lblVer1.Margin = new Padding(3, 10, 3, 0);
            this.lblVer1.Name = "lblVer1";
            this.lblVer1.OverrideColor = true;
            this.lblVer1.Prefix = null;
            this.lblVer1.Size = new Size(62, 19);
            this.lblVer1.Suffix = null;
            this.lblVer1.TabIndex = 6;
            this.lblVer1.Text = "[Version]";
            // 
            // lblVer2
            // 
            this.lblVer2.Anchor = AnchorStyles.Top;
            this.lblVer2.AutoSize = true;
            this.lblVer2.Identifier = null;
            this.lblVer2.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblVer2.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblVer2.Location = new Point(177, 114);
            this.lblVer2.Margin = new Padding(3, 10, 3, 0);
            this.lblVer2.Name = "lblVer2";
            this.lblVer2.OverrideColor = true;
            this.lblVer2.Prefix = null;
            this.lblVer2.Size = new Size(62, 19);
            this.lblVer2.Suffix = null;
            this.lblVer2.TabIndex = 7;
            this.lblVer2.Text = "[Version]";
            // 
            // lblVer3
            // 
            this.lblVer3.Anchor = AnchorStyles.Top;
            this.lblVer3.AutoSize = true;
            this.lblVer3.Identifier = null;
            this.lblVer3.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblVer3.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblVer3.Location = new Point(177, 143);
            this.lblVer3.Margin = new Padding(3, 10, 3, 0);
            this.lblVer3.Name = "lblVer3";
            this.lblVer3.OverrideColor = true;
            this.lblVer3.Prefix = null;
            this.lblVer3.Size = new Size(62, 19);
            this.lblVer3.Suffix = null;
            this.lblVer3.TabIndex = 8;
            this.lblVer3.Text = "[Version]";
            // 
            // lblVer4
            // 
            this.lblVer4.Anchor = AnchorStyles.Top;
            this.lblVer4.AutoSize = true;
            this.lblVer4.Identifier = null;
            this.lblVer4.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblVer4.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblVer4.Location = new Point(177, 172);
            this.lblVer4.Margin = new Padding(3, 10, 3, 0);
            this.lblVer4.Name = "lblVer4";
            this.lblVer4.OverrideColor = true;
            this.lblVer4.Prefix = null;
            this.lblVer4.Size = new Size(62, 19);
            this.lblVer4.Suffix = null;
            this.lblVer4.TabIndex = 9;
            this.lblVer4.Text = "[Version]";
            // 
            // lblBuild1
            // 
            this.lblBuild1.Anchor = AnchorStyles.Top;
            this.lblBuild1.AutoSize = true;
            this.lblBuild1.Identifier = null;
            this.lblBuild1.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblBuild1.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblBuild1.Location = new Point(245, 85);
            this.lblBuild1.Margin = new Padding(3, 10, 3, 0);
            this.lblBuild1.Name = "lblBuild1";
            this.lblBuild1.OverrideColor = true;
            this.lblBuild1.Prefix = null;
            this.lblBuild1.Size = new Size(47, 19);
            this.lblBuild1.Suffix = null;
            this.lblBuild1.TabIndex = 10;
            this.lblBuild1.Text = "[Build]";
            // 
            // lblBuild2
            // 
            this.lblBuild2.Anchor = AnchorStyles.Top;
            this.lblBuild2.AutoSize = true;
            this.lblBuild2.Identifier = null;
            this.lblBuild2.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblBuild2.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblBuild2.Location = new Point(245, 114);
            this.lblBuild2.Margin = new Padding(3, 10, 3, 0);
            this.lblBuild2.Name = "lblBuild2";
            this.lblBuild2.OverrideColor = true;
            this.lblBuild2.Prefix = null;
            this.lblBuild2.Size = new Size(47, 19);
            this.lblBuild2.Suffix = null;
            this.lblBuild2.TabIndex = 11;
            this.lblBuild2.Text = "[Build]";
            // 
            // lblBuild3
            // 
            this.lblBuild3.Anchor = AnchorStyles.Top;
            this.lblBuild3.AutoSize = true;
            this.lblBuild3.Identifier = null;
            this.lblBuild3.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblBuild3.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblBuild3.Location = new Point(245, 143);
            this.lblBuild3.Margin = new Padding(3, 10, 3, 0);
            this.lblBuild3.Name = "lblBuild3";
            this.lblBuild3.OverrideColor = true;
            this.lblBuild3.Prefix = null;
            this.lblBuild3.Size = new Size(47, 19);
            this.lblBuild3.Suffix = null;
            this.lblBuild3.TabIndex = 12;
            this.lblBuild3.Text = "[Build]";
            // 
            // lblBuild4
            // 
            this.lblBuild4.Anchor = AnchorStyles.Top;
            this.lblBuild4.AutoSize = true;
            this.lblBuild4.Identifier = null;
            this.lblBuild4.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblBuild4.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblBuild4.Location = new Point(245, 172);
            this.lblBuild4.Margin = new Padding(3, 10, 3, 0);
            this.lblBuild4.Name = "lblBuild4";
            this.lblBuild4.OverrideColor = true;
            this.lblBuild4.Prefix = null;
            this.lblBuild4.Size = new Size(47, 19);
            this.lblBuild4.Suffix = null;
            this.lblBuild4.TabIndex = 13;
            this.lblBuild4.Text = "[Build]";
            // 
            // tpContact
            // 
            this.tpContact.Controls.Add(this.lblContact);
            this.tpContact.Font = new Font("Segoe UI", 14f, FontStyle.Regular, GraphicsUnit.Pixel);
            this.tpContact.Identifier = 2;
            this.tpContact.Location = new Point(124, 4);
            this.tpContact.Name = "tpContact";
            this.tpContact.Padding = new Padding(3);
            this.tpContact.Prefix = null;
            this.tpContact.Size = new Size(418, 282);
            this.tpContact.Suffix = null;
            this.tpContact.TabIndex = 2;
            this.tpContact.Text = "Contact";
            this.tpContact.TxtIdentifier = "Contact";
            this.tpContact.UseVisualStyleBackColor = true;
            // 
            // lblContact
            // 
            this.lblContact.Dock = DockStyle.Fill;
            this.lblContact.Identifier = null;
            this.lblContact.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblContact.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblContact.Location = new Point(3, 3);
            this.lblContact.Name = "lblContact";
            this.lblContact.OverrideColor = true;
            this.lblContact.Padding = new Padding(10);
            this.lblContact.Prefix = null;
            this.lblContact.Size = new Size(412, 276);
            this.lblContact.Suffix = null;
            this.lblContact.TabIndex = 0;
            this.lblContact.Text = "Renriren Detection Instruments Ltd\r\n\r\n1 Example Road\r\nSample Park\r\nSampletown\r\nAB1 2CD\r\nUnited Kingdom\r\n\r\nTel: +44 (0)1000 00 00 00";
            // 
            // tpNotes
            // 
            this.tpNotes.Controls.Add(this.scrVertText);
            this.tpNotes.Controls.Add(this.txtReleaseNotes);
            this.tpNotes.Identifier = 0;
            this.tpNotes.Location = new Point(124, 4);
            this.tpNotes.Name = "tpNotes";
            this.tpNotes.Padding = new Padding(3);
            this.tpNotes.Prefix = null;
            this.tpNotes.Size = new Size(418, 282);
            this.tpNotes.Suffix = null;
            this.tpNotes.TabIndex = 3;
            this.tpNotes.Text = "Release Notes";
            this.tpNotes.TxtIdentifier = "ReleaseNotes";
            this.tpNotes.UseVisualStyleBackColor = true;
            // 
            // scrVertText
            // 
            this.scrVertText.Control = this.txtReleaseNotes;
            this.scrVertText.Dock = DockStyle.Right;
            this.scrVertText.Location = new Point(397, 3);
            this.scrVertText.Margin = new Padding(0);
            this.scrVertText.Name = "scrVertText";
            this.scrVertText.Orientation = ScrollBar.ScrollBarOrientation.Vertical;
            this.scrVertText.Size = new Size(18, 276);
            this.scrVertText.TabIndex = 7;
            this.scrVertText.Value = 0;
            // 
            // txtReleaseNotes
            // 
            this.txtReleaseNotes.BorderStyle = BorderStyle.FixedSingle;
            this.txtReleaseNotes.Dock = DockStyle.Fill;
            this.txtReleaseNotes.Identifier = null;
            this.txtReleaseNotes.IsChanged = false;
            this.txtReleaseNotes.IsError = false;
            this.txtReleaseNotes.IsReadOnly = false;
            this.txtReleaseNotes.LicenseAction = LicenseManager.LicenseAction.None;
            this.txtReleaseNotes.LicenseType = LicenseManager.LicenseType.Standard;
            this.txtReleaseNotes.Location = new Point(3, 3);
            this.txtReleaseNotes.Multiline = true;
            this.txtReleaseNotes.Name = "txtReleaseNotes";
            this.txtReleaseNotes.Prefix = null;
            this.txtReleaseNotes.ScrollBars = ScrollBars.Vertical;
            this.txtReleaseNotes.Size = new Size(412, 276);
            this.txtReleaseNotes.Suffix = null;
            this.txtReleaseNotes.TabIndex = 0;
            // 
            // dlgAbout
            // 
            this.AcceptButton = this.btnClose;
            this.AutoScaleMode = AutoScaleMode.None;
            this.CancelButton = this.btnClose;
            this.ClientSize = new Size(554, 489);
            this.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
            this.HideCloseButton = false;
            this.Identifier = "About";
            this.Name = "dlgAbout";
            this.Text = "About";
            this.Load += new EventHandler(dlgAbout_Load);
            this.pnlDialog.ResumeLayout(false);
            ((ISupportInitialize)(this.imgRenriren)).EndInit();
            this.pnlScroll.ResumeLayout(false);
            this.pnlScroll.PerformLayout();
            this.tlpAbout.ResumeLayout(false);
            this.tlpAbout.PerformLayout();
            ((ISupportInitialize)(this.imgApp)).EndInit();
            this.tcAbout.ResumeLayout(false);
            this.tpCopyright.ResumeLayout(false);
            this.tpVersion.ResumeLayout(false);
            this.tlpVersion.ResumeLayout(false);
            this.tlpVersion.PerformLayout();
            this.tpContact.ResumeLayout(false);
            this.tpNotes.ResumeLayout(false);
            this.tpNotes.PerformLayout();
            this.ResumeLayout(false);
		}

		internal TableLayoutPanel tlpAbout;
		internal Panel pnlScroll;
		internal ScrollBar scrVertical;
		internal TextBox txtCopyright;
		internal PictureBox imgRenriren;
		internal Label lblProductName;
		internal Label lblVersion;
		internal TabControl tcAbout;
		internal TabPage tpCopyright;
		internal TabPage tpVersion;
		internal TabPage tpContact;
		internal Label lblContact;
		internal TableLayoutPanel tlpVersion;
		internal TabPage tpNotes;
		internal TextBox txtReleaseNotes;
		internal Label lblProd1;
		internal Label lblProd4;
		internal Label lblProd3;
		internal Label lblProd2;
		internal Label lblSWVersion;
		internal Label lblBuildNo;
		internal Label lblVer1;
		internal Label lblVer2;
		internal Label lblVer3;
		internal Label lblVer4;
		internal Label lblBuild1;
		internal Label lblBuild2;
		internal Label lblBuild3;
		internal Label lblBuild4;
		internal ScrollBar scrVertText;
		internal PictureBox imgApp;

		public dlgAbout()
		{
			this.InitializeComponent();
		}
	}
}
