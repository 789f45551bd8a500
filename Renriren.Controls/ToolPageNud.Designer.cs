using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class ToolPageNud : ToolPage
    {

        // Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && (components != null))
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
        internal System.Windows.Forms.TableLayoutPanel tlpPage;
        protected internal Label lblInfo;
        protected internal NumericUpDown nudValue;
        internal Button btnApply;
        internal Label lblResult;
        internal System.ComponentModel.BackgroundWorker bgwData;
        internal Processing prcImage;
        internal Button btnCancel;
        internal System.ComponentModel.BackgroundWorker bgwCancel;
        internal System.ComponentModel.BackgroundWorker bgwReInit;
        internal System.ComponentModel.BackgroundWorker bgwSuccess;
        public bool _Working = default;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            tlpPage = new System.Windows.Forms.TableLayoutPanel();
            btnCancel = new Button();
            prcImage = new Processing();
            lblInfo = new Label();
            nudValue = new NumericUpDown();
            btnApply = new Button();
            lblResult = new Label();
            bgwData = new System.ComponentModel.BackgroundWorker();
            bgwCancel = new System.ComponentModel.BackgroundWorker();
            bgwReInit = new System.ComponentModel.BackgroundWorker();
            bgwSuccess = new System.ComponentModel.BackgroundWorker();
            tlpPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)nudValue).BeginInit();
            SuspendLayout();
            // 
            // tlpPage
            // 
            tlpPage.ColumnCount = 1;
            tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            tlpPage.Controls.Add(btnCancel, 0, 5);
            tlpPage.Controls.Add(prcImage, 0, 0);
            tlpPage.Controls.Add(lblInfo, 0, 1);
            tlpPage.Controls.Add(nudValue, 0, 2);
            tlpPage.Controls.Add(btnApply, 0, 4);
            tlpPage.Controls.Add(lblResult, 0, 3);
            tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
            tlpPage.Location = new System.Drawing.Point(0, 0);
            tlpPage.Name = "tlpPage";
            tlpPage.RowCount = 6;
            tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0f));
            tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0f));
            tlpPage.Size = new System.Drawing.Size(629, 306);
            tlpPage.TabIndex = 1;
            // 
            // btnCancel
            // 
            btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Right;
            btnCancel.AutosizeWidthOnText = false;
            btnCancel.BackColor = System.Drawing.Color.Transparent;
            btnCancel.DialogResult = System.Windows.Forms.DialogResult.None;
            btnCancel.Flash = false;
            btnCancel.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            btnCancel.Identifier = "Cancel";
            btnCancel.Image = null;
            btnCancel.LicenseAction = LicenseManager.LicenseAction.None;
            btnCancel.LicenseType = LicenseManager.LicenseType.Standard;
            btnCancel.Location = new System.Drawing.Point(541, 279);
            btnCancel.MenuStyle = false;
            btnCancel.MinimumAutosizeWidth = 20;
            btnCancel.Name = "btnCancel";
            btnCancel.PadAutosizeWidth = 5;
            btnCancel.Prefix = null;
            btnCancel.Selected = false;
            btnCancel.Size = new System.Drawing.Size(85, 24);
            btnCancel.Suffix = null;
            btnCancel.TabIndex = 6;
            btnCancel.Text = "[Cancel]";
            btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // prcImage
            // 
            prcImage.BackColor = System.Drawing.Color.Transparent;
            prcImage.DontDraw = false;
            prcImage.Dual = false;
            prcImage.GradientColorA = System.Drawing.Color.FromArgb(System.Convert.ToInt32(System.Convert.ToByte(242)), System.Convert.ToInt32(System.Convert.ToByte(242)), System.Convert.ToInt32(System.Convert.ToByte(242)));
            prcImage.GradientColorB = System.Drawing.Color.FromArgb(System.Convert.ToInt32(System.Convert.ToByte(247)), System.Convert.ToInt32(System.Convert.ToByte(151)), System.Convert.ToInt32(System.Convert.ToByte(38)));
            prcImage.GradientColorDualA = System.Drawing.Color.FromArgb(System.Convert.ToInt32(System.Convert.ToByte(242)), System.Convert.ToInt32(System.Convert.ToByte(242)), System.Convert.ToInt32(System.Convert.ToByte(242)));
            prcImage.GradientColorDualB = System.Drawing.Color.FromArgb(System.Convert.ToInt32(System.Convert.ToByte(247)), System.Convert.ToInt32(System.Convert.ToByte(151)), System.Convert.ToInt32(System.Convert.ToByte(38)));
            prcImage.Location = new System.Drawing.Point(3, 3);
            prcImage.MaximumSize = new System.Drawing.Size(26, 26);
            prcImage.MinimumSize = new System.Drawing.Size(26, 26);
            prcImage.Name = "prcImage";
            prcImage.Size = new System.Drawing.Size(26, 26);
            prcImage.TabIndex = 5;
            prcImage.Thickness = 4;
            prcImage.Visible = false;
            // 
            // lblInfo
            // 
            lblInfo.Anchor = System.Windows.Forms.AnchorStyles.None;
            lblInfo.AutoSize = true;
            lblInfo.Identifier = null;
            lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
            lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
            lblInfo.Location = new System.Drawing.Point(275, 73);
            lblInfo.Name = "lblInfo";
            lblInfo.OverrideColor = true;
            lblInfo.Prefix = null;
            lblInfo.Size = new System.Drawing.Size(78, 15);
            lblInfo.Suffix = null;
            lblInfo.TabIndex = 0;
            lblInfo.Text = "[Information]";
            lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // nudValue
            // 
            nudValue.Anchor = System.Windows.Forms.AnchorStyles.None;
            nudValue.BackColor = System.Drawing.Color.WhiteSmoke;
            nudValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            nudValue.DecimalPlaces = 3;
            nudValue.ForeColor = System.Drawing.Color.Black;
            nudValue.Increment = new decimal(new int[] { 1, 0, 0, 65536 });
            nudValue.InError = false;
            nudValue.IsChanged = false;
            nudValue.LicenseAction = LicenseManager.LicenseAction.None;
            nudValue.LicenseType = LicenseManager.LicenseType.Standard;
            nudValue.Location = new System.Drawing.Point(233, 134);
            nudValue.Maximum = new decimal(new int[] { 30, 0, 0, 0 });
            nudValue.Name = "nudValue";
            nudValue.Size = new System.Drawing.Size(162, 23);
            nudValue.TabIndex = 1;
            nudValue.UnitString = "";
            nudValue.Value = new decimal(new int[] { 22, 0, 0, 0 });
            // 
            // btnApply
            // 
            btnApply.Anchor = System.Windows.Forms.AnchorStyles.None;
            btnApply.AutosizeWidthOnText = false;
            btnApply.BackColor = System.Drawing.Color.Transparent;
            btnApply.DialogResult = System.Windows.Forms.DialogResult.None;
            btnApply.Flash = true;
            btnApply.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            btnApply.Identifier = "Apply";
            btnApply.Image = null;
            btnApply.LicenseAction = LicenseManager.LicenseAction.None;
            btnApply.LicenseType = LicenseManager.LicenseType.Standard;
            btnApply.Location = new System.Drawing.Point(233, 206);
            btnApply.MenuStyle = false;
            btnApply.MinimumAutosizeWidth = 20;
            btnApply.Name = "btnApply";
            btnApply.PadAutosizeWidth = 5;
            btnApply.Prefix = null;
            btnApply.Selected = false;
            btnApply.Size = new System.Drawing.Size(162, 39);
            btnApply.Suffix = null;
            btnApply.TabIndex = 2;
            btnApply.Text = "[Apply]";
            btnApply.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblResult
            // 
            lblResult.Anchor = System.Windows.Forms.AnchorStyles.Top;
            lblResult.AutoSize = true;
            lblResult.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
            lblResult.ForeColor = System.Drawing.Color.Black;
            lblResult.Identifier = null;
            lblResult.LicenseAction = LicenseManager.LicenseAction.None;
            lblResult.LicenseType = LicenseManager.LicenseType.Standard;
            lblResult.Location = new System.Drawing.Point(314, 160);
            lblResult.Name = "lblResult";
            lblResult.OverrideColor = true;
            lblResult.Prefix = null;
            lblResult.Size = new System.Drawing.Size(0, 15);
            lblResult.Suffix = null;
            lblResult.TabIndex = 3;
            // 
            // ToolPageNud
            // 
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            Controls.Add(tlpPage);
            Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            Name = "ToolPageNud";
            Size = new System.Drawing.Size(629, 306);
            tlpPage.ResumeLayout(false);
            tlpPage.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)nudValue).EndInit();
            ResumeLayout(false);
            bgwReInit.DoWork += bgwReInit_DoWork;
            bgwReInit.RunWorkerCompleted += bgwReInit_RunWorkerCompleted;
            btnApply.Click += btnApply_Click;
            bgwData.DoWork += bgwData_DoWork;
            bgwData.RunWorkerCompleted += bgwData_RunWorkerCompleted;
            btnCancel.Click += btnCancel_Click;
            bgwCancel.DoWork += bgwCancel_DoWork;
            bgwSuccess.DoWork += bgwSuccess_DoWork;
            bgwSuccess.RunWorkerCompleted += bgwSuccess_RunWorkerCompleted;
        }

        public decimal DefaultValue { get; set; }

        public string CancelText
        {
            get
            {
                return btnCancel.Text;
            }

            set
            {
                btnCancel.Text = value;
            }
        }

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
                nudValue.Enabled = !Working;
                btnApply.Enabled = !Working;
                btnCancel.Enabled = !Working;
                prcImage.Visible = Working;
            }
        }

    }
}
