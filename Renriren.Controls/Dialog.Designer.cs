using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Renriren.Controls.My_Project;

namespace Renriren.Controls
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class Dialog : Container
    {

        // Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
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

        // Required by the Windows Form Designer
        private IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(Dialog));
            pnlDialog = new Panel();
            pnlBarCentre = new Bar();
            tlpTopBar = new TableLayoutPanel();
            lblHeader = new Label();
            lblImg = new Label();
            btnClose = new Button();
            pnlDialog.SuspendLayout();
            pnlBarCentre.SuspendLayout();
            tlpTopBar.SuspendLayout();
            SuspendLayout();
            // 
            // pnlDialog
            // 
            pnlDialog.BackgroundStyle = Panel.PanelBackgroundStyle.Standard;
            pnlDialog.BorderBottom = false;
            pnlDialog.BorderLeft = false;
            pnlDialog.BorderRight = false;
            pnlDialog.BorderStyle = BorderStyle.FixedSingle;
            pnlDialog.BorderTop = false;
            pnlDialog.Controls.Add(pnlBarCentre);
            pnlDialog.Dock = DockStyle.Fill;
            pnlDialog.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
            pnlDialog.Highlight = false;
            pnlDialog.Location = new Point(0, 0);
            pnlDialog.Margin = new Padding(0);
            pnlDialog.Name = "pnlDialog";
            pnlDialog.Size = new Size(320, 240);
            pnlDialog.TabIndex = 0;
            // 
            // pnlBarCentre
            // 
            pnlBarCentre.BackColor = Color.Transparent;
            pnlBarCentre.Controls.Add(tlpTopBar);
            pnlBarCentre.Dock = DockStyle.Top;
            pnlBarCentre.ForeColor = System.Drawing.SystemColors.ControlText;
            pnlBarCentre.Location = new Point(0, 0);
            pnlBarCentre.Margin = new Padding(0);
            pnlBarCentre.Name = "pnlBarCentre";
            pnlBarCentre.Size = new Size(318, 29);
            pnlBarCentre.TabIndex = 2;
            // 
            // tlpTopBar
            // 
            tlpTopBar.BackColor = Color.Transparent;
            tlpTopBar.ColumnCount = 3;
            tlpTopBar.ColumnStyles.Add(new ColumnStyle());
            tlpTopBar.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            tlpTopBar.ColumnStyles.Add(new ColumnStyle());
            tlpTopBar.Controls.Add(lblHeader, 1, 0);
            tlpTopBar.Controls.Add(lblImg, 0, 0);
            tlpTopBar.Controls.Add(btnClose, 2, 0);
            tlpTopBar.Dock = DockStyle.Fill;
            tlpTopBar.Location = new Point(0, 0);
            tlpTopBar.Margin = new Padding(3, 4, 3, 4);
            tlpTopBar.Name = "tlpTopBar";
            tlpTopBar.RowCount = 1;
            tlpTopBar.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
            tlpTopBar.Size = new Size(318, 29);
            tlpTopBar.TabIndex = 0;
            // 
            // lblHeader
            // 
            lblHeader.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            lblHeader.AutoSize = true;
            lblHeader.Font = new Font("Segoe UI", 14f, FontStyle.Regular, GraphicsUnit.Pixel);
            lblHeader.Identifier = null;
            lblHeader.LicenseAction = LicenseManager.LicenseAction.None;
            lblHeader.LicenseType = LicenseManager.LicenseType.Standard;
            lblHeader.Location = new Point(25, 5);
            lblHeader.Margin = new Padding(0);
            lblHeader.Name = "lblHeader";
            lblHeader.OverrideColor = false;
            lblHeader.Prefix = null;
            lblHeader.Size = new Size(262, 19);
            lblHeader.Suffix = null;
            lblHeader.TabIndex = 3;
            lblHeader.Text = "[Header]";
            lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // lblImg
            // 
            lblImg.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            lblImg.Identifier = null;
            lblImg.LicenseAction = LicenseManager.LicenseAction.None;
            lblImg.LicenseType = LicenseManager.LicenseType.Standard;
            lblImg.Location = new Point(5, 7);
            lblImg.Margin = new Padding(5, 1, 0, 0);
            lblImg.Name = "lblImg";
            lblImg.OverrideColor = true;
            lblImg.Prefix = null;
            lblImg.Size = new Size(20, 16);
            lblImg.Suffix = null;
            lblImg.TabIndex = 4;
            // 
            // btnClose
            // 
            btnClose.AutosizeWidthOnText = false;
            btnClose.BackColor = Color.Transparent;
            btnClose.DialogResult = DialogResult.None;
            btnClose.Dock = DockStyle.Fill;
            btnClose.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnClose.Identifier = null;
            btnClose.Image = (Image)resources.GetObject("btnClose.Image");
            btnClose.LicenseAction = LicenseManager.LicenseAction.None;
            btnClose.LicenseType = LicenseManager.LicenseType.Standard;
            btnClose.Location = new Point(287, 0);
            btnClose.Margin = new Padding(0);
            btnClose.MenuStyle = true;
            btnClose.MinimumAutosizeWidth = 20;
            btnClose.Name = "btnClose";
            btnClose.PadAutosizeWidth = 5;
            btnClose.Prefix = null;
            btnClose.Selected = false;
            btnClose.Size = new Size(31, 29);
            btnClose.Suffix = null;
            btnClose.TabIndex = 2;
            btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Dialog
            // 
            AutoScaleMode = AutoScaleMode.None;
            ClientSize = new Size(320, 240);
            Controls.Add(pnlDialog);
            DoubleBuffered = true;
            Font = new Font("Segoe UI", 14f, FontStyle.Regular, GraphicsUnit.Pixel);
            ForeColor = Color.Black;
            FormBorderStyle = FormBorderStyle.None;
            Margin = new Padding(3, 4, 3, 4);
            MaximizeBox = false;
            MinimizeBox = false;
            MinimumSize = new Size(320, 240);
            Name = "Dialog";
            Text = "Renriren App";
            pnlDialog.ResumeLayout(false);
            pnlBarCentre.ResumeLayout(false);
            tlpTopBar.ResumeLayout(false);
            tlpTopBar.PerformLayout();
            ResumeLayout(false);
            btnClose.Click += btnClose_Click;
            TextChanged += Dialog_TextChanged;
            lblHeader.MouseDown += lblHeader_MouseDown;
            lblImg.MouseDown += lblHeader_MouseDown;
            lblHeader.MouseUp += lblHeader_MouseUp;
            lblImg.MouseUp += lblHeader_MouseUp;
            lblHeader.MouseMove += lblHeader_MouseMove;
            lblImg.MouseMove += lblHeader_MouseMove;
        }

        internal TableLayoutPanel tlpTopBar;
        protected internal Panel pnlDialog;
        internal Label lblImg;
        internal Bar pnlBarCentre;
        protected internal Label lblHeader;
        protected internal Button btnClose;
    }
}
