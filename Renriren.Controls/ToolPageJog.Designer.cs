using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class ToolPageJog : ToolPage
    {

        // Form overrides dispose to clean up the component list.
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

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;
        public decimal DefaultValue { get; set; }

        public string ResultText
        {
            get
            {
                return lblResult.Text;
            }

            set
            {
                lblResult.Text = value;
            }
        }

        public bool Working
        {
            get
            {
                return _Working;
            }

            set
            {
                _Working = value;
                nudJog.Enabled = !Working;
                btnJog.Enabled = !Working;
                trkJog.Enabled = !Working;
                btnCancel.Enabled = !Working;
            }
        }

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.tlpPage = new System.Windows.Forms.TableLayoutPanel();
            this.trkJog = new Renriren.Controls.TrackBar();
            this.lblInfo = new Renriren.Controls.Label();
            this.flpJogNud = new System.Windows.Forms.FlowLayoutPanel();
            this.lblJogNud = new Renriren.Controls.Label();
            this.nudJog = new Renriren.Controls.NumericUpDown();
            this.btnJog = new Renriren.Controls.Button();
            this.tlpResult = new System.Windows.Forms.TableLayoutPanel();
            this.lblResult = new Renriren.Controls.Label();
            this.btnCancel = new Renriren.Controls.Button();
            this.btnSave = new Renriren.Controls.Button();
            this.bgwData = new System.ComponentModel.BackgroundWorker();
            this.bgwCancel = new System.ComponentModel.BackgroundWorker();
            this.bgwReInit = new System.ComponentModel.BackgroundWorker();
            this.bgwSuccess = new System.ComponentModel.BackgroundWorker();
            this.tlpPage.SuspendLayout();
            this.flpJogNud.SuspendLayout();
            (( System.ComponentModel.ISupportInitialize)this.nudJog).BeginInit();
            this.tlpResult.SuspendLayout();
            this.SuspendLayout();
            // 
            // tlpPage
            // 
            this.tlpPage.ColumnCount = 1;
            this.tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpPage.Controls.Add(this.trkJog, 0, 2);
            this.tlpPage.Controls.Add(this.lblInfo, 0, 0);
            this.tlpPage.Controls.Add(this.flpJogNud, 0, 1);
            this.tlpPage.Controls.Add(this.tlpResult, 0, 3);
            this.tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpPage.Location = new System.Drawing.Point(0, 0);
            this.tlpPage.Name = "tlpPage";
            this.tlpPage.RowCount = 5;
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpPage.Size = new System.Drawing.Size(629, 306);
            this.tlpPage.TabIndex = 1;
            // 
            // trkJog
            // 
            this.trkJog.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.trkJog.DoubleTracker = false;
            this.trkJog.Location = new System.Drawing.Point(188, 75);
            this.trkJog.Maximum = new decimal(new int[] {
            3,
            0,
            0,
            0});
            this.trkJog.Minimum = new decimal(new int[] {
            3,
            0,
            0,
            -2147483648});
            this.trkJog.Name = "trkJog";
            this.trkJog.Orientation = Renriren.Controls.TrackBar.TrackBarOrientation.Horizontal;
            this.trkJog.Size = new System.Drawing.Size(252, 23);
            this.trkJog.TabIndex = 13;
            this.trkJog.Text = "TrackBar1";
            this.trkJog.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            this.trkJog.Value2 = new decimal(new int[] {
            100,
            0,
            0,
            0});
            this.trkJog.ValueChanged += new System.EventHandler<System.EventArgs>(this.trkJog_ValueChanged);
            // 
            // lblInfo
            // 
            this.lblInfo.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblInfo.AutoSize = true;
            this.lblInfo.Identifier = null;
            this.lblInfo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblInfo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblInfo.Location = new System.Drawing.Point(275, 10);
            this.lblInfo.Margin = new System.Windows.Forms.Padding(3, 10, 3, 0);
            this.lblInfo.Name = "lblInfo";
            this.lblInfo.OverrideColor = true;
            this.lblInfo.Prefix = null;
            this.lblInfo.Size = new System.Drawing.Size(78, 15);
            this.lblInfo.Suffix = null;
            this.lblInfo.TabIndex = 0;
            this.lblInfo.Text = "[Information]";
            this.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblInfo.TextChanged += new System.EventHandler(this.lblInfo_TextChanged);
            // 
            // flpJogNud
            // 
            this.flpJogNud.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.flpJogNud.AutoSize = true;
            this.flpJogNud.Controls.Add(this.lblJogNud);
            this.flpJogNud.Controls.Add(this.nudJog);
            this.flpJogNud.Controls.Add(this.btnJog);
            this.flpJogNud.Location = new System.Drawing.Point(193, 28);
            this.flpJogNud.Name = "flpJogNud";
            this.flpJogNud.Size = new System.Drawing.Size(243, 41);
            this.flpJogNud.TabIndex = 8;
            // 
            // lblJogNud
            // 
            this.lblJogNud.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblJogNud.AutoSize = true;
            this.lblJogNud.Identifier = "AdjustBy";
            this.lblJogNud.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblJogNud.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblJogNud.Location = new System.Drawing.Point(3, 13);
            this.lblJogNud.Name = "lblJogNud";
            this.lblJogNud.OverrideColor = true;
            this.lblJogNud.Prefix = null;
            this.lblJogNud.Size = new System.Drawing.Size(73, 15);
            this.lblJogNud.Suffix = null;
            this.lblJogNud.TabIndex = 0;
            this.lblJogNud.Text = "[Adjust Info]";
            // 
            // nudJog
            // 
            this.nudJog.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.nudJog.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudJog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudJog.DecimalPlaces = 3;
            this.nudJog.ForeColor = System.Drawing.Color.Black;
            this.nudJog.Increment = new decimal(new int[] {
            1,
            0,
            0,
            65536});
            this.nudJog.InError = false;
            this.nudJog.IsChanged = false;
            this.nudJog.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.nudJog.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.nudJog.Location = new System.Drawing.Point(82, 9);
            this.nudJog.Maximum = new decimal(new int[] {
            3,
            0,
            0,
            0});
            this.nudJog.Minimum = new decimal(new int[] {
            3,
            0,
            0,
            -2147483648});
            this.nudJog.Name = "nudJog";
            this.nudJog.Size = new System.Drawing.Size(67, 23);
            this.nudJog.TabIndex = 1;
            this.nudJog.Value = new decimal(new int[] {
            3,
            0,
            0,
            0});
            // 
            // btnJog
            // 
            this.btnJog.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.btnJog.AutosizeWidthOnText = false;
            this.btnJog.BackColor = System.Drawing.Color.Transparent;
            this.btnJog.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnJog.Flash = false;
            this.btnJog.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnJog.Identifier = "Jog";
            this.btnJog.Image = null;
            this.btnJog.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.btnJog.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.btnJog.Location = new System.Drawing.Point(155, 3);
            this.btnJog.MenuStyle = false;
            this.btnJog.MinimumAutosizeWidth = 20;
            this.btnJog.Name = "btnJog";
            this.btnJog.PadAutosizeWidth = 5;
            this.btnJog.Prefix = null;
            this.btnJog.Selected = false;
            this.btnJog.Size = new System.Drawing.Size(85, 35);
            this.btnJog.Suffix = null;
            this.btnJog.TabIndex = 7;
            this.btnJog.Text = "[Jog]";
            this.btnJog.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnJog.Click += new System.EventHandler(this.btnJog_Click);
            // 
            // tlpResult
            // 
            this.tlpResult.ColumnCount = 3;
            this.tlpResult.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpResult.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpResult.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpResult.Controls.Add(this.lblResult, 1, 0);
            this.tlpResult.Controls.Add(this.btnCancel, 2, 1);
            this.tlpResult.Controls.Add(this.btnSave, 2, 0);
            this.tlpResult.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpResult.Location = new System.Drawing.Point(3, 104);
            this.tlpResult.Name = "tlpResult";
            this.tlpResult.RowCount = 2;
            this.tlpResult.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpResult.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpResult.Size = new System.Drawing.Size(623, 199);
            this.tlpResult.TabIndex = 10;
            // 
            // lblResult
            // 
            this.lblResult.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblResult.AutoSize = true;
            this.lblResult.Identifier = null;
            this.lblResult.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblResult.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblResult.Location = new System.Drawing.Point(288, 76);
            this.lblResult.Name = "lblResult";
            this.lblResult.OverrideColor = true;
            this.lblResult.Prefix = null;
            this.lblResult.Size = new System.Drawing.Size(47, 15);
            this.lblResult.Suffix = null;
            this.lblResult.TabIndex = 9;
            this.lblResult.Text = "[Result]";
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.btnCancel.AutosizeWidthOnText = false;
            this.btnCancel.BackColor = System.Drawing.Color.Transparent;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnCancel.Flash = false;
            this.btnCancel.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnCancel.Identifier = "Cancel";
            this.btnCancel.Image = null;
            this.btnCancel.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.btnCancel.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.btnCancel.Location = new System.Drawing.Point(535, 171);
            this.btnCancel.MenuStyle = false;
            this.btnCancel.MinimumAutosizeWidth = 20;
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.PadAutosizeWidth = 5;
            this.btnCancel.Prefix = null;
            this.btnCancel.Selected = false;
            this.btnCancel.Size = new System.Drawing.Size(85, 25);
            this.btnCancel.Suffix = null;
            this.btnCancel.TabIndex = 6;
            this.btnCancel.Text = "[Cancel]";
            this.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnSave
            // 
            this.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.btnSave.AutosizeWidthOnText = false;
            this.btnSave.BackColor = System.Drawing.Color.Transparent;
            this.btnSave.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnSave.Flash = true;
            this.btnSave.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnSave.Identifier = "Save";
            this.btnSave.Image = null;
            this.btnSave.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.btnSave.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.btnSave.Location = new System.Drawing.Point(535, 140);
            this.btnSave.MenuStyle = false;
            this.btnSave.MinimumAutosizeWidth = 20;
            this.btnSave.Name = "btnSave";
            this.btnSave.PadAutosizeWidth = 5;
            this.btnSave.Prefix = null;
            this.btnSave.Selected = false;
            this.btnSave.Size = new System.Drawing.Size(85, 25);
            this.btnSave.Suffix = null;
            this.btnSave.TabIndex = 10;
            this.btnSave.Text = "[Save]";
            this.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // bgwReInit
            // 
            this.bgwReInit.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwReInit_DoWork);
            // 
            // bgwData
            // 
            this.bgwData.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwData_DoWork);
            this.bgwData.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwData_RunWorkerCompleted);
            // 
            // bgwCancel
            // 
            this.bgwCancel.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwCancel_DoWork);
            // 
            // bgwSuccess
            // 
            this.bgwSuccess.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwSuccess_DoWork);
            // 
            // ToolPageJog
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.tlpPage);
            this.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.Name = "ToolPageJog";
            this.Size = new System.Drawing.Size(629, 306);
            this.tlpPage.ResumeLayout(false);
            this.tlpPage.PerformLayout();
            this.flpJogNud.ResumeLayout(false);
            this.flpJogNud.PerformLayout();
            (( System.ComponentModel.ISupportInitialize)this.nudJog).EndInit();
            this.tlpResult.ResumeLayout(false);
            this.tlpResult.PerformLayout();
            this.ResumeLayout(false);

        }

        internal System.Windows.Forms.TableLayoutPanel tlpPage;
        internal Renriren.Controls.Label lblInfo;
        internal Renriren.Controls.NumericUpDown nudJog;
        internal System.ComponentModel.BackgroundWorker bgwData;
        internal Renriren.Controls.Button btnCancel;
        internal System.ComponentModel.BackgroundWorker bgwCancel;
        internal System.ComponentModel.BackgroundWorker bgwReInit;

        internal System.ComponentModel.BackgroundWorker bgwSuccess;
        internal System.Windows.Forms.FlowLayoutPanel flpJogNud;
        internal Renriren.Controls.Label lblJogNud;
        internal Renriren.Controls.Button btnJog;
        internal Renriren.Controls.Label lblResult;
        internal System.Windows.Forms.TableLayoutPanel tlpResult;
        internal Renriren.Controls.TrackBar trkJog;
        internal Renriren.Controls.Button btnSave;
        public bool _Working;
    }
}
