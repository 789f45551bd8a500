using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class swpFirmwareRevcoveryFile : ServiceWizardPage
    {
        // Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components is object)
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
            dlgFolder = new System.Windows.Forms.FolderBrowserDialog();
            tlpPage = new TableLayoutPanel();
            tlpUpdates = new TableLayoutPanel();
            lblFolder = new Label();
            btnNext = new Button();
            txtFolderPath = new TextBox();
            btnFolder = new Button();
            lblFiles = new Label();
            lvwFirmware = new ListViewEx();
            lblInfo = new Label();
            tlpPage.SuspendLayout();
            tlpUpdates.SuspendLayout();
            SuspendLayout();
            // 
            // tlpPage
            // 
            tlpPage.ColumnCount = 1;
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
            tlpPage.Controls.Add(tlpUpdates, 0, 1);
            tlpPage.Controls.Add(lblInfo, 0, 0);
            tlpPage.Dock = DockStyle.Fill;
            tlpPage.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            tlpPage.Location = new System.Drawing.Point(0, 0);
            tlpPage.Name = "tlpPage";
            tlpPage.RowCount = 2;
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.Size = new System.Drawing.Size(670, 547);
            tlpPage.TabIndex = 9;
            // 
            // tlpUpdates
            // 
            tlpUpdates.Anchor = AnchorStyles.Top;
            tlpUpdates.AutoSize = true;
            tlpUpdates.ColumnCount = 2;
            tlpUpdates.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
            tlpUpdates.ColumnStyles.Add(new ColumnStyle());
            tlpUpdates.Controls.Add(lblFolder, 0, 0);
            tlpUpdates.Controls.Add(txtFolderPath, 0, 1);
            tlpUpdates.Controls.Add(btnFolder, 1, 1);
            tlpUpdates.Controls.Add(lblFiles, 0, 2);
            tlpUpdates.Controls.Add(lvwFirmware, 0, 3);
            tlpUpdates.Controls.Add(btnNext, 0, 4);
            tlpUpdates.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            tlpUpdates.Location = new System.Drawing.Point(107, 69);
            tlpUpdates.Margin = new Padding(0);
            tlpUpdates.Name = "tlpUpdates";
            tlpUpdates.Padding = new Padding(20);
            tlpUpdates.RowCount = 5;
            tlpUpdates.RowStyles.Add(new RowStyle());
            tlpUpdates.RowStyles.Add(new RowStyle());
            tlpUpdates.RowStyles.Add(new RowStyle());
            tlpUpdates.RowStyles.Add(new RowStyle());
            tlpUpdates.RowStyles.Add(new RowStyle());
            tlpUpdates.Size = new System.Drawing.Size(455, 389);
            tlpUpdates.TabIndex = 8;
            // 
            // lblFolder
            // 
            lblFolder.AutoSize = true;
            tlpUpdates.SetColumnSpan(lblFolder, 2);
            lblFolder.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            lblFolder.Identifier = "FirmwareSelectFolder";
            lblFolder.LicenseAction = LicenseManager.LicenseAction.None;
            lblFolder.LicenseType = LicenseManager.LicenseType.Standard;
            lblFolder.Location = new System.Drawing.Point(23, 20);
            lblFolder.Name = "lblFolder";
            lblFolder.OverrideColor = true;
            lblFolder.Prefix = null;
            lblFolder.Size = new System.Drawing.Size(307, 15);
            lblFolder.Suffix = null;
            lblFolder.TabIndex = 1;
            lblFolder.Text = "Select the folder which contains the firmware update file:";
            // 
            // txtFolderPath
            // 
            txtFolderPath.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            txtFolderPath.BorderStyle = BorderStyle.FixedSingle;
            txtFolderPath.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            txtFolderPath.Identifier = null;
            txtFolderPath.IsChanged = false;
            txtFolderPath.IsError = false;
            txtFolderPath.IsReadOnly = false;
            txtFolderPath.LicenseAction = LicenseManager.LicenseAction.None;
            txtFolderPath.LicenseType = LicenseManager.LicenseType.Standard;
            txtFolderPath.Location = new System.Drawing.Point(23, 38);
            txtFolderPath.Name = "txtFolderPath";
            txtFolderPath.Prefix = null;
            txtFolderPath.Size = new System.Drawing.Size(380, 23);
            txtFolderPath.Suffix = null;
            txtFolderPath.TabIndex = 0;
            txtFolderPath.TextChanged += new System.EventHandler(txtFolderPath_TextChanged);
            // 
            // btnFolder
            // 
            btnFolder.AutosizeWidthOnText = false;
            btnFolder.BackColor = System.Drawing.Color.Transparent;
            btnFolder.DialogResult = DialogResult.None;
            btnFolder.Flash = false;
            btnFolder.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            btnFolder.Identifier = null;
            btnFolder.Image = null;
            btnFolder.LicenseAction = LicenseManager.LicenseAction.None;
            btnFolder.LicenseType = LicenseManager.LicenseType.Standard;
            btnFolder.Location = new System.Drawing.Point(409, 38);
            btnFolder.MenuStyle = false;
            btnFolder.MinimumAutosizeWidth = 20;
            btnFolder.Name = "btnFolder";
            btnFolder.PadAutosizeWidth = 5;
            btnFolder.Prefix = null;
            btnFolder.Selected = false;
            btnFolder.Size = new System.Drawing.Size(23, 23);
            btnFolder.Suffix = null;
            btnFolder.TabIndex = 2;
            btnFolder.Text = "...";
            btnFolder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            btnFolder.Click += new System.EventHandler(btnFolder_Click);
            // 
            // lblFiles
            // 
            lblFiles.AutoSize = true;
            tlpUpdates.SetColumnSpan(lblFiles, 2);
            lblFiles.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            lblFiles.Identifier = "FirmwareFilesAvailable";
            lblFiles.LicenseAction = LicenseManager.LicenseAction.None;
            lblFiles.LicenseType = LicenseManager.LicenseType.Standard;
            lblFiles.Location = new System.Drawing.Point(23, 64);
            lblFiles.Name = "lblFiles";
            lblFiles.OverrideColor = true;
            lblFiles.Padding = new Padding(0, 20, 0, 0);
            lblFiles.Prefix = null;
            lblFiles.Size = new System.Drawing.Size(153, 35);
            lblFiles.Suffix = null;
            lblFiles.TabIndex = 3;
            lblFiles.Text = "Firmware updates available:";
            // 
            // lvwFirmware
            // 
            lvwFirmware.AllowHeaderClick = false;
            lvwFirmware.AllowSelection = true;
            lvwFirmware.AutosizeColumns = false;
            lvwFirmware.BlockSize = new System.Drawing.Size(100, 40);
            lvwFirmware.CheckBoxes = false;
            tlpUpdates.SetColumnSpan(lvwFirmware, 2);
            lvwFirmware.Dock = DockStyle.Fill;
            lvwFirmware.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            lvwFirmware.Location = new System.Drawing.Point(23, 102);
            lvwFirmware.Mode = ListViewEx.ListMode.ClassicList;
            lvwFirmware.Name = "lvwFirmware";
            lvwFirmware.SelectedItem = null;
            lvwFirmware.Size = new System.Drawing.Size(409, 180);
            lvwFirmware.TabIndex = 4;
            lvwFirmware.UseColumns = true;
            lvwFirmware.UseGroups = true;
            lvwFirmware.SelectedItemChanged += new System.EventHandler<System.EventArgs>(lvwFirmware_SelectedItemChanged);
            // 
            // btnNext
            // 
            btnNext.Anchor = AnchorStyles.Top;
            btnNext.AutosizeWidthOnText = false;
            btnNext.BackColor = System.Drawing.Color.Transparent;
            tlpUpdates.SetColumnSpan(btnNext, 2);
            btnNext.DialogResult = DialogResult.None;
            btnNext.Enabled = false;
            btnNext.Flash = true;
            btnNext.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            btnNext.Identifier = "Next";
            btnNext.Image = null;
            btnNext.LicenseAction = LicenseManager.LicenseAction.None;
            btnNext.LicenseType = LicenseManager.LicenseType.Standard;
            btnNext.Location = new System.Drawing.Point(128, 305);
            btnNext.Margin = new Padding(3, 20, 3, 3);
            btnNext.MenuStyle = false;
            btnNext.MinimumAutosizeWidth = 20;
            btnNext.Name = "btnNext";
            btnNext.PadAutosizeWidth = 5;
            btnNext.Prefix = null;
            btnNext.Selected = false;
            btnNext.Size = new System.Drawing.Size(198, 48);
            btnNext.Suffix = null;
            btnNext.TabIndex = 5;
            btnNext.Text = "Next";
            btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            btnNext.Click += new System.EventHandler(btnNext_Click);
            // 
            // lblInfo
            // 
            lblInfo.AutoSize = true;
            lblInfo.Dock = DockStyle.Fill;
            lblInfo.Font = new System.Drawing.Font("Segoe UI", 14.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            lblInfo.Identifier = "FirmwareSelectFile";
            lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
            lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
            lblInfo.Location = new System.Drawing.Point(3, 0);
            lblInfo.Name = "lblInfo";
            lblInfo.OverrideColor = true;
            lblInfo.Padding = new Padding(20, 30, 0, 20);
            lblInfo.Prefix = null;
            lblInfo.Size = new System.Drawing.Size(664, 69);
            lblInfo.Suffix = null;
            lblInfo.TabIndex = 9;
            lblInfo.Text = "Select the firmware you would like to download to the device.";
            lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // swpFirmwareRevcoveryFile
            // 
            BackColor = System.Drawing.Color.Transparent;
            Controls.Add(tlpPage);
            Name = "swpFirmwareRevcoveryFile";
            Size = new System.Drawing.Size(670, 547);
            tlpPage.ResumeLayout(false);
            tlpPage.PerformLayout();
            tlpUpdates.ResumeLayout(false);
            tlpUpdates.PerformLayout();
            ResumeLayout(false);
        }

        internal TextBox txtFolderPath;
        internal Label lblFolder;
        internal Button btnFolder;
        internal Label lblFiles;
        internal ListViewEx lvwFirmware;
        internal Button btnNext;
        internal System.Windows.Forms.FolderBrowserDialog dlgFolder;
        internal TableLayoutPanel tlpUpdates;
        internal TableLayoutPanel tlpPage;
        internal Label lblInfo;
    }
}
