/*
 * A base page for calibration tools: a vertical tab strip of tool pages below a header panel, plus
 * 1-based selection and done flags for up to 16 channels. Init starts a one-second poll timer and
 * a 50 ms timer, then calls InitStrings and the overridable InitTools. Each poll tick runs Worker,
 * which reads the active device's main output and periodically writes a pellistor saver state. A
 * keep-alive check can pause both timers through PauseGraph, and Deinit stops the timers and
 * writes a closing saver state in the background.
 */
using Microsoft.VisualBasic;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;
using Renriren.Device;
namespace Renriren.Controls
{
	[DesignerGenerated()]
	public class pgCalibrate : Page
	{
		/// <summary>
		/// Values count from 0 (None); SetTabPage compares them with each tab page's Identifier.
		/// </summary>
		public enum ToolIdentifier
		{
			None,
			Zero,
			Calibrate,
			Bump,
			AnalogueOutput,
			ZeroTrim,
			SpanAdjust,
			Ramp,
			RelayTest,
			Pump,
			Battery,
			GasMonRestore
		}

		private System.ComponentModel.IContainer components;
		protected internal System.Windows.Forms.Timer tmrChart;
		protected internal BackgroundWorker Worker;
		protected internal Panel pnlHeader;
		protected internal ImageList imgTab;
		protected internal TabControl tcTools;
		protected internal TabPage tpZero;
		protected internal TabPage tpCalibrate;
		protected internal System.Windows.Forms.Timer tmrScroll;
		protected internal BackgroundWorker bgwAreYouThere;
		protected internal TabPage tpBump;
		internal BackgroundWorker bgwDeinit;

		private bool[] _ChannelSelected = new bool[16];

		private bool[] _ChannelDone = new bool[16];

