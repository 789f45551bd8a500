using Microsoft.VisualBasic;
using System.ComponentModel;
using System.Diagnostics;
using System;
using Microsoft.VisualBasic.CompilerServices;
using Renriren.Device;
using System.Windows.Forms;
using System.Drawing;
using Renriren.Controls.My_Project;
using System.Threading;
using System.Runtime.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class swpFirmwareReprogram : ServiceWizardPage
    {

        // This class overrides Dispose to clean up the component list.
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
        private System.ComponentModel.IContainer components;
        internal ProgressBar prgExtract;

        internal ProgressBar prgReprog;

        internal ProgressBar prgReload;
        internal Label lblWarning;
        internal System.ComponentModel.BackgroundWorker bgwExtract;
        internal System.ComponentModel.BackgroundWorker bgwReprogram;

        internal System.ComponentModel.BackgroundWorker bgwReload;
        internal Label lblExtract;
        internal Label lblReload;

        internal Label lblReprog;
        internal Button btnNext;
        internal TableLayoutPanel tlpPage;
        internal TableLayoutPanel tlpExtract;
        internal TableLayoutPanel tlpReprog;

        internal TableLayoutPanel tlpReload;
        internal System.ComponentModel.BackgroundWorker bgwCheck;
        internal TableLayoutPanel tlpButtons;
        internal Button btnAbort;
        internal System.ComponentModel.BackgroundWorker bgwTime;
        internal System.Windows.Forms.Timer tmrCheck;
        internal System.Windows.Forms.Timer tmrReprog;
        internal System.Windows.Forms.Timer tmrExtract;
        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.bgwExtract = new System.ComponentModel.BackgroundWorker();
            this.bgwReprogram = new System.ComponentModel.BackgroundWorker();
            this.bgwReload = new System.ComponentModel.BackgroundWorker();
            this.bgwCheck = new System.ComponentModel.BackgroundWorker();
            this.tlpPage = new TableLayoutPanel();
            this.tlpExtract = new TableLayoutPanel();
            this.lblExtract = new Label();
            this.prgExtract = new global::Renriren.Controls.ProgressBar();
            this.tlpReprog = new TableLayoutPanel();
            this.lblReprog = new Label();
            this.prgReprog = new global::Renriren.Controls.ProgressBar();
            this.tlpReload = new TableLayoutPanel();
            this.lblReload = new Label();
            this.prgReload = new global::Renriren.Controls.ProgressBar();
            this.lblWarning = new Label();
            this.tlpButtons = new TableLayoutPanel();
            this.btnAbort = new global::Renriren.Controls.Button();
            this.btnNext = new global::Renriren.Controls.Button();
            this.bgwTime = new System.ComponentModel.BackgroundWorker();
            this.tmrCheck = new System.Windows.Forms.Timer(this.components);
            this.tmrReprog = new System.Windows.Forms.Timer(this.components);
            this.tmrExtract = new System.Windows.Forms.Timer(this.components);
            this.tlpPage.SuspendLayout();
            this.tlpExtract.SuspendLayout();
            this.tlpReprog.SuspendLayout();
            this.tlpReload.SuspendLayout();
            this.tlpButtons.SuspendLayout();
            this.SuspendLayout();
            // 
            // bgwExtract
            // 
            this.bgwExtract.WorkerReportsProgress = true;
            // 
            // bgwReprogram
            // 
            this.bgwReprogram.WorkerReportsProgress = true;
            // 
            // bgwReload
            // 
            this.bgwReload.WorkerReportsProgress = true;
            // 
            // bgwCheck
            // 
            this.bgwCheck.WorkerReportsProgress = true;
            // 
            // tlpPage
            // 
            this.tlpPage.AutoSize = true;
            this.tlpPage.ColumnCount = 1;
            this.tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
            this.tlpPage.Controls.Add(this.tlpExtract, 0, 1);
            this.tlpPage.Controls.Add(this.tlpReprog, 0, 2);
            this.tlpPage.Controls.Add(this.tlpReload, 0, 3);
            this.tlpPage.Controls.Add(this.lblWarning, 0, 0);
            this.tlpPage.Controls.Add(this.tlpButtons, 0, 4);
            this.tlpPage.Dock = DockStyle.Fill;
            this.tlpPage.Font = new Font("Segoe UI", 12F, FontStyle.Regular, GraphicsUnit.Pixel);
            this.tlpPage.Location = new Point(0, 0);
            this.tlpPage.Name = "tlpPage";
            this.tlpPage.RowCount = 5;
            this.tlpPage.RowStyles.Add(new RowStyle());
            this.tlpPage.RowStyles.Add(new RowStyle());
            this.tlpPage.RowStyles.Add(new RowStyle());
            this.tlpPage.RowStyles.Add(new RowStyle());
            this.tlpPage.RowStyles.Add(new RowStyle());
            this.tlpPage.Size = new Size(703, 520);
            this.tlpPage.TabIndex = 8;
            // 
            // tlpExtract
            // 
            this.tlpExtract.Anchor = AnchorStyles.None;
            this.tlpExtract.AutoSize = true;
            this.tlpExtract.ColumnCount = 1;
            this.tlpExtract.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
            this.tlpExtract.Controls.Add(this.lblExtract, 0, 0);
            this.tlpExtract.Controls.Add(this.prgExtract, 0, 1);
            this.tlpExtract.Location = new Point(53, 149);
            this.tlpExtract.Name = "tlpExtract";
            this.tlpExtract.RowCount = 2;
            this.tlpExtract.RowStyles.Add(new RowStyle());
            this.tlpExtract.RowStyles.Add(new RowStyle());
            this.tlpExtract.Size = new Size(597, 79);
            this.tlpExtract.TabIndex = 9;
            // 
            // lblExtract
            // 
            this.lblExtract.AutoSize = true;
            this.lblExtract.Dock = DockStyle.Fill;
            this.lblExtract.Font = new Font("Segoe UI", 14.0f, FontStyle.Bold, GraphicsUnit.Pixel);
            this.lblExtract.Identifier = "ExtractConfig";
            this.lblExtract.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblExtract.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblExtract.Location = new Point(3, 0);
            this.lblExtract.Name = "lblExtract";
            this.lblExtract.OverrideColor = true;
            this.lblExtract.Padding = new Padding(0, 20, 0, 0);
            this.lblExtract.Prefix = null;
            this.lblExtract.Size = new Size(591, 39);
            this.lblExtract.Suffix = null;
            this.lblExtract.TabIndex = 4;
            this.lblExtract.Text = "Extract Configuration";
            // 
            // prgExtract
            // 
            this.prgExtract.BackColor = Color.Transparent;
            this.prgExtract.HasBorder = false;
            this.prgExtract.Identifier = null;
            this.prgExtract.Location = new Point(3, 42);
            this.prgExtract.Max = 100;
            this.prgExtract.Mode = ProgressBar.ProgressBarMode.Normal;
            this.prgExtract.Name = "prgExtract";
            this.prgExtract.Prefix = null;
            this.prgExtract.Size = new Size(591, 34);
            this.prgExtract.Suffix = null;
            this.prgExtract.TabIndex = 0;
            this.prgExtract.Value = 0;
            // 
            // tlpReprog
            // 
            this.tlpReprog.Anchor = AnchorStyles.None;
            this.tlpReprog.AutoSize = true;
            this.tlpReprog.ColumnCount = 1;
            this.tlpReprog.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
            this.tlpReprog.Controls.Add(this.lblReprog, 0, 0);
            this.tlpReprog.Controls.Add(this.prgReprog, 0, 1);
            this.tlpReprog.Location = new Point(53, 234);
            this.tlpReprog.Name = "tlpReprog";
            this.tlpReprog.RowCount = 2;
            this.tlpReprog.RowStyles.Add(new RowStyle());
            this.tlpReprog.RowStyles.Add(new RowStyle());
            this.tlpReprog.Size = new Size(597, 79);
            this.tlpReprog.TabIndex = 9;
            // 
            // lblReprog
            // 
            this.lblReprog.AutoSize = true;
            this.lblReprog.Dock = DockStyle.Fill;
            this.lblReprog.Font = new Font("Segoe UI", 14.0f, FontStyle.Bold, GraphicsUnit.Pixel);
            this.lblReprog.Identifier = "PerformReprog";
            this.lblReprog.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblReprog.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblReprog.Location = new Point(3, 0);
            this.lblReprog.Name = "lblReprog";
            this.lblReprog.OverrideColor = true;
            this.lblReprog.Padding = new Padding(0, 20, 0, 0);
            this.lblReprog.Prefix = null;
            this.lblReprog.Size = new Size(591, 39);
            this.lblReprog.Suffix = null;
            this.lblReprog.TabIndex = 6;
            this.lblReprog.Text = "Perform Reprogramming";
            // 
            // prgReprog
            // 
            this.prgReprog.BackColor = Color.Transparent;
            this.prgReprog.HasBorder = false;
            this.prgReprog.Identifier = null;
            this.prgReprog.Location = new Point(3, 42);
            this.prgReprog.Max = 100;
            this.prgReprog.Mode = ProgressBar.ProgressBarMode.Normal;
            this.prgReprog.Name = "prgReprog";
            this.prgReprog.Prefix = null;
            this.prgReprog.Size = new Size(591, 34);
            this.prgReprog.Suffix = null;
            this.prgReprog.TabIndex = 1;
            this.prgReprog.Value = 0;
            // 
            // tlpReload
            // 
            this.tlpReload.Anchor = AnchorStyles.None;
            this.tlpReload.AutoSize = true;
            this.tlpReload.ColumnCount = 1;
            this.tlpReload.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
            this.tlpReload.Controls.Add(this.lblReload, 0, 0);
            this.tlpReload.Controls.Add(this.prgReload, 0, 1);
            this.tlpReload.Location = new Point(53, 319);
            this.tlpReload.Name = "tlpReload";
            this.tlpReload.RowCount = 2;
            this.tlpReload.RowStyles.Add(new RowStyle());
            this.tlpReload.RowStyles.Add(new RowStyle());
            this.tlpReload.Size = new Size(597, 79);
            this.tlpReload.TabIndex = 9;
            // 
            // lblReload
            // 
            this.lblReload.AutoSize = true;
            this.lblReload.Dock = DockStyle.Fill;
            this.lblReload.Font = new Font("Segoe UI", 14.0f, FontStyle.Bold, GraphicsUnit.Pixel);
            this.lblReload.Identifier = "ReloadConfigFW";
            this.lblReload.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblReload.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblReload.Location = new Point(3, 0);
            this.lblReload.Name = "lblReload";
            this.lblReload.OverrideColor = true;
            this.lblReload.Padding = new Padding(0, 20, 0, 0);
            this.lblReload.Prefix = null;
            this.lblReload.Size = new Size(591, 39);
            this.lblReload.Suffix = null;
            this.lblReload.TabIndex = 5;
            this.lblReload.Text = "Reload Configuration";
            // 
            // prgReload
            // 
            this.prgReload.BackColor = Color.Transparent;
            this.prgReload.HasBorder = false;
            this.prgReload.Identifier = null;
            this.prgReload.Location = new Point(3, 42);
            this.prgReload.Max = 100;
            this.prgReload.Mode = ProgressBar.ProgressBarMode.Normal;
            this.prgReload.Name = "prgReload";
            this.prgReload.Prefix = null;
            this.prgReload.Size = new Size(591, 34);
            this.prgReload.Suffix = null;
            this.prgReload.TabIndex = 2;
            this.prgReload.Value = 0;
            // 
            // lblWarning
            // 
            this.lblWarning.AutoSize = true;
            this.lblWarning.Dock = DockStyle.Fill;
            this.lblWarning.Font = new Font("Segoe UI", 16.0f, FontStyle.Bold, GraphicsUnit.Pixel);
            this.lblWarning.Identifier = "DownloadWarning";
            this.lblWarning.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblWarning.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblWarning.Location = new Point(3, 0);
            this.lblWarning.Name = "lblWarning";
            this.lblWarning.OverrideColor = false;
            this.lblWarning.Padding = new Padding(20, 75, 0, 50);
            this.lblWarning.Prefix = null;
            this.lblWarning.Size = new Size(697, 146);
            this.lblWarning.Suffix = null;
            this.lblWarning.TabIndex = 3;
            this.lblWarning.Text = "DO NOT INTERRUPT THIS PROCESS, UNRECOVERABLE DAMAGE MAY OCCUR";
            this.lblWarning.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // tlpButtons
            // 
            this.tlpButtons.Anchor = AnchorStyles.Top;
            this.tlpButtons.AutoSize = true;
            this.tlpButtons.ColumnCount = 2;
            this.tlpButtons.ColumnStyles.Add(new ColumnStyle());
            this.tlpButtons.ColumnStyles.Add(new ColumnStyle());
            this.tlpButtons.Controls.Add(this.btnAbort, 1, 0);
            this.tlpButtons.Controls.Add(this.btnNext, 0, 0);
            this.tlpButtons.Location = new Point(212, 404);
            this.tlpButtons.Name = "tlpButtons";
            this.tlpButtons.RowCount = 1;
            this.tlpButtons.RowStyles.Add(new RowStyle(SizeType.Percent, 100.0f));
            this.tlpButtons.Size = new Size(278, 67);
            this.tlpButtons.TabIndex = 10;
            // 
            // btnAbort
            // 
            this.btnAbort.Anchor = AnchorStyles.Top;
            this.btnAbort.AutosizeWidthOnText = false;
            this.btnAbort.BackColor = Color.Transparent;
            this.btnAbort.DialogResult = DialogResult.None;
            this.btnAbort.Flash = false;
            this.btnAbort.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            this.btnAbort.Identifier = "Abort";
            this.btnAbort.Image = null;
            this.btnAbort.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnAbort.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnAbort.Location = new Point(142, 30);
            this.btnAbort.Margin = new Padding(3, 30, 3, 3);
            this.btnAbort.MenuStyle = false;
            this.btnAbort.MinimumAutosizeWidth = 20;
            this.btnAbort.Name = "btnAbort";
            this.btnAbort.PadAutosizeWidth = 5;
            this.btnAbort.Prefix = null;
            this.btnAbort.Selected = false;
            this.btnAbort.Size = new Size(133, 34);
            this.btnAbort.Suffix = null;
            this.btnAbort.TabIndex = 8;
            this.btnAbort.Text = "[Abort]";
            this.btnAbort.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnNext
            // 
            this.btnNext.Anchor = AnchorStyles.Top;
            this.btnNext.AutosizeWidthOnText = false;
            this.btnNext.BackColor = Color.Transparent;
            this.btnNext.DialogResult = DialogResult.None;
            this.btnNext.Flash = true;
            this.btnNext.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            this.btnNext.Identifier = "Finish";
            this.btnNext.Image = null;
            this.btnNext.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnNext.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnNext.Location = new Point(3, 30);
            this.btnNext.Margin = new Padding(3, 30, 3, 3);
            this.btnNext.MenuStyle = false;
            this.btnNext.MinimumAutosizeWidth = 20;
            this.btnNext.Name = "btnNext";
            this.btnNext.PadAutosizeWidth = 5;
            this.btnNext.Prefix = null;
            this.btnNext.Selected = false;
            this.btnNext.Size = new Size(133, 34);
            this.btnNext.Suffix = null;
            this.btnNext.TabIndex = 7;
            this.btnNext.Text = "[Finish]";
            this.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // tmrCheck
            // 
            this.tmrCheck.Interval = 500;
            // 
            // tmrReprog
            // 
            this.tmrReprog.Interval = 500;
            // 
            // tmrExtract
            // 
            this.tmrExtract.Interval = 500;
            // 
            // swpFirmwareReprogram
            // 
            this.AutoScaleMode = AutoScaleMode.None;
            this.BackColor = Color.Transparent;
            this.Controls.Add(this.tlpPage);
            this.Name = "swpFirmwareReprogram";
            this.Size = new Size(703, 520);
            this.tlpPage.ResumeLayout(false);
            this.tlpPage.PerformLayout();
            this.tlpExtract.ResumeLayout(false);
            this.tlpExtract.PerformLayout();
            this.tlpReprog.ResumeLayout(false);
            this.tlpReprog.PerformLayout();
            this.tlpReload.ResumeLayout(false);
            this.tlpReload.PerformLayout();
            this.tlpButtons.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
            // 
            // Event handlers
            // 
            this.bgwExtract.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwExtract_DoWork);
            this.bgwExtract.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(this.bgwExtract_ProgressChanged);
            this.bgwExtract.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwExtract_RunWorkerCompleted);
            this.bgwReprogram.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwReprogram_DoWork);
            this.bgwReprogram.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(this.bgwReprogram_ProgressChanged);
            this.bgwReprogram.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwReprogram_RunWorkerCompleted);
            this.bgwCheck.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwCheck_DoWork);
            this.bgwCheck.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwCheck_RunWorkerCompleted);
            this.bgwReload.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwReload_DoWork);
            this.bgwReload.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(this.bgwReload_ProgressChanged);
            this.bgwReload.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwReload_RunWorkerCompleted);
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            this.btnAbort.Click += new System.EventHandler(this.btnAbort_Click);
            this.tmrCheck.Tick += new System.EventHandler(this.tmrCheck_Tick);
            this.tmrReprog.Tick += new System.EventHandler(this.tmrReprog_Tick);
            this.tmrExtract.Tick += new System.EventHandler(this.tmrExtract_Tick);

        }
    }

}
