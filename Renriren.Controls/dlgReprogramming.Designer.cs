using System.Windows.Forms;
using System;
using System.Drawing;
using Microsoft.VisualBasic;
using Renriren.Device;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class dlgReprogramming : Dialog
    {
        //Form overrides dispose to clean up the component list.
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
        internal Button btnOK;
        internal System.Windows.Forms.OpenFileDialog dlgOpen;
        internal TextBox txtOutput;
        internal Label lblInfo;
        internal Button btnProgram;
        internal Button btnFile;
        internal TextBox txtFile;
        internal ProgressBar prgReprogram;
        internal System.ComponentModel.BackgroundWorker bgwProgram;
        internal System.ComponentModel.BackgroundWorker bgwExit;
        internal Label lblWarning;
        internal TableLayoutPanel tlpDialog;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            btnOK = new Button();
            dlgOpen = new System.Windows.Forms.OpenFileDialog();
            prgReprogram = new ProgressBar();
            txtFile = new TextBox();
            btnFile = new Button();
            btnProgram = new Button();
            lblInfo = new Label();
            txtOutput = new TextBox();
            bgwProgram = new System.ComponentModel.BackgroundWorker();
            bgwExit = new System.ComponentModel.BackgroundWorker();
            lblWarning = new Label();
            tlpDialog = new TableLayoutPanel();
            pnlDialog.SuspendLayout();
            tlpDialog.SuspendLayout();
            SuspendLayout();
            // 
            // pnlDialog
            // 
            pnlDialog.Controls.Add(tlpDialog);
            pnlDialog.Size = new Size(577, 460);
            pnlDialog.Controls.SetChildIndex(tlpDialog, 0);
            // 
            // btnOK
            // 
            btnOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnOK.AutosizeWidthOnText = false;
            btnOK.BackColor = Color.Transparent;
            tlpDialog.SetColumnSpan(btnOK, 2);
            btnOK.DialogResult = DialogResult.None;
            btnOK.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnOK.Identifier = "Close";
            btnOK.Image = null;
            btnOK.LicenseAction = LicenseManager.LicenseAction.None;
            btnOK.LicenseType = LicenseManager.LicenseType.Standard;
            btnOK.Location = new Point(472, 386);
            btnOK.MenuStyle = false;
            btnOK.MinimumAutosizeWidth = 20;
            btnOK.Name = "btnOK";
            btnOK.PadAutosizeWidth = 5;
            btnOK.Prefix = null;
            btnOK.Selected = false;
            btnOK.Size = new Size(80, 30);
            btnOK.Suffix = null;
            btnOK.TabIndex = 14;
            btnOK.Text = "OK";
            btnOK.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // dlgOpen
            // 
            dlgOpen.DefaultExt = "cdil";
            dlgOpen.Filter = "Renriren Firmware Update (*.cdil)|*.cdil";
            // 
            // prgReprogram
            // 
            prgReprogram.BackColor = Color.Transparent;
            tlpDialog.SetColumnSpan(prgReprogram, 2);
            prgReprogram.Dock = DockStyle.Fill;
            prgReprogram.HasBorder = false;
            prgReprogram.Identifier = null;
            prgReprogram.Location = new Point(23, 193);
            prgReprogram.Max = 100;
            prgReprogram.Mode = ProgressBar.ProgressBarMode.Normal;
            prgReprogram.Name = "prgReprogram";
            prgReprogram.Prefix = null;
            prgReprogram.Size = new Size(529, 28);
            prgReprogram.Suffix = null;
            prgReprogram.TabIndex = 15;
            prgReprogram.Value = 0;
            prgReprogram.Visible = false;
            // 
            // txtFile
            // 
            txtFile.BorderStyle = BorderStyle.FixedSingle;
            txtFile.Dock = DockStyle.Fill;
            txtFile.Identifier = null;
            txtFile.IsChanged = false;
            txtFile.IsError = false;
            txtFile.IsReadOnly = false;
            txtFile.LicenseAction = LicenseManager.LicenseAction.None;
            txtFile.LicenseType = LicenseManager.LicenseType.Standard;
            txtFile.Location = new Point(23, 58);
            txtFile.Name = "txtFile";
            txtFile.Prefix = null;
            txtFile.Size = new Size(490, 23);
            txtFile.Suffix = null;
            txtFile.TabIndex = 16;
            // 
            // btnFile
            // 
            btnFile.AutosizeWidthOnText = false;
            btnFile.BackColor = Color.Transparent;
            btnFile.DialogResult = DialogResult.None;
            btnFile.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnFile.Identifier = null;
            btnFile.Image = null;
            btnFile.LicenseAction = LicenseManager.LicenseAction.None;
            btnFile.LicenseType = LicenseManager.LicenseType.Standard;
            btnFile.Location = new Point(519, 58);
            btnFile.MenuStyle = false;
            btnFile.MinimumAutosizeWidth = 20;
            btnFile.Name = "btnFile";
            btnFile.PadAutosizeWidth = 5;
            btnFile.Prefix = null;
            btnFile.Selected = false;
            btnFile.Size = new Size(33, 23);
            btnFile.Suffix = null;
            btnFile.TabIndex = 17;
            btnFile.Text = "...";
            btnFile.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // btnProgram
            // 
            btnProgram.Anchor = AnchorStyles.Top;
            btnProgram.AutosizeWidthOnText = false;
            btnProgram.BackColor = Color.Transparent;
            tlpDialog.SetColumnSpan(btnProgram, 2);
            btnProgram.DialogResult = DialogResult.None;
            btnProgram.Enabled = false;
            btnProgram.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnProgram.Identifier = null;
            btnProgram.Image = null;
            btnProgram.LicenseAction = LicenseManager.LicenseAction.None;
            btnProgram.LicenseType = LicenseManager.LicenseType.Standard;
            btnProgram.Location = new Point(229, 94);
            btnProgram.Margin = new Padding(3, 10, 3, 10);
            btnProgram.MenuStyle = false;
            btnProgram.MinimumAutosizeWidth = 20;
            btnProgram.Name = "btnProgram";
            btnProgram.PadAutosizeWidth = 5;
            btnProgram.Prefix = null;
            btnProgram.Selected = false;
            btnProgram.Size = new Size(117, 34);
            btnProgram.Suffix = null;
            btnProgram.TabIndex = 18;
            btnProgram.Text = "Program Device";
            btnProgram.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // lblInfo
            // 
            lblInfo.AutoSize = true;
            tlpDialog.SetColumnSpan(lblInfo, 2);
            lblInfo.Dock = DockStyle.Fill;
            lblInfo.Identifier = null;
            lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
            lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
            lblInfo.Location = new Point(23, 40);
            lblInfo.Margin = new Padding(3, 30, 3, 0);
            lblInfo.Name = "lblInfo";
            lblInfo.OverrideColor = false;
            lblInfo.Prefix = null;
            lblInfo.Size = new Size(529, 15);
            lblInfo.Suffix = null;
            lblInfo.TabIndex = 19;
            lblInfo.Text = "Select the firmware update you would like to apply to the device:";
            // 
            // txtOutput
            // 
            txtOutput.BorderStyle = BorderStyle.FixedSingle;
            tlpDialog.SetColumnSpan(txtOutput, 2);
            txtOutput.Dock = DockStyle.Fill;
            txtOutput.Identifier = null;
            txtOutput.IsChanged = false;
            txtOutput.IsError = false;
            txtOutput.IsReadOnly = false;
            txtOutput.LicenseAction = LicenseManager.LicenseAction.None;
            txtOutput.LicenseType = LicenseManager.LicenseType.Standard;
            txtOutput.Location = new Point(23, 227);
            txtOutput.Multiline = true;
            txtOutput.Name = "txtOutput";
            txtOutput.Prefix = null;
            txtOutput.Size = new Size(529, 153);
            txtOutput.Suffix = null;
            txtOutput.TabIndex = 20;
            txtOutput.Visible = false;
            // 
            // bgwProgram
            // 
            bgwProgram.WorkerReportsProgress = true;
            // 
            // lblWarning
            // 
            tlpDialog.SetColumnSpan(lblWarning, 2);
            lblWarning.Font = new Font("Segoe UI", 16.0f, FontStyle.Bold, GraphicsUnit.Pixel);
            lblWarning.ForeColor = Color.Black;
            lblWarning.Identifier = "DownloadWarning";
            lblWarning.LicenseAction = LicenseManager.LicenseAction.None;
            lblWarning.LicenseType = LicenseManager.LicenseType.Standard;
            lblWarning.Location = new Point(30, 138);
            lblWarning.Margin = new Padding(10, 0, 10, 0);
            lblWarning.Name = "lblWarning";
            lblWarning.OverrideColor = false;
            lblWarning.Padding = new Padding(0, 0, 0, 10);
            lblWarning.Prefix = null;
            lblWarning.Size = new Size(515, 52);
            lblWarning.Suffix = null;
            lblWarning.TabIndex = 21;
            lblWarning.Text = "DO NOT INTERRUPT THIS PROCESS," + '\r' + '\n' + "PERMANENT DAMAGE MAY BE CAUSED";
            lblWarning.TextAlign = ContentAlignment.MiddleCenter;
            lblWarning.Visible = false;
            // 
            // tlpDialog
            // 
            tlpDialog.ColumnCount = 2;
            tlpDialog.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
            tlpDialog.ColumnStyles.Add(new ColumnStyle());
            tlpDialog.Controls.Add(btnOK, 0, 6);
            tlpDialog.Controls.Add(lblInfo, 0, 0);
            tlpDialog.Controls.Add(lblWarning, 0, 3);
            tlpDialog.Controls.Add(btnFile, 1, 1);
            tlpDialog.Controls.Add(btnProgram, 0, 2);
            tlpDialog.Controls.Add(txtFile, 0, 1);
            tlpDialog.Controls.Add(txtOutput, 0, 5);
            tlpDialog.Controls.Add(prgReprogram, 0, 4);
            tlpDialog.Dock = DockStyle.Fill;
            tlpDialog.Location = new Point(0, 29);
            tlpDialog.Margin = new Padding(10, 30, 10, 10);
            tlpDialog.Name = "tlpDialog";
            tlpDialog.Padding = new Padding(20, 10, 20, 10);
            tlpDialog.RowCount = 7;
            tlpDialog.RowStyles.Add(new RowStyle());
            tlpDialog.RowStyles.Add(new RowStyle());
            tlpDialog.RowStyles.Add(new RowStyle());
            tlpDialog.RowStyles.Add(new RowStyle());
            tlpDialog.RowStyles.Add(new RowStyle());
            tlpDialog.RowStyles.Add(new RowStyle(SizeType.Percent, 100.0f));
            tlpDialog.RowStyles.Add(new RowStyle());
            tlpDialog.Size = new Size(575, 429);
            tlpDialog.TabIndex = 22;
            // 
            // dlgReprogramming
            // 
            AutoScaleMode = AutoScaleMode.None;
            ClientSize = new Size(577, 460);
            Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            ForeColor = Color.White;
            HideCloseButton = false;
            Identifier = "";
            Image = null;
            Name = "dlgReprogramming";
            Text = "Reprogramming";
            pnlDialog.ResumeLayout(false);
            tlpDialog.ResumeLayout(false);
            tlpDialog.PerformLayout();
            ResumeLayout(false);
            Load += new System.EventHandler(dlgReprogramming_Load);
            txtFile.TextChanged += new System.EventHandler(txtFile_TextChanged);
            btnFile.Click += new System.EventHandler(btnFile_Click);
            btnProgram.Click += new System.EventHandler(btnProgram_Click);
            bgwProgram.DoWork += new System.ComponentModel.DoWorkEventHandler(bgwProgram_DoWork);
            bgwProgram.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(bgwProgram_ProgressChanged);
            bgwProgram.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(bgwProgram_RunWorkerCompleted);
            btnOK.Click += new System.EventHandler(btnOK_Click);
            bgwExit.DoWork += new System.ComponentModel.DoWorkEventHandler(bgwExit_DoWork);
            bgwExit.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(bgwExit_RunWorkerCompleted);
        }

        private bool InstanceFieldsInitialized = false;

        private void InitializeInstanceFields()
        {
            _Reprogrammer = new Reprogrammer();
        }

        [System.Runtime.CompilerServices.AccessedThroughProperty("Reprogrammer")]
        private Reprogrammer _Reprogrammer;

        private Reprogrammer Reprogrammer
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get
            {
                return _Reprogrammer;
            }

            [System.Diagnostics.DebuggerNonUserCode()]
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                if (_Reprogrammer != null)
                {
                    _Reprogrammer.ProgressReport -= Reprogrammer_ProgressReport;
                }

                _Reprogrammer = value;
                if (_Reprogrammer != null)
                {
                    _Reprogrammer.ProgressReport += Reprogrammer_ProgressReport;
                }
            }
        }

        public dlgReprogramming()
        {
            if (!InstanceFieldsInitialized)
            {
                InstanceFieldsInitialized = true;
                InitializeInstanceFields();
            }

            InitializeComponent();
        }
    }
}