		/// <summary>
		/// Pumps messages while the poll worker runs, for at most 51 passes; if it is still busy
		/// after that, the early return skips disposing the component container, though the finally
		/// block still disposes the base.
		/// </summary>
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try
			{
				int num = default(int);
				while (Worker.IsBusy)
				{
					AppGlobalsModule.DoEvents();
					num = checked(num + 1);
					if (num > 50)
					{
						return;
					}
				}
				if ((disposing && (components != null)))
				{
					components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			tmrChart = new System.Windows.Forms.Timer(components);
			Worker = new BackgroundWorker();
			imgTab = new ImageList(components);
			tmrScroll = new System.Windows.Forms.Timer(components);
			tcTools = new TabControl();
			tpZero = new TabPage();
			tpCalibrate = new TabPage();
			tpBump = new TabPage();
			pnlHeader = new Panel();
			bgwAreYouThere = new BackgroundWorker();
			bgwDeinit = new BackgroundWorker();
			tcTools.SuspendLayout();
			this.SuspendLayout();
			//
			//tmrChart
			//
			tmrChart.Interval = 1000;
			//
			//imgTab
			//
			imgTab.ColorDepth = ColorDepth.Depth32Bit;
			imgTab.ImageSize = new Size(16, 16);
			imgTab.TransparentColor = Color.Transparent;
			//
			//tmrScroll
			//
			tmrScroll.Interval = 50;
			//
			//tcTools
			//
			tcTools.Alignment = TabAlignment.Left;
			tcTools.Anchor = ((AnchorStyles) ((AnchorStyles.Bottom | AnchorStyles.Left) | AnchorStyles.Right));
			tcTools.Controls.Add(tpZero);
			tcTools.Controls.Add(tpCalibrate);
			tcTools.Controls.Add(tpBump);
			tcTools.Cursor = Cursors.Default;
			tcTools.Font = new Font("Segoe UI", 14.0F, GraphicsUnit.Pixel);
			tcTools.ItemSize = new Size(30, 130);
			tcTools.Location = new Point(10, 360);
			tcTools.Margin = new Padding(10);
			tcTools.Multiline = true;
			tcTools.Name = "tcTools";
			tcTools.SelectedIndex = 0;
			tcTools.Size = new Size(869, 248);
			tcTools.SizeMode = TabSizeMode.Fixed;
			tcTools.TabChangeLock = false;
			tcTools.TabIndex = 74;
			tcTools.TextAlign = StringAlignment.Near;
			//
			//tpZero
			//
			tpZero.BackColor = Color.WhiteSmoke;
			tpZero.Identifier = 0;
			tpZero.Location = new Point(134, 4);
			tpZero.Name = "tpZero";
			tpZero.Padding = new Padding(3);
			tpZero.Prefix = null;
			tpZero.Size = new Size(731, 240);
			tpZero.Suffix = null;
			tpZero.TabIndex = 0;
			tpZero.Text = "Zero";
			tpZero.TxtIdentifier = "Zero";
			//
			//tpCalibrate
			//
			tpCalibrate.BackColor = Color.WhiteSmoke;
			tpCalibrate.Identifier = 0;
			tpCalibrate.Location = new Point(134, 4);
			tpCalibrate.Name = "tpCalibrate";
			tpCalibrate.Padding = new Padding(3);
			tpCalibrate.Prefix = null;
			tpCalibrate.Size = new Size(731, 240);
			tpCalibrate.Suffix = null;
			tpCalibrate.TabIndex = 1;
			tpCalibrate.Text = "Calibrate";
			tpCalibrate.TxtIdentifier = "Calibrate";
			//
			//tpBump
			//
			tpBump.Identifier = 0;
			tpBump.Location = new Point(134, 4);
			tpBump.Name = "tpBump";
			tpBump.Padding = new Padding(3);
			tpBump.Prefix = null;
			tpBump.Size = new Size(731, 240);
			tpBump.Suffix = null;
			tpBump.TabIndex = 7;
			tpBump.Text = "Bump Test";
			tpBump.TxtIdentifier = "BumpTest";
			tpBump.UseVisualStyleBackColor = true;
			//
			//pnlHeader
			//
			pnlHeader.Anchor = ((AnchorStyles) (((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right));
			pnlHeader.BackColor = Color.FromArgb(150, 255, 255, 255);
			pnlHeader.BackgroundStyle = Panel.PanelBackgroundStyle.Standard;
			pnlHeader.BorderBottom = false;
			pnlHeader.BorderLeft = false;
			pnlHeader.BorderRight = false;
			pnlHeader.BorderStyle = BorderStyle.FixedSingle;
			pnlHeader.BorderTop = false;
			pnlHeader.Location = new Point(10, 10);
			pnlHeader.Margin = new Padding(10);
			pnlHeader.Name = "pnlHeader";
			pnlHeader.Size = new Size(869, 340);
			pnlHeader.TabIndex = 73;
			//
			//pgCalibrate
			//
			this.AutoScaleMode = AutoScaleMode.None;
			BackColor = Color.WhiteSmoke;
			this.Controls.Add(tcTools);
			this.Controls.Add(pnlHeader);
			this.Font = new Font("Segoe UI", 12.0F, GraphicsUnit.Pixel);
			this.Name = "pgCalibrate";
			this.Size = new Size(889, 618);
			tcTools.ResumeLayout(false);
			this.ResumeLayout(false);
			tmrChart.Tick += tmrChart_Tick;
			Worker.DoWork += Worker_DoWork;
			bgwAreYouThere.DoWork += bgwAreYouThere_DoWork;
			bgwAreYouThere.RunWorkerCompleted += bgwAreYouThere_RunWorkerCompleted;
			bgwDeinit.DoWork += bgwDeinit_DoWork;
		}

		/// <summary>
		/// The index is 1-based: idx 1 reads element 0, so valid values are 1 to 16, and 0 or 17
		/// throws.
		/// </summary>
		public bool get_ChannelSelected(int idx)
		{
			return _ChannelSelected[checked(idx - 1)];
		}

		public void set_ChannelSelected(int idx, bool value)
		{
			_ChannelSelected[checked(idx - 1)] = value;
		}

		public bool get_ChannelDone(int idx)
		{
			return _ChannelDone[checked(idx - 1)];
		}

		public void set_ChannelDone(int idx, bool value)
		{
			_ChannelDone[checked(idx - 1)] = value;
		}

		/// <summary>
		/// Channels 1 to 8 start selected and not done; channels 9 to 16 keep the array default of
		/// false for both flags.
		/// </summary>
		public pgCalibrate() : base()
		{
			InitializeComponent();
			int num = 1;
			while (true)
			{
				set_ChannelSelected(num, true);
				set_ChannelDone(num, false);
				if (checked(num == 8))
				{
					break;
				}
				num = checked(num + 1);
			}
		}

		/// <summary>
		/// Resetting the counter makes the first poll after Init write the saver state.
		/// </summary>
		public override void Init()
		{
			PellSaverCounter = 0;
			tmrChart.Start();
			tmrScroll.Start();
			InitStrings();
			InitTools();
		}

		public override void Deinit()
		{
			tmrChart.Stop();
			tmrScroll.Stop();
			if (!(bgwDeinit.IsBusy))
			{
				bgwDeinit.RunWorkerAsync();
			}
		}

		public virtual void InitTools()
		{
		}

		/// <summary>
		/// Acts only on a change, so repeated pause or resume requests never restart the timers.
		/// </summary>
		private bool PauseGraph
		{
			set
			{
				if ((_PauseGraph != value))
				{
					_PauseGraph = value;
					if (value)
					{
						tmrChart.Stop();
						tmrScroll.Stop();
					}
					else
					{
						tmrChart.Start();
						tmrScroll.Start();
					}
				}
			}
		}

		/// <summary>
		/// A tick for a page whose device is not the active one does nothing; if both are null, the
		/// timer stops.
		/// </summary>
		private void tmrChart_Tick(object sender, EventArgs e)
		{
			if ((!object.ReferenceEquals(Device, AppGlobalsModule.ActiveDevice)))
			{
				//Page is not active - ignore tick
				return;
			}
			else if ((Device == null))
			{
				tmrChart.Stop();
			}
			UpdateGraphs();
		}

		private void UpdateGraphs()
		{
			// Skipping while the worker is busy keeps slow device reads from piling up behind
			// one-second ticks.
			if (Worker.IsBusy)
			{
				return;
			}
			if ((!object.ReferenceEquals(Device, AppGlobalsModule.ActiveDevice)))
			{
				//Page is not active
				return;
			}
			else if ((Device == null))
			{
				return;
			}
			Worker.RunWorkerAsync();
		}

		protected virtual void Worker_DoWork(object sender, DoWorkEventArgs e)
		{
			if ((!object.ReferenceEquals(Device, AppGlobalsModule.ActiveDevice)))
			{
				//Page is not active
			}
			else if ((Device == null))
			{
			}
			else
			{
				try
				{
					// The result is the main output, or false if any device call throws.
					e.Result = Device.GetMainOutput();
					// The state is written when the counter is 0: it counts 0 to 61 and then
					// resets, so a write happens on every 61st poll that reaches this block.
					if ((Device.SupportsFeature(FeatureType.PellistorSaver) && (PellSaverCounter == 0)))
					{
						// Types not listed here send 0.
						int value = 0;
						if ((Device.Type == DeviceType.XgardIQ))
						{
							value = 1;
						}
						else if ((Device.Type == DeviceType.GasMonitor))
						{
							value = 2;
						}
						else if (((Device.Type == DeviceType.XgardBright) || (Device.Type == DeviceType.Xgard)))
						{
							value = 1;
						}
						Device.SetProcessState(FeatureType.PellistorSaver, Convert.ToUInt16(value));
					}
				}
				catch (Exception)
				{
					e.Result = false;
				}
				// The counter advances even after a failed read.
				PellSaverCounter = checked(PellSaverCounter + 1);
				if ((PellSaverCounter > 60))
				{
					PellSaverCounter = 0;
				}
			}
		}

		private void bgwAreYouThere_DoWork(object sender, DoWorkEventArgs e)
		{
			if (AppGlobalsModule.AppSettings.KeepAlive)
			{
				e.Result = Device.AreYouThere();
			}
			else
			{
				e.Result = true;
			}
		}

		private void bgwAreYouThere_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			// A failed check or a false or null answer pauses both timers; a true answer resumes
			// them. The setter ignores repeated values.
			PauseGraph = (e.Error != null) || !Convert.ToBoolean(e.Result);
		}

		/// <summary>
		/// The first page whose Identifier matches wins. If none matches, the selection stays as it
		/// is. As designed, all three pages have Identifier 0, which equals None.
		/// </summary>
		public void SetTabPage(ToolIdentifier id)
		{
			foreach (TabPage tabPage in tcTools.TabPages)
			{
				if ((tabPage.Identifier == (int) id))
				{
					tcTools.SelectedTab = tabPage;
					return;
				}
			}
		}

		/// <summary>
		/// Runs only when a device is set and answers; XgardIQ and unlisted types receive 0, and
		/// GasMonitor receives 1.
		/// </summary>
		private void bgwDeinit_DoWork(object sender, DoWorkEventArgs e)
		{
			if ((Device == null))
			{
				return;
			}
			if (!(Device.AreYouThere()))
			{
				return;
			}
			if (Device.SupportsFeature(FeatureType.PellistorSaver))
			{
				int value = 0;
				if ((Device.Type == DeviceType.XgardIQ))
				{
					value = 0;
				}
				else if ((Device.Type == DeviceType.GasMonitor))
				{
					value = 1;
				}
				Device.SetProcessState(FeatureType.PellistorSaver, Convert.ToUInt16(value));
			}
		}

		protected virtual void EnterCalBumpTool(object sender, System.EventArgs e)
		{
		}

		protected virtual void ExitCalBumpTool(object sender, System.EventArgs e)
		{
		}

		private bool _PauseGraph;

		protected ToolContainer ZeroContainer;

		[AccessedThroughProperty("CaliContainer")]
		private ToolContainer _CaliContainer;
		[AccessedThroughProperty("BumpContainer")]
		private ToolContainer _BumpContainer;

		/// <summary>
		/// The setter moves the EnterTool and ExitTool handlers from the old container to the new
		/// one, so a replaced container no longer calls into this page. It also locks the instance
		/// while it does so.
		/// </summary>
		protected ToolContainer CaliContainer
		{
			[DebuggerNonUserCode()]
			get
			{
				return _CaliContainer;
			}
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler enterHandler = EnterCalBumpTool;
				EventHandler exitHandler = ExitCalBumpTool;
				if (_CaliContainer != null)
				{
					_CaliContainer.EnterTool -= enterHandler;
					_CaliContainer.ExitTool -= exitHandler;
				}
				_CaliContainer = value;
				if (value != null)
				{
					_CaliContainer.EnterTool += enterHandler;
					_CaliContainer.ExitTool += exitHandler;
				}
			}
		}

		/// <summary>
		/// Works the same way as CaliContainer, for the bump test container.
		/// </summary>
		protected ToolContainer BumpContainer
		{
			[DebuggerNonUserCode()]
			get
			{
				return _BumpContainer;
			}
			[DebuggerNonUserCode()]
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				EventHandler enterHandler = EnterCalBumpTool;
				EventHandler exitHandler = ExitCalBumpTool;
				if (_BumpContainer != null)
				{
					_BumpContainer.EnterTool -= enterHandler;
					_BumpContainer.ExitTool -= exitHandler;
				}
				_BumpContainer = value;
				if (value != null)
				{
					_BumpContainer.EnterTool += enterHandler;
					_BumpContainer.ExitTool += exitHandler;
				}
			}
		}

		private int PellSaverCounter;
	}
}
