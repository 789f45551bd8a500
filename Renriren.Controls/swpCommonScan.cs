/*
 * Presents a wizard step that lists devices, scans serial ports for more, and connects to the one
 * the user picks. Init builds scan options and the list from Filter and the sidebar devices, then
 * checks the last option, which starts PerformScan through Option_CheckedChanged. The scanner's
 * DeviceDetected event adds rows and its ScanComplete event re-enables the page, while picking a
 * row stops a running scan. Continue hands the selected device to bgwNext, which checks that it
 * answers and reads its clock. bgwNext's completion then sets the active device, may run bgwTime
 * to sync the clock, and moves to the next page.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;

using Renriren.Device;

namespace Renriren.Controls
{
	public partial class swpCommonScan : ServiceWizardPage
	{
		/// <summary>
		/// Device types to offer and list. Init turns null into a single DeviceType.Unknown entry,
		/// and DeviceDetected loops over every entry, so a type listed twice gives two rows per
		/// matching device.
		/// </summary>
		public DeviceType[] Filter { get; set; }
		
		/// <summary>
		/// When false, Init leaves the list empty and only scanned devices appear.
		/// </summary>
		public bool PopulateOnEntry { get; set; } = true;
		
		public string HeaderText
		{
			get
			{
				return lblInfo.Text;
			}
			set
			{
				lblInfo.Text = value;
			}
		}
		
        public swpCommonScan(ServiceWizard wzd) : base(wzd)
		{
			// Assigning Scanner goes through the property setter, which hooks DeviceDetected and
			// ScanComplete to this page's handlers.
			Scanner = new PortScanner((IDeviceFactory)null, (IDatabaseConnectionFactory)null);
			
            // This call is required by the Windows Form Designer.
			InitializeComponent();
		}
		
		public override void Init()
		{
			base.Init();
			
			// Columns, rows and options are rebuilt from scratch, so calling Init again does not
			// stack duplicates.
			lvwDevices.Columns.Clear();
			lvwDevices.AddColumn(AppGlobalsModule.LoadStr("Type"), 100);
			lvwDevices.AddColumn(AppGlobalsModule.LoadStr("Serial"), 100);
			lvwDevices.AddColumn(AppGlobalsModule.LoadStr("Version"), 100);
			
			lvwDevices.Items.Clear();
			
			pnlDevices.Controls.Clear();
			
			// A null filter means no restriction: DeviceType.Unknown matches every device type
			// below.
			if (Filter == null)
				Filter = new DeviceType[] { DeviceType.Unknown };
			
			// For each filter entry, options are added for the current app type. An XgardIQ option
			// is also added when the entry names the sensor or display part, so a filter holding
			// both parts adds two XgardIQ options.
			foreach (DeviceType f in Filter)
			{
				//Build options list
				switch (AppGlobalsModule.MainForm.Type)
				{
					case frmMain.AppType.Fixed:
						if (f == DeviceType.Unknown || f == DeviceType.XgardIQDisplay)
							pnlDevices.Controls.Add(new ScanOption(DeviceType.XgardIQDisplay));
						if (f == DeviceType.Unknown || f == DeviceType.XgardIQSensor)
							pnlDevices.Controls.Add(new ScanOption(DeviceType.XgardIQSensor));
						if (f == DeviceType.Unknown || f == DeviceType.XgardIQ || f == DeviceType.XgardIQSensor || f == DeviceType.XgardIQDisplay)
							pnlDevices.Controls.Add(new ScanOption(DeviceType.XgardIQ));
						break;
					case frmMain.AppType.Portable:
						if (f == DeviceType.Unknown || f == DeviceType.Nexgen)
							pnlDevices.Controls.Add(new ScanOption(DeviceType.Nexgen));
						if (f == DeviceType.Unknown || f == DeviceType.nGauge_Smart)
							pnlDevices.Controls.Add(new ScanOption(DeviceType.nGauge_Smart));
						if (f == DeviceType.Unknown || f == DeviceType.nGauge_New)
							pnlDevices.Controls.Add(new ScanOption(DeviceType.nGauge_New));
						if (f == DeviceType.Unknown || f == DeviceType.nGauge_Old)
							pnlDevices.Controls.Add(new ScanOption(DeviceType.nGauge_Old));
						break;
				}
				
				// Known sidebar devices are listed up front, skipping virtual ones, and the row
				// matching the active device is preselected.
				if (PopulateOnEntry)
				{
					foreach (Device.Device d in AppGlobalsModule.MainForm.pnlSideBar.Devices)
					{
						if (f == DeviceType.Unknown || d.Type == f)
						{
							if (!d.IsVirtual)
							{
								ListViewExItem i = new ListViewExItem(lvwDevices);
								i.AddSubItem(AppGlobalsModule.GetFriendlyName(d.Type));
								i.AddSubItem(d.Serial);
								i.AddSubItem(d.Version);
								i.Tag = d;
								lvwDevices.AddItem(i);
								
								if (d.Matches(AppGlobalsModule.ActiveDevice))
									lvwDevices.SelectedItem = i;
							}
						}
					}
				}
			}
			
			// This loop runs once after all filter entries are handled, so each option gets one
			// CheckedChanged handler; the last option added is checked, which starts a scan
			// through Option_CheckedChanged.
			foreach (ScanOption so in pnlDevices.Controls)
			{
				so.CheckedChanged += Option_CheckedChanged;
				if (so == pnlDevices.Controls[pnlDevices.Controls.Count - 1])
					so.Checked = true;
			}
			
			lvwDevices.Populate();
		}
		
		private void PerformScan()
		{
			// Continue and the options are disabled for the length of the scan; ScanComplete
			// re-enables them.
			btnContinue.Enabled = false;
			pnlDevices.Enabled = false;
			
			lvwDevices.Items.Clear();
			lvwDevices.Populate();
			
			Scanner.COMPorts.Clear();
			Scanner.BaudRates.Clear();
			
			Scanner.AllCOMPorts = true;
			
			// Each checked option adds its baud rate and sets the Modbus range to its single
			// address. Option_CheckedChanged unchecks the others first, so the one option just
			// checked drives the scan.
			foreach (ScanOption so in pnlDevices.Controls)
			{
				if (so.Checked)
				{
					Scanner.BaudRates.Add(so.BaudRate);
					Scanner.ModbusStart = so.ModbusAddress;
					Scanner.ModbusEnd = so.ModbusAddress;
				}
			}
			
			LockHomeButton(true);
			
			// Fixed installations scan RS422 and portable ones scan USB serial. Any other app type
			// starts no scan, leaving the page disabled and the home button locked.
			switch (AppGlobalsModule.MainForm.Type)
			{
				case frmMain.AppType.Fixed:
					Scanner.ScanPorts(PortScanner.ScanTypes.RS422);
					break;
				case frmMain.AppType.Portable:
					Scanner.ScanPorts(PortScanner.ScanTypes.USBSerial);
					break;
			}
			
		}
		
		private void Scanner_DeviceDetected(object sender, DeviceEventArgs e)
		{
			// A device already in the list with matching comms and identity is ignored, so repeat
			// reports add nothing.
			foreach (ListViewExItem li in lvwDevices.Items)
			{
				Device.Device d = (Device.Device)li.Tag;
				if (d.CommsMatch(e.Device) && d.Matches(e.Device))
					return;
			}
			
			foreach (DeviceType f in Filter)
			{
				if (f == DeviceType.Unknown || f == e.Device.Type)
				{
					ListViewExItem i = new ListViewExItem(lvwDevices);
					i.AddSubItem(AppGlobalsModule.GetFriendlyName(e.Device.Type));
					i.AddSubItem(e.Device.Serial);
					i.AddSubItem(e.Device.Version);
					i.Tag = e.Device;
					
					lvwDevices.AddItem(i);
				}
				
				// An XgardIQ is expanded into extra rows for its sensor and display parts. For
				// example, with Filter {Unknown}, an IQ that has both parts yields three rows (IQ,
				// sensor and display), each tagged with its own device object.
				if (e.Device.Type == DeviceType.XgardIQ)
				{
					IQ iq = (IQ)e.Device;
					
					if (iq.IQSensor != null)
					{
						if (f == DeviceType.Unknown || f == DeviceType.XgardIQSensor)
						{
							ListViewExItem i = new ListViewExItem(lvwDevices);
							i.AddSubItem(AppGlobalsModule.GetFriendlyName(DeviceType.XgardIQSensor));
							i.AddSubItem(iq.IQSensor.Serial);
							i.AddSubItem(iq.IQSensor.Version);
							i.Tag = iq.IQSensor;
							
							lvwDevices.AddItem(i);
						}
					}
					
					if (iq.IQDisplay != null)
					{
						if (f == DeviceType.Unknown || f == DeviceType.XgardIQDisplay)
						{
							ListViewExItem i = new ListViewExItem(lvwDevices);
							i.AddSubItem(AppGlobalsModule.GetFriendlyName(DeviceType.XgardIQDisplay));
							i.AddSubItem(iq.IQDisplay.Serial);
							i.AddSubItem(iq.IQDisplay.Version);
							i.Tag = iq.IQDisplay;
							
							lvwDevices.AddItem(i);
						}
					}
				}
			}
			
			lvwDevices.Populate();
		}
		
		private void Scanner_ScanComplete(object sender, DeviceListEventArgs e)
		{
			// Continue depends only on the selection that existed before the first row is picked
			// below.
			btnContinue.Enabled = lvwDevices.SelectedItem != null && !bgwNext.IsBusy;
			pnlDevices.Enabled = true;
			LockHomeButton(false);
			
			//Reset scan option checkboxes
			foreach (ScanOption so in pnlDevices.Controls)
				so.Checked = false;
			
			// After a scan the first row is selected, even if another row was selected before.
			if (lvwDevices.Items.Count > 0)
			{
				lvwDevices.SelectedItem = lvwDevices.Items.First();
				lvwDevices.Refresh();
			}
		}
		
		private void lvwDevices_SelectedItemChanged(object sender, EventArgs e)
		{
			// Choosing a row stops a running scan, and Continue stays off while bgwNext is
			// connecting.
			if (Scanner.IsBusy)
				Scanner.StopScan();
			
			btnContinue.Enabled = lvwDevices.SelectedItem != null && !bgwNext.IsBusy;
		}
		
		private void btnContinue_Click(object sender, EventArgs e)
		{
			Device.Device d = (Device.Device)lvwDevices.SelectedItem.Tag;
			
			// Nexgen devices below version 3 are refused unless the wizard is doing a firmware
			// check; for example, VersionValue 2 blocks and 3 passes.
			if (d.Type == DeviceType.Nexgen && d.VersionValue < 3 && Wizard.ProcessType != pgServicing.ProcessType.FirmwareCheck)
			{
            	AppGlobalsModule.RenrirenMessageBox("This device requires a firmware update before you can proceed.", "DEFAULT", MessageBoxButtons.OK);
				return;
			}
			
			btnContinue.Enabled = false;
			
			if (Scanner.IsBusy)
				Scanner.StopScan();
			
			LockHomeButton(true);
			
			// NextDevice keeps the chosen device for bgwNext_RunWorkerCompleted.
			NextDevice = d;
			bgwNext.RunWorkerAsync(d);
		}
		
		private void Option_CheckedChanged(object sender, EventArgs e)
		{
			// Only a newly checked option acts: it clears the others and starts a scan, so any
			// CheckedChanged raised while unchecking does nothing.
			if (!((ScanOption)sender).Checked)
				return;
			
			foreach (ScanOption so in pnlDevices.Controls)
			{
				if (so != sender)
					so.Uncheck();
			}
			
			PerformScan();
		}
		
		/// <summary>
		/// Written on the worker thread by bgwNext_DoWork and read only in its completion handler,
		/// after that work has finished.
		/// </summary>
		private DateTime DevTime;
		
		private Device.Device NextDevice;
		
		/// <summary>
		/// Runs off the UI thread. If AreYouThere throws, GetDateTime is not called and the error
		/// reaches RunWorkerCompleted as e.Error.
		/// </summary>
		private void bgwNext_DoWork(object sender, DoWorkEventArgs e)
		{
			e.Result = ((Device.Device)e.Argument).AreYouThere();
			DevTime = ((Device.Device)e.Argument).GetDateTime();
		}
		
		private void bgwNext_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			LockHomeButton(false);
			
			// An error, a null result, or false from AreYouThere, is treated as a failed connection
			// and Continue is enabled again.
			if (e.Error == null && e.Result != null && Convert.ToBoolean(e.Result))
			{
				// Uses the device passed to the worker, so later list selection changes do not
				// matter.
				Device.Device d = NextDevice;
				
				AppGlobalsModule.MainForm.SetActiveDevice(d);
				Wizard.UpdateDevice();
				
				// The device clock must be within 15 minutes either side of now. For example, at
				// 10:00 a device reading 10:20 is past 10:15 and prompts a sync.
				if (DevTime < DateTime.Now.AddMinutes(-15) || DevTime > DateTime.Now.AddMinutes(15))
				{
                    if (AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("DateTimeMismatch") + Environment.NewLine +
                        AppGlobalsModule.LoadStr("SynchroniseQuestion"), AppGlobalsModule.LoadStr("SynchroniseHeader"),
                        MessageBoxButtons.YesNo) == DialogResult.Yes)
					{
						// The page stays disabled and the home button locked until bgwTime
						// finishes and moves on.
						bgwTime.RunWorkerAsync(d);
						
						Enabled = false;
						
						LockHomeButton(true);
						
						return;
					}
				}
				
				OnNextPage();
			}
			else
			{
				AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("CouldNotConnect"), "DEFAULT", MessageBoxButtons.OK);
				btnContinue.Enabled = true;
			}
		}
		
		private void bgwTime_DoWork(object sender, DoWorkEventArgs e)
		{
			((Device.Device)e.Argument).SetDateTime(null);
		}
		
		private void bgwTime_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			LockHomeButton(false);
			
			// Moves to the next page without checking e.Error, so a clock sync that threw still
			// proceeds.
			OnNextPage();
		}
	}
}
