/*
 * Builds a themed, translatable text box whose colours always come from the active colour theme,
 * switching to the error text colour while IsError is set. While the control is disabled, user
 * painting is switched on so that OnPaint draws the background, text and border itself. Change
 * tracking compares Text with a baseline kept in Tag, which is set by InitValue or by assigning
 * true to IsChanged. Each window message is handled by the base control first and then offered to
 * a CustomDrawHandler, which is told whether the text has changed. Helper methods estimate line
 * counts and scroll vertically through Win32 calls.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using Microsoft.VisualBasic.CompilerServices;
using System.Runtime.InteropServices;
using System.Diagnostics;
using System.ComponentModel;
using Microsoft.VisualBasic;

namespace Renriren.Controls
{
	[DesignerGenerated()]
	public class TextBox : System.Windows.Forms.TextBox, ITranslatable, IChangeable<string>,ILicensable
	{
		private System.ComponentModel.IContainer components;

		/// <summary>
		/// EM_LINESCROLL scrolls by a relative number of lines passed in lParam, which is why
		/// SetScrollPosition sends a difference rather than a target.
		/// </summary>
		private const int EM_LINESCROLL = 182;

		[DllImport("user32.dll")]
		private static extern int SetScrollPos(IntPtr hWnd, int nBar, int nPos, bool bRedraw);
		[DllImport("user32.dll")]
		private static extern IntPtr SendMessage(IntPtr hWnd, int wMsg, IntPtr wParam, IntPtr lParam);
		[DllImport("user32.dll")]
		private static extern int GetScrollPos(IntPtr hWnd, int nBar);

		[DebuggerNonUserCode()]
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
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.SuspendLayout();
			this.ResumeLayout(false);
			this.TextChanged += new System.EventHandler(this.TextBox_TextChanged);

		}

		public LicenseManager.LicenseAction LicenseAction { get; set; } = LicenseManager.LicenseAction.None;
		public LicenseManager.LicenseType LicenseType { get; set; } = LicenseManager.LicenseType.Standard;
		public bool IsReadOnly { get; set; } = false;

		bool _IsError = false;
		/// <summary>
		/// Invalidating makes the next paint pick up the ForeColor getter's switch between
		/// ForeGround and ErrorText.
		/// </summary>
		public bool IsError { get { return _IsError; }set { _IsError = value; Invalidate(); } }

		protected override void OnEnabledChanged(EventArgs e)
		{
			base.OnEnabledChanged(e);
			// UserPaint routes drawing to the manual branch of OnPaint only while the control is
			// disabled; re-enabling hands drawing back to the native control and repaints.
			if(!Enabled)
			{
				SetStyle(ControlStyles.UserPaint, true);
				return;
			}
			SetStyle(ControlStyles.UserPaint, false);
			Invalidate();
		}
		public int GetVisibleLineCount()
		{
			// The result is rounded, not floored: with Height 50 and FontHeight 15 the ratio is
			// 3.33, giving 3. Convert.ToInt32 rounds halves to even, so 2.5 becomes 2.
			double finalResult = Convert.ToDouble(Height) / FontHeight;
			return Convert.ToInt32(finalResult);
		}
		public int GetTotalLineCount()
		{
			// Measures the word-wrapped text within ClientSize and divides by FontHeight; for
			// example, 45 px of text at FontHeight 15 gives 3 lines.
			double finalResult = Convert.ToDouble(TextRenderer.MeasureText(Text, Font, ClientSize, TextFormatFlags.TextBoxControl | TextFormatFlags.WordBreak).Height) / FontHeight;
			return Convert.ToInt32(finalResult);
		}
		public void SetScrollPosition(int val)
		{
			SendMessage(Handle, EM_LINESCROLL, (System.IntPtr)0, (IntPtr)val - GetScrollPosition());
		}
		public int GetScrollPosition()
		{
			return GetScrollPos(Handle, 1);
		}
		/// <summary>
		/// Shared by OnResize and WndProc, so resizes and window messages reach the same drawing
		/// state.
		/// </summary>
		CustomDrawHandler CDHandler = new CustomDrawHandler();

		public TextBox()
		{
			InitializeComponent();
			DoubleBuffered = true;
			BorderStyle = BorderStyle.FixedSingle;
		}

		public override System.Drawing.Color ForeColor
		{
			get
			{
				if (!IsError)
				{
					// The getter ignores base.ForeColor, and the setter stores the theme
					// foreground instead of the assigned value, so outside code cannot override
					// the colour.
					return AppGlobalsModule.ActiveColourTheme.ForeGround;
				}
				else
				{
					return AppGlobalsModule.ActiveColourTheme.ErrorText;
				}
			}
			set
			{
				base.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
			}
		}
		public override System.Drawing.Color BackColor
		{
			get
			{
				// As with ForeColor, the background is always taken from the theme and any
				// assigned value is discarded.
				return AppGlobalsModule.ActiveColourTheme.BackGround;
			}

			set
			{
				base.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
			}
		}

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			CDHandler.OnResize(Handle);
		}
		public bool IsChanged
		{
			get
			{
				// A hidden control, or one with no baseline in Tag, always reports unchanged;
				// otherwise the text is compared with the string form of Tag.
				if (Visible == false) return false;
				if (Tag == null) return false;
				return Text != Convert.ToString(Tag);
			}
			set
			{
				// Assigning true captures the current text as the new baseline; assigning false
				// does nothing.
				if (value == true) Tag = Text;
			}
		}


		protected override void WndProc(ref System.Windows.Forms.Message m)
		{
			base.WndProc(ref m);
			// The base control handles the message first, and CDHandler then decides whether to
			// run its custom drawing for it.
			if (CDHandler.PreHandleMessage(ref m))
			{
				CDHandler.WndProc(ref m, IsChanged, this, false);
			}
		}
		private void TextBox_TextChanged(object sender, EventArgs e)
		{
			//Force the redraw when the text changes to resolve onscreen visualisation
			//bugs with the textbox
			Message msg = new Message();
			msg.HWnd = Handle;
			// Message 0x85 is pushed straight through WndProc so that the custom drawing path runs
			// after every text change.
			msg.Msg = 0x85;
			WndProc(ref msg);
		}

		public string Identifier { get; set; }
		public string Prefix { get; set; }
		public string Suffix { get; set; }

		public void LoadString()
		{
			AppGlobalsModule.LoadStr(this, Identifier, Prefix, Suffix);
		}

		protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
		{
			if (!base.Enabled)
			{
				System.Drawing.Rectangle ClientRect = new System.Drawing.Rectangle(0, 0, base.Width - 1, base.Height - 1);
				// A read-only control keeps the normal foreground even while disabled; any other
				// disabled control uses the theme's Disabled colour.
				Color _FG = IsReadOnly ? AppGlobalsModule.ActiveColourTheme.ForeGround : AppGlobalsModule.ActiveColourTheme.Disabled;

				using (SolidBrush BGBrush = new SolidBrush(AppGlobalsModule.ActiveColourTheme.BackGround))
				using (SolidBrush FGBrush = new SolidBrush(_FG))
				using (Pen borderPen = new Pen(AppGlobalsModule.ActiveColourTheme.Border))
				{
					e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;

					e.Graphics.FillRectangle(BGBrush, ClientRect);
					if(UseSystemPasswordChar || PasswordChar != '\0')
					{
						// Masks the text by drawing PasswordChar once per character.
						e.Graphics.DrawString(new string(PasswordChar,Text.Length), Font, FGBrush, 0, 2);
					}
					else
					{
						e.Graphics.DrawString(Text, Font, FGBrush, 0, 2);
					}
					if (BorderStyle != BorderStyle.None)
						e.Graphics.DrawRectangle(borderPen, ClientRect);
					// Returning here skips base.OnPaint, so only the manual drawing appears while
					// the control is disabled.
					return;
				}
			}
			base.OnPaint(e);
		}
		public void InitValue(string value, string failValue=null)
		{
			// Tag is set before Text so that IsChanged reads false right after initialisation; if
			// assigning Text throws, "---" is shown instead.
			Tag = value;
			try
			{	
				Text = value;
			}
			catch (Exception)
			{
				Text = "---";
			}
		}
	}
}
