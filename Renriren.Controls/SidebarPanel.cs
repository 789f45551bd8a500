/*
 * A panel whose height follows its visible children and can animate height changes. The hiding
 * Height setter either applies the value or records it as a target and starts a background worker.
 * The worker steps the height toward the target and reports each step through ProgressChanged,
 * where the height is applied and the panel repainted. A right border line is always painted, and
 * a bottom one on request.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Threading;
using System.ComponentModel;
using Microsoft.VisualBasic;
using System.Runtime.CompilerServices;

namespace Renriren.Controls
{
	[Microsoft.VisualBasic.CompilerServices.DesignerGenerated]
	public class SidebarPanel : Panel
	{

		private IContainer components;
		private BackgroundWorker HeightWorker;

		private bool bFirst = true;

		public bool SmoothHeightChanges { get; set; }
		public bool HasBottomBorder { get; set; }

		/// <summary>
		/// Target height, read by the worker on every step, so a new value set mid-animation
		/// redirects it.
		/// </summary>
		private int NewHeight { get; set; }
		/// <summary>
		/// Height when the animation started; the worker's step size depends on how far it has
		/// moved from here.
		/// </summary>
		private int OldHeight { get; set; }

		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && components != null)
				{
					components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		private void InitializeComponent()
		{
			this.HeightWorker = new BackgroundWorker();
			this.SuspendLayout();
			this.HeightWorker.WorkerReportsProgress = true;
			this.HeightWorker.WorkerSupportsCancellation = true;
			this.ResumeLayout(false);
			this.HeightWorker.DoWork += new DoWorkEventHandler(this.HeightWorker_DoWork);
			this.HeightWorker.ProgressChanged += new ProgressChangedEventHandler(this.HeightWorker_ProgressChanged);
		}

		public SidebarPanel()
		{
			InitializeComponent();
			this.DoubleBuffered = true;
		}
		/// <summary>
		/// Sets the height at once and makes it the target, so a running animation has nothing left
		/// to do.
		/// </summary>
		public void ForceHeight(int hgt)
		{
			NewHeight = hgt;
			base.Height = hgt;
		}

		/// <summary>
		/// Sums the heights of the visible children and assigns the total through the hiding
		/// Height, so the change may animate.
		/// </summary>
		private void ChildVisibilityChanged(object sender, EventArgs e)
		{
			int iHgt = 0;
			foreach (Control c in this.Controls)
			{
				if (c.Visible)
				{
					iHgt += c.Height;
				}
			}
			this.Height = iHgt;
		}

		protected override void OnControlAdded(ControlEventArgs e)
		{
			e.Control.VisibleChanged += new EventHandler(this.ChildVisibilityChanged);
			base.OnControlAdded(e);
		}
		protected override void OnPaint(PaintEventArgs e)
		{
			using (Pen pen = new Pen(AppGlobalsModule.ActiveColourTheme.Border, 1.0f))
			{
				e.Graphics.DrawLine(pen, new Point(this.Width - 1, 0), new Point(this.Width - 1, this.Height - 1));
				if (this.HasBottomBorder)
				{
					e.Graphics.DrawLine(pen, new Point(0, this.Height - 1), new Point(this.Width - 2, this.Height - 1));
				}
			}
		}

		/// <summary>
		/// Hides rather than overrides Control.Height, so only assignments through a SidebarPanel
		/// reference get the animation. Writes are dropped while AppSettings is null.
		/// </summary>
		public new int Height
		{
			get { return base.Height; }
			set
			{
				if (value == this.Height)
					return;
				if (AppGlobalsModule.AppSettings == null)
					return;
				if (!AppGlobalsModule.AppSettings.DisableTransitions & this.SmoothHeightChanges & !bFirst)
				{
					NewHeight = value;
					if (!this.HeightWorker.IsBusy)
					{
						OldHeight = this.Height;
						this.HeightWorker.RunWorkerAsync();
					}
				}
				else if (!AppGlobalsModule.AppSettings.DisableTransitions & this.SmoothHeightChanges & bFirst)
				{
					this.ForceHeight(40);
				}
				else
				{
					base.Height = value;
				}
				bFirst = false;
			}
		}

		private void HeightWorker_DoWork(object sender, DoWorkEventArgs e)
		{
			while (true)
			{
				// With Fill docking the layout owns the height, so the worker stops.
				if (this.Dock == DockStyle.Fill)
				{
					return;
				}

				try
				{
					int iCurDiff = this.Height - this.OldHeight;
					int iTgtDiff = this.Height - this.NewHeight;
					int iHeight = this.Height;

					// When growing and far from the target, steps speed up as the height moves
					// away from the start: 1, then 3, then 10 px. Within 20 px of the target the
					// step drops to 3, and within 5 px to 1. Example: going from 100 to 200 steps
					// 1 px until 105, 3 px until 120, then 10 px.
					if (iTgtDiff < -20)
					{
						if (iCurDiff < 5)
						{
							iHeight += 1;
						}
						else if (iCurDiff < 20)
						{
							iHeight += 3;
						}
						else
						{
							iHeight += 10;
						}
					}
					else if (iTgtDiff < -5)
					{
						iHeight += 3;
					}
					else if (iTgtDiff < 0)
					{
						iHeight += 1;
					}
					else if (iTgtDiff == 0)
					{
						break;
					}
					else	// > 0
					{
						// Shrinking mirrors this, except that the distance left is checked before
						// the distance travelled.
						if (iTgtDiff <= 5)
						{
							iHeight -= 1;
						}
						else if (iTgtDiff <= 20)
						{
							iHeight -= 3;
						}
						else if (iCurDiff < -20)
						{
							iHeight -= 10;
						}
						else if (iCurDiff < -5)
						{
							iHeight -= 3;
						}
						else
						{
							iHeight -= 1;
						}
					}
					// The height travels in ProgressPercentage. The handler runs on the thread
					// that started the worker, where setting the control size is allowed.
					this.HeightWorker.ReportProgress(iHeight);
					Thread.Sleep(AppGlobals.SleepTimeLong);
				}
				catch (Exception)
				{
				}
			}


		}

		private void HeightWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
		{
			base.Height = e.ProgressPercentage;
			this.Refresh();
		}
	}
}
