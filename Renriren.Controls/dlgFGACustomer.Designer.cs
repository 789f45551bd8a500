using Renriren.Controls;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls;

[DesignerGenerated()]
public partial class dlgFGACustomer : Dialog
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
        lblName = new Label();
        txtName = new TextBox();
        lblAddress = new Label();
        txtAddress = new TextBox();
        lblPhone = new Label();
        txtPhone = new TextBox();
        lblLocation = new Label();
        txtLocation = new TextBox();
        lblReference = new Label();
        txtReference = new TextBox();
        btnSave = new Button();
        tlpCustomer = new TableLayoutPanel();
        pnlDialog.SuspendLayout();
        tlpCustomer.SuspendLayout();
        SuspendLayout();
        // 
        // pnlDialog
        // 
        pnlDialog.BackColor = SystemColors.Window;
        pnlDialog.Controls.Add(tlpCustomer);
        pnlDialog.Size = new Size(405, 323);
        pnlDialog.Controls.SetChildIndex(tlpCustomer, 0);
        // 
        // lblName
        // 
        lblName.Anchor = AnchorStyles.Left;
        lblName.AutoSize = true;
        lblName.Identifier = "CustomerName";
        lblName.LicenseAction = LicenseManager.LicenseAction.None;
        lblName.LicenseType = LicenseManager.LicenseType.Standard;
        lblName.Location = new Point(13, 17);
        lblName.Name = "lblName";
        lblName.OverrideColor = true;
        lblName.Prefix = null;
        lblName.Size = new Size(70, 15);
        lblName.Suffix = null;
        lblName.TabIndex = 0;
        lblName.Text = "Name:";
        // 
        // txtName
        // 
        txtName.Anchor = AnchorStyles.Left | AnchorStyles.Right;
        txtName.BorderStyle = BorderStyle.FixedSingle;
        txtName.Identifier = null;
        txtName.IsChanged = false;
        txtName.IsError = false;
        txtName.IsReadOnly = false;
        txtName.LicenseAction = LicenseManager.LicenseAction.None;
        txtName.LicenseType = LicenseManager.LicenseType.Standard;
        txtName.Location = new Point(103, 13);
        txtName.Name = "txtName";
        txtName.Prefix = null;
        txtName.Size = new Size(267, 23);
        txtName.Suffix = null;
        txtName.TabIndex = 1;
        // 
        // lblAddress
        // 
        lblAddress.Anchor = AnchorStyles.Left;
        lblAddress.AutoSize = true;
        lblAddress.Identifier = "CustomerAddress";
        lblAddress.LicenseAction = LicenseManager.LicenseAction.None;
        lblAddress.LicenseType = LicenseManager.LicenseType.Standard;
        lblAddress.Location = new Point(13, 74);
        lblAddress.Name = "lblAddress";
        lblAddress.OverrideColor = true;
        lblAddress.Prefix = null;
        lblAddress.Size = new Size(70, 15);
        lblAddress.Suffix = null;
        lblAddress.TabIndex = 2;
        lblAddress.Text = "Address:";
        // 
        // txtAddress
        // 
        txtAddress.Anchor = AnchorStyles.Left | AnchorStyles.Right;
        txtAddress.BorderStyle = BorderStyle.FixedSingle;
        txtAddress.Identifier = null;
        txtAddress.IsChanged = false;
        txtAddress.IsError = false;
        txtAddress.IsReadOnly = false;
        txtAddress.LicenseAction = LicenseManager.LicenseAction.None;
        txtAddress.LicenseType = LicenseManager.LicenseType.Standard;
        txtAddress.Location = new Point(103, 42);
        txtAddress.Multiline = true;
        txtAddress.Name = "txtAddress";
        txtAddress.Prefix = null;
        txtAddress.Size = new Size(267, 80);
        txtAddress.Suffix = null;
        txtAddress.TabIndex = 3;
        // 
        // lblPhone
        // 
        lblPhone.Anchor = AnchorStyles.Left;
        lblPhone.AutoSize = true;
        lblPhone.Identifier = "CustomerPhone";
        lblPhone.LicenseAction = LicenseManager.LicenseAction.None;
        lblPhone.LicenseType = LicenseManager.LicenseType.Standard;
        lblPhone.Location = new Point(13, 132);
        lblPhone.Name = "lblPhone";
        lblPhone.OverrideColor = true;
        lblPhone.Prefix = null;
        lblPhone.Size = new Size(70, 15);
        lblPhone.Suffix = null;
        lblPhone.TabIndex = 4;
        lblPhone.Text = "Phone:";
        // 
        // txtPhone
        // 
        txtPhone.Anchor = AnchorStyles.Left | AnchorStyles.Right;
        txtPhone.BorderStyle = BorderStyle.FixedSingle;
        txtPhone.Identifier = null;
        txtPhone.IsChanged = false;
        txtPhone.IsError = false;
        txtPhone.IsReadOnly = false;
        txtPhone.LicenseAction = LicenseManager.LicenseAction.None;
        txtPhone.LicenseType = LicenseManager.LicenseType.Standard;
        txtPhone.Location = new Point(103, 128);
        txtPhone.Name = "txtPhone";
        txtPhone.Prefix = null;
        txtPhone.Size = new Size(267, 23);
        txtPhone.Suffix = null;
        txtPhone.TabIndex = 5;
        // 
        // lblLocation
        // 
        lblLocation.Anchor = AnchorStyles.Left;
        lblLocation.AutoSize = true;
        lblLocation.Identifier = "Location";
        lblLocation.LicenseAction = LicenseManager.LicenseAction.None;
        lblLocation.LicenseType = LicenseManager.LicenseType.Standard;
        lblLocation.Location = new Point(13, 161);
        lblLocation.Name = "lblLocation";
        lblLocation.OverrideColor = true;
        lblLocation.Prefix = null;
        lblLocation.Size = new Size(70, 15);
        lblLocation.Suffix = null;
        lblLocation.TabIndex = 6;
        lblLocation.Text = "Location:";
        // 
        // txtLocation
        // 
        txtLocation.Anchor = AnchorStyles.Left | AnchorStyles.Right;
        txtLocation.BorderStyle = BorderStyle.FixedSingle;
        txtLocation.Identifier = null;
        txtLocation.IsChanged = false;
        txtLocation.IsError = false;
        txtLocation.IsReadOnly = false;
        txtLocation.LicenseAction = LicenseManager.LicenseAction.None;
        txtLocation.LicenseType = LicenseManager.LicenseType.Standard;
        txtLocation.Location = new Point(103, 157);
        txtLocation.Name = "txtLocation";
        txtLocation.Prefix = null;
        txtLocation.Size = new Size(267, 23);
        txtLocation.Suffix = null;
        txtLocation.TabIndex = 7;
        // 
        // lblReference
        // 
        lblReference.Anchor = AnchorStyles.Left;
        lblReference.AutoSize = true;
        lblReference.Identifier = "Reference";
        lblReference.LicenseAction = LicenseManager.LicenseAction.None;
        lblReference.LicenseType = LicenseManager.LicenseType.Standard;
        lblReference.Location = new Point(13, 190);
        lblReference.Name = "lblReference";
        lblReference.OverrideColor = true;
        lblReference.Prefix = null;
        lblReference.Size = new Size(70, 15);
        lblReference.Suffix = null;
        lblReference.TabIndex = 8;
        lblReference.Text = "Reference:";
        // 
        // txtReference
        // 
        txtReference.Anchor = AnchorStyles.Left | AnchorStyles.Right;
        txtReference.BorderStyle = BorderStyle.FixedSingle;
        txtReference.Identifier = null;
        txtReference.IsChanged = false;
        txtReference.IsError = false;
        txtReference.IsReadOnly = false;
        txtReference.LicenseAction = LicenseManager.LicenseAction.None;
        txtReference.LicenseType = LicenseManager.LicenseType.Standard;
        txtReference.Location = new Point(103, 186);
        txtReference.Name = "txtReference";
        txtReference.Prefix = null;
        txtReference.Size = new Size(267, 23);
        txtReference.Suffix = null;
        txtReference.TabIndex = 9;
        // 
        // btnSave
        // 
        btnSave.Anchor = AnchorStyles.None;
        btnSave.AutosizeWidthOnText = false;
        btnSave.BackColor = Color.Transparent;
        tlpCustomer.SetColumnSpan(btnSave, 2);
        btnSave.DialogResult = System.Windows.Forms.DialogResult.None;
        btnSave.Flash = false;
        btnSave.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
        btnSave.Identifier = "Save";
        btnSave.Image = null;
        btnSave.LicenseAction = LicenseManager.LicenseAction.None;
        btnSave.LicenseType = LicenseManager.LicenseType.Standard;
        btnSave.Location = new Point(145, 240);
        btnSave.Margin = new Padding(3, 10, 3, 3);
        btnSave.MenuStyle = false;
        btnSave.MinimumAutosizeWidth = 20;
        btnSave.Name = "btnSave";
        btnSave.PadAutosizeWidth = 5;
        btnSave.Prefix = null;
        btnSave.Selected = false;
        btnSave.Size = new Size(93, 34);
        btnSave.Suffix = null;
        btnSave.TabIndex = 10;
        btnSave.Text = "Save";
        btnSave.TextAlign = ContentAlignment.MiddleCenter;
        // 
        // tlpCustomer
        // 
        tlpCustomer.ColumnCount = 2;
        tlpCustomer.ColumnStyles.Add(new ColumnStyle());
        tlpCustomer.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
        tlpCustomer.Controls.Add(lblName, 0, 0);
        tlpCustomer.Controls.Add(txtName, 1, 0);
        tlpCustomer.Controls.Add(lblAddress, 0, 1);
        tlpCustomer.Controls.Add(txtAddress, 1, 1);
        tlpCustomer.Controls.Add(lblPhone, 0, 2);
        tlpCustomer.Controls.Add(txtPhone, 1, 2);
        tlpCustomer.Controls.Add(lblLocation, 0, 3);
        tlpCustomer.Controls.Add(txtLocation, 1, 3);
        tlpCustomer.Controls.Add(lblReference, 0, 4);
        tlpCustomer.Controls.Add(txtReference, 1, 4);
        tlpCustomer.Controls.Add(btnSave, 0, 5);
        tlpCustomer.Dock = DockStyle.Fill;
        tlpCustomer.Location = new Point(0, 29);
        tlpCustomer.Name = "tlpCustomer";
        tlpCustomer.Padding = new Padding(10);
        tlpCustomer.RowCount = 6;
        tlpCustomer.RowStyles.Add(new RowStyle());
        tlpCustomer.RowStyles.Add(new RowStyle());
        tlpCustomer.RowStyles.Add(new RowStyle());
        tlpCustomer.RowStyles.Add(new RowStyle());
        tlpCustomer.RowStyles.Add(new RowStyle());
        tlpCustomer.RowStyles.Add(new RowStyle(SizeType.Percent, 100.0f));
        tlpCustomer.Size = new Size(403, 292);
        tlpCustomer.TabIndex = 8;
        // 
        // dlgFGACustomer
        // 
        AutoScaleMode = AutoScaleMode.None;
        CancelButton = btnClose;
        ClientSize = new Size(405, 323);
        Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
        HideCloseButton = false;
        Identifier = "CustomerDetails";
        Name = "dlgFGACustomer";
        Text = "[Customer Details]";
        TopMost = true;
        pnlDialog.ResumeLayout(false);
        tlpCustomer.ResumeLayout(false);
        tlpCustomer.PerformLayout();
        ResumeLayout(false);
        btnSave.Click += new EventHandler(btnSave_Click);
    }

    internal TableLayoutPanel tlpCustomer;
    internal Label lblName;
    internal TextBox txtName;
    internal Label lblAddress;
    internal TextBox txtAddress;
    internal Label lblPhone;
    internal TextBox txtPhone;
    internal Label lblLocation;
    internal TextBox txtLocation;
    internal Label lblReference;
    internal TextBox txtReference;
    internal Button btnSave;
}
