/*
 * Makes the sidebar banner act as a button. Mouse events set a style that chooses the gradient,
 * the text colour and whether the image is inverted. In desktop mode, entering and leaving give
 * PositionThread a target of Width or 0 and start it if it is idle. OnPaint offsets both strings
 * by PositionThread.Value: at 0 the Text is in place, and at Width MouseOverText has taken its
 * place while Text is pushed off the left. Exitted records that the pointer has left, so a release
 * outside does not bring back the mouse-over style.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
	public class SidebarBannerButton : SidebarBanner, ITranslatable
	{
		/// <summary>
		/// Each button has its own tooltip, shown on hover with MouseOverText.
		/// </summary>
		ToolTip tt = new ToolTip();

		public Renriren.Controls.TranslatableString MouseOverText { get; set; } = new Renriren.Controls.TranslatableString();

		public SidebarBannerButton() : base()
		{
			// PositionThread takes this control as an argument, and a C# field initializer cannot
			// refer to this, so it is created in the constructor body.
			if (!InstanceFieldsInitialized) {
				InitializeInstanceFields();
				InstanceFieldsInitialized = true;
			}
			SubscribeToEvents();
		}

		protected bool Exitted { get; set; }

		protected Renriren.Controls.PositionThread PositionThread;
		protected ButtonStyleType _Style;
		/// <summary>
		/// Tablet mode always reports Standard, and a disabled control always reports Disabled,
		/// whatever _Style holds; the stored value only matters when enabled in desktop mode.
		/// </summary>
		protected ButtonStyleType Style {
			get {
				if (this.Enabled) {
					// Desktop mode - changes to mouseover on mousedown, reverts if mouse leaves control
					if (AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled) {
						return this._Style;
					} else {
						return ButtonStyleType.Standard;
					}
				} else {
					return ButtonStyleType.Disabled;
				}
			}
			set {
				this._Style = value;
				// Every style change repaints, so mouse events update the look at once.
				this.Refresh();
			}
		}

		protected System.Drawing.Color TextColor {
			get {
				switch (this.Style) {
					case ButtonStyleType.Standard:
						return AppGlobalsModule.ActiveColourTheme.SecondaryText;
					case ButtonStyleType.MouseOver:
						return AppGlobalsModule.ActiveColourTheme.MouseOver.Text;
					case ButtonStyleType.MouseDown:
						return AppGlobalsModule.ActiveColourTheme.MouseDown.Text;
					case ButtonStyleType.Disabled:
						return System.Drawing.Color.DimGray;
				}
				// Any style value other than the four above gives the default, empty Color.
				return default(System.Drawing.Color);
			}
		}

		public System.Drawing.Image TabletImage;

		protected virtual bool SlideOnMouseOver {
			get { return true; }
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);

			this.Cursor = Cursors.Hand;
			this.Style = ButtonStyleType.MouseOver;
			this.Exitted = false;
			// In tablet mode, or when a subclass returns false from SlideOnMouseOver, only the
			// cursor and style change and nothing slides.
			if (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled || !SlideOnMouseOver)
				return;

			this.PositionThread.Target = this.Width;

			// The target is updated even while the worker runs; it is only started when idle, so a
			// busy worker does not throw on a second start.
			if (!this.PositionThread.IsBusy)
				this.PositionThread.RunWorkerAsync();
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);

			this.Cursor = Cursors.Default;
			this.Style = ButtonStyleType.Standard;
			this.Exitted = true;
			if (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled || !SlideOnMouseOver)
				return;

			this.PositionThread.Target = 0;

			if (!this.PositionThread.IsBusy)
				this.PositionThread.RunWorkerAsync();
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			this.Style = ButtonStyleType.MouseDown;
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			// After the pointer has left, a release keeps the Standard style that OnMouseLeave
			// set.
			if (!this.Exitted)
				this.Style = ButtonStyleType.MouseOver;
		}

		protected override void OnClick(System.EventArgs e)
		{
			base.OnClick(e);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			// This is used by the designer only
			if (AppGlobalsModule.IsDesignMode()) {
				return;
			}

			var r = new Rectangle(0, 0, this.Width, this.Height);

			// Fill in gradient
			e.Graphics.FillRectangle(AppGlobals.GenerateGradientBackground(r, (SelectedScheme)this.Style, 270, 255), r);

			var c = AppGlobalsModule.ActiveColourTheme.Secondary;
			if (!this.Enabled)
				c = AppGlobalsModule.ActiveColourTheme.Disabled;

			// Two bottom lines form the underline: a half-transparent one (alpha 128) above a
			// solid one. Both use Secondary, or the theme's Disabled colour when the control is
			// disabled.
			using (Pen pen0 = new Pen(Color.FromArgb(128, c))) {
				e.Graphics.DrawLine(pen0, 0, this.Height - 2, this.Width - 0, this.Height - 2);
			}
			using (Pen pen1 = new Pen(c)) {
				e.Graphics.DrawLine(pen1, 0, this.Height - 1, this.Width - 0, this.Height - 1);
			}


			Image img;
			// The image is inverted only for the Standard style on a light theme; other styles and
			// dark themes use it unchanged.
			if ((this.Style == ButtonStyleType.Standard) && (!AppGlobalsModule.ActiveColourTheme.IsDark)) {
				img = AppGlobalsModule.InvertImage(this.Image);
			} else {
				img = this.Image;
			}

			if (this.Collapsed) {
				if (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled) {
					e.Graphics.DrawImage(this.TabletImage, 6, 1);
					// The empty string draws no text but still makes DrawText paint the right
					// border line.
					this.DrawText("", e.Graphics, this.TextColor);
				} else {
					// Only the first character of Text is drawn; empty text draws nothing.
					// The -4 and +3 nudge the letter and image within the narrow width.
					this.DrawText(this.Text.Length > 0 ? this.Text.Substring(0, 1) : "", e.Graphics, this.TextColor, null, this.PositionThread.Value - 4);
					this.DrawText("", e.Graphics, this.TextColor, img, (this.PositionThread.Value - this.Width) + 3);
				}
			} else {
				this.DrawText(this.Text, e.Graphics, this.TextColor, null, this.PositionThread.Value);
				// The offset of Value - Width keeps MouseOverText one control width to the right
				// of the Text, so the two slide together.
				this.DrawText(MouseOverText.Text, e.Graphics, this.TextColor, img, this.PositionThread.Value - this.Width);
			}
		}

		public string Identifier { get; set; }

		public string Prefix { get; set; }

		public string Suffix { get; set; }


		private bool EventsSubscribed;

		public void LoadString()
		{
			AppGlobalsModule.LoadStr(this, Identifier, Prefix, Suffix);
		}

		private void SidebarBannerButton_MouseHover(Object sender, EventArgs e)
		{
			tt.Show(MouseOverText.Text, this);
		}

		void SubscribeToEvents()
		{
			// The guard keeps the hover handler from being attached twice.
			if (EventsSubscribed) {
				return;
			}

			EventsSubscribed = true;

			this.MouseHover += SidebarBannerButton_MouseHover;
		}
		bool InstanceFieldsInitialized = false;
		
		private void InitializeInstanceFields()
		{
			PositionThread = new Renriren.Controls.PositionThread(this);
		}
    }
}
