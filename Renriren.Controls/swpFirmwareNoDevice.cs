/*
 * Wizard page for when no device is active. Choosing scan sets PageResult to true and choosing
 * recover sets it to false; both then advance with OnNextPage, so the wizard can branch on
 * PageResult.
 */
using System;
using System.Windows.Forms;

namespace Renriren.Controls
{
	public partial class swpFirmwareNoDevice : ServiceWizardPage
	{
		public bool PageResult { get; set; } = false;

		public swpFirmwareNoDevice(ServiceWizard wzd) : base(wzd)
		{
			InitializeComponent();
			srvScan.Init();
			srvRecover.Init();
		}

		private void srvScan_Clicked(object sender, EventArgs e)
		{
			PageResult = true;
			OnNextPage();
		}

		private void srvRecover_Clicked(object sender, EventArgs e)
		{
			PageResult = false;
			OnNextPage();
		}
	}
}
