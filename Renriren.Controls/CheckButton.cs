/*
 * Turns the themed button into a toggle: a click flips Checked, which mirrors into Selected and
 * raises CheckedChanged, and a checked button paints with the hover style.
 */
using System;
using System.ComponentModel;

namespace Renriren.Controls
{
	[Microsoft.VisualBasic.CompilerServices.DesignerGenerated]
	public class CheckButton : Button, ITranslatable
	{

		private IContainer components;

        /// <summary>
        /// True until the first Checked assignment, so that first assignment, whoever makes it,
        /// raises no CheckedChanged.
        /// </summary>
        bool bInit = true;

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

		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
		}

		public CheckButton()
		{
			InitializeComponent();
		}

		public event EventHandler<EventArgs> CheckedChanged;
		

		#region " Properties "

		private bool _Checked;

		public bool Checked
		{
			get { return _Checked; }
			set
			{
				_Checked = value;
				this.Selected = value;
				if (!bInit && CheckedChanged != null)
				{
					// Raised with null event arguments.
					CheckedChanged(this, null);
				}
                bInit = false;
			}
		}

		/// <summary>
		/// Does not call base, so the Click event is not raised and the button's click logging is
		/// skipped.
		/// </summary>
		protected override void OnClick(EventArgs e)
		{
			this.Checked = !this.Checked;
		}

		protected override ButtonStyleType Style
		{
			get
			{
				// Checked takes priority over the base mapping, so a checked button shows
				// MouseOver even when disabled or pressed.
				if (this.Checked)
				{
					return ButtonStyleType.MouseOver;
				}
				else
				{
					return base.Style;
				}
			}
			set
			{
				base.Style = value;
			}
		}

		#endregion
	}
}
