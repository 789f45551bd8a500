using Renriren.Controls;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls;

[DesignerGenerated()]
public partial class dlgPassword : Dialog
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
    private System.ComponentModel.IContainer components;

    // NOTE: The following procedure is required by the Windows Form Designer
    // It can be modified using the Windows Form Designer.  
    // Do not modify it using the code editor.
    [DebuggerStepThrough()]
    private void InitializeComponent()
    {
        lblInfo = new Label();
        txtPassword = new TextBox();
        btnOK = new Button();
        tlpNoSerial = new TableLayoutPanel();
        pnlDialog.SuspendLayout();
        tlpNoSerial.SuspendLayout();
        SuspendLayout();
        // 
        // pnlDialog
        // 
        pnlDialog.BackColor = SystemColors.Window;
        pnlDialog.Controls.Add(tlpNoSerial);
        pnlDialog.Size = new Size(385, 253);
        pnlDialog.Controls.SetChildIndex(tlpNoSerial, 0);
        // 
        // lblInfo
        // 
        lblInfo.AutoSize = true;
        lblInfo.BackColor = Color.Transparent;
        lblInfo.Dock = DockStyle.Fill;
        lblInfo.Identifier = "EnterDevicePasswordInfo";
        lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
        lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
        lblInfo.Location = new Point(13, 10);
        lblInfo.Margin = new Padding(3, 0, 3, 10);
        lblInfo.Name = "lblInfo";
        lblInfo.OverrideColor = true;
        lblInfo.Prefix = null;
        lblInfo.Size = new Size(357, 91);
        lblInfo.Suffix = null;
        lblInfo.TabIndex = 3;
        lblInfo.Text = "This device is protected with a password.\r\n\r\nEnter the password below, then click \'OK\'.";
        lblInfo.TextAlign = ContentAlignment.MiddleCenter;
        // 
        // txtPassword
        // 
        txtPassword.Anchor = AnchorStyles.None;
        txtPassword.BorderStyle = BorderStyle.FixedSingle;
        txtPassword.Identifier = null;
        txtPassword.IsChanged = false;
        txtPassword.IsError = false;
        txtPassword.IsReadOnly = false;
        txtPassword.LicenseAction = LicenseManager.LicenseAction.None;
        txtPassword.LicenseType = LicenseManager.LicenseType.Standard;
        txtPassword.Location = new Point(105, 124);
        txtPassword.MaxLength = 16;
        txtPassword.Name = "txtPassword";
        txtPassword.Prefix = null;
        txtPassword.Size = new Size(173, 23);
        txtPassword.Suffix = null;
        txtPassword.TabIndex = 4;
        // 
        // btnOK
        // 
        btnOK.Anchor = AnchorStyles.None;
        btnOK.AutosizeWidthOnText = false;
        btnOK.BackColor = Color.Transparent;
        btnOK.DialogResult = System.Windows.Forms.DialogResult.None;
        btnOK.Enabled = false;
        btnOK.Flash = false;
        btnOK.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
        btnOK.Identifier = "OK";
        btnOK.Image = null;
        btnOK.LicenseAction = LicenseManager.LicenseAction.None;
        btnOK.LicenseType = LicenseManager.LicenseType.Standard;
        btnOK.Location = new Point(145, 169);
        btnOK.MenuStyle = false;
        btnOK.MinimumAutosizeWidth = 20;
        btnOK.Name = "btnOK";
        btnOK.PadAutosizeWidth = 5;
        btnOK.Prefix = null;
        btnOK.Selected = false;
        btnOK.Size = new Size(93, 34);
        btnOK.Suffix = null;
        btnOK.TabIndex = 6;
        btnOK.Text = "OK";
        btnOK.TextAlign = ContentAlignment.MiddleCenter;
        // 
        // tlpNoSerial
        // 
        tlpNoSerial.ColumnCount = 1;
        tlpNoSerial.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
        tlpNoSerial.Controls.Add(lblInfo, 0, 0);
        tlpNoSerial.Controls.Add(btnOK, 0, 2);
        tlpNoSerial.Controls.Add(txtPassword, 0, 1);
        tlpNoSerial.Dock = DockStyle.Fill;
        tlpNoSerial.Location = new Point(0, 29);
        tlpNoSerial.Name = "tlpNoSerial";
        tlpNoSerial.Padding = new Padding(10);
        tlpNoSerial.RowCount = 3;
        tlpNoSerial.RowStyles.Add(new RowStyle(SizeType.Percent, 50.0f));
        tlpNoSerial.RowStyles.Add(new RowStyle(SizeType.Percent, 25.0f));
        tlpNoSerial.RowStyles.Add(new RowStyle(SizeType.Percent, 25.0f));
        tlpNoSerial.Size = new Size(383, 222);
        tlpNoSerial.TabIndex = 8;
        // 
        // dlgPassword
        // 
        AcceptButton = btnClose;
        AutoScaleMode = AutoScaleMode.None;
        CancelButton = btnClose;
        ClientSize = new Size(385, 253);
        Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
        HideCloseButton = false;
        Identifier = "EnterDevicePassword";
        Name = "dlgPassword";
        Text = "[Enter Password]";
        TopMost = true;
        pnlDialog.ResumeLayout(false);
        tlpNoSerial.ResumeLayout(false);
        tlpNoSerial.PerformLayout();
        ResumeLayout(false);
        txtPassword.TextChanged += new EventHandler(txtPassword_TextChanged);
        btnOK.Click += new EventHandler(btnOK_Click);
    }

    internal TableLayoutPanel tlpNoSerial;
    internal Label lblInfo;

    internal Button btnOK;
    internal TextBox txtPassword;
}
