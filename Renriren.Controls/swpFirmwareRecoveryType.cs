/*
 * Lets the user pick a serial port and a device type, then sets up the active device for a
 * firmware recovery. Init fills both lists and enables Next only while each list has a selection.
 * The Next handler creates a device class matching the app type and copies the chosen port and a
 * mapped identifier into it. It then flags the Reprogrammer field for recovery, so that field must
 * be assigned before Next is clicked.
 */
using System;
using System.Collections.Generic;
using Renriren.Controls.My;
using Renriren.Device;

namespace Renriren.Controls;

public partial class swpFirmwareRecoveryType : ServiceWizardPage
{
	public Reprogrammer Reprogrammer;

	public swpFirmwareRecoveryType(ServiceWizard wzd)
		: base(wzd)
	{
		InitializeComponent();
	}

	public override void Init()
	{
		base.Init();
		lblWarning.ForeColor = AppGlobalsModule.ActiveColourTheme.ErrorText;
		cmbCOM.Items.Clear();
		List<string> list = new List<string>();
		var serialPortNames = TheComputer.Computer.Ports.SerialPortNames;
		foreach (string item in serialPortNames)
		{
			list.Add(item);
		}
		// Sorts with the default string comparison, so "COM10" lands before "COM2".
		list.Sort();
		foreach (string item2 in list)
		{
			// Text and tag are the same port name, which lets the Next handler read the port back
			// from the item's Text.
			cmbCOM.AddItem(item2, item2);
		}
		if (cmbCOM.Items.Count > 0)
		{
			cmbCOM.SelectedIndex = 0;
		}
		cmbType.Items.Clear();
		switch (AppGlobalsModule.MainForm.Type)
		{
		case frmMain.AppType.Fixed:
			cmbType.AddItem("XgardIQ", DeviceType.XgardIQ);
			cmbType.AddItem("XgardIQ Sensor", DeviceType.XgardIQSensor);
			cmbType.AddItem("XgardIQ Display", DeviceType.XgardIQDisplay);
			break;
		case frmMain.AppType.Portable:
			cmbType.AddItem(AppGlobalsModule.GetFriendlyName(DeviceType.T4), DeviceType.T4);
			break;
		}
		cmbType.SelectedIndex = 0;
		UpdateNextButton();
	}

	private void cmbCOM_SelectedIndexChanged(object sender, EventArgs e)
	{
		UpdateNextButton();
	}

	private void cmbType_SelectedIndexChanged(object sender, EventArgs e)
	{
		UpdateNextButton();
	}

	private void UpdateNextButton()
	{
		// An index of -1 means no selection; with no serial ports found, Next stays disabled.
		btnNext.Enabled = cmbCOM.SelectedIndex >= 0 && cmbType.SelectedIndex >= 0;
	}

	private void btnNext_Click(object sender, EventArgs e)
	{
		switch (AppGlobalsModule.MainForm.Type)
		{
		case frmMain.AppType.Fixed:
			AppGlobalsModule.ActiveDevice = new Renriren.Device.Fixed();
			break;
		case frmMain.AppType.Portable:
			AppGlobalsModule.ActiveDevice = new Renriren.Device.T4();
			break;
		}
		AppGlobalsModule.ActiveDevice.COMPort = ((ComboBox.ComboBoxItem)cmbCOM.SelectedItem).Text;
		ComboBox.ComboBoxItem comboBoxItem = (ComboBox.ComboBoxItem)cmbType.SelectedItem;
		// Maps the tag to the identifier string; any other type falls back to the displayed text.
		if ((DeviceType)comboBoxItem.Tag == DeviceType.XgardIQ)
		{
			AppGlobalsModule.ActiveDevice.Identifier = "XgardIQ";
		}
		else if ((DeviceType)comboBoxItem.Tag == DeviceType.XgardIQDisplay)
		{
			AppGlobalsModule.ActiveDevice.Identifier = "IQ-Display";
		}
		else if ((DeviceType)comboBoxItem.Tag == DeviceType.XgardIQSensor)
		{
			AppGlobalsModule.ActiveDevice.Identifier = "IQ-Sensor";
		}
		else if ((DeviceType)comboBoxItem.Tag == DeviceType.T4)
		{
			AppGlobalsModule.ActiveDevice.Identifier = "T4";
		}
		else
		{
			AppGlobalsModule.ActiveDevice.Identifier = ((ComboBox.ComboBoxItem)cmbType.SelectedItem).Text;
		}
		AppGlobalsModule.ActiveDevice.Version = "";
		AppGlobalsModule.ActiveDevice.Serial = "";
		Reprogrammer.RecoveryMode = true;
		OnNextPage();
	}
}
