/*
 * Drives a wizard page's two buttons. Setting Buttons, BackEnabled or NextEnabled each reruns
 * SetButtons, which relabels, shows or hides and enables the buttons. Button clicks are forwarded
 * as BackClicked and NextClicked events, with the page as sender.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
namespace Renriren.Controls
{
	public partial class WizardPage
	{
		private WizardButtons _Buttons;
		private bool _BackEnabled;
		private bool _NextEnabled;

		public WizardPage()
		{
			InitializeComponent();
		}

		public event EventHandler<EventArgs> BackClicked;
		public event EventHandler<EventArgs> NextClicked;

		public int Index { get; set; }

		public WizardButtons Buttons
		{
			get
			{
				return _Buttons;
			}

			set
			{
				_Buttons = value;
				SetButtons();
			}
		}

		public bool BackEnabled
		{
			get
			{
				return _BackEnabled;
			}

			set
			{
				_BackEnabled = value;
				SetButtons();
			}
		}

		public bool NextEnabled
		{
			get
			{
				return _NextEnabled;
			}

			set
			{
				_NextEnabled = value;
				SetButtons();
			}
		}

		public override Color BackColor
		{
			get
			{
				return AppGlobalsModule.ActiveColourTheme.BackGround;
			}

			set
			{
				base.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
			}
		}

		private void SetButtons()
		{
			// Captions are loaded through LoadStr only at run time; in the designer the designer
			// text stays, but the enabled state is still applied.
			if (!DesignMode)
			{
				// The second button serves as both Next and Finish; only its caption differs.
				switch (Buttons)
				{
					case WizardButtons.BackOnly:
						SetButton(btnBack, AppGlobalsModule.LoadStr("Back"));
						SetButton(btnNext, "");
						break;
					case WizardButtons.NextOnly:
						SetButton(btnBack, "");
						SetButton(btnNext, AppGlobalsModule.LoadStr("Next"));
						break;
					case WizardButtons.FinishOnly:
						SetButton(btnBack, "");
						SetButton(btnNext, AppGlobalsModule.LoadStr("Finish"));
						break;
					case WizardButtons.BackNext:
						SetButton(btnBack, AppGlobalsModule.LoadStr("Back"));
						SetButton(btnNext, AppGlobalsModule.LoadStr("Next"));
						break;
					case WizardButtons.BackFinish:
						SetButton(btnBack, AppGlobalsModule.LoadStr("Back"));
						SetButton(btnNext, AppGlobalsModule.LoadStr("Finish"));
						break;
				}
			}

			btnBack.Enabled = BackEnabled;
			btnNext.Enabled = NextEnabled;
		}

		/// <summary>
		/// An empty caption hides the button, while a null caption leaves it visible.
		/// </summary>
		private void SetButton(Button btn, string txt = "")
		{
			btn.Text = txt;
			btn.Visible = txt == null || txt != "";
		}

		private void btnBack_Click(object sender, EventArgs e)
		{
			BackClicked?.Invoke(this, e);
		}

		private void btnNext_Click(object sender, EventArgs e)
		{
			NextClicked?.Invoke(this, e);
		}

		public enum WizardButtons
		{
			BackOnly,
			NextOnly,
			FinishOnly,
			BackNext,
			BackFinish
		}
	}
}
