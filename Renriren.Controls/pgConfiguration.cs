/*
 * Drives a device configuration page: Init fills the header with the device's image, name, serial
 * and version, and picks button icons to suit the colour theme. The footer buttons act on
 * whichever ConfigPage is held in ActiveConfigPage: Save writes it to the active setup, Undo
 * re-runs its Init, Load feeds it a device from a chosen setup, and Copy stores it under a new
 * name. ActiveConfigPage must be set before a button is clicked or RefreshScrollbar or
 * SetButtonsEnabled is called, since each of them dereferences it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Renriren.Device;

namespace Renriren.Controls
{
	public partial class pgConfiguration
	{
		public pgConfiguration()
		{
			InitializeComponent();
		}

		[System.Runtime.CompilerServices.AccessedThroughProperty("ActiveConfigPage")]
		private ConfigPage _ActiveConfigPage;

		public ConfigPage ActiveConfigPage
		{
			[System.Diagnostics.DebuggerNonUserCode()]
			get
			{
				return _ActiveConfigPage;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			[System.Diagnostics.DebuggerNonUserCode()]
			set
			{
				// Unhook the old page before switching, so a replaced page can no longer toggle
				// btnSave; this is skipped when no page was set yet.
				if (_ActiveConfigPage != null)
				{
					_ActiveConfigPage.SectionsChanged -= ActiveConfigPage_SectionsChanged;
				}
				_ActiveConfigPage = value;
				// Assigning null leaves no handler attached.
				if (value != null)
				{
					_ActiveConfigPage.SectionsChanged += ActiveConfigPage_SectionsChanged;
				}
			}
		}

		protected bool First = true;

		public virtual string HeaderID => "Configuration";

		public override void Init()
		{
			base.Init();

			imgDevice.Image = AppGlobals.GetDeviceImage(Device.Type, AppGlobalsModule.ImageSize.Mid_64, Device.Type == DeviceType.SxPlusDoser);
			lblDevice.Text = AppGlobalsModule.GetFriendlyName(Device.Type);
			lblSerial.Text = Device.Serial;
			lblVer.Text = Device.Version;
			// The version is hidden for virtual devices.
			lblVer.Visible = !Device.IsVirtual;

			// In a dark theme each black icon is inverted so it stays visible against the
			// background.
			btnSave.Image = AppGlobalsModule.ActiveColourTheme.IsDark ? AppGlobalsModule.InvertImage(My_Project.Resources.ic_done_black_18dp) : My_Project.Resources.ic_done_black_18dp;
			btnUndo.Image = AppGlobalsModule.ActiveColourTheme.IsDark ? AppGlobalsModule.InvertImage(My_Project.Resources.ic_undo_black_18dp) : My_Project.Resources.ic_undo_black_18dp;
			btnLoad.Image = AppGlobalsModule.ActiveColourTheme.IsDark ? AppGlobalsModule.InvertImage(My_Project.Resources.ic_open_in_new_black_18dp) : My_Project.Resources.ic_open_in_new_black_18dp;
			btnSaveCopy.Image = AppGlobalsModule.ActiveColourTheme.IsDark ? AppGlobalsModule.InvertImage(My_Project.Resources.ic_content_copy_black_18dp) : My_Project.Resources.ic_content_copy_black_18dp;
		}

		private void btnWriteToSetup_Click(object sender, EventArgs e)
		{
			AppGlobalsModule.OutMsg("Writing Configuration", false);
			ActiveConfigPage.WriteToActive();
		}

		protected virtual void btnLoad_Click(object sender, EventArgs e)
		{
			AppGlobalsModule.OutMsg("Loading Configuration", false);

			using (dlgOpenSetup selSetup = new dlgOpenSetup(Device.Type))
			{
				// Only an OK result loads the chosen setup's device; any other result just reports
				// cancellation.
				if (selSetup.ShowDialog(AppGlobalsModule.MainForm) == DialogResult.OK)
				{
					ActiveConfigPage.LoadConfig(selSetup.Device);
				}
				else
				{
					AppGlobalsModule.OutMsg("Cancelled", false);
				}
			}
		}

		protected virtual void btnSaveCopy_Click(object sender, EventArgs e)
		{
			AppGlobalsModule.OutMsg("Saving Configuration Copy", false);

			using (dlgNewSetup dlgNew = new dlgNewSetup(false))
			{
				if (dlgNew.ShowDialog(AppGlobalsModule.MainForm) == DialogResult.OK)
				{
					ActiveConfigPage.WriteCopyToDatabase(dlgNew.SetupName);
				}
				else
				{
					AppGlobalsModule.OutMsg("Cancelled", false);
				}
			}
		}

		private void btnRefresh_Click(object sender, EventArgs e)
		{
			AppGlobalsModule.OutMsg("Refreshing Configuration", false);
			ActiveConfigPage.Init();
		}

		private void ActiveConfigPage_SectionsChanged(object sender, EventArgs e)
		{
			// Save stays enabled only while the page reports unsaved changes.
			btnSave.Enabled = ActiveConfigPage.IsChanged;
		}

		public void RefreshScrollbar()
		{
			scrVertical.Init(ActiveConfigPage);
			scrVertical.Value = scrVertical.Value;
		}

		public void SetButtonsEnabled(bool b)
		{
			btnLoad.Enabled = b;
			btnSaveCopy.Enabled = b;
			btnUndo.Enabled = b;
			// Even when b is true, Save is enabled only if the page has changes, matching the
			// SectionsChanged handler.
			btnSave.Enabled = ActiveConfigPage.IsChanged && b;
		}
	}
}
