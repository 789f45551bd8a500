/*
 * Waits for gas readings to settle before a calibration. Init starts a one-second timer, but
 * production calibrations skip the page entirely. Each tick samples the raw gas reading, and the
 * page advances once two consecutive five-sample averages agree, or when Skip is pressed. Deinit
 * stops the timer.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Renriren.Controls
{
	public partial class ToolPageStabilise : ToolPage
	{
		public ToolPageStabilise()
		{
			InitializeComponent();

		}

		List<float> points = new List<float>();

		public override void Init()
		{
			if (Container.Type == Renriren.Device.FeatureType.ProdCalFast || Container.Type == Renriren.Device.FeatureType.ProdCal)
			{
				OnNextPage();
				return;
			}
			base.Init();
			prgStatus.Mode = ProgressBar.ProgressBarMode.Continuous;
			points.Clear();
			tmrStab.Start();
		}

		public override void Deinit()
		{
			prgStatus.Mode = ProgressBar.ProgressBarMode.Normal;
			tmrStab.Stop();
		}

		private void tmrStab_Tick(object sender, EventArgs e)
		{
			points.Add((float)AppGlobalsModule.ActiveDevice.Operational.RawGas);

			if (points.Count < 10)
				return;

			float first = 0;
			float last = 0;

			// For example, with 10 samples i runs from 5 to 9, so first averages points 0 to 4 and
			// last averages points 5 to 9. A difference of more than 10 either way waits for
			// another tick.
			for (int i = points.Count - 5, loopTo = points.Count - 1; i <= loopTo; i++)
			{
				first = first + (points[i - 5] / 5f);
				last = last + (points[i] / 5f);
			}

			if (first - last < -10 || first - last > 10)
				return;

			OnNextPage();
		}

		private void btnSkip_Click(object sender, EventArgs e)
		{
			OnNextPage();
		}
	}
}
