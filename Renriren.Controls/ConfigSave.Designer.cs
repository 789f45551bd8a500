namespace Renriren.Controls {
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class ConfigSave : Dialog
    {
        private global::System.ComponentModel.IContainer components;

        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try {
                if (disposing && components != null) {
                    components.Dispose();
                }
            }
            finally {
                base.Dispose(disposing);
            }
        }

        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.prgBar = new Renriren.Controls.ProgressBar();
            this.btnOK = new Renriren.Controls.Button();
            this.lvwFeedback = new Renriren.Controls.ListViewEx();
            this.tmrDot = new global::System.Windows.Forms.Timer(this.components);
            this.pnlDialog.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlDialog
            // 
            this.pnlDialog.Controls.Add(this.lvwFeedback);
            this.pnlDialog.Controls.Add(this.btnOK);
            this.pnlDialog.Controls.Add(this.prgBar);
            this.pnlDialog.Size = new System.Drawing.Size(550, 370);
            this.pnlDialog.Controls.SetChildIndex(this.prgBar, 0);
            this.pnlDialog.Controls.SetChildIndex(this.btnOK, 0);
            this.pnlDialog.Controls.SetChildIndex(this.lvwFeedback, 0);
            // 
            // prgBar
            // 
            this.prgBar.BackColor = global::System.Drawing.Color.Transparent;
            this.prgBar.HasBorder = false;
            this.prgBar.Identifier = null;
            this.prgBar.Location = new global::System.Drawing.Point(11, 283);
            this.prgBar.Max = 100;
            this.prgBar.Mode = Renriren.Controls.ProgressBar.ProgressBarMode.Normal;
            this.prgBar.Name = "prgBar";
            this.prgBar.Prefix = null;
            this.prgBar.Size = new System.Drawing.Size(526, 34);
            this.prgBar.Suffix = null;
            this.prgBar.TabIndex = 3;
            this.prgBar.Text = "[Progress]";
            this.prgBar.Value = 0;
            // 
            // btnOK
            // 
            this.btnOK.AutosizeWidthOnText = false;
            this.btnOK.BackColor = global::System.Drawing.Color.Transparent;
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnOK.Font = new global::System.Drawing.Font("Segoe UI", 12f, global::System.Drawing.GraphicsUnit.Pixel);
            this.btnOK.Identifier = null;
            this.btnOK.Image = null;
            this.btnOK.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnOK.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnOK.Location = new global::System.Drawing.Point(431, 323);
            this.btnOK.MenuStyle = false;
            this.btnOK.MinimumAutosizeWidth = 20;
            this.btnOK.Name = "btnOK";
            this.btnOK.PadAutosizeWidth = 5;
            this.btnOK.Prefix = null;
            this.btnOK.Selected = false;
            this.btnOK.Size = new System.Drawing.Size(106, 34);
            this.btnOK.Suffix = null;
            this.btnOK.TabIndex = 4;
            this.btnOK.Text = "OK";
            this.btnOK.TextAlign = global::System.Drawing.ContentAlignment.MiddleCenter;
            this.btnOK.Visible = false;
            // 
            // lvwFeedback
            // 
            this.lvwFeedback.Location = new global::System.Drawing.Point(11, 39);
            this.lvwFeedback.Margin = new System.Windows.Forms.Padding(10);
            this.lvwFeedback.Name = "lvwFeedback";
            this.lvwFeedback.Size = new System.Drawing.Size(526, 231);
            this.lvwFeedback.TabIndex = 5;
            // 
            // tmrDot
            // 
            this.tmrDot.Interval = 1000;
            // 
            // ConfigSave
            // 
            this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(550, 370);
            this.HideCloseButton = false;
            this.Image = null;
            this.Name = "ConfigSave";
            this.Text = "Saving Configuration...";
            this.pnlDialog.ResumeLayout(false);
            this.ResumeLayout(false);
            this.Load += new global::System.EventHandler(this.ConfigSave_Load);
            this.tmrDot.Tick += new global::System.EventHandler(this.tmrDot_Tick);
        }

        internal Renriren.Controls.ListViewEx lvwFeedback;
        internal Renriren.Controls.Button btnOK;
        internal Renriren.Controls.ProgressBar prgBar;
        internal global::System.Windows.Forms.Timer tmrDot;
    }
}
