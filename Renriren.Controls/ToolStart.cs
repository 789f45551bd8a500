/*
 * Starts a tool sequence. The constructor loads the button text, info text and failure text from
 * string keys built from the ID prefix. Start disables itself, shows the spinner and builds one
 * data container per channel for calibration or bump features, filling them from the active
 * device. It then runs a background worker that may switch the device into a process state. On
 * completion the page advances, or the failure text is shown.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Renriren.Device;

namespace Renriren.Controls
{

	public partial class ToolStart : ToolPage
	{
		private string FailStringID = "";

		public ToolStart(string ID)
		{
			InitializeComponent();

			lblInfo.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
			AppGlobalsModule.LoadStr(btnStart, ID + "Start");
			AppGlobalsModule.LoadStr(lblInfo, ID + "StartInfo");
			// This holds the text returned for the StartFail key, not a key;
			// bgwInit_RunWorkerCompleted shows it when start-up fails.
			FailStringID = AppGlobalsModule.LoadStr(ID + "StartFail");
			if (AppGlobalsModule.ActiveDevice.Type == DeviceType.IREX)
			{
				// On IREX devices the 4mA and 20mA endpoints quoted in the info text are rewritten
				// as 0 and 100 millivolts.
				lblInfo.Text = lblInfo.Text.Replace("4mA", "0" + AppGlobalsModule.LoadStr("UNITMILLIVOLTS"));
				lblInfo.Text = lblInfo.Text.Replace("20mA", "100" + AppGlobalsModule.LoadStr("UNITMILLIVOLTS"));
			}
		}

		public string InfoText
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

		public override void Init()
		{
			base.Init();
			UpdateUnitText(lblInfo);
		}

		private void btnStart_Click(object sender, EventArgs e)
		{
			System.Collections.ObjectModel.Collection<ToolDataContainer> DCol = null;
			ToolDataContainer DContainer = null;

			btnStart.Enabled = false;
			prcImage.Visible = true;

			// Calibration features get CalDataContainers and bump features get BumpDataContainers.
			// A Portable device with 3 channels gets 3 containers. For any other feature DCol
			// stays null, and null is what Container.DataContainers receives.
			if (Container.Type == Renriren.Device.FeatureType.FieldCal || Container.Type == Renriren.Device.FeatureType.DualRangeCal || Container.Type == Renriren.Device.FeatureType.ProdCalFast)
			{
				DCol = new System.Collections.ObjectModel.Collection<ToolDataContainer>();
				DContainer = new CalDataContainer();
				DCol.Add(DContainer);
				if (AppGlobalsModule.ActiveDevice is Portable)
				{
					Portable dev = (Portable)AppGlobalsModule.ActiveDevice;
					for (int i = 1; i < dev.Channels.Count; i++ )
					{
						DCol.Add(new CalDataContainer());
					}
				}
			}
			else if (Container.Type == Renriren.Device.FeatureType.BumpTest || Container.Type == Renriren.Device.FeatureType.SmartBump || Container.Type == Renriren.Device.FeatureType.SpeedyBump)
			{
				DCol = new System.Collections.ObjectModel.Collection<ToolDataContainer>();
				DContainer = new BumpDataContainer();
				DCol.Add(DContainer);
				if (AppGlobalsModule.ActiveDevice is Portable)
				{
					Portable dev = (Portable)AppGlobalsModule.ActiveDevice;
					for (int i = 1; i < dev.Channels.Count; i++)
					{
						DCol.Add(new BumpDataContainer());
					}
				}
			}

			if (DCol != null)
			{
				// For IQ, IQ sensor and IRxx devices only the first container is filled with gas
				// name, unit, range and alarm levels.
				if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQ)
				{
					IQ dev = (IQ)AppGlobalsModule.ActiveDevice;
					DContainer.GasName = AppGlobalsModule.ActiveDevice.GasName;
					DContainer.GasUnit = AppGlobalsModule.ActiveDevice.Unit;
					DContainer.Range = dev.IQConfiguration.SignalRange;
					DContainer.AlarmOne = dev.IQConfiguration.Alarm1OnThreshold;
					DContainer.AlarmTwo = dev.IQConfiguration.Alarm2OnThreshold;
				}
				else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQSensor)
				{
					IQSensor dev = (IQSensor)AppGlobalsModule.ActiveDevice;
					DContainer.GasName = AppGlobalsModule.ActiveDevice.GasName;
					DContainer.GasUnit = AppGlobalsModule.ActiveDevice.Unit;
					DContainer.Range = dev.IQSensorIdentification.SensorRange;
					DContainer.AlarmOne = dev.IQSensorCharacterisation.Alarm1Level;
					DContainer.AlarmTwo = dev.IQSensorCharacterisation.Alarm2Level;
				}
				else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.IRmax || AppGlobalsModule.ActiveDevice.Type == DeviceType.IREX)
				{
					IRxx dev = (IRxx)AppGlobalsModule.ActiveDevice;
					DContainer.GasName = dev.IRxxConfiguration.GasName;
					DContainer.GasUnit = AppGlobalsModule.ActiveDevice.Unit;
					DContainer.Range = dev.IRxxIdentification.SensorRange;
					DContainer.AlarmOne = dev.IRxxConfiguration.Alarm1;
					DContainer.AlarmTwo = dev.IRxxConfiguration.Alarm2;
				}
				else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.GasPro || AppGlobalsModule.ActiveDevice.Type == DeviceType.T4)
				{
					Harmony dev = (Harmony)AppGlobalsModule.ActiveDevice;
					// Gas name and unit take a 1-based index, while channels take a 0-based one.
					// The first container therefore reads get_GasName(1) and
					// get_HarmonyChannel(0).
					for (int i = 1; i <= DCol.Count; i++)
					{
						ToolDataContainer d = DCol[i - 1];

						d.GasName = dev.get_GasName(i);
						d.GasUnit = dev.get_Unit(i);
						d.Range = dev.get_HarmonyChannel(i - 1).Range;
						d.AlarmOne = dev.get_HarmonyChannel(i - 1).Alarm1Level;
						d.AlarmTwo = dev.get_HarmonyChannel(i - 1).Alarm2Level;
					}
				}
			}

			Container.DataContainers = DCol;

			// RunWorkerAsync throws if the worker is still running, so a repeated start is ignored
			// while it is busy.
			if (!bgwInit.IsBusy)
				bgwInit.RunWorkerAsync();
		}

		/// <summary>
		/// This runs on the worker thread. Field zero and field calibration return the device's
		/// answer to the process-state request. Every other feature reports success at once.
		/// </summary>
		protected virtual void bgwInit_DoWork(object sender, DoWorkEventArgs e)
		{
			if (Container.Type == FeatureType.FieldZero)
			{
				e.Result = AppGlobalsModule.ActiveDevice.SetProcessState(FeatureType.FieldZero, 0x1);
			}
			else if (Container.Type == FeatureType.FieldCal)
			{
				e.Result = AppGlobalsModule.ActiveDevice.SetProcessState(FeatureType.FieldCal, 0x1);
			}
			else
				e.Result = true;
		}

		private void bgwInit_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			btnStart.Enabled = true;
			prcImage.Visible = false;

			// The page advances only when DoWork threw nothing and its result converts to true.
			// Both outcomes first restore the button and hide the spinner.
			if (e.Error == null && Convert.ToBoolean(e.Result))
			{
				OnNextPage();
			}
			else
			{
				AppGlobalsModule.RenrirenMessageBox(FailStringID, "DEFAULT", MessageBoxButtons.OK, null, false, "");
			}
		}

		private void lblInfo_TextChanged(object sender, EventArgs e)
		{
			// Text changes that occur while Container is null skip the unit update; Init applies
			// it once the page is initialised.
			if (Container == null)
				return;
			UpdateUnitText(lblInfo);
		}
	}
}
