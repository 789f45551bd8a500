/*
 * Shows one device type as a selectable scan option with a fixed or user-chosen Modbus address and
 * a fixed baud rate. The constructor picks defaults for the type through Init, sets the name and
 * image, and starts the timer. Toggling the button raises CheckedChanged and restyles the row, and
 * while it is checked the timer animates the scanning label.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Renriren.Device;

namespace Renriren.Controls
{
	public partial class ScanOption
	{
		public event EventHandler CheckedChanged;

		public bool Checked
		{
			get
			{
				return btnEnable.Checked;
			}

			set
			{
				btnEnable.Checked = value;
			}
		}

		public Image ButtonImage
		{
			get
			{
				return btnEnable.Image;
			}

			set
			{
				btnEnable.Image = value;
			}

		}

		public string TypeText
		{
			get
			{
				return lblType.Text;
			}

			set
			{
				lblType.Text = value;
			}

		}

		public int ModbusAddress
		{
			get
			{
				return Convert.ToInt32(nudModbus.Value);
			}
		}

		public string BaudRate
		{
			get
			{
				return (_BaudRate).ToString();
			}
		}



		private int ScanProg = 0;
		private int _BaudRate;

		/// <summary>
		/// Types not listed here skip Init, so _BaudRate stays 0 and the address box keeps its
		/// designer defaults.
		/// </summary>
		public ScanOption(DeviceType type)
		{
			InitializeComponent();
			if (type == DeviceType.SensorbusEc1)
			{
				Init(2, 19200);
			}
			else if (type == DeviceType.SensorbusEc2)
			{
				Init(1, 19200);
			}
			else if (type == DeviceType.DeviceTypeS3Ptb330Psi)
			{
				Init(0, 38400);
			}
			else if (type == DeviceType.Xgard)
			{
				Init(1, 38400);
			}
			else if (type == DeviceType.XgardAc)
			{
				Init(1, 38400);
			}
			else if (type == DeviceType.DeviceTypeXgardHydra)
			{
				Init(1, 9600);
			}
			else if (type == DeviceType.DeviceTypeXgardHydraAc)
			{
				Init(1, 9600);
			}

			TypeText = AppGlobalsModule.GetFriendlyName(type);
			ButtonImage = AppGlobals.GetDeviceImage(type, AppGlobalsModule.ImageSize.Mid_64, false);
			Dock = DockStyle.Top;
			tmrScan.Start();
		}

		/// <summary>
		/// An address of 0 shows the address box, reset to 1, so the user can edit it. Any other
		/// value fixes the address and hides the box; for example, Init(2, 19200) scans address 2
		/// at 19200. The row always starts unchecked.
		/// </summary>
		public void Init(int add, int rate)
		{
			bool isscb = add == 0;
			lblModbus.Enabled = isscb;
			nudModbus.Enabled = isscb;
			lblModbus.Visible = isscb;
			nudModbus.Visible = isscb;
			nudModbus.Value = isscb ? 1 : add;
			_BaudRate = rate;
			btnEnable.Checked = false;
			ApplyCheck();
		}

		private void btnEnable_Click(object sender, EventArgs e)
		{
			// CheckedChanged is raised before ApplyCheck, so listeners see the new Checked value
			// while the old styling is still shown.
			CheckedChanged?.Invoke(this, e);
			ApplyCheck();
		}

		public void Uncheck()
		{
			if (btnEnable.Checked)
			{
				btnEnable.Checked = false;
			}

			// ApplyCheck runs even if the button was already unchecked, so the row is restyled
			// either way.
			ApplyCheck();
		}

		private void ApplyCheck()
		{
			Image pi = Checked ? Renriren.Controls.My_Project.Resources.ic_pageview_black_24dp1 : null;
			pi = AppGlobalsModule.ActiveColourTheme.IsDark ? AppGlobalsModule.InvertImage(pi) : pi;
			imgChecked.Image = pi;
			lblType.ForeColor = Checked ? AppGlobalsModule.ActiveColourTheme.Primary : AppGlobalsModule.ActiveColourTheme.ForeGround;
			lblScanning.Visible = Checked;
		}

		private void tmrScan_Tick(object sender, EventArgs e)
		{
			if (!lblScanning.Visible)
				return;
			// On each 500 ms tick while the label is visible, ScanProg cycles 1, 2, 3, 0 and that
			// many dots follow the loaded text; 2 gives "Scanning..".
			ScanProg += 1;
			if (ScanProg > 3)
				ScanProg = 0;
			lblScanning.Text = AppGlobalsModule.LoadStr("Scanning");
			for (int i = 0, loopTo = ScanProg - 1; i <= loopTo; i++)
				lblScanning.Text += ".";
		}
	}
}
