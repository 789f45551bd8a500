/*
 * Runs a modal progress report in three steps. InitProgress resets the dialog and starts a timer,
 * each SetProgressMessage call advances the bar by one and appends a localized line to the
 * read-only message box, and SetResult stops the timer, fills the bar and reveals the OK button.
 * Callers should call InitProgress first and SetResult last.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Renriren.Device;

namespace Renriren.Controls
{
	public partial class dlgProgress
	{
		public dlgProgress()
		{
			InitializeComponent();
		}

		#region Event Handlers

		private void dlgProgress_Load(object sender, EventArgs e)
		{
			Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_settings_black_18dp);
			InitStrings();

			txtMessages.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
			txtMessages.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
			txtMessages.ReadOnly = true;

			HideCloseButton = true;
		}

		private void btnOK_Click(object sender, EventArgs e)
		{
			this.Close();
		}

		private void tmrTick_Tick(object sender, EventArgs e)
		{
			// While running, the timer appends a dot every 500 ms to show activity between
			// messages.
			txtMessages.Text += ".";
		}

		#endregion

		#region Control Methods

		public void InitProgress(int max, string msgID)
		{
			btnOK.Visible = false;
			btnOK.Enabled = false;

			this.txtMessages.Text = AppGlobalsModule.LoadStr("Starting");

			this.prgProgress.Text = "";
			// The extra step keeps the bar short of full after all steps: with max 5, five
			// messages give Value 5 of Max 6, and only SetResult fills it.
			this.prgProgress.Max = max + 1;
			this.prgProgress.Value = 0;

			this.lblInfo.Text = AppGlobalsModule.LoadStr(msgID);

			this.tmrTick.Start();
		}

		public void SetProgressMessage(string msgID, int idx)
		{
			this.prgProgress.Value += 1;
			// An idx of zero or less adds no number.
			this.txtMessages.Text += Environment.NewLine + AppGlobalsModule.LoadStr(msgID) + (idx > 0 ? " " + idx.ToString() : "");
		}

		public void SetResult(string msgID, bool pass)
		{
			this.tmrTick.Stop();

			this.prgProgress.Value = this.prgProgress.Max;
			this.txtMessages.Text += Environment.NewLine + AppGlobalsModule.LoadStr("Finished");
			this.lblInfo.Text = AppGlobalsModule.LoadStr(msgID);

			this.lblInfo.ForeColor = pass ? AppGlobalsModule.ActiveColourTheme.ForeGround : AppGlobalsModule.ActiveColourTheme.ErrorText;
			this.lblInfo.Font = new Font(this.lblInfo.Font, FontStyle.Bold);

			this.btnOK.Enabled = true;
			this.btnOK.Visible = true;
		}

		#endregion
	}
}
