using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls;

[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated]
public partial class swpFirmwareRecoveryType : global::Renriren.Controls.ServiceWizardPage
{
	private global::System.ComponentModel.IContainer components;

	internal global::Renriren.Controls.Label lblInfo;

	internal global::System.Windows.Forms.TableLayoutPanel tlpPage;

	internal global::Renriren.Controls.Button btnNext;

	internal global::Renriren.Controls.ComboBox cmbType;

	internal global::Renriren.Controls.Label lblCOM;

	internal global::Renriren.Controls.Label lblType;

	internal global::Renriren.Controls.ComboBox cmbCOM;

	internal global::Renriren.Controls.Label lblWarning;

	[global::System.Diagnostics.DebuggerNonUserCode]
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

	[global::System.Diagnostics.DebuggerStepThrough]
	private void InitializeComponent()
	{
		lblInfo = new global::Renriren.Controls.Label();
		btnNext = new global::Renriren.Controls.Button();
		lblCOM = new global::Renriren.Controls.Label();
		lblType = new global::Renriren.Controls.Label();
		cmbCOM = new global::Renriren.Controls.ComboBox();
		cmbType = new global::Renriren.Controls.ComboBox();
		tlpPage = new global::System.Windows.Forms.TableLayoutPanel();
		lblWarning = new global::Renriren.Controls.Label();
		tlpPage.SuspendLayout();
		SuspendLayout();
		lblInfo.AutoSize = true;
		tlpPage.SetColumnSpan(lblInfo, 2);
		lblInfo.Dock = global::System.Windows.Forms.DockStyle.Fill;
		lblInfo.Font = new global::System.Drawing.Font("Segoe UI", 14f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
		lblInfo.Identifier = "FirmwareRecoveryInfo";
		lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
		lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
		lblInfo.Location = new global::System.Drawing.Point(3, 0);
		lblInfo.Name = "lblInfo";
		lblInfo.OverrideColor = true;
		lblInfo.Padding = new global::System.Windows.Forms.Padding(20, 75, 0, 50);
		lblInfo.Prefix = null;
		lblInfo.Size = new global::System.Drawing.Size(764, 163);
		lblInfo.Suffix = null;
		lblInfo.TabIndex = 0;
		lblInfo.Text = "To perform a recovery, we need to know which COM port the device is connected to and also what sort of device we're trying to recover.\r\n";
		lblInfo.TextAlign = global::System.Drawing.ContentAlignment.MiddleCenter;
		btnNext.Anchor = global::System.Windows.Forms.AnchorStyles.Top;
		btnNext.AutosizeWidthOnText = false;
		btnNext.BackColor = global::System.Drawing.Color.Transparent;
		tlpPage.SetColumnSpan(btnNext, 2);
		btnNext.DialogResult = global::System.Windows.Forms.DialogResult.None;
		btnNext.Flash = true;
		btnNext.Font = new global::System.Drawing.Font("Segoe UI", 12f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
		btnNext.Identifier = "Next";
		btnNext.Image = null;
		btnNext.LicenseAction = LicenseManager.LicenseAction.None;
		btnNext.LicenseType = LicenseManager.LicenseType.Standard;
		btnNext.Location = new global::System.Drawing.Point(300, 310);
		btnNext.Margin = new global::System.Windows.Forms.Padding(3, 30, 3, 3);
		btnNext.MenuStyle = false;
		btnNext.MinimumAutosizeWidth = 20;
		btnNext.Name = "btnNext";
		btnNext.PadAutosizeWidth = 5;
		btnNext.Prefix = null;
		btnNext.Selected = false;
		btnNext.Size = new global::System.Drawing.Size(170, 34);
		btnNext.Suffix = null;
		btnNext.TabIndex = 1;
		btnNext.Text = "[Next]";
		btnNext.TextAlign = global::System.Drawing.ContentAlignment.MiddleCenter;
		lblCOM.AutoSize = true;
		lblCOM.Dock = global::System.Windows.Forms.DockStyle.Fill;
		lblCOM.Identifier = "COMPort";
		lblCOM.LicenseAction = LicenseManager.LicenseAction.None;
		lblCOM.LicenseType = LicenseManager.LicenseType.Standard;
		lblCOM.Location = new global::System.Drawing.Point(0, 212);
		lblCOM.Margin = new global::System.Windows.Forms.Padding(0, 20, 3, 0);
		lblCOM.Name = "lblCOM";
		lblCOM.OverrideColor = true;
		lblCOM.Prefix = null;
		lblCOM.Size = new global::System.Drawing.Size(382, 24);
		lblCOM.Suffix = null;
		lblCOM.TabIndex = 2;
		lblCOM.Text = "COM Port";
		lblCOM.TextAlign = global::System.Drawing.ContentAlignment.MiddleRight;
		lblType.AutoSize = true;
		lblType.Dock = global::System.Windows.Forms.DockStyle.Fill;
		lblType.Identifier = "Type";
		lblType.LicenseAction = LicenseManager.LicenseAction.None;
		lblType.LicenseType = LicenseManager.LicenseType.Standard;
		lblType.Location = new global::System.Drawing.Point(0, 246);
		lblType.Margin = new global::System.Windows.Forms.Padding(0, 10, 0, 0);
		lblType.Name = "lblType";
		lblType.OverrideColor = true;
		lblType.Prefix = null;
		lblType.Size = new global::System.Drawing.Size(385, 34);
		lblType.Suffix = null;
		lblType.TabIndex = 3;
		lblType.Text = "Device Type";
		lblType.TextAlign = global::System.Drawing.ContentAlignment.MiddleRight;
		cmbCOM.Anchor = global::System.Windows.Forms.AnchorStyles.Left;
		cmbCOM.DrawMode = global::System.Windows.Forms.DrawMode.OwnerDrawFixed;
		cmbCOM.DropDownStyle = global::System.Windows.Forms.ComboBoxStyle.DropDownList;
		cmbCOM.FormattingEnabled = true;
		cmbCOM.IsChanged = false;
		cmbCOM.LicenseAction = LicenseManager.LicenseAction.None;
		cmbCOM.LicenseType = LicenseManager.LicenseType.Standard;
		cmbCOM.Location = new global::System.Drawing.Point(388, 212);
		cmbCOM.Margin = new global::System.Windows.Forms.Padding(3, 20, 0, 0);
		cmbCOM.Name = "cmbCOM";
		cmbCOM.Size = new global::System.Drawing.Size(121, 24);
		cmbCOM.TabIndex = 4;
		cmbCOM.TextInputIsAllowed = false;
		cmbType.Anchor = global::System.Windows.Forms.AnchorStyles.Left;
		cmbType.DrawMode = global::System.Windows.Forms.DrawMode.OwnerDrawFixed;
		cmbType.DropDownStyle = global::System.Windows.Forms.ComboBoxStyle.DropDownList;
		cmbType.FormattingEnabled = true;
		cmbType.IsChanged = false;
		cmbType.LicenseAction = LicenseManager.LicenseAction.None;
		cmbType.LicenseType = LicenseManager.LicenseType.Standard;
		cmbType.Location = new global::System.Drawing.Point(388, 256);
		cmbType.Margin = new global::System.Windows.Forms.Padding(3, 20, 0, 0);
		cmbType.Name = "cmbType";
		cmbType.Size = new global::System.Drawing.Size(121, 24);
		cmbType.TabIndex = 5;
		cmbType.TextInputIsAllowed = false;
		tlpPage.AutoSize = true;
		tlpPage.ColumnCount = 2;
		tlpPage.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle(global::System.Windows.Forms.SizeType.Percent, 50f));
		tlpPage.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle(global::System.Windows.Forms.SizeType.Percent, 50f));
		tlpPage.Controls.Add(lblWarning, 0, 1);
		tlpPage.Controls.Add(lblInfo, 0, 0);
		tlpPage.Controls.Add(btnNext, 0, 4);
		tlpPage.Controls.Add(cmbType, 1, 3);
		tlpPage.Controls.Add(lblCOM, 0, 2);
		tlpPage.Controls.Add(lblType, 0, 3);
		tlpPage.Controls.Add(cmbCOM, 1, 2);
		tlpPage.Dock = global::System.Windows.Forms.DockStyle.Top;
		tlpPage.Font = new global::System.Drawing.Font("Segoe UI", 12f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
		tlpPage.Location = new global::System.Drawing.Point(0, 0);
		tlpPage.Name = "tlpPage";
		tlpPage.RowCount = 5;
		tlpPage.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
		tlpPage.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
		tlpPage.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
		tlpPage.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
		tlpPage.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
		tlpPage.RowStyles.Add(new global::System.Windows.Forms.RowStyle(global::System.Windows.Forms.SizeType.Absolute, 20f));
		tlpPage.Size = new global::System.Drawing.Size(770, 347);
		tlpPage.TabIndex = 6;
		lblWarning.AutoSize = true;
		tlpPage.SetColumnSpan(lblWarning, 2);
		lblWarning.Dock = global::System.Windows.Forms.DockStyle.Fill;
		lblWarning.Font = new global::System.Drawing.Font("Segoe UI", 14f, global::System.Drawing.FontStyle.Bold, global::System.Drawing.GraphicsUnit.Pixel);
		lblWarning.Identifier = "FirmwareRecoveryWarning";
		lblWarning.LicenseAction = LicenseManager.LicenseAction.None;
		lblWarning.LicenseType = LicenseManager.LicenseType.Standard;
		lblWarning.Location = new global::System.Drawing.Point(3, 163);
		lblWarning.Name = "lblWarning";
		lblWarning.OverrideColor = false;
		lblWarning.Padding = new global::System.Windows.Forms.Padding(20, 0, 0, 10);
		lblWarning.Prefix = null;
		lblWarning.Size = new global::System.Drawing.Size(764, 29);
		lblWarning.Suffix = null;
		lblWarning.TabIndex = 6;
		lblWarning.Text = "Ensure the device type is correct. Downloading incorrect firmware will brick your device.";
		lblWarning.TextAlign = global::System.Drawing.ContentAlignment.MiddleCenter;
		AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.None;
		BackColor = global::System.Drawing.Color.Transparent;
		base.Controls.Add(tlpPage);
		base.Name = "swpFirmwareRecoveryType";
		base.Size = new global::System.Drawing.Size(770, 522);
		tlpPage.ResumeLayout(false);
		tlpPage.PerformLayout();
		ResumeLayout(false);
		PerformLayout();
		cmbCOM.SelectedIndexChanged += new global::System.EventHandler(cmbCOM_SelectedIndexChanged);
		cmbType.SelectedIndexChanged += new global::System.EventHandler(cmbType_SelectedIndexChanged);
		btnNext.Click += new global::System.EventHandler(btnNext_Click);
	}
}
