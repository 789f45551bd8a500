/*
 * Date picker drawn through ComboBox.PaintControl, with its allowed range clamped between
 * AppGlobals.CalcDate(0) and CalcDate(int.MaxValue). IsChanged compares Value with a DateTime
 * baseline kept in Tag. Each text change sends a 0x85 message through WndProc so CDHandler can
 * redraw. Hover is counted only over the right-hand square.
 */
using Renriren.Device;
using System;
using System.Windows.Forms;

namespace Renriren.Controls
{

	public partial class DateTimePicker : System.Windows.Forms.DateTimePicker, IChangeable<DateTime>, ILicensable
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
		/// <summary>
		/// Used here only for painting, where it hides the button and arrow and keeps the text in
		/// the foreground colour.
		/// </summary>
		public bool IsReadOnly
		{
			get;
			set;
		}

		// Variables
		private bool IsOver = false;
		private CustomDrawHandler CDHandler = new CustomDrawHandler();
        /// <summary>
        /// Keeps SubscribeToEvents from attaching the handler twice.
        /// </summary>
        private bool EventsSubscribed;

        public DateTimePicker()
		{
			this.SetStyle(ControlStyles.UserPaint, true);

			this.DoubleBuffered = true;
			// These write the base properties directly, bypassing the clamping in the new MinDate
			// and MaxDate.
			base.MinDate = Renriren.Device.AppGlobals.BaseDate;
			base.MaxDate = Renriren.Device.AppGlobals.CalcDate(int.MaxValue);
            SubscribeToEvents();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            CDHandler.OnResize(this.Handle);
        }

        // Properties
        public bool IsChanged
		{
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
				// Compares the full DateTime, so a difference in time of day alone also counts as
				// a change.
				return Value != Convert.ToDateTime(this.Tag);
			}
			set
			{
				if (value)
				{
					this.Tag = Value;
				}
			}
		}

		protected override void WndProc(ref Message m)
		{
			base.WndProc(ref m);

			if (CDHandler.PreHandleMessage(ref m))
			{
				CDHandler.WndProc(ref m, IsChanged, this, false);
			}
		}

		private void DateTimePicker_ValueChanged(object sender, EventArgs e)
		{
			// Routed through this control's WndProc, so both the base and CDHandler see the
			// message.
			Message msg = new Message
			{
				HWnd = this.Handle, 
				Msg = 0x85
			};

		    WndProc(ref msg);
			this.Refresh();
		}

		public new DateTime MinDate
		{
			get
			{
				// The getter also writes the clamped value back to the base.
				if (base.MinDate < Renriren.Device.AppGlobals.CalcDate(0))
				{
					base.MinDate = Renriren.Device.AppGlobals.CalcDate(0);
				}
				return base.MinDate;
			}
			set
			{
				if (value < Renriren.Device.AppGlobals.CalcDate(0))
				{
					value = Renriren.Device.AppGlobals.CalcDate(0);
				}
				base.MinDate = value;
			}
		}

		public new DateTime MaxDate
		{
			get
			{
				if (base.MaxDate > Renriren.Device.AppGlobals.CalcDate(int.MaxValue))
				{
					base.MaxDate = Renriren.Device.AppGlobals.CalcDate(int.MaxValue);
				}
				return base.MaxDate;
			}
			set
			{
				if (value > Renriren.Device.AppGlobals.CalcDate(int.MaxValue))
				{
					value = Renriren.Device.AppGlobals.CalcDate(int.MaxValue);
				}
				base.MaxDate = value;
			}
		}

		

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			this.IsOver = false;
			this.Cursor = Cursors.Default;

			this.Refresh();
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);

			// Only the square at the right edge counts as hover, the same square PaintControl uses
			// for the button. With width 150 and height 20, that means x > 130.
			if (e.Location.X > (this.Width - this.Height))
			{
				this.IsOver = true;
				this.Cursor = Cursors.Hand;
			}
			else
			{
				this.IsOver = false;
				this.Cursor = Cursors.Default;
			}

			this.Refresh();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
            ComboBox.PaintControl(this, this.IsOver, e, IsReadOnly);
		}

        /// <summary>
        /// Tag holds the requested value even when the fallback is used, so IsChanged then reports
        /// a change.
        /// </summary>
        public void InitValue(DateTime value, DateTime failValue = default(DateTime))
        {
            Tag = value;
            try
            {
                Value = value;
            }
            catch (System.Exception)
            {
                Value = failValue;
            }
        }

        private void SubscribeToEvents()

        {
            if (EventsSubscribed) return;
            EventsSubscribed = true;
            TextChanged += DateTimePicker_ValueChanged;
        }
    }

}
