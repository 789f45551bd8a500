/*
 * Wraps a PortScanner in a small progress display with a stop button. Assigning Scanner moves the
 * scanner subscriptions from the old scanner to the new one. The control then re-raises
 * ScanStarting and ScanComplete with itself as sender, and copies Max and Value into the progress
 * bar on each ValueIncremented. The stop button disables itself and raises StopRequested. Init
 * enables the button again and resets the bar, so it belongs before each new scan.
 */
using Renriren.Device;
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Renriren.Controls
{
	public partial class DeviceScan
	{
		public event EventHandler<EventArgs> ScanStarting;
		public event EventHandler<DeviceListEventArgs> ScanComplete;
		public event EventHandler<EventArgs> StopRequested;

		[AccessedThroughProperty("Scanner")]
		private Renriren.Device.PortScanner _Scanner;
		public Renriren.Device.PortScanner Scanner {
			[DebuggerNonUserCode]
			get { return _Scanner; }
			[DebuggerNonUserCode]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set {
				// Unhooking first stops a replaced scanner from still driving this control, and
				// assigning the same scanner again leaves exactly one set of handlers.
				if (_Scanner != null) {
					_Scanner.ScanStarting -= Scanner_ScanStarting;
					_Scanner.ScanComplete -= Scanner_ScanComplete;
					_Scanner.ValueIncremented -= Scanner_ValueIncremented;
				}

				_Scanner = value;

				if (value != null) {
					_Scanner.ScanStarting += Scanner_ScanStarting;
					_Scanner.ScanComplete += Scanner_ScanComplete;
					_Scanner.ValueIncremented += Scanner_ValueIncremented;
				}
			}
		}


		public DeviceScan()
		{
			InitializeComponent();
		}

		public override string Text {
			get { return prgScan.Text; }
			set { prgScan.Text = value; }
		}

		public void Init()
		{
			btnStop.Enabled = true;
			prgScan.Value = 0;
			prgScan.Max = 100;
			btnStop.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_clear_black_18dp);
		}

		private void btnStop_Click(object sender, System.EventArgs e)
		{
			// Disabling the button blocks repeated stop requests until Init enables it again.
			btnStop.Enabled = false;
			if ((StopRequested != null)) {
				StopRequested(this, e);
			}
		}

		private void Scanner_ScanStarting(object sender, EventArgs e)
		{
			if (ScanStarting != null) {
				ScanStarting(this, e);
			}
		}

		private void Scanner_ScanComplete(object sender, DeviceListEventArgs e)
		{
			if (ScanComplete != null) {
				ScanComplete(this, e);
			}
		}

		private void Scanner_ValueIncremented(object sender, EventArgs e)
		{
			// Max is copied before Value so the bar has its new range first, and Refresh repaints
			// at once instead of waiting for a later paint.
			prgScan.Max = Scanner.Max;
			prgScan.Value = Scanner.Value;
			prgScan.Refresh();
		}

		private void DeviceScan_EnabledChanged(object sender, EventArgs e)
		{
			// The designer wires this to EnabledChanged, so the bar's text colour follows the
			// control's enabled state.
			if (this.Enabled) {
				prgScan.ForeColor = AppGlobalsModule.ActiveColourTheme.Secondary;
			} else {
				prgScan.ForeColor = System.Drawing.Color.DimGray;
			}
		}
	}
}
