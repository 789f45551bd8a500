/*
 * Owner-drawn drop-down list whose colours come from AppGlobalsModule.ActiveColourTheme and whose
 * closed face is painted by the static PaintControl, which DateTimePicker also uses. Mouse enter,
 * move, leave and drop-down events flip IsOver and repaint, so the button highlight follows the
 * pointer. IsChanged compares SelectedIndex with a baseline kept in Tag, which InitValue or
 * setting IsChanged to true records. After base processing, WndProc hands each message to
 * CDHandler along with IsChanged. ComboBoxItem pairs display text with a Tag that SelectedTag,
 * ContainsTag and GetIndexByTag search.
 */
using System.Linq;
using System.Windows.Forms;
using Renriren.Device;
using System;
using System.Drawing;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class ComboBox : System.Windows.Forms.ComboBox, IChangeable<int>, IChangeable<string>, ILicensable
	{
		// Properties
		public LicenseManager.LicenseAction LicenseAction
		{
			get;
			set;
		}
		public LicenseManager.LicenseType LicenseType
		{
			get;
			set;
		}
		public bool TextInputIsAllowed
		{
			get;
			set;
		}

        // Variables
        private CustomDrawHandler CDHandler = new CustomDrawHandler();

		/// <summary>
		/// InitializeComponent sets OwnerDrawFixed and DropDownList and wires the handlers.
		/// UserPaint then makes OnPaint draw the closed box instead of the native control.
		/// </summary>
		public ComboBox()
		{
            InitializeComponent();

            this.SetStyle(ControlStyles.UserPaint, true);
            this.DropDownStyle = ComboBoxStyle.DropDownList;
            this.DoubleBuffered = true;
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            // Reading Handle creates the window handle if it does not exist yet.
            CDHandler.OnResize(this.Handle);
        }

        /// <summary>
        /// The getter ignores the stored colour, and the setter discards the assigned value, so the
        /// theme foreground is the only colour in effect.
        /// </summary>
        public override Color ForeColor
        {
            get { return AppGlobalsModule.ActiveColourTheme.ForeGround; }
            set { base.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround; }
        }

        public override Color BackColor
        {
            get { return AppGlobalsModule.ActiveColourTheme.BackGround; }
            set { base.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround; }
        }

        // Methods
        public bool IsChanged
        {
            // Returns false when the control is hidden or has no baseline. Example: Tag 2 with
            // SelectedIndex 3 gives true.
            get
            {
                if (!this.Visible)
                {
                    return false;
                }
                if (this.Tag == null)
                {
                    return false;
                }
                return !(this.SelectedIndex == Convert.ToInt32(this.Tag));
            }
            // Setting false does nothing. Setting true makes the current index the new baseline,
            // which clears the changed state.
            set
            {
                if (value)
                {
                    this.Tag = this.SelectedIndex;
                }
            }
        }

        protected override void WndProc(ref Message m)
        {
            // The base runs first so native handling is done, then CDHandler decides whether to
            // act. It gets the changed state and false for the error flag.
            base.WndProc(ref m);

            if (CDHandler.PreHandleMessage(ref m))
            {
                CDHandler.WndProc(ref m, this.IsChanged, this, false);
            }
        }

        const int WM_MOUSEWHEEL = 0x20A;

        /// <summary>
        /// While the list is closed, the wheel event is marked handled and focus moves to Parent,
        /// so scrolling over the box leaves the selection alone. base.OnMouseWheel is not called in
        /// either case.
        /// </summary>
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            var he = ((HandledMouseEventArgs)e);

            if (!DroppedDown)
            {
                he.Handled = true;
                Parent.Focus();
            }
        }

        /// <summary>
        /// Set by MouseEnter and MouseMove, cleared by MouseLeave, DropDown and DropDownClosed; it
        /// is read only when painting the button.
        /// </summary>
        private bool IsOver = false;

        private void ComboBox_MouseEnter(object sender, EventArgs e)
        {
            IsOver = true;
            Cursor = Cursors.Hand;

            Refresh();
        }

        private void ComboBox_MouseLeave(object sender, EventArgs e)
        {
            IsOver = false;
            Cursor = Cursors.Default;

            Refresh();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            PaintControl(this, this.IsOver, e);
        }

        /// <summary>
        /// ro draws the text in the foreground colour even when disabled and skips the button and
        /// arrow. Every pen and brush is disposed by the nested usings.
        /// </summary>
        public static void PaintControl(System.Windows.Forms.Control ctrl, bool isOver, PaintEventArgs e, bool ro = false)
		{
			using (Pen p = new Pen(AppGlobalsModule.ActiveColourTheme.Border)) 
			{
				using (Pen pt = new Pen(Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Border)))
				{
					using (SolidBrush fb = new SolidBrush(AppGlobalsModule.ActiveColourTheme.ForeGround)) 
					{
						using (SolidBrush bb = new SolidBrush(AppGlobalsModule.ActiveColourTheme.Disabled))
						{
							// Example with width 120 and height 21: btn is the 20x20 square at x
							// 98, and rect is 118x19, so the border stays inside the control.
							var btn =
							new Rectangle(ctrl.Width - ctrl.Height - 1, 0, ctrl.Height - 1, ctrl.Height - 1);
							var rect = new Rectangle(0, 0, ctrl.Width - 2, ctrl.Height - 2);
							

							e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;

                            // Background
                            e.Graphics.FillRectangle
                            (AppGlobals.GenerateGradientBackground
                                (ctrl.ClientRectangle, SelectedScheme.Standard), ctrl.ClientRectangle);
                            

							// Text
							e.Graphics.DrawString(ctrl.Text, ctrl.Font, ctrl.Enabled || ro ? fb : bb, 4, 4);


							// Read-only controls show only text, border and edge lines.
							if (!ro)
							{
								// Button
								if (isOver)
                                {
                                    e.Graphics.FillRectangle(AppGlobals.GenerateGradientBackground(btn, SelectedScheme.MouseOver), btn);
                                }

								// Arrow
								int x = Convert.ToInt32((ctrl.Width - (ctrl.Height/(double) 2)));
								// Example with width 120 and height 21: 120 - 10.5 = 109.5, which
								// Convert.ToInt32 rounds to even as 110, then 10 less gives 100.
								x -= 10;

								// Continuing the example, a button height of 20 gives y = 20 / 2 -
								// 3 = 7.
								int y = btn.Height;
								y /= 2;
								y -= 3;

								if (ctrl.Enabled)
								{
									// The points (104,7), (114,7) and (109,13) make a
									// down-pointing triangle 10 wide and 6 tall. Disabled controls
									// get no arrow.
									Point[] points = {new Point(x + 4, y), new Point(x + 14, y), new Point(x + 9, y + 6)};
									e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
									e.Graphics.FillPolygon(ctrl.Enabled ? fb : bb, points);
								}
							}

							// Border

							e.Graphics.DrawRectangle(p, rect);

							// Line
							e.Graphics.DrawLine(pt, 1, ctrl.Height - 1, ctrl.Width, ctrl.Height - 1);
							// These bottom and right lines lie one pixel outside rect, in the
							// border colour at alpha 100.
							e.Graphics.DrawLine(pt, ctrl.Width - 1, 1, ctrl.Width - 1, ctrl.Height - 2);
						}
					}
				}
			}
		}

		/// <summary>
		/// Opening the list clears the hover look so the button is not highlighted while the list
		/// is shown.
		/// </summary>
		private void ComboBox_DropDown(object sender, EventArgs e)
		{
			IsOver = false;
			Cursor = Cursors.Default;

			Refresh();
		}

		/// <summary>
		/// Each item gets the background first, then a translucent primary overlay if selected,
		/// then its text.
		/// </summary>
		private void ComboBox_DrawItem(object sender, DrawItemEventArgs e)
		{
			using (SolidBrush bb = new SolidBrush(AppGlobalsModule.ActiveColourTheme.BackGround)) 
			{
				using (SolidBrush sb = new SolidBrush(Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Primary))) 
				{
					using (SolidBrush fb = new SolidBrush(AppGlobalsModule.ActiveColourTheme.ForeGround)) 
					{
						e.Graphics.FillRectangle(bb, e.Bounds);
						// Sets the background color of each item by filling in the rectangle area of the item(which is fixed through out the drawing)

                        if (Convert.ToBoolean(e.State & DrawItemState.Selected)) 
						{
							e.Graphics.FillRectangle(sb, e.Bounds);
						}
						// If the item is the one being selected, then fill in the rectangle  area for that item



						if (e.Index < 0)
						{
							// A negative index still gets the background fill but no text.
							return;
						} // If no item is to be drawn, then just do nothing and return

                        // For a ComboBoxItem this is its Text.
                        string text = Items[e.Index].ToString();
						// Get the text to be drawn by getting the string item contained in the ListItemCollection object

						e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;
						e.Graphics.DrawString(text, e.Font, fb, e.Bounds);
						// Draw the text of the item within its bounds
					}
				}
			}
		}

		private void ComboBox_MouseMove(object sender, MouseEventArgs e)
		{
			IsOver = true;
			Cursor = Cursors.Hand;

			Refresh();
		}

		private void ComboBox_DropDownClosed(object sender, EventArgs e)
		{
			IsOver = false;
			Cursor = Cursors.Default;

			Refresh();
		}

		/// <summary>
		/// Duplicates are allowed. The item is returned so the caller can keep or change it.
		/// </summary>
		public ComboBoxItem AddItem(string text, object tag)
		{
			ComboBoxItem item = new ComboBoxItem();
			item.Text = text;
			item.Tag = tag;

			Items.Add(item);

			return item;
		}

		public object SelectedTag
		{
			get
			{
				// The exact-type check means a subclass of ComboBoxItem also yields null.
				if (this.SelectedItem != null && this.SelectedItem.GetType() == typeof(ComboBoxItem))
				{
					return ((ComboBoxItem)this.SelectedItem).Tag;
				}
				else
				{
					return null;
				}
			}
			// The first matching item in list order is selected.
			set
			{
				ComboBoxItem item = null;

				foreach (var itemObj in this.Items)
				{
					// Tags are compared with Equals, so a boxed value that is equal but separate
					// still matches. With no match, SelectedItem becomes null.
					if (itemObj is ComboBoxItem && Equals(((ComboBoxItem)itemObj).Tag, value))
					{
						item = (ComboBoxItem) itemObj;
						break;
					}
				}

				this.SelectedItem = item;
			}
		}

		/// <summary>
		/// The == comparison is case sensitive, so "abc" does not match "ABC".
		/// </summary>
		public bool ContainsItem(string text)
		{
			foreach (var itemObj in this.Items)
			{
				// Items are matched by their ToString text, which for a ComboBoxItem is its Text.
				if(itemObj.ToString() == text)
				{
					return true;
				}
			}

			return false;
		}

		/// <summary>
		/// byValue false compares references. Two separately boxed ints of 5 then do not match, but
		/// the same boxed instance does.
		/// </summary>
		public bool ContainsTag(object tag, bool byValue = true)
		{
			foreach (var itemObj in this.Items)
			{
				if (itemObj.GetType() == typeof(ComboBoxItem))
				{
					var item = (ComboBoxItem) itemObj;
					if (byValue)
					{
						if (Equals(item.Tag, tag))
						{
							return true;
						}
					}
					else
					{
						if (item.Tag == tag)
						{
							return true;
						}
					}
				}
			}

			return false;
		}

		/// <summary>
		/// Returns -1 when no ComboBoxItem has an equal Tag.
		/// </summary>
		public int GetIndexByTag(object tag)
		{
			var ret = -1;

			foreach (var itemObj in this.Items)
			{
				if (itemObj.GetType() == typeof(ComboBoxItem) && Equals(((ComboBoxItem)itemObj).Tag, tag))
				{
					ret = Items.IndexOf(itemObj);
					break;
				}
			}

			return ret;
		}

        /// <summary>
        /// Tag receives the requested value before selection. If the index is out of range the
        /// catch selects 0, and IsChanged then compares 0 with that value: Tag 7 on three items
        /// gives true. With no items, the fallback throws as well.
        /// </summary>
        public void InitValue(int value, int failValue = 0)
        {
            Tag = value;
            try
            {
                this.SelectedIndex = value;
            }
            catch (System.Exception)
            {
                this.SelectedIndex = 0;
            }
        }

        /// <summary>
        /// Matches the first item whose text equals value. With items "a" and "b", "b" selects
        /// index 1. With no match, -1 clears the selection and becomes the baseline.
        /// </summary>
        public void InitValue(string value, string failValue = null)
        {
            bool found = false;
            var ind = 0;
            foreach (var item in Items)
            {
                if (item.ToString() == value)
                {
                    InitValue(ind, 0);
                    found = true;
                    break;
                }
                ind++;
            }

            if (!found)
            {
                InitValue(-1, 0);
            }
        }

        // Classes
        public class ComboBoxItem
		{
			// Variables
			public string Text;
			public object Tag;

			// Methods
			public override string ToString()
			{
				// Returning Text makes the list display, ContainsItem and InitValue(string) all
				// work on the item's text.
				return Text;
			}
		}

	}

}
