/*
 * Extends the standard check box with theme-fixed colours, manual word wrap that grows the height
 * to fit the text, and change tracking. InitValue stores the starting state in Tag, IsChanged
 * compares against it, and OnPaint outlines the glyph with a gradient frame while the state
 * differs. A partner label can be attached so its hover and clicks act on the check box. The glyph
 * size used for wrapping is measured during each paint, so wrap sizing before the first paint
 * works with an empty glyph size.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms.VisualStyles;

namespace Renriren.Controls
{
	public class CheckBox : System.Windows.Forms.CheckBox, ITranslatable, IChangeable<bool>, ILicensable
	{

		#region "Variable Decalarations"
		private System.Drawing.Size CheckboxSize;
		/// <summary>
		/// Guards OnPaint against re-entry, because resizing for word wrap inside the paint can
		/// cause another paint.
		/// </summary>
		private bool IsDrawing;
		private bool _WordWrap;
		private Label _PartnerLabel;
		#endregion

		#region "Properties"
		public LicenseManager.LicenseAction LicenseAction { get; set; }
		public LicenseManager.LicenseType LicenseType { get; set; }
		/// <summary>
		/// Turning wrap on switches AutoSize off so the control can size its own height; turning it
		/// off leaves AutoSize unchanged.
		/// </summary>
		public bool WordWrap
		{
			get
			{
				return _WordWrap;
			}
			set
			{
				_WordWrap = value;
				if (WordWrap == true)
				{
					this.AutoSize = false;
					SetWordWrapSize();
				}
			}
		}

		public override string Text
		{
			get
			{
				return base.Text;
			}
			set
			{
				base.Text = value;
				if (WordWrap == true)
				{
					SetWordWrapSize();
				}
			}
		}

		/// <summary>
		/// Both colours always come from the active theme; values passed to the setters are
		/// ignored.
		/// </summary>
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

		public override Color ForeColor
		{
			get
			{
				return AppGlobalsModule.ActiveColourTheme.ForeGround;
			}
			set
			{
				base.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
			}
		}

		/// <summary>
		/// Unchanged when hidden or never initialised (Tag null); otherwise true when Checked
		/// differs from the boolean held in Tag. The setter does nothing.
		/// </summary>
		public bool IsChanged
		{
            // This Property is part of IChangable Implementation
            get
			{
				if (Visible == false)
				{
					return false;
				}
				else
				{
					if (this.Tag == null)
					{
						return false;
					}
					else
					{
						return ! (Checked == Convert.ToBoolean(this.Tag));
					}
				}
			}
			set { }
		}

		public Label PartnerLabel
		{
			get { return _PartnerLabel; }
			// Null is ignored and only the first label is accepted; later assignments keep the
			// existing one.
			set
			{
				if (value == null)
					return;
				if (_PartnerLabel != null)
					return;
				this.AddPartnerLabel(value);
			}
		}
		/// <summary>
		/// In design mode nothing is stored or wired. Otherwise the label's enter, leave and click
		/// are forwarded to this box's own handlers, so the label acts as part of the control.
		/// </summary>
		public void AddPartnerLabel(Label lbl)
		{
			if (AppGlobalsModule.IsDesignMode())
				return;
			_PartnerLabel = lbl;
			lbl.MouseEnter += new EventHandler(this.LabelEnter);
			lbl.MouseLeave += new EventHandler(this.LabelLeave);
			lbl.Click += new EventHandler(this.LabelClick);
		}
		#endregion

		public CheckBox()
		{
		}

		private void SetWordWrapSize()
		{
			System.Drawing.Size OneLine = TextRenderer.MeasureText(Text, this.Font);
			// Lines is the text width divided by the room beside the glyph (width minus glyph
			// minus 4), rounded up. Example: 300 px of text, Width 160 and glyph 13 give 300 / 143
			// = 2.1, so 3 lines. With a 15 px line height the height is (15 + 2) * 3 = 51.
			int Lines = Convert.ToInt32(Math.Ceiling((double)OneLine.Width / (double)(this.Width - CheckboxSize.Width - 4)));
			int intHeight = (OneLine.Height + 2) * Lines;
			// A height shorter than glyph + 4 is raised to glyph + 6.
			if (intHeight < (CheckboxSize.Height + 4))
			{
				intHeight = CheckboxSize.Height + 6;
			}
			this.Size = new System.Drawing.Size(this.Width, intHeight);
		}

		protected override void OnPaint(PaintEventArgs pevent)
		{
			if (IsDrawing == true)
			{
				return;
			}
			IsDrawing = true;
			// Measured here because the glyph size needs a Graphics; the wrap sizing and the frame
			// below both use it.
			CheckboxSize = CheckBoxRenderer.GetGlyphSize(pevent.Graphics, CheckBoxState.UncheckedNormal);
			if (WordWrap == true && this.AutoSize == false)
			{
				SetWordWrapSize();
			}
			base.OnPaint(pevent);
			if (IsChanged == true)
			{
				// The frame sits 1 px inside the glyph, shifted down by Padding.Top. It is drawn
				// after the base painting, so it lies over the glyph.
				Rectangle rect = new Rectangle(1, 1 + this.Padding.Top, CheckboxSize.Width - 2, CheckboxSize.Height - 2);
				using (LinearGradientBrush brush = new LinearGradientBrush(pevent.ClipRectangle, AppGlobalsModule.ActiveColourTheme.MouseOver.Bottom, AppGlobalsModule.ActiveColourTheme.MouseOver.MidBottom, 45.0f))
				{
					using (System.Drawing.Pen p = new System.Drawing.Pen(brush, 2.0f))
					{
						pevent.Graphics.DrawRectangle(p, rect);
					}
				}
			}
			IsDrawing = false;
		}

		private void LabelEnter(object sender, EventArgs e)
		{
			this.OnMouseEnter(e);
		}
		private void LabelLeave(object sender, EventArgs e)
		{
			this.OnMouseLeave(e);
		}

		private void LabelClick(object sender, EventArgs e)
		{
			this.OnClick(e);
		}

		#region Translation Support
		public string Identifier { get; set; }
		public string Prefix { get; set; }
		public string Suffix { get; set; }

		public void LoadString()
		{
			AppGlobalsModule.LoadStr(this, Identifier, Prefix, Suffix);
		}
		#endregion

		public void InitValue(bool value, bool failValue = false)
		{
			// Tag becomes the baseline that IsChanged compares against. If setting Checked throws,
			// the box falls back to unchecked while Tag keeps the requested value.
			this.Tag = value;
			try
			{
				this.Checked = value;
			}
			catch (Exception)
			{
				this.Checked = false;
			}
		}

	}

}
