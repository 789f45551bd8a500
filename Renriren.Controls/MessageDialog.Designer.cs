using System;
using System.Windows.Forms;

namespace Renriren.Controls
{
	partial class MessageDialog
	{
		internal Label lblMessage;
		internal TableLayoutPanel tlpButtons;
		internal Button btnC;
		internal Button btnB;
		internal Button btnA;
		internal CheckBox chkDontShow;
		internal TableLayoutPanel tlpMessage;

		private void InitializeComponent()
		{
			this.tlpMessage = new Renriren.Controls.TableLayoutPanel();
			this.lblMessage = new Renriren.Controls.Label();
			this.tlpButtons = new Renriren.Controls.TableLayoutPanel();
			this.btnC = new Renriren.Controls.Button();
			this.btnB = new Renriren.Controls.Button();
			this.btnA = new Renriren.Controls.Button();
			this.chkDontShow = new Renriren.Controls.CheckBox();
			this.pnlDialog.SuspendLayout();
			this.tlpMessage.SuspendLayout();
			this.tlpButtons.SuspendLayout();
			this.SuspendLayout();
			//
			//pnlDialog
			//
			this.pnlDialog.Controls.Add(this.tlpMessage);
			this.pnlDialog.Size = new System.Drawing.Size(422, 240);
			this.pnlDialog.Controls.SetChildIndex(this.tlpMessage, 0);
			//
			//tlpMessage
			//
			this.tlpMessage.ColumnCount = 1;
			this.tlpMessage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
			this.tlpMessage.Controls.Add(this.lblMessage, 0, 0);
			this.tlpMessage.Controls.Add(this.tlpButtons, 0, 2);
			this.tlpMessage.Controls.Add(this.chkDontShow, 0, 1);
			this.tlpMessage.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tlpMessage.Location = new System.Drawing.Point(0, 29);
			this.tlpMessage.Name = "tlpMessage";
			this.tlpMessage.RowCount = 3;
			this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 62.5f));
			this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 37.5f));
			this.tlpMessage.Size = new System.Drawing.Size(420, 209);
			this.tlpMessage.TabIndex = 1;
			//
			//lblMessage
			//
			this.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblMessage.AutoSize = true;
			this.lblMessage.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.GraphicsUnit.Pixel);
			this.lblMessage.Identifier = null;
			this.lblMessage.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblMessage.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblMessage.Location = new System.Drawing.Point(181, 51);
			this.lblMessage.Margin = new System.Windows.Forms.Padding(20, 0, 20, 0);
			this.lblMessage.Name = "lblMessage";
			this.lblMessage.OverrideColor = true;
			this.lblMessage.Prefix = null;
			this.lblMessage.Size = new System.Drawing.Size(58, 13);
			this.lblMessage.Suffix = null;
			this.lblMessage.TabIndex = 0;
			this.lblMessage.Text = "[Message]";
			this.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//tlpButtons
			//
			this.tlpButtons.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.tlpButtons.AutoSize = true;
			this.tlpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.tlpButtons.ColumnCount = 3;
			this.tlpButtons.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpButtons.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpButtons.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpButtons.Controls.Add(this.btnC, 2, 0);
			this.tlpButtons.Controls.Add(this.btnB, 1, 0);
			this.tlpButtons.Controls.Add(this.btnA, 0, 0);
			this.tlpButtons.Location = new System.Drawing.Point(66, 156);
			this.tlpButtons.Name = "tlpButtons";
			this.tlpButtons.RowCount = 1;
			this.tlpButtons.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
			this.tlpButtons.Size = new System.Drawing.Size(288, 36);
			this.tlpButtons.TabIndex = 1;
			//
			//btnC
			//
			this.btnC.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.btnC.AutosizeWidthOnText = false;
			this.btnC.BackColor = System.Drawing.Color.Transparent;
			this.btnC.DialogResult = System.Windows.Forms.DialogResult.None;
			this.btnC.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.GraphicsUnit.Pixel);
			this.btnC.Identifier = null;
			this.btnC.Image = null;
			this.btnC.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.btnC.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.btnC.Location = new System.Drawing.Point(195, 3);
			this.btnC.MenuStyle = false;
			this.btnC.MinimumAutosizeWidth = 20;
			this.btnC.Name = "Button3";
			this.btnC.PadAutosizeWidth = 5;
			this.btnC.Prefix = null;
			this.btnC.Selected = false;
			this.btnC.Size = new System.Drawing.Size(90, 30);
			this.btnC.Suffix = null;
			this.btnC.TabIndex = 2;
			this.btnC.Text = "[Button 3]";
			this.btnC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//btnB
			//
			this.btnB.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.btnB.AutosizeWidthOnText = false;
			this.btnB.BackColor = System.Drawing.Color.Transparent;
			this.btnB.DialogResult = System.Windows.Forms.DialogResult.None;
			this.btnB.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.GraphicsUnit.Pixel);
			this.btnB.Identifier = null;
			this.btnB.Image = null;
			this.btnB.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.btnB.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.btnB.Location = new System.Drawing.Point(99, 3);
			this.btnB.MenuStyle = false;
			this.btnB.MinimumAutosizeWidth = 20;
			this.btnB.Name = "Button2";
			this.btnB.PadAutosizeWidth = 5;
			this.btnB.Prefix = null;
			this.btnB.Selected = false;
			this.btnB.Size = new System.Drawing.Size(90, 30);
			this.btnB.Suffix = null;
			this.btnB.TabIndex = 1;
			this.btnB.Text = "[Button 2]";
			this.btnB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//btnA
			//
			this.btnA.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.btnA.AutosizeWidthOnText = false;
			this.btnA.BackColor = System.Drawing.Color.Transparent;
			this.btnA.DialogResult = System.Windows.Forms.DialogResult.None;
			this.btnA.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.GraphicsUnit.Pixel);
			this.btnA.Identifier = null;
			this.btnA.Image = null;
			this.btnA.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.btnA.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.btnA.Location = new System.Drawing.Point(3, 3);
			this.btnA.MenuStyle = false;
			this.btnA.MinimumAutosizeWidth = 20;
			this.btnA.Name = "Button1";
			this.btnA.PadAutosizeWidth = 5;
			this.btnA.Prefix = null;
			this.btnA.Selected = false;
			this.btnA.Size = new System.Drawing.Size(90, 30);
			this.btnA.Suffix = null;
			this.btnA.TabIndex = 0;
			this.btnA.Text = "[Button 1]";
			this.btnA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//
			//chkDontShow
			//
			this.chkDontShow.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.chkDontShow.AutoSize = true;
			this.chkDontShow.Identifier = "DontShow";
			this.chkDontShow.IsChanged = false;
			this.chkDontShow.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.chkDontShow.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.chkDontShow.Location = new System.Drawing.Point(93, 119);
			this.chkDontShow.Name = "chkDontShow";
			this.chkDontShow.PartnerLabel = null;
			this.chkDontShow.Prefix = null;
			this.chkDontShow.Size = new System.Drawing.Size(233, 17);
			this.chkDontShow.Suffix = null;
			this.chkDontShow.TabIndex = 2;
			this.chkDontShow.Text = "Don\'t show me this dialog in the future.";
			this.chkDontShow.UseVisualStyleBackColor = true;
			this.chkDontShow.WordWrap = false;
			//
			//MessageDialog
			//
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.ClientSize = new System.Drawing.Size(422, 240);
			this.HideCloseButton = false;
			this.Name = "MessageDialog";
			this.Text = "[Title]";
			this.TopMost = true;
			this.pnlDialog.ResumeLayout(false);
			this.tlpMessage.ResumeLayout(false);
			this.tlpMessage.PerformLayout();
			this.tlpButtons.ResumeLayout(false);
			this.ResumeLayout(false);

			this.btnA.Click += new System.EventHandler(Button_Click);
			this.btnB.Click += new System.EventHandler(Button_Click);
			this.btnC.Click += new System.EventHandler(Button_Click);
			this.chkDontShow.CheckedChanged += new System.EventHandler(chkDontShow_CheckedChanged);

		}


		private void Button_Click(object sender, EventArgs e)
		{
			Button b = (Button) sender;

			DontShowInFuture = chkDontShow.Checked;
			DialogResult = b.DialogResult;
		}


		private void chkDontShow_CheckedChanged(object sender, EventArgs e)
		{
			btnB.Enabled = !chkDontShow.Checked;
			btnC.Enabled = !chkDontShow.Checked;
		}
	}
}
