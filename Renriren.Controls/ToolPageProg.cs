/*
 * Runs a device process for this page's feature on a background worker, polls its state once a
 * second, shows the remaining time on a progress bar and stores the outcome before moving on. Init
 * resets the bar and starts the worker. DoWork reports the device's StateTimeout as progress, and
 * ProgressChanged turns it into bar position. RunWorkerCompleted marks failures and calls
 * OnNextPage. For the calibration feature types, the device's operational value is captured before
 * and after the run, along with a due date and a temperature.
 */
using System;
using Renriren.Device;
using System.Threading;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.ComponentModel;
using System.Windows.Forms;

namespace Renriren.Controls;

public partial class ToolPageProg : ToolPage
{
	/// <summary>
	/// Stays false until the first nonzero progress report sets the bar's maximum; Init clears it
	/// so each run rescales the bar.
	/// </summary>
	private bool ProgressInit;

	public ToolPageProg()
	{
		InitializeComponent();
	}

	public ToolPageProg(string id)
	{
		InitializeComponent();
		AppGlobalsModule.LoadStr(lblInfo, id, "", "");
	}

	public override void Init()
	{
		base.Init();
		ProgressInit = false;
		prgStatus.Value = 0;
		prgStatus.Max = 100;
		// Starting only when idle avoids the InvalidOperationException that RunWorkerAsync throws
		// on a busy worker.
		if (!bgwRun.IsBusy)
		{
			bgwRun.RunWorkerAsync();
		}
	}

	protected virtual void bgwRun_DoWork(object sender, DoWorkEventArgs e)
	{
		// 255 remains the result when SetProcessState fails, so the polling loop is skipped and
		// 255 is recorded.
		e.Result = 255;
		if (Container.Type == FeatureType.FieldZero || Container.Type == FeatureType.FieldZeroWBG || Container.Type == FeatureType.FieldCal)
		{
			((CalDataContainer)Container.Data).PreCal = ((Renriren.Device.Fixed)AppGlobalsModule.ActiveDevice).Operational.Value;
		}
		if (AppGlobalsModule.ActiveDevice.SetProcessState(Container.Type, 1))
		{
			// Keeps polling while the state is 1; any other state ends the loop and becomes the
			// result.
			do
			{
				e.Result = AppGlobalsModule.ActiveDevice.GetProcessState(Container.Type);
				bgwRun.ReportProgress(AppGlobalsModule.ActiveDevice.StateTimeout);
				Thread.Sleep(1000);
			}
			while (Convert.ToInt32(e.Result) == 1);
		}
		if (Container.Data != null)
		{
			Container.Data.Result = Convert.ToInt32(e.Result);
			if (Container.Type == FeatureType.FieldZero || Container.Type == FeatureType.FieldZeroWBG || Container.Type == FeatureType.FieldCal)
			{
				((CalDataContainer)Container.Data).PostCal = ((Renriren.Device.Fixed)AppGlobalsModule.ActiveDevice).Operational.Value;
				if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQ || AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQSensor)
				{
					if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQ)
					{
						((IQ)AppGlobalsModule.ActiveDevice).IQIdentification.ReadFromDevice();
						((CalDataContainer)Container.Data).CalDue = AppGlobals.CalcDate(((IQ)AppGlobalsModule.ActiveDevice).CalDueDate);
						((CalDataContainer)Container.Data).Temperature = ((IQ)AppGlobalsModule.ActiveDevice).IQOperational.TemperatureSensor;
					}
					else
					{
						// Results 0 and 4 push the due date 180 days ahead; any other result sets
						// it to now.
						if (Convert.ToInt32(e.Result) == 0 || Convert.ToInt32(e.Result) == 4)
						{
							((CalDataContainer)Container.Data).CalDue = DateAndTime.Now.AddDays(180.0);
						}
						else
						{
							((CalDataContainer)Container.Data).CalDue = DateAndTime.Now;
						}
						((CalDataContainer)Container.Data).Temperature = ((IQSensor)AppGlobalsModule.ActiveDevice).IQSensorOperational.Temperature;
					}
				}
				else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.CDT || AppGlobalsModule.ActiveDevice.Type == DeviceType.GasDT || AppGlobalsModule.ActiveDevice.Type == DeviceType.S4)
				{
					AppGlobalsModule.ActiveDevice.Operational.ReadFromDevice();
					// Same rule as for the sensor, but with a one-year interval.
					if (Convert.ToInt32(e.Result) == 0 || Convert.ToInt32(e.Result) == 4)
					{
						((CalDataContainer)Container.Data).CalDue = DateAndTime.Now.AddYears(1);
					}
					else
					{
						((CalDataContainer)Container.Data).CalDue = DateAndTime.Now;
					}
					((CalDataContainer)Container.Data).Temperature = AppGlobalsModule.ActiveDevice.Operational.Temperature;
				}
			}
		}
	}

	private void bgwRun_ProgressChanged(object sender, ProgressChangedEventArgs e)
	{
		if (!ProgressInit)
		{
			// A first report of zero is skipped, since it would set the maximum to zero.
			if (e.ProgressPercentage == 0)
			{
				return;
			}
			prgStatus.Max = e.ProgressPercentage;
			ProgressInit = true;
		}
		// For example, a first report of 60 sets Max to 60 and Value to 0, and a later report of
		// 45 gives Value 15.
		prgStatus.Value = prgStatus.Max - e.ProgressPercentage;
	}

	private void bgwRun_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
	{
		// If DoWork threw an exception, the result is forced to 255; OnNextPage runs either way.
		if (e.Error != null && Container.Data != null)
		{
			Container.Data.Result = 255;
		}
		OnNextPage();
	}
}
