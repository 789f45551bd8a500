/*
 * Shows a message-box-style dialog; after construction the caller uses Init to set the text,
 * header, image and a standard MessageBoxButtons set. Init maps that set onto up to three fixed
 * buttons, each holding the DialogResult it returns. Clicking any of them copies the checkbox
 * state into DontShowInFuture and sets the form's result to that button's result. Checking the box
 * disables the second and third buttons, so only the first one can then be used.
 */
using System.Windows.Forms;

namespace Renriren.Controls
{
	public partial class MessageDialog : Dialog
	{
		#region Properties
		/// <summary>
		/// Written by the shared click handler of btnA, btnB and btnC, from the checkbox state at
		/// the moment of the click.
		/// </summary>
		public bool DontShowInFuture { get; set; }
		#endregion

		#region Constructors
		public MessageDialog() : base()
		{

			InitializeComponent();
		}
		#endregion

		#region Methods
		public void Init(string txt, string hdr, System.Drawing.Image img, MessageBoxButtons type, bool dontshow = false)
		{
			lblMessage.Text = txt;
			lblHeader.Text = hdr;
			chkDontShow.Visible = dontshow;

			Image = img;
			Text = hdr;

			// In the OK case btnClose is the CancelButton, so this value is what Escape returns
			// there.
			btnClose.DialogResult = DialogResult.Cancel;

			// set up the buttons
			switch (type)
			{
				case MessageBoxButtons.OK:
					SetButton(this.btnA, AppGlobalsModule.LoadStr("OK"), true, DialogResult.OK);
					// An unused button is hidden, its text cleared and its result reset to None,
					// so nothing from an earlier Init call carries over.
					SetButton(this.btnB, "", false);
					SetButton(this.btnC, "", false);

					AcceptButton = this.btnA;
					CancelButton = this.btnClose;
					break;

				case MessageBoxButtons.OKCancel:
					SetButton(this.btnA, AppGlobalsModule.LoadStr("OK"), true, DialogResult.OK);
					SetButton(this.btnB, AppGlobalsModule.LoadStr("Cancel"), true, DialogResult.Cancel);
					SetButton(this.btnC, "", false);

					AcceptButton = this.btnA;
					CancelButton = this.btnB;
					break;

				case MessageBoxButtons.RetryCancel:
					SetButton(this.btnA, AppGlobalsModule.LoadStr("Retry"), true, DialogResult.Retry);
					SetButton(this.btnB, AppGlobalsModule.LoadStr("Cancel"), true, DialogResult.Cancel);
					SetButton(this.btnC, "", false);

					AcceptButton = this.btnA;
					CancelButton = this.btnB;
					break;

				case MessageBoxButtons.YesNo:
					SetButton(this.btnA, AppGlobalsModule.LoadStr("Yes"), true, DialogResult.Yes);
					SetButton(this.btnB, AppGlobalsModule.LoadStr("No"), true, DialogResult.No);
					SetButton(this.btnC, "", false);

					AcceptButton = this.btnA;
					CancelButton = this.btnB;
					break;

				case MessageBoxButtons.YesNoCancel:
					SetButton(this.btnA, AppGlobalsModule.LoadStr("Yes"), true, DialogResult.Yes);
					SetButton(this.btnB, AppGlobalsModule.LoadStr("No"), true, DialogResult.No);
					SetButton(this.btnC, AppGlobalsModule.LoadStr("Cancel"), true, DialogResult.Cancel);

					AcceptButton = this.btnA;
					CancelButton = this.btnC;
					break;

				case MessageBoxButtons.AbortRetryIgnore:
					SetButton(this.btnA, AppGlobalsModule.LoadStr("Abort"), true, DialogResult.Abort);
					SetButton(this.btnB, AppGlobalsModule.LoadStr("Retry"), true, DialogResult.Retry);
					SetButton(this.btnC, AppGlobalsModule.LoadStr("Ignore"), true, DialogResult.Ignore);

					// Here Enter gives Retry and Escape gives Ignore, so Abort needs a direct
					// click.
					AcceptButton = this.btnB;
					CancelButton = this.btnC;
					break;
			}


			InitStrings();
		}

		private void SetButton(Button btn, string txt, bool b, DialogResult result = DialogResult.None)
		{
			btn.Text = txt;
			btn.Visible = b;
			btn.DialogResult = result;
		}
		#endregion
	}
}
