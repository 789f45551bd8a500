/*
 * Extends the banner button with a DeviceScan child that slides in beside the button during a
 * scan. The constructor adds the child hidden. The devScan setter moves the StopRequested
 * subscription, so the child's stop requests are re-raised here with the DeviceScan as sender.
 * Setting Scanning shows the child and sets the PositionThread target. OnPaint then places the
 * child at x = 2·Width − Value, so it moves with the same value that slides the text. While
 * Scanning is true, the mouse overrides change only cursor, style and Exitted, never the slide
 * target.
 */
using Renriren.Device;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Renriren.Controls
{
	public class SidebarBannerButtonDevice : SidebarBannerButton
	{
		public event EventHandler<EventArgs> StopRequested;

		private bool _Scanning;

		[AccessedThroughProperty("devScan")]
		private DeviceScan _devScan;

		public DeviceScan devScan {
			[DebuggerNonUserCode]
			get { return _devScan; }
			[DebuggerNonUserCode]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				if ((_devScan != null))
					_devScan.StopRequested -= devScan_StopRequested;
				_devScan = value;
				if ((value != null))
					_devScan.StopRequested += devScan_StopRequested;
			}
		}

		/// <summary>
		/// This passes straight through to the child, which the constructor creates, so it fails if
		/// devScan has been set to null.
		/// </summary>
		public PortScanner Scanner {
			get { return devScan.Scanner; }
			set { devScan.Scanner = value; }
		}

		public bool Scanning {
			get { return _Scanning; }
			set {
				_Scanning = value;

				// Once shown, the child is not hidden again here; with a target of 0 it sits at x
				// = 2·Width, past the right edge.
				if (!devScan.Visible)
					devScan.Visible = true;

				// Animate both the sidebar-off-screen position, and the scan visible position
				if (value) {
					// With Width 200, an expanded bar targets 400, which puts the child at x 0. A
					// collapsed bar targets 200, which puts it at x 200.
					if (Collapsed) {
						PositionThread.Target = Width;
					} else {
						PositionThread.Target = Width * 2;
					}
				} else {
					PositionThread.Target = 0;
				}

				this.Cursor = Cursors.Default;
				if (!PositionThread.IsBusy)
					PositionThread.RunWorkerAsync();
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			// Returning before the base call keeps the base from changing the slide target while a
			// scan is under way.
			if (Scanning) {
				Style = ButtonStyleType.MouseDown;
				return;
			}

			base.OnMouseDown(e);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			if (Scanning) {
				if (!Exitted)
					Style = ButtonStyleType.MouseOver;
				return;
			}

			base.OnMouseUp(e);
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			if (Scanning) {
				Cursor = Cursors.Hand;
				Style = ButtonStyleType.MouseOver;
				Exitted = false;
				return;
			}

			base.OnMouseEnter(e);
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			if (Scanning) {
				Cursor = Cursors.Default;
				Style = ButtonStyleType.Standard;
				Exitted = true;
				return;
			}

			base.OnMouseLeave(e);
		}

		public void InitScan()
		{
			devScan.Init();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);

			if (AppGlobalsModule.IsDesignMode()) {
				return;
			}

			// Value 0 puts the child at twice the width, out of view, and it comes into view as
			// Value grows; the y of 3 is fixed.
			devScan.Location = new Point((Width * 2) - PositionThread.Value, 3);
		}

		public SidebarBannerButtonDevice() : base()
		{
			devScan = new DeviceScan();
			devScan.Visible = false;
			this.Controls.Add(devScan);

			// This calls the class's own private SubscribeToEvents with its own flag; the base
			// constructor has already run its version separately.
			SubscribeToEvents();
		}

		private void devScan_StopRequested(object sender, EventArgs e)
		{
			// Relay up
			if (StopRequested != null)
				StopRequested(sender, e);
		}

		/// <summary>
		/// Any change to this control's Text resets the child's text to the loaded "ScanInProgress"
		/// string rather than copying the new text.
		/// </summary>
		private void SidebarBannerButtonDevice_TextChanged(object sender, EventArgs e)
		{
			// This is used by the designer only
			if (AppGlobalsModule.IsDesignMode()) {
				return;
			}

			this.devScan.Text = AppGlobalsModule.LoadStr("ScanInProgress");
		}


		private bool EventsSubscribed;

		void SubscribeToEvents()
		{
			if (EventsSubscribed) {
				return;
			}

			EventsSubscribed = true;


			this.TextChanged += SidebarBannerButtonDevice_TextChanged;
		}
	}
}
