using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class ToolPageCompletePassFail : ToolPage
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

        private System.ComponentModel.IContainer components;

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.bgwData = new System.ComponentModel.BackgroundWorker();
            this.tlpPage = new Renriren.Controls.TableLayoutPanel();
            this.lblPost = new Renriren.Controls.Label();
            this.lblResult = new Renriren.Controls.Label();
            this.lblPreInfo = new Renriren.Controls.Label();
            this.btnFinish = new Renriren.Controls.Button();
            this.btnFinish.Click += new System.EventHandler(this.btnFinish_Click);
            this.bgwData.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwData_DoWork);
            this.bgwData.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwData_RunWorkerCompleted);
            this.tlpPage.SuspendLayout();
            this.SuspendLayout();
            //
            //tlpPage
            //
            this.tlpPage.ColumnCount = 1;
            this.tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpPage.Controls.Add(this.lblPost, 0, 2);
            this.tlpPage.Controls.Add(this.lblResult, 0, 1);
            this.tlpPage.Controls.Add(this.lblPreInfo, 0, 0);
            this.tlpPage.Controls.Add(this.btnFinish, 0, 3);
            this.tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpPage.Location = new System.Drawing.Point(0, 0);
            this.tlpPage.Name = "tlpPage";
            this.tlpPage.RowCount = 4;
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpPage.Size = new System.Drawing.Size(604, 265);
            this.tlpPage.TabIndex = 1;
            //
            //lblPost
            //
            this.lblPost.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom);
            this.lblPost.AutoSize = true;
            this.lblPost.Font = new System.Drawing.Font("Segoe UI", 14.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblPost.Identifier = null;
            this.lblPost.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblPost.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblPost.Location = new System.Drawing.Point(268, 132);
            this.lblPost.Name = "lblPost";
            this.lblPost.OverrideColor = true;
            this.lblPost.Prefix = null;
            this.lblPost.Size = new System.Drawing.Size(68, 19);
            this.lblPost.Suffix = null;
            this.lblPost.TabIndex = 3;
            this.lblPost.Text = "[PostInfo]";
            this.lblPost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblResult
            //
            this.lblResult.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom);
            this.lblResult.AutoSize = true;
            this.lblResult.Font = new System.Drawing.Font("Segoe UI", 14.0f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
            this.lblResult.Identifier = null;
            this.lblResult.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblResult.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblResult.Location = new System.Drawing.Point(272, 113);
            this.lblResult.Name = "lblResult";
            this.lblResult.OverrideColor = false;
            this.lblResult.Prefix = null;
            this.lblResult.Size = new System.Drawing.Size(59, 19);
            this.lblResult.Suffix = null;
            this.lblResult.TabIndex = 2;
            this.lblResult.Text = "[Result]";
            this.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //lblPreInfo
            //
            this.lblPreInfo.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom);
            this.lblPreInfo.AutoSize = true;
            this.lblPreInfo.Font = new System.Drawing.Font("Segoe UI", 14.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblPreInfo.Identifier = null;
            this.lblPreInfo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblPreInfo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblPreInfo.Location = new System.Drawing.Point(271, 94);
            this.lblPreInfo.Name = "lblPreInfo";
            this.lblPreInfo.OverrideColor = true;
            this.lblPreInfo.Prefix = null;
            this.lblPreInfo.Size = new System.Drawing.Size(61, 19);
            this.lblPreInfo.Suffix = null;
            this.lblPreInfo.TabIndex = 1;
            this.lblPreInfo.Text = "[PreInfo]";
            this.lblPreInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            //btnFinish
            //
            this.btnFinish.Anchor = (System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.None);
            this.btnFinish.AutosizeWidthOnText = false;
            this.btnFinish.BackColor = System.Drawing.Color.Transparent;
            this.btnFinish.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnFinish.Flash = true;
            this.btnFinish.Font = new System.Drawing.Font("Segoe UI", 14.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnFinish.Identifier = "Finish";
            this.btnFinish.Image = null;
            this.btnFinish.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.btnFinish.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.btnFinish.Location = new System.Drawing.Point(221, 188);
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
            //ToolPageCompletePassFail
            //
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.tlpPage);
            this.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.Name = "ToolPageCompletePassFail";
            this.Size = new System.Drawing.Size(604, 265);
            this.tlpPage.ResumeLayout(false);
            this.tlpPage.PerformLayout();
            this.ResumeLayout(false);
        }
        internal TableLayoutPanel tlpPage;
        internal Button btnFinish;
        internal System.ComponentModel.BackgroundWorker bgwData;
        protected internal Label lblPreInfo;
        protected internal Label lblResult;
        protected internal Label lblPost;
    }
}
