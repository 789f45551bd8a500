using Microsoft.VisualBasic.CompilerServices;


namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class pgConfiguration : Page
	{
		// Overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && components != null)
					components.Dispose();
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		// Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		protected internal Button btnSaveCopy;
		protected internal Button btnUndo;
		protected internal Button btnSave;
		protected internal Panel pnlSections;
		protected internal TableLayoutPanel tlpFooter;
		protected internal Button btnLoad;
		protected internal Label lblSave;
		protected internal Label lblLoad;
		protected internal Label lblSaveCopy;
		protected internal Label lblRefresh;
		protected internal ScrollBar scrVertical;
		internal TableLayoutPanel tlpHeader;
		internal global::System.Windows.Forms.PictureBox imgDevice;
		protected internal Label lblDevice;
		protected internal Label lblSerial;
		internal Panel pnlFooter;
		protected internal Label lblVer;

		// NOTE: The following procedure is required by the Windows Form Designer
		// It can be modified using the Windows Form Designer.  
		// Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(pgConfiguration));
			this.pnlSections = new Panel();
			this.scrVertical = new ScrollBar();
			this.pnlFooter = new Panel();
			this.tlpFooter = new TableLayoutPanel();
			this.btnUndo = new Button();
			this.lblRefresh = new Label();
			this.btnLoad = new Button();
			this.lblLoad = new Label();
			this.btnSaveCopy = new Button();
			this.lblSaveCopy = new Label();
			this.tlpHeader = new TableLayoutPanel();
			this.lblVer = new Label();
			this.imgDevice = new global::System.Windows.Forms.PictureBox();
			this.lblDevice = new Label();
			this.lblSerial = new Label();
			this.btnSave = new Button();
			this.lblSave = new Label();
			this.pnlSections.SuspendLayout();
			this.pnlFooter.SuspendLayout();
			this.tlpFooter.SuspendLayout();
			this.tlpHeader.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.imgDevice)).BeginInit();
			this.SuspendLayout();
			// 
			// pnlSections
			// 
			this.pnlSections.BackgroundStyle = Panel.PanelBackgroundStyle.Standard;
			this.pnlSections.BorderBottom = false;
			this.pnlSections.BorderLeft = false;
			this.pnlSections.BorderRight = false;
			this.pnlSections.BorderTop = false;
			this.pnlSections.Controls.Add(this.scrVertical);
			this.pnlSections.Dock = global::System.Windows.Forms.DockStyle.Fill;
			this.pnlSections.Highlight = false;
			this.pnlSections.Location = new global::System.Drawing.Point(0, 90);
			this.pnlSections.Margin = new global::System.Windows.Forms.Padding(10);
			this.pnlSections.Name = "pnlSections";
			this.pnlSections.Size = new global::System.Drawing.Size(772, 310);
			this.pnlSections.TabIndex = 7;
			// 
			// scrVertical
			// 
			this.scrVertical.Control = null;
			this.scrVertical.Dock = global::System.Windows.Forms.DockStyle.Right;
			this.scrVertical.Location = new global::System.Drawing.Point(754, 0);
			this.scrVertical.Name = "scrVertical";
			this.scrVertical.Orientation = ScrollBar.ScrollBarOrientation.Vertical;
			this.scrVertical.Size = new global::System.Drawing.Size(18, 310);
			this.scrVertical.TabIndex = 0;
			this.scrVertical.Value = 0;
			// 
			// pnlFooter
			// 
			this.pnlFooter.BackgroundStyle = Panel.PanelBackgroundStyle.Landscape;
			this.pnlFooter.BorderBottom = true;
			this.pnlFooter.BorderLeft = false;
			this.pnlFooter.BorderRight = false;
			this.pnlFooter.BorderTop = false;
			this.pnlFooter.Controls.Add(this.tlpFooter);
			this.pnlFooter.Dock = global::System.Windows.Forms.DockStyle.Top;
			this.pnlFooter.Highlight = false;
			this.pnlFooter.Location = new global::System.Drawing.Point(0, 0);
			this.pnlFooter.Name = "pnlFooter";
			this.pnlFooter.Size = new global::System.Drawing.Size(772, 90);
			this.pnlFooter.TabIndex = 1;
			// 
			// tlpFooter
			// 
			this.tlpFooter.AutoSize = true;
			this.tlpFooter.AutoSizeMode = global::System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.tlpFooter.BackColor = global::System.Drawing.Color.Transparent;
			this.tlpFooter.ColumnCount = 7;
			this.tlpFooter.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle(global::System.Windows.Forms.SizeType.Percent, 40f));
			this.tlpFooter.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle());
			this.tlpFooter.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle());
			this.tlpFooter.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle());
			this.tlpFooter.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle());
			this.tlpFooter.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle());
			this.tlpFooter.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle(global::System.Windows.Forms.SizeType.Percent, 60f));
			this.tlpFooter.Controls.Add(this.btnUndo, 1, 0);
			this.tlpFooter.Controls.Add(this.lblRefresh, 1, 1);
			this.tlpFooter.Controls.Add(this.btnLoad, 2, 0);
			this.tlpFooter.Controls.Add(this.lblLoad, 2, 1);
			this.tlpFooter.Controls.Add(this.btnSaveCopy, 3, 0);
			this.tlpFooter.Controls.Add(this.lblSaveCopy, 3, 1);
			this.tlpFooter.Controls.Add(this.tlpHeader, 4, 0);
			this.tlpFooter.Controls.Add(this.btnSave, 5, 0);
			this.tlpFooter.Controls.Add(this.lblSave, 5, 1);
			this.tlpFooter.Dock = global::System.Windows.Forms.DockStyle.Fill;
			this.tlpFooter.Location = new global::System.Drawing.Point(0, 0);
			this.tlpFooter.Name = "tlpFooter";
			this.tlpFooter.Padding = new global::System.Windows.Forms.Padding(10);
			this.tlpFooter.RowCount = 2;
			this.tlpFooter.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
			this.tlpFooter.RowStyles.Add(new global::System.Windows.Forms.RowStyle(global::System.Windows.Forms.SizeType.Absolute, 20f));
			this.tlpFooter.Size = new global::System.Drawing.Size(772, 90);
			this.tlpFooter.TabIndex = 3;
			// 
			// btnUndo
			// 
			this.btnUndo.Anchor = global::System.Windows.Forms.AnchorStyles.None;
			this.btnUndo.AutosizeWidthOnText = false;
			this.btnUndo.BackColor = global::System.Drawing.Color.Transparent;
			this.btnUndo.DialogResult = global::System.Windows.Forms.DialogResult.None;
			this.btnUndo.Flash = false;
			this.btnUndo.Font = new global::System.Drawing.Font("Segoe UI", 12f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
			this.btnUndo.Identifier = null;
			this.btnUndo.Image = ((global::System.Drawing.Image)(resources.GetObject("btnUndo.Image")));
			this.btnUndo.LicenseAction = LicenseManager.LicenseAction.None;
			this.btnUndo.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnUndo.Location = new global::System.Drawing.Point(151, 11);
			this.btnUndo.Margin = new global::System.Windows.Forms.Padding(3, 0, 3, 0);
			this.btnUndo.MenuStyle = false;
			this.btnUndo.MinimumAutosizeWidth = 120;
			this.btnUndo.Name = "btnUndo";
			this.btnUndo.PadAutosizeWidth = 5;
			this.btnUndo.Prefix = null;
			this.btnUndo.Selected = false;
			this.btnUndo.Size = new global::System.Drawing.Size(48, 48);
			this.btnUndo.Suffix = null;
			this.btnUndo.TabIndex = 1;
			this.btnUndo.TextAlign = global::System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// lblRefresh
			// 
			this.lblRefresh.Anchor = global::System.Windows.Forms.AnchorStyles.None;
			this.lblRefresh.AutoSize = true;
			this.lblRefresh.ForeColor = global::System.Drawing.Color.Black;
			this.lblRefresh.Identifier = "Undo";
			this.lblRefresh.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblRefresh.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblRefresh.Location = new global::System.Drawing.Point(153, 62);
			this.lblRefresh.Name = "lblRefresh";
			this.lblRefresh.OverrideColor = true;
			this.lblRefresh.Prefix = null;
			this.lblRefresh.Size = new global::System.Drawing.Size(44, 15);
			this.lblRefresh.Suffix = null;
			this.lblRefresh.TabIndex = 7;
			this.lblRefresh.Text = "[Undo]";
			// 
			// btnLoad
			// 
			this.btnLoad.Anchor = global::System.Windows.Forms.AnchorStyles.None;
			this.btnLoad.AutosizeWidthOnText = false;
			this.btnLoad.BackColor = global::System.Drawing.Color.Transparent;
			this.btnLoad.DialogResult = global::System.Windows.Forms.DialogResult.None;
			this.btnLoad.Flash = false;
			this.btnLoad.Font = new global::System.Drawing.Font("Segoe UI", 12f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
			this.btnLoad.Identifier = null;
			this.btnLoad.Image = ((global::System.Drawing.Image)(resources.GetObject("btnLoad.Image")));
			this.btnLoad.LicenseAction = LicenseManager.LicenseAction.ReadOnly;
			this.btnLoad.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnLoad.Location = new global::System.Drawing.Point(205, 11);
			this.btnLoad.Margin = new global::System.Windows.Forms.Padding(3, 0, 3, 0);
			this.btnLoad.MenuStyle = false;
			this.btnLoad.MinimumAutosizeWidth = 120;
			this.btnLoad.Name = "btnLoad";
			this.btnLoad.PadAutosizeWidth = 5;
			this.btnLoad.Prefix = null;
			this.btnLoad.Selected = false;
			this.btnLoad.Size = new global::System.Drawing.Size(48, 48);
			this.btnLoad.Suffix = null;
			this.btnLoad.TabIndex = 5;
			this.btnLoad.TextAlign = global::System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// lblLoad
			// 
			this.lblLoad.Anchor = global::System.Windows.Forms.AnchorStyles.None;
			this.lblLoad.AutoSize = true;
			this.lblLoad.ForeColor = global::System.Drawing.Color.Black;
			this.lblLoad.Identifier = "Load";
			this.lblLoad.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblLoad.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblLoad.Location = new global::System.Drawing.Point(208, 62);
			this.lblLoad.Name = "lblLoad";
			this.lblLoad.OverrideColor = true;
			this.lblLoad.Prefix = null;
			this.lblLoad.Size = new global::System.Drawing.Size(41, 15);
			this.lblLoad.Suffix = null;
			this.lblLoad.TabIndex = 8;
			this.lblLoad.Text = "[Load]";
			// 
			// btnSaveCopy
			// 
			this.btnSaveCopy.Anchor = global::System.Windows.Forms.AnchorStyles.None;
			this.btnSaveCopy.AutosizeWidthOnText = false;
			this.btnSaveCopy.BackColor = global::System.Drawing.Color.Transparent;
			this.btnSaveCopy.DialogResult = global::System.Windows.Forms.DialogResult.None;
			this.btnSaveCopy.Flash = false;
			this.btnSaveCopy.Font = new global::System.Drawing.Font("Segoe UI", 12f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
			this.btnSaveCopy.Identifier = null;
			this.btnSaveCopy.Image = ((global::System.Drawing.Image)(resources.GetObject("btnSaveCopy.Image")));
			this.btnSaveCopy.LicenseAction = LicenseManager.LicenseAction.ReadOnly;
			this.btnSaveCopy.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnSaveCopy.Location = new global::System.Drawing.Point(259, 11);
			this.btnSaveCopy.Margin = new global::System.Windows.Forms.Padding(3, 0, 3, 0);
			this.btnSaveCopy.MenuStyle = false;
			this.btnSaveCopy.MinimumAutosizeWidth = 120;
			this.btnSaveCopy.Name = "btnSaveCopy";
			this.btnSaveCopy.PadAutosizeWidth = 5;
			this.btnSaveCopy.Prefix = null;
			this.btnSaveCopy.Selected = false;
			this.btnSaveCopy.Size = new global::System.Drawing.Size(48, 48);
			this.btnSaveCopy.Suffix = null;
			this.btnSaveCopy.TabIndex = 2;
			this.btnSaveCopy.TextAlign = global::System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// lblSaveCopy
			// 
			this.lblSaveCopy.Anchor = global::System.Windows.Forms.AnchorStyles.None;
			this.lblSaveCopy.AutoSize = true;
			this.lblSaveCopy.ForeColor = global::System.Drawing.Color.Black;
			this.lblSaveCopy.Identifier = "Copy";
			this.lblSaveCopy.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblSaveCopy.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblSaveCopy.Location = new global::System.Drawing.Point(261, 62);
			this.lblSaveCopy.Name = "lblSaveCopy";
			this.lblSaveCopy.OverrideColor = true;
			this.lblSaveCopy.Prefix = null;
			this.lblSaveCopy.Size = new global::System.Drawing.Size(43, 15);
			this.lblSaveCopy.Suffix = null;
			this.lblSaveCopy.TabIndex = 6;
			this.lblSaveCopy.Text = "[Copy]";
			// 
			// tlpHeader
			// 
			this.tlpHeader.Anchor = global::System.Windows.Forms.AnchorStyles.None;
			this.tlpHeader.AutoSize = true;
			this.tlpHeader.AutoSizeMode = global::System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.tlpHeader.ColumnCount = 2;
			this.tlpHeader.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle());
			this.tlpHeader.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle());
			this.tlpHeader.Controls.Add(this.lblVer, 0, 2);
			this.tlpHeader.Controls.Add(this.imgDevice, 0, 0);
			this.tlpHeader.Controls.Add(this.lblDevice, 1, 0);
			this.tlpHeader.Controls.Add(this.lblSerial, 1, 1);
			this.tlpHeader.Location = new global::System.Drawing.Point(313, 13);
			this.tlpHeader.Name = "tlpHeader";
			this.tlpHeader.Padding = new global::System.Windows.Forms.Padding(20, 0, 20, 0);
			this.tlpHeader.RowCount = 3;
			this.tlpFooter.SetRowSpan(this.tlpHeader, 2);
			this.tlpHeader.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
			this.tlpHeader.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
			this.tlpHeader.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
			this.tlpHeader.Size = new global::System.Drawing.Size(184, 64);
			this.tlpHeader.TabIndex = 7;
			// 
			// lblVer
			// 
			this.lblVer.AutoSize = true;
			this.lblVer.Dock = global::System.Windows.Forms.DockStyle.Fill;
			this.lblVer.Font = new global::System.Drawing.Font("Segoe UI", 16f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
			this.lblVer.Identifier = "";
			this.lblVer.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblVer.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblVer.Location = new global::System.Drawing.Point(87, 42);
			this.lblVer.Name = "lblVer";
			this.lblVer.OverrideColor = true;
			this.lblVer.Prefix = null;
			this.lblVer.Size = new global::System.Drawing.Size(74, 22);
			this.lblVer.Suffix = null;
			this.lblVer.TabIndex = 7;
			this.lblVer.Text = "[Version]";
			// 
			// imgDevice
			// 
			this.imgDevice.Location = new global::System.Drawing.Point(20, 0);
			this.imgDevice.Margin = new global::System.Windows.Forms.Padding(0);
			this.imgDevice.Name = "imgDevice";
			this.tlpHeader.SetRowSpan(this.imgDevice, 3);
			this.imgDevice.Size = new global::System.Drawing.Size(64, 64);
			this.imgDevice.TabIndex = 6;
			this.imgDevice.TabStop = false;
			// 
			// lblDevice
			// 
			this.lblDevice.AutoSize = true;
			this.lblDevice.Dock = global::System.Windows.Forms.DockStyle.Fill;
			this.lblDevice.Font = new global::System.Drawing.Font("Segoe UI", 16f, global::System.Drawing.FontStyle.Bold, global::System.Drawing.GraphicsUnit.Pixel);
			this.lblDevice.Identifier = "";
			this.lblDevice.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblDevice.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblDevice.Location = new global::System.Drawing.Point(87, 0);
			this.lblDevice.Name = "lblDevice";
			this.lblDevice.OverrideColor = true;
			this.lblDevice.Prefix = null;
			this.lblDevice.Size = new global::System.Drawing.Size(74, 21);
			this.lblDevice.Suffix = null;
			this.lblDevice.TabIndex = 4;
			this.lblDevice.Text = "[Device]";
			// 
			// lblSerial
			// 
			this.lblSerial.AutoSize = true;
			this.lblSerial.Dock = global::System.Windows.Forms.DockStyle.Fill;
			this.lblSerial.Font = new global::System.Drawing.Font("Segoe UI", 16f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
			this.lblSerial.Identifier = "";
			this.lblSerial.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblSerial.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblSerial.Location = new global::System.Drawing.Point(87, 21);
			this.lblSerial.Name = "lblSerial";
			this.lblSerial.OverrideColor = true;
			this.lblSerial.Prefix = null;
			this.lblSerial.Size = new global::System.Drawing.Size(74, 21);
			this.lblSerial.Suffix = null;
			this.lblSerial.TabIndex = 5;
			this.lblSerial.Text = "[Serial]";
			// 
			// btnSave
			// 
			this.btnSave.Anchor = global::System.Windows.Forms.AnchorStyles.None;
			this.btnSave.AutosizeWidthOnText = false;
			this.btnSave.BackColor = global::System.Drawing.Color.Transparent;
			this.btnSave.DialogResult = global::System.Windows.Forms.DialogResult.None;
			this.btnSave.Enabled = false;
			this.btnSave.Flash = true;
			this.btnSave.Font = new global::System.Drawing.Font("Segoe UI", 12f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
			this.btnSave.Identifier = null;
			this.btnSave.Image = ((global::System.Drawing.Image)(resources.GetObject("btnSave.Image")));
			this.btnSave.LicenseAction = LicenseManager.LicenseAction.None;
			this.btnSave.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnSave.Location = new global::System.Drawing.Point(503, 11);
			this.btnSave.Margin = new global::System.Windows.Forms.Padding(3, 0, 3, 0);
			this.btnSave.MenuStyle = false;
			this.btnSave.MinimumAutosizeWidth = 120;
			this.btnSave.Name = "btnSave";
			this.btnSave.PadAutosizeWidth = 5;
			this.btnSave.Prefix = null;
			this.btnSave.Selected = false;
			this.btnSave.Size = new global::System.Drawing.Size(48, 48);
			this.btnSave.Suffix = null;
			this.btnSave.TabIndex = 0;
			this.btnSave.TextAlign = global::System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// lblSave
			// 
			this.lblSave.Anchor = global::System.Windows.Forms.AnchorStyles.None;
			this.lblSave.AutoSize = true;
			this.lblSave.ForeColor = global::System.Drawing.Color.Black;
			this.lblSave.Identifier = "Save";
			this.lblSave.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblSave.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblSave.Location = new global::System.Drawing.Point(507, 62);
			this.lblSave.Name = "lblSave";
			this.lblSave.OverrideColor = true;
			this.lblSave.Prefix = null;
			this.lblSave.Size = new global::System.Drawing.Size(39, 15);
			this.lblSave.Suffix = null;
			this.lblSave.TabIndex = 4;
			this.lblSave.Text = "[Save]";
			// 
			// pgConfiguration
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.BackColor = System.Drawing.Color.WhiteSmoke;
			this.Controls.Add(this.pnlSections);
			this.Controls.Add(this.pnlFooter);
			this.Font = new global::System.Drawing.Font("Segoe UI", 12f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
			this.Name = "pgConfiguration";
			this.Size = new global::System.Drawing.Size(772, 400);
			this.pnlSections.ResumeLayout(false);
			this.pnlFooter.ResumeLayout(false);
			this.pnlFooter.PerformLayout();
			this.tlpFooter.ResumeLayout(false);
			this.tlpFooter.PerformLayout();
			this.tlpHeader.ResumeLayout(false);
			this.tlpHeader.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.imgDevice)).EndInit();
			this.ResumeLayout(false);
			this.btnSave.Click += this.btnWriteToSetup_Click;
			this.btnLoad.Click += this.btnLoad_Click;
			this.btnSaveCopy.Click += this.btnSaveCopy_Click;
			this.btnUndo.Click += this.btnRefresh_Click;
		}
	}
}
