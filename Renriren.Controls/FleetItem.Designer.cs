using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class FleetItem : System.Windows.Forms.UserControl
    {

        private System.ComponentModel.IContainer components;

        [DebuggerNonUserCode()]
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

        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            imgDevice = new PictureBox();
            txtName = new TextBox();
            lblSerial = new Label();
            cmbGroup = new ComboBox();
            txtGroup = new TextBox();
            lblLastUser = new Label();
            lblLastSeen = new Label();
            lblCalDue = new Label();
            lblBumpDue = new Label();
            tlpData = new TableLayoutPanel();
            lblHeaderLastUser = new Label();
            lblHeaderLastSeen = new Label();
            lblHeaderCalDue = new Label();
            lblHeaderBumpDue = new Label();
            ((System.ComponentModel.ISupportInitialize)imgDevice).BeginInit();
            tlpData.SuspendLayout();
            SuspendLayout();
            // 
            // imgDevice
            // 
            imgDevice.Image = null;
            imgDevice.Location = new System.Drawing.Point(3, 3);
            imgDevice.Name = "imgDevice";
            imgDevice.Size = new System.Drawing.Size(44, 42);
            imgDevice.TabIndex = 0;
            imgDevice.TabStop = false;
            // 
            // txtName
            // 
            txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            txtName.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            txtName.Identifier = null;
            txtName.IsChanged = false;
            txtName.IsError = false;
            txtName.IsReadOnly = false;
            txtName.LicenseAction = LicenseManager.LicenseAction.None;
            txtName.LicenseType = LicenseManager.LicenseType.Standard;
            txtName.Location = new System.Drawing.Point(53, 23);
            txtName.Name = "txtName";
            txtName.Prefix = null;
            txtName.Size = new System.Drawing.Size(124, 23);
            txtName.Suffix = null;
            txtName.TabIndex = 1;
            txtName.Text = "[Name]";
            // 
            // lblSerial
            // 
            lblSerial.AutoSize = true;
            lblSerial.Font = new System.Drawing.Font("Segoe UI", 14f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
            lblSerial.Identifier = null;
            lblSerial.LicenseAction = LicenseManager.LicenseAction.None;
            lblSerial.LicenseType = LicenseManager.LicenseType.Standard;
            lblSerial.Location = new System.Drawing.Point(49, 3);
            lblSerial.Name = "lblSerial";
            lblSerial.OverrideColor = true;
            lblSerial.Prefix = null;
            lblSerial.Size = new System.Drawing.Size(167, 19);
            lblSerial.Suffix = null;
            lblSerial.TabIndex = 2;
            lblSerial.Text = "[Type]: [Serial Number]";
            // 
            // cmbGroup
            // 
            cmbGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            cmbGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cmbGroup.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            cmbGroup.FormattingEnabled = true;
            cmbGroup.IsChanged = false;
            cmbGroup.LicenseAction = LicenseManager.LicenseAction.None;
            cmbGroup.LicenseType = LicenseManager.LicenseType.Standard;
            cmbGroup.Location = new System.Drawing.Point(183, 25);
            cmbGroup.Name = "cmbGroup";
            cmbGroup.Size = new System.Drawing.Size(121, 24);
            cmbGroup.TabIndex = 3;
            cmbGroup.TextInputIsAllowed = false;
            // 
            // txtGroup
            // 
            txtGroup.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            txtGroup.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            txtGroup.Identifier = null;
            txtGroup.IsChanged = false;
            txtGroup.IsError = false;
            txtGroup.IsReadOnly = false;
            txtGroup.LicenseAction = LicenseManager.LicenseAction.None;
            txtGroup.LicenseType = LicenseManager.LicenseType.Standard;
            txtGroup.Location = new System.Drawing.Point(183, 23);
            txtGroup.Name = "txtGroup";
            txtGroup.Prefix = null;
            txtGroup.Size = new System.Drawing.Size(121, 23);
            txtGroup.Suffix = null;
            txtGroup.TabIndex = 4;
            txtGroup.Text = "[Group]";
            // 
            // lblLastUser
            // 
            lblLastUser.Anchor = System.Windows.Forms.AnchorStyles.None;
            lblLastUser.AutoSize = true;
            lblLastUser.Identifier = null;
            lblLastUser.LicenseAction = LicenseManager.LicenseAction.None;
            lblLastUser.LicenseType = LicenseManager.LicenseType.Standard;
            lblLastUser.Location = new System.Drawing.Point(14, 24);
            lblLastUser.Name = "lblLastUser";
            lblLastUser.OverrideColor = true;
            lblLastUser.Prefix = null;
            lblLastUser.Size = new System.Drawing.Size(62, 15);
            lblLastUser.Suffix = null;
            lblLastUser.TabIndex = 5;
            lblLastUser.Text = "[Last User]";
            // 
            // lblLastSeen
            // 
            lblLastSeen.Anchor = System.Windows.Forms.AnchorStyles.None;
            lblLastSeen.AutoSize = true;
            lblLastSeen.Identifier = null;
            lblLastSeen.LicenseAction = LicenseManager.LicenseAction.None;
            lblLastSeen.LicenseType = LicenseManager.LicenseType.Standard;
            lblLastSeen.Location = new System.Drawing.Point(103, 24);
            lblLastSeen.Name = "lblLastSeen";
            lblLastSeen.OverrideColor = true;
            lblLastSeen.Prefix = null;
            lblLastSeen.Size = new System.Drawing.Size(64, 15);
            lblLastSeen.Suffix = null;
            lblLastSeen.TabIndex = 6;
            lblLastSeen.Text = "[Last Seen]";
            // 
            // lblCalDue
            // 
            lblCalDue.Anchor = System.Windows.Forms.AnchorStyles.None;
            lblCalDue.AutoSize = true;
            lblCalDue.Identifier = null;
            lblCalDue.LicenseAction = LicenseManager.LicenseAction.None;
            lblCalDue.LicenseType = LicenseManager.LicenseType.Standard;
            lblCalDue.Location = new System.Drawing.Point(197, 24);
            lblCalDue.Name = "lblCalDue";
            lblCalDue.OverrideColor = true;
            lblCalDue.Prefix = null;
            lblCalDue.Size = new System.Drawing.Size(56, 15);
            lblCalDue.Suffix = null;
            lblCalDue.TabIndex = 7;
            lblCalDue.Text = "[Cal Due]";
            // 
            // lblBumpDue
            // 
            lblBumpDue.Anchor = System.Windows.Forms.AnchorStyles.None;
            lblBumpDue.AutoSize = true;
            lblBumpDue.Identifier = null;
            lblBumpDue.LicenseAction = LicenseManager.LicenseAction.None;
            lblBumpDue.LicenseType = LicenseManager.LicenseType.Standard;
            lblBumpDue.Location = new System.Drawing.Point(280, 24);
            lblBumpDue.Name = "lblBumpDue";
            lblBumpDue.OverrideColor = true;
            lblBumpDue.Prefix = null;
            lblBumpDue.Size = new System.Drawing.Size(71, 15);
            lblBumpDue.Suffix = null;
            lblBumpDue.TabIndex = 8;
            lblBumpDue.Text = "[Bump Due]";
            // 
            // tlpData
            // 
            tlpData.ColumnCount = 4;
            tlpData.ColumnStyles.Add(new ColumnStyle(System.Windows.Forms.SizeType.Percent, 25f));
            tlpData.ColumnStyles.Add(new ColumnStyle(System.Windows.Forms.SizeType.Percent, 25f));
            tlpData.ColumnStyles.Add(new ColumnStyle(System.Windows.Forms.SizeType.Percent, 25f));
            tlpData.ColumnStyles.Add(new ColumnStyle(System.Windows.Forms.SizeType.Percent, 25f));
            tlpData.Controls.Add(lblHeaderBumpDue, 3, 0);
            tlpData.Controls.Add(lblHeaderCalDue, 2, 0);
            tlpData.Controls.Add(lblHeaderLastSeen, 1, 0);
            tlpData.Controls.Add(lblHeaderLastUser, 0, 0);
            tlpData.Controls.Add(lblBumpDue, 3, 1);
            tlpData.Controls.Add(lblLastUser, 0, 1);
            tlpData.Controls.Add(lblLastSeen, 1, 1);
            tlpData.Controls.Add(lblCalDue, 2, 1);
            tlpData.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            tlpData.Location = new System.Drawing.Point(310, 3);
            tlpData.Name = "tlpData";
            tlpData.RowCount = 2;
            tlpData.RowStyles.Add(new RowStyle(System.Windows.Forms.SizeType.Percent, 100f));
            tlpData.RowStyles.Add(new RowStyle(System.Windows.Forms.SizeType.Absolute, 20f));
            tlpData.RowStyles.Add(new RowStyle(System.Windows.Forms.SizeType.Absolute, 20f));
            tlpData.Size = new System.Drawing.Size(361, 42);
            tlpData.TabIndex = 9;
            // 
            // lblHeaderLastUser
            // 
            lblHeaderLastUser.Anchor = System.Windows.Forms.AnchorStyles.None;
            lblHeaderLastUser.AutoSize = true;
            lblHeaderLastUser.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel);
            lblHeaderLastUser.Identifier = null;
            lblHeaderLastUser.LicenseAction = LicenseManager.LicenseAction.None;
            lblHeaderLastUser.LicenseType = LicenseManager.LicenseType.Standard;
            lblHeaderLastUser.Location = new System.Drawing.Point(17, 3);
            lblHeaderLastUser.Name = "lblHeaderLastUser";
            lblHeaderLastUser.OverrideColor = true;
            lblHeaderLastUser.Prefix = null;
            lblHeaderLastUser.Size = new System.Drawing.Size(55, 15);
            lblHeaderLastUser.Suffix = null;
            lblHeaderLastUser.TabIndex = 9;
            lblHeaderLastUser.Text = "Last User";
            // 
            // lblHeaderLastSeen
            // 
            lblHeaderLastSeen.Anchor = System.Windows.Forms.AnchorStyles.None;
            lblHeaderLastSeen.AutoSize = true;
            lblHeaderLastSeen.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel);
            lblHeaderLastSeen.Identifier = null;
            lblHeaderLastSeen.LicenseAction = LicenseManager.LicenseAction.None;
            lblHeaderLastSeen.LicenseType = LicenseManager.LicenseType.Standard;
            lblHeaderLastSeen.Location = new System.Drawing.Point(106, 3);
            lblHeaderLastSeen.Name = "lblHeaderLastSeen";
            lblHeaderLastSeen.OverrideColor = true;
            lblHeaderLastSeen.Prefix = null;
            lblHeaderLastSeen.Size = new System.Drawing.Size(57, 15);
            lblHeaderLastSeen.Suffix = null;
            lblHeaderLastSeen.TabIndex = 10;
            lblHeaderLastSeen.Text = "Last Seen";
            // 
            // lblHeaderCalDue
            // 
            lblHeaderCalDue.Anchor = System.Windows.Forms.AnchorStyles.None;
            lblHeaderCalDue.AutoSize = true;
            lblHeaderCalDue.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel);
            lblHeaderCalDue.Identifier = null;
            lblHeaderCalDue.LicenseAction = LicenseManager.LicenseAction.None;
            lblHeaderCalDue.LicenseType = LicenseManager.LicenseType.Standard;
            lblHeaderCalDue.Location = new System.Drawing.Point(200, 3);
            lblHeaderCalDue.Name = "lblHeaderCalDue";
            lblHeaderCalDue.OverrideColor = true;
            lblHeaderCalDue.Prefix = null;
            lblHeaderCalDue.Size = new System.Drawing.Size(50, 15);
            lblHeaderCalDue.Suffix = null;
            lblHeaderCalDue.TabIndex = 10;
            lblHeaderCalDue.Text = "Cal Due";
            // 
            // lblHeaderBumpDue
            // 
            lblHeaderBumpDue.Anchor = System.Windows.Forms.AnchorStyles.None;
            lblHeaderBumpDue.AutoSize = true;
            lblHeaderBumpDue.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel);
            lblHeaderBumpDue.Identifier = null;
            lblHeaderBumpDue.LicenseAction = LicenseManager.LicenseAction.None;
            lblHeaderBumpDue.LicenseType = LicenseManager.LicenseType.Standard;
            lblHeaderBumpDue.Location = new System.Drawing.Point(284, 3);
            lblHeaderBumpDue.Name = "lblHeaderBumpDue";
            lblHeaderBumpDue.OverrideColor = true;
            lblHeaderBumpDue.Prefix = null;
            lblHeaderBumpDue.Size = new System.Drawing.Size(63, 15);
            lblHeaderBumpDue.Suffix = null;
            lblHeaderBumpDue.TabIndex = 10;
            lblHeaderBumpDue.Text = "Bump Due";
            // 
            // FleetItem
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            Controls.Add(tlpData);
            Controls.Add(txtGroup);
            Controls.Add(cmbGroup);
            Controls.Add(lblSerial);
            Controls.Add(txtName);
            Controls.Add(imgDevice);
            Name = "FleetItem";
            Size = new System.Drawing.Size(674, 48);
            ((System.ComponentModel.ISupportInitialize)imgDevice).EndInit();
            tlpData.ResumeLayout(false);
            tlpData.PerformLayout();
            ResumeLayout(false);
            PerformLayout();
        }
        internal PictureBox imgDevice;
        internal TextBox txtName;
        internal Label lblSerial;
        internal ComboBox cmbGroup;
        internal TextBox txtGroup;
        internal Label lblLastUser;
        internal Label lblLastSeen;
        internal Label lblCalDue;
        internal Label lblBumpDue;
        internal TableLayoutPanel tlpData;
        internal Label lblHeaderBumpDue;
        internal Label lblHeaderCalDue;
        internal Label lblHeaderLastSeen;
        internal Label lblHeaderLastUser;
    }
}
