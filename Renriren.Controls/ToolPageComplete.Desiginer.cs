/*
 * Designer half of the completion page: lays out a one-column table with the information label in
 * row 0 above the Finish button in row 1, wires the button click and background worker events to
 * handlers in the other partial file, and disposes owned components.
 */
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class ToolPageComplete : ToolPage
    {

        //Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            // The finally block makes base.Dispose run even if disposing the components throws.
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

        private System.ComponentModel.IContainer components;

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.tlpPage = new Renriren.Controls.TableLayoutPanel();
            this.btnFinish = new Renriren.Controls.Button();
            this.btnFinish.Click += new System.EventHandler(this.btnFinish_Click);
            this.lblInfo = new Renriren.Controls.Label();
            this.bgwData = new System.ComponentModel.BackgroundWorker();
            this.bgwData.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwData_DoWork);
            this.bgwData.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwData_RunWorkerCompleted);
            this.tlpPage.SuspendLayout();
            this.SuspendLayout();
            //
            //tlpPage
            //
            this.tlpPage.ColumnCount = 1;
            this.tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpPage.Controls.Add(this.btnFinish, 0, 1);
            this.tlpPage.Controls.Add(this.lblInfo, 0, 0);
            this.tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpPage.Location = new System.Drawing.Point(0, 0);
            this.tlpPage.Name = "tlpPage";
            this.tlpPage.RowCount = 2;
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpPage.Size = new System.Drawing.Size(604, 265);
            this.tlpPage.TabIndex = 1;
            //
            //btnFinish
            //
            this.btnFinish.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.None);
            this.btnFinish.AutosizeWidthOnText = false;
            this.btnFinish.BackColor = System.Drawing.Color.Transparent;
            this.btnFinish.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnFinish.Flash = true;
            this.btnFinish.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnFinish.Identifier = "Finish";
            this.btnFinish.Image = null;
            this.btnFinish.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.btnFinish.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.btnFinish.Location = new System.Drawing.Point(221, 179);
            this.btnFinish.MenuStyle = false;
            this.btnFinish.MinimumAutosizeWidth = 20;
            this.btnFinish.Name = "btnFinish";
            this.btnFinish.PadAutosizeWidth = 5;
            this.btnFinish.Prefix = null;
            this.btnFinish.Selected = false;
            this.btnFinish.Size = new System.Drawing.Size(162, 39);
            this.btnFinish.Suffix = null;
            this.btnFinish.TabIndex = 0;
            this.btnFinish.Text = "[Finish]";
            this.btnFinish.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblInfo
            //
            this.lblInfo.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom);
            this.lblInfo.AutoSize = true;
            this.lblInfo.Identifier = null;
            this.lblInfo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblInfo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblInfo.Location = new System.Drawing.Point(263, 117);
            this.lblInfo.Name = "lblInfo";
            this.lblInfo.OverrideColor = true;
            this.lblInfo.Prefix = null;
            this.lblInfo.Size = new System.Drawing.Size(78, 15);
            this.lblInfo.Suffix = null;
            this.lblInfo.TabIndex = 1;
            this.lblInfo.Text = "[Information]";
            this.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //ToolPageComplete
            //
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.tlpPage);
            this.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.Name = "ToolPageComplete";
            this.Size = new System.Drawing.Size(604, 265);
            this.tlpPage.ResumeLayout(false);
            this.tlpPage.PerformLayout();
            this.ResumeLayout(false);
        }
        internal TableLayoutPanel tlpPage;
        internal Button btnFinish;
        /// <summary>
        /// Init starts this worker only when it is not already busy.
        /// </summary>
        internal System.ComponentModel.BackgroundWorker bgwData;
        /// <summary>
        /// Protected internal so derived pages can set the label's text directly, as InfoText does.
        /// </summary>
        protected internal Label lblInfo;
    }
}
