/*
 * Lets the user view and change calibration due, bump due and, on Vortex devices, production
 * calibration dates for up to five channels of the active device. On load the active device is
 * cast to Harmony and stored, and each row's visibility and picker values come from that device's
 * channels. Save copies the picker values into three per-channel arrays on the UI thread, disables
 * the form and starts a background worker. The worker writes each channel's dates to the device
 * and then requests a non-volatile save. When the worker finishes, the form is re-enabled and a
 * success or failure message is shown. Load must run before Save, since both handlers and the
 * worker use the device it stores.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;

using Renriren.Device;

using Microsoft.VisualBasic.CompilerServices;
using System.Drawing;


namespace Renriren.Controls
{
	/// <summary>
	/// The grid is laid out in tlpMain: row 0 holds headers and rows 1 to 5 hold one channel each,
	/// with columns for channel number, gas name, calibration due, bump due and production date.
	/// </summary>
	[DesignerGenerated()]
	public class dlgDateSet : Dialog
	{
		/// <summary>
		/// Only builds the controls; values and visibility are set later by the Load handler.
		/// </summary>
		public dlgDateSet() : base()
		{

			//This call is required by the Windows Form Designer.
			InitializeComponent();

			

		}

		//Form overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			// The finally block makes base disposal run even if disposing the component container
			// throws.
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

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		internal Button btnSave;
		internal TableLayoutPanel tlpMain;
		/// <summary>
		/// The picker fields are reached by row number through the get_dtp helpers, so rows can be
		/// processed in a loop.
		/// </summary>
		internal DateTimePicker dtpBumpDue5;
		internal DateTimePicker dtpCalDue5;
		internal DateTimePicker dtpBumpDue4;
		internal DateTimePicker dtpCalDue4;
		internal DateTimePicker dtpBumpDue3;
		internal DateTimePicker dtpCalDue3;
		internal DateTimePicker dtpBumpDue2;
		internal DateTimePicker dtpCalDue2;
		internal DateTimePicker dtpBumpDue1;




		internal Label lbl5;
		internal Label lblChannel;
		internal Label lblGas;
		internal Label lblCalDue;
		internal Label lblBumpDue;
		internal Label lbl1;
		internal Label lbl2;
		internal Label lbl3;
		internal Label lbl4;
		/// <summary>
		/// lblGas1 to lblGas5 show the designer placeholder until Load replaces each with its
		/// channel's name.
		/// </summary>
		internal Label lblGas1;
		internal Label lblGas2;
		internal Label lblGas3;
		internal Label lblGas4;
		internal Label lblGas5;
		internal DateTimePicker dtpCalDue1;
		/// <summary>
		/// Its DoWork and RunWorkerCompleted handlers are attached in InitializeComponent; it does
		/// the device writes off the UI thread.
		/// </summary>
		internal BackgroundWorker bgwDates;
		internal Label lblProd;
		internal DateTimePicker dtpProd1;
		internal DateTimePicker dtpProd2;
		internal DateTimePicker dtpProd3;
		internal DateTimePicker dtpProd4;
		internal DateTimePicker dtpProd5;
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.tlpMain = new Renriren.Controls.TableLayoutPanel();
			this.dtpBumpDue5 = new Renriren.Controls.DateTimePicker();
			this.dtpCalDue5 = new Renriren.Controls.DateTimePicker();
			this.dtpBumpDue4 = new Renriren.Controls.DateTimePicker();
			this.dtpCalDue4 = new Renriren.Controls.DateTimePicker();
			this.dtpBumpDue3 = new Renriren.Controls.DateTimePicker();
			this.dtpCalDue3 = new Renriren.Controls.DateTimePicker();
			this.dtpBumpDue2 = new Renriren.Controls.DateTimePicker();
			this.dtpCalDue2 = new Renriren.Controls.DateTimePicker();
			this.dtpBumpDue1 = new Renriren.Controls.DateTimePicker();
			this.lbl5 = new Renriren.Controls.Label();
			this.lblChannel = new Renriren.Controls.Label();
			this.lblGas = new Renriren.Controls.Label();
			this.lblCalDue = new Renriren.Controls.Label();
			this.lblBumpDue = new Renriren.Controls.Label();
			this.lbl1 = new Renriren.Controls.Label();
			this.lbl2 = new Renriren.Controls.Label();
			this.lbl3 = new Renriren.Controls.Label();
			this.lbl4 = new Renriren.Controls.Label();
			this.lblGas1 = new Renriren.Controls.Label();
			this.lblGas2 = new Renriren.Controls.Label();
			this.lblGas3 = new Renriren.Controls.Label();
			this.lblGas4 = new Renriren.Controls.Label();
			this.lblGas5 = new Renriren.Controls.Label();
			this.dtpCalDue1 = new Renriren.Controls.DateTimePicker();
			this.lblProd = new Renriren.Controls.Label();
			this.dtpProd1 = new Renriren.Controls.DateTimePicker();
			this.dtpProd2 = new Renriren.Controls.DateTimePicker();
			this.dtpProd3 = new Renriren.Controls.DateTimePicker();
			this.dtpProd4 = new Renriren.Controls.DateTimePicker();
			this.dtpProd5 = new Renriren.Controls.DateTimePicker();
			this.btnSave = new Renriren.Controls.Button();
			this.bgwDates = new System.ComponentModel.BackgroundWorker();
			this.pnlDialog.SuspendLayout();
			this.tlpMain.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlDialog
			// 
			this.pnlDialog.Controls.Add(this.btnSave);
			this.pnlDialog.Controls.Add(this.tlpMain);
			this.pnlDialog.Size = new System.Drawing.Size(612, 240);
			this.pnlDialog.Controls.SetChildIndex(this.tlpMain, 0);
			this.pnlDialog.Controls.SetChildIndex(this.btnSave, 0);
			// 
			// tlpMain
			// 
			this.tlpMain.AutoSize = true;
			this.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.tlpMain.ColumnCount = 5;
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150F));
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
			this.tlpMain.Controls.Add(this.dtpBumpDue5, 3, 5);
			this.tlpMain.Controls.Add(this.dtpCalDue5, 2, 5);
			this.tlpMain.Controls.Add(this.dtpBumpDue4, 3, 4);
			this.tlpMain.Controls.Add(this.dtpCalDue4, 2, 4);
			this.tlpMain.Controls.Add(this.dtpBumpDue3, 3, 3);
			this.tlpMain.Controls.Add(this.dtpCalDue3, 2, 3);
			this.tlpMain.Controls.Add(this.dtpBumpDue2, 3, 2);
			this.tlpMain.Controls.Add(this.dtpCalDue2, 2, 2);
			this.tlpMain.Controls.Add(this.dtpBumpDue1, 3, 1);
			this.tlpMain.Controls.Add(this.lbl5, 0, 5);
			this.tlpMain.Controls.Add(this.lblChannel, 0, 0);
			this.tlpMain.Controls.Add(this.lblGas, 1, 0);
			this.tlpMain.Controls.Add(this.lblCalDue, 2, 0);
			this.tlpMain.Controls.Add(this.lblBumpDue, 3, 0);
			this.tlpMain.Controls.Add(this.lbl1, 0, 1);
			this.tlpMain.Controls.Add(this.lbl2, 0, 2);
			this.tlpMain.Controls.Add(this.lbl3, 0, 3);
			this.tlpMain.Controls.Add(this.lbl4, 0, 4);
			this.tlpMain.Controls.Add(this.lblGas1, 1, 1);
			this.tlpMain.Controls.Add(this.lblGas2, 1, 2);
			this.tlpMain.Controls.Add(this.lblGas3, 1, 3);
			this.tlpMain.Controls.Add(this.lblGas4, 1, 4);
			this.tlpMain.Controls.Add(this.lblGas5, 1, 5);
			this.tlpMain.Controls.Add(this.dtpCalDue1, 2, 1);
			this.tlpMain.Controls.Add(this.lblProd, 4, 0);
			this.tlpMain.Controls.Add(this.dtpProd1, 4, 1);
			this.tlpMain.Controls.Add(this.dtpProd2, 4, 2);
			this.tlpMain.Controls.Add(this.dtpProd3, 4, 3);
			this.tlpMain.Controls.Add(this.dtpProd4, 4, 4);
			this.tlpMain.Controls.Add(this.dtpProd5, 4, 5);
			this.tlpMain.Location = new System.Drawing.Point(11, 36);
			this.tlpMain.Name = "tlpMain";
			this.tlpMain.RowCount = 6;
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
			this.tlpMain.Size = new System.Drawing.Size(588, 160);
			this.tlpMain.TabIndex = 3;
			// 
			// dtpBumpDue5
			// 
			this.dtpBumpDue5.IsChanged = false;
			this.dtpBumpDue5.IsReadOnly = false;
			this.dtpBumpDue5.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpBumpDue5.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpBumpDue5.Location = new System.Drawing.Point(337, 134);
			this.dtpBumpDue5.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpBumpDue5.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpBumpDue5.Name = "dtpBumpDue5";
			this.dtpBumpDue5.Size = new System.Drawing.Size(121, 23);
			this.dtpBumpDue5.TabIndex = 23;
			// 
			// dtpCalDue5
			// 
			this.dtpCalDue5.IsChanged = false;
			this.dtpCalDue5.IsReadOnly = false;
			this.dtpCalDue5.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpCalDue5.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpCalDue5.Location = new System.Drawing.Point(210, 134);
			this.dtpCalDue5.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpCalDue5.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpCalDue5.Name = "dtpCalDue5";
			this.dtpCalDue5.Size = new System.Drawing.Size(121, 23);
			this.dtpCalDue5.TabIndex = 22;
			// 
			// dtpBumpDue4
			// 
			this.dtpBumpDue4.IsChanged = false;
			this.dtpBumpDue4.IsReadOnly = false;
			this.dtpBumpDue4.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpBumpDue4.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpBumpDue4.Location = new System.Drawing.Point(337, 105);
			this.dtpBumpDue4.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpBumpDue4.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpBumpDue4.Name = "dtpBumpDue4";
			this.dtpBumpDue4.Size = new System.Drawing.Size(121, 23);
			this.dtpBumpDue4.TabIndex = 21;
			// 
			// dtpCalDue4
			// 
			this.dtpCalDue4.IsChanged = false;
			this.dtpCalDue4.IsReadOnly = false;
			this.dtpCalDue4.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpCalDue4.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpCalDue4.Location = new System.Drawing.Point(210, 105);
			this.dtpCalDue4.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpCalDue4.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpCalDue4.Name = "dtpCalDue4";
			this.dtpCalDue4.Size = new System.Drawing.Size(121, 23);
			this.dtpCalDue4.TabIndex = 20;
			// 
			// dtpBumpDue3
			// 
			this.dtpBumpDue3.IsChanged = false;
			this.dtpBumpDue3.IsReadOnly = false;
			this.dtpBumpDue3.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpBumpDue3.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpBumpDue3.Location = new System.Drawing.Point(337, 76);
			this.dtpBumpDue3.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpBumpDue3.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpBumpDue3.Name = "dtpBumpDue3";
			this.dtpBumpDue3.Size = new System.Drawing.Size(121, 23);
			this.dtpBumpDue3.TabIndex = 19;
			// 
			// dtpCalDue3
			// 
			this.dtpCalDue3.IsChanged = false;
			this.dtpCalDue3.IsReadOnly = false;
			this.dtpCalDue3.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpCalDue3.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpCalDue3.Location = new System.Drawing.Point(210, 76);
			this.dtpCalDue3.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpCalDue3.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpCalDue3.Name = "dtpCalDue3";
			this.dtpCalDue3.Size = new System.Drawing.Size(121, 23);
			this.dtpCalDue3.TabIndex = 18;
			// 
			// dtpBumpDue2
			// 
			this.dtpBumpDue2.IsChanged = false;
			this.dtpBumpDue2.IsReadOnly = false;
			this.dtpBumpDue2.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpBumpDue2.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpBumpDue2.Location = new System.Drawing.Point(337, 47);
			this.dtpBumpDue2.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpBumpDue2.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpBumpDue2.Name = "dtpBumpDue2";
			this.dtpBumpDue2.Size = new System.Drawing.Size(121, 23);
			this.dtpBumpDue2.TabIndex = 17;
			// 
			// dtpCalDue2
			// 
			this.dtpCalDue2.IsChanged = false;
			this.dtpCalDue2.IsReadOnly = false;
			this.dtpCalDue2.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpCalDue2.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpCalDue2.Location = new System.Drawing.Point(210, 47);
			this.dtpCalDue2.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpCalDue2.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpCalDue2.Name = "dtpCalDue2";
			this.dtpCalDue2.Size = new System.Drawing.Size(121, 23);
			this.dtpCalDue2.TabIndex = 16;
			// 
			// dtpBumpDue1
			// 
			this.dtpBumpDue1.IsChanged = false;
			this.dtpBumpDue1.IsReadOnly = false;
			this.dtpBumpDue1.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpBumpDue1.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpBumpDue1.Location = new System.Drawing.Point(337, 18);
			this.dtpBumpDue1.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpBumpDue1.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpBumpDue1.Name = "dtpBumpDue1";
			this.dtpBumpDue1.Size = new System.Drawing.Size(121, 23);
			this.dtpBumpDue1.TabIndex = 15;
			// 
			// lbl5
			// 
			this.lbl5.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lbl5.AutoSize = true;
			this.lbl5.Identifier = null;
			this.lbl5.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lbl5.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lbl5.Location = new System.Drawing.Point(22, 138);
			this.lbl5.Name = "lbl5";
			this.lbl5.OverrideColor = true;
			this.lbl5.Prefix = null;
			this.lbl5.Size = new System.Drawing.Size(13, 15);
			this.lbl5.Suffix = null;
			this.lbl5.TabIndex = 8;
			this.lbl5.Text = "5";
			// 
			// lblChannel
			// 
			this.lblChannel.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblChannel.AutoSize = true;
			this.lblChannel.Identifier = null;
			this.lblChannel.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblChannel.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblChannel.Location = new System.Drawing.Point(3, 0);
			this.lblChannel.Name = "lblChannel";
			this.lblChannel.OverrideColor = true;
			this.lblChannel.Prefix = null;
			this.lblChannel.Size = new System.Drawing.Size(51, 15);
			this.lblChannel.Suffix = null;
			this.lblChannel.TabIndex = 0;
			this.lblChannel.Text = "Channel";
			// 
			// lblGas
			// 
			this.lblGas.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblGas.AutoSize = true;
			this.lblGas.Identifier = null;
			this.lblGas.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblGas.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblGas.Location = new System.Drawing.Point(119, 0);
			this.lblGas.Name = "lblGas";
			this.lblGas.OverrideColor = true;
			this.lblGas.Prefix = null;
			this.lblGas.Size = new System.Drawing.Size(26, 15);
			this.lblGas.Suffix = null;
			this.lblGas.TabIndex = 1;
			this.lblGas.Text = "Gas";
			// 
			// lblCalDue
			// 
			this.lblCalDue.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblCalDue.AutoSize = true;
			this.lblCalDue.Identifier = null;
			this.lblCalDue.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblCalDue.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblCalDue.Location = new System.Drawing.Point(248, 0);
			this.lblCalDue.Name = "lblCalDue";
			this.lblCalDue.OverrideColor = true;
			this.lblCalDue.Prefix = null;
			this.lblCalDue.Size = new System.Drawing.Size(45, 15);
			this.lblCalDue.Suffix = null;
			this.lblCalDue.TabIndex = 2;
			this.lblCalDue.Text = "CalDue";
			// 
			// lblBumpDue
			// 
			this.lblBumpDue.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblBumpDue.AutoSize = true;
			this.lblBumpDue.Identifier = null;
			this.lblBumpDue.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblBumpDue.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblBumpDue.Location = new System.Drawing.Point(366, 0);
			this.lblBumpDue.Name = "lblBumpDue";
			this.lblBumpDue.OverrideColor = true;
			this.lblBumpDue.Prefix = null;
			this.lblBumpDue.Size = new System.Drawing.Size(63, 15);
			this.lblBumpDue.Suffix = null;
			this.lblBumpDue.TabIndex = 3;
			this.lblBumpDue.Text = "Bump Due";
			// 
			// lbl1
			// 
			this.lbl1.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lbl1.AutoSize = true;
			this.lbl1.Identifier = null;
			this.lbl1.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lbl1.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lbl1.Location = new System.Drawing.Point(22, 22);
			this.lbl1.Name = "lbl1";
			this.lbl1.OverrideColor = true;
			this.lbl1.Prefix = null;
			this.lbl1.Size = new System.Drawing.Size(13, 15);
			this.lbl1.Suffix = null;
			this.lbl1.TabIndex = 4;
			this.lbl1.Text = "1";
			// 
			// lbl2
			// 
			this.lbl2.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lbl2.AutoSize = true;
			this.lbl2.Identifier = null;
			this.lbl2.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lbl2.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lbl2.Location = new System.Drawing.Point(22, 51);
			this.lbl2.Name = "lbl2";
			this.lbl2.OverrideColor = true;
			this.lbl2.Prefix = null;
			this.lbl2.Size = new System.Drawing.Size(13, 15);
			this.lbl2.Suffix = null;
			this.lbl2.TabIndex = 5;
			this.lbl2.Text = "2";
			// 
			// lbl3
			// 
			this.lbl3.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lbl3.AutoSize = true;
			this.lbl3.Identifier = null;
			this.lbl3.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lbl3.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lbl3.Location = new System.Drawing.Point(22, 80);
			this.lbl3.Name = "lbl3";
			this.lbl3.OverrideColor = true;
			this.lbl3.Prefix = null;
			this.lbl3.Size = new System.Drawing.Size(13, 15);
			this.lbl3.Suffix = null;
			this.lbl3.TabIndex = 6;
			this.lbl3.Text = "3";
			// 
			// lbl4
			// 
			this.lbl4.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lbl4.AutoSize = true;
			this.lbl4.Identifier = null;
			this.lbl4.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lbl4.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lbl4.Location = new System.Drawing.Point(22, 109);
			this.lbl4.Name = "lbl4";
			this.lbl4.OverrideColor = true;
			this.lbl4.Prefix = null;
			this.lbl4.Size = new System.Drawing.Size(13, 15);
			this.lbl4.Suffix = null;
			this.lbl4.TabIndex = 7;
			this.lbl4.Text = "4";
			// 
			// lblGas1
			// 
			this.lblGas1.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblGas1.AutoSize = true;
			this.lblGas1.Identifier = null;
			this.lblGas1.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblGas1.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblGas1.Location = new System.Drawing.Point(108, 22);
			this.lblGas1.Name = "lblGas1";
			this.lblGas1.OverrideColor = true;
			this.lblGas1.Prefix = null;
			this.lblGas1.Size = new System.Drawing.Size(47, 15);
			this.lblGas1.Suffix = null;
			this.lblGas1.TabIndex = 9;
			this.lblGas1.Text = "[Name]";
			// 
			// lblGas2
			// 
			this.lblGas2.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblGas2.AutoSize = true;
			this.lblGas2.Identifier = null;
			this.lblGas2.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblGas2.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblGas2.Location = new System.Drawing.Point(108, 51);
			this.lblGas2.Name = "lblGas2";
			this.lblGas2.OverrideColor = true;
			this.lblGas2.Prefix = null;
			this.lblGas2.Size = new System.Drawing.Size(47, 15);
			this.lblGas2.Suffix = null;
			this.lblGas2.TabIndex = 10;
			this.lblGas2.Text = "[Name]";
			// 
			// lblGas3
			// 
			this.lblGas3.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblGas3.AutoSize = true;
			this.lblGas3.Identifier = null;
			this.lblGas3.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblGas3.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblGas3.Location = new System.Drawing.Point(108, 80);
			this.lblGas3.Name = "lblGas3";
			this.lblGas3.OverrideColor = true;
			this.lblGas3.Prefix = null;
			this.lblGas3.Size = new System.Drawing.Size(47, 15);
			this.lblGas3.Suffix = null;
			this.lblGas3.TabIndex = 11;
			this.lblGas3.Text = "[Name]";
			// 
			// lblGas4
			// 
			this.lblGas4.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblGas4.AutoSize = true;
			this.lblGas4.Identifier = null;
			this.lblGas4.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblGas4.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblGas4.Location = new System.Drawing.Point(108, 109);
			this.lblGas4.Name = "lblGas4";
			this.lblGas4.OverrideColor = true;
			this.lblGas4.Prefix = null;
			this.lblGas4.Size = new System.Drawing.Size(47, 15);
			this.lblGas4.Suffix = null;
			this.lblGas4.TabIndex = 12;
			this.lblGas4.Text = "[Name]";
			// 
			// lblGas5
			// 
			this.lblGas5.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblGas5.AutoSize = true;
			this.lblGas5.Identifier = null;
			this.lblGas5.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblGas5.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblGas5.Location = new System.Drawing.Point(108, 138);
			this.lblGas5.Name = "lblGas5";
			this.lblGas5.OverrideColor = true;
			this.lblGas5.Prefix = null;
			this.lblGas5.Size = new System.Drawing.Size(47, 15);
			this.lblGas5.Suffix = null;
			this.lblGas5.TabIndex = 13;
			this.lblGas5.Text = "[Name]";
			// 
			// dtpCalDue1
			// 
			this.dtpCalDue1.IsChanged = false;
			this.dtpCalDue1.IsReadOnly = false;
			this.dtpCalDue1.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpCalDue1.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpCalDue1.Location = new System.Drawing.Point(210, 18);
			this.dtpCalDue1.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpCalDue1.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpCalDue1.Name = "dtpCalDue1";
			this.dtpCalDue1.Size = new System.Drawing.Size(121, 23);
			this.dtpCalDue1.TabIndex = 14;
			// 
			// lblProd
			// 
			this.lblProd.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.lblProd.AutoSize = true;
			this.lblProd.Identifier = null;
			this.lblProd.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.lblProd.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.lblProd.Location = new System.Drawing.Point(485, 0);
			this.lblProd.Name = "lblProd";
			this.lblProd.OverrideColor = true;
			this.lblProd.Prefix = null;
			this.lblProd.Size = new System.Drawing.Size(79, 15);
			this.lblProd.Suffix = null;
			this.lblProd.TabIndex = 24;
			this.lblProd.Text = "Prod Cal Date";
			// 
			// dtpProd1
			// 
			this.dtpProd1.IsChanged = false;
			this.dtpProd1.IsReadOnly = false;
			this.dtpProd1.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpProd1.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpProd1.Location = new System.Drawing.Point(464, 18);
			this.dtpProd1.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpProd1.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpProd1.Name = "dtpProd1";
			this.dtpProd1.Size = new System.Drawing.Size(121, 23);
			this.dtpProd1.TabIndex = 25;
			// 
			// dtpProd2
			// 
			this.dtpProd2.IsChanged = false;
			this.dtpProd2.IsReadOnly = false;
			this.dtpProd2.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpProd2.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpProd2.Location = new System.Drawing.Point(464, 47);
			this.dtpProd2.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpProd2.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpProd2.Name = "dtpProd2";
			this.dtpProd2.Size = new System.Drawing.Size(121, 23);
			this.dtpProd2.TabIndex = 26;
			// 
			// dtpProd3
			// 
			this.dtpProd3.IsChanged = false;
			this.dtpProd3.IsReadOnly = false;
			this.dtpProd3.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpProd3.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpProd3.Location = new System.Drawing.Point(464, 76);
			this.dtpProd3.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpProd3.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpProd3.Name = "dtpProd3";
			this.dtpProd3.Size = new System.Drawing.Size(121, 23);
			this.dtpProd3.TabIndex = 27;
			// 
			// dtpProd4
			// 
			this.dtpProd4.IsChanged = false;
			this.dtpProd4.IsReadOnly = false;
			this.dtpProd4.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpProd4.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpProd4.Location = new System.Drawing.Point(464, 105);
			this.dtpProd4.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpProd4.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpProd4.Name = "dtpProd4";
			this.dtpProd4.Size = new System.Drawing.Size(121, 23);
			this.dtpProd4.TabIndex = 28;
			// 
			// dtpProd5
			// 
			this.dtpProd5.IsChanged = false;
			this.dtpProd5.IsReadOnly = false;
			this.dtpProd5.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.dtpProd5.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.dtpProd5.Location = new System.Drawing.Point(464, 134);
			this.dtpProd5.MaxDate = new System.DateTime(2038, 1, 18, 3, 14, 7, 0);
			this.dtpProd5.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
			this.dtpProd5.Name = "dtpProd5";
			this.dtpProd5.Size = new System.Drawing.Size(121, 23);
			this.dtpProd5.TabIndex = 29;
			// 
			// btnSave
			// 
			this.btnSave.AutosizeWidthOnText = false;
			this.btnSave.BackColor = System.Drawing.Color.Transparent;
			this.btnSave.DialogResult = System.Windows.Forms.DialogResult.None;
			this.btnSave.Flash = false;
			this.btnSave.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.btnSave.Identifier = null;
			this.btnSave.Image = null;
			this.btnSave.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
			this.btnSave.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
			this.btnSave.Location = new System.Drawing.Point(475, 199);
			this.btnSave.MenuStyle = false;
			this.btnSave.MinimumAutosizeWidth = 20;
			this.btnSave.Name = "btnSave";
			this.btnSave.PadAutosizeWidth = 5;
			this.btnSave.Prefix = null;
			this.btnSave.Selected = false;
			this.btnSave.Size = new System.Drawing.Size(121, 34);
			this.btnSave.Suffix = null;
			this.btnSave.TabIndex = 4;
			this.btnSave.Text = "Save";
			this.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
			// 
			// bgwDates
			// 
			this.bgwDates.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwDates_DoWork);
			this.bgwDates.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwDates_RunWorkerCompleted);
			// 
			// dlgDateSet
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.ClientSize = new System.Drawing.Size(612, 240);
			this.HideCloseButton = false;
			this.Name = "dlgDateSet";
			this.Text = "Set Due Dates";
			this.Load += new System.EventHandler(this.dlgDateSet_Load);
			this.pnlDialog.ResumeLayout(false);
			this.pnlDialog.PerformLayout();
			this.tlpMain.ResumeLayout(false);
			this.tlpMain.PerformLayout();
			this.ResumeLayout(false);

		}

		#region Variables

		/// <summary>
		/// This holds the active device, cast to Harmony when the dialog loads; every handler below
		/// depends on it.
		/// </summary>
		Harmony Device;

		/// <summary>
		/// The arrays are indexed by channel minus one and hold five slots, one per row.
		/// </summary>
		DateTime[] calDueDates = new DateTime[5];
		/// <summary>
		/// Filled by the Save click and read only by the worker; slots for rows past ChannelCount
		/// are never filled or sent.
		/// </summary>
		DateTime[] bumpDueDates = new DateTime[5];
		DateTime[] prodDates = new DateTime[5];

		#endregion

		#region Functions

		#region Helper Functions

		/// <summary>
		/// Maps a 1-based row number to its control; any other number yields null, so callers must
		/// stay within 1 to 5.
		/// </summary>
		Label get_lblTxt(int idx)
		{
			switch (idx)
			{
				case 1:
					return lbl1;
				case 2:
					return lbl2;
				case 3:
					return lbl3;
				case 4:
					return lbl4;
				case 5:
					return lbl5;
				default:
					return null;
			}
		}

		/// <summary>
		/// Same 1-to-5 mapping as above, for the gas name column.
		/// </summary>
		Label get_lblGasTxt(int idx)
		{
			switch (idx)
			{
				case 1:
					return lblGas1;
				case 2:
					return lblGas2;
				case 3:
					return lblGas3;
				case 4:
					return lblGas4;
				case 5:
					return lblGas5;
				default:
					return null;
			}
		}

		DateTimePicker get_dtpCalDue(int idx)
		{
			switch (idx)
			{
				case 1:
					return dtpCalDue1;
				case 2:
					return dtpCalDue2;
				case 3:
					return dtpCalDue3;
				case 4:
					return dtpCalDue4;
				case 5:
					return dtpCalDue5;
				default:
					return null;
			}
		}

		DateTimePicker get_dtpBumpDue(int idx)
		{
			switch (idx)
			{
				case 1:
					return dtpBumpDue1;
				case 2:
					return dtpBumpDue2;
				case 3:
					return dtpBumpDue3;
				case 4:
					return dtpBumpDue4;
				case 5:
					return dtpBumpDue5;
				default:
					return null;
			}
		}

		DateTimePicker get_dtpProdCal(int idx)
		{
			switch (idx)
			{
				case 1:
					return dtpProd1;
				case 2:
					return dtpProd2;
				case 3:
					return dtpProd3;
				case 4:
					return dtpProd4;
				case 5:
					return dtpProd5;
				default:
					return null;
			}
		}

		#endregion

		#region Event Handlers

		private void dlgDateSet_Load(object sender, EventArgs e)
		{
			// A direct cast, so a non-Harmony active device throws InvalidCastException here and
			// the rest of Load does not run.
			Device = (Harmony)AppGlobalsModule.ActiveDevice;

			lblProd.Visible = (Device.Type == DeviceType.Vortex);

			// Five iterations match the five grid rows, so channels past the fifth have no row;
			// with ChannelCount 3, rows 4 and 5 are hidden.
			for (int i = 1; i <= 5; i++)
			{
				// A channel row shows only when the device has that channel and a sensor is fitted
				// (SensorID not 0); rows past ChannelCount stay hidden.
				bool visible = i <= Device.ChannelCount && Device.get_HarmonyChannel(i - 1).SensorID != 0;
				// The loop keeps i within 1 to 5, so none of these helper results is null.
				var lblTxt = get_lblTxt(i);
				var lblGasTxt = get_lblGasTxt(i);
				var dtpCalDue = get_dtpCalDue(i);
				var dtpBumpDue = get_dtpBumpDue(i);
				var dtpProdCal = get_dtpProdCal(i);

				lblTxt.Visible = visible;
				lblGasTxt.Visible = visible;
				dtpCalDue.Visible = visible;
				dtpBumpDue.Visible = visible;
				// Production calibration dates are shown only for Vortex devices, even when the
				// channel row is visible.
				dtpProdCal.Visible = visible && Device.Type == DeviceType.Vortex;

				// Rows beyond ChannelCount are hidden and keep their designer default values.
				if (i <= Device.ChannelCount)
				{
					// Each stored date passes through CalcDate before becoming a picker value; row
					// i reads Channels[i - 1], so row 1 shows channel index 0.
					dtpCalDue.Value = Renriren.Device.AppGlobals.CalcDate(Device.Channels[i - 1].CalDueDate);
					dtpBumpDue.Value = Renriren.Device.AppGlobals.CalcDate(Device.Channels[i - 1].BumpDueDate);
					// The cast to HarmonyChannel assumes every channel of the active device is
					// one; FirstCalDate is read for all models, though only Vortex shows it.
					dtpProdCal.Value = Renriren.Device.AppGlobals.CalcDate(((HarmonyChannel)Device.Channels[i - 1]).FirstCalDate);

					// The placeholder text is replaced only for existing channels, including ones
					// hidden because SensorID is 0.
					lblGasTxt.Text = Device.Channels[i - 1].Name;
				}

			}
		}

		private void btnSave_Click(object sender, EventArgs e)
		{
			// Only rows for existing channels are copied; row 2 of a three-channel device fills
			// slot 1 of each array.
			for (int i = 1; i <= 5; i++)
			{
				if (i <= Device.ChannelCount)
				{
					// The picker values are copied into arrays on the UI thread so the worker
					// never touches controls from its own thread.
					calDueDates[i - 1] = get_dtpCalDue(i).Value;
					bumpDueDates[i - 1] = get_dtpBumpDue(i).Value;
					// The production date is copied for every model, even though the worker sends
					// it only for Vortex.
					prodDates[i - 1] = get_dtpProdCal(i).Value;
				}
			}

			// The whole dialog is disabled until the worker completes, which blocks a second save
			// and edits made mid-write.
			Enabled = false;

			// The IsBusy check stops RunWorkerAsync from throwing if a run is still in progress.
			if (!bgwDates.IsBusy)
			{
				bgwDates.RunWorkerAsync();
			}
		}


		// False = Fail, True = Ok
		private void bgwDates_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
		{
			// The result starts as false, so any early return reports failure.
			e.Result = false;

			Harmony harmony = Device;

			// The Set calls take the 1-based channel number i while the arrays use i - 1, so
			// channel 1 sends calDueDates[0].
			for (int i = 1; i <= 5; i++)
			{

				if (i <= Device.ChannelCount)
				{
					// Channels are written in order and the first failed write stops the run;
					// channels already written keep their new dates.
					if (!harmony.SetCalDueDate(i, calDueDates[i - 1]))
					{
						return;
					}
					if (!harmony.SetBumpDueDate(i, bumpDueDates[i - 1]))
					{
						return;
					}

					if (Device.Type == DeviceType.Vortex)
					{
						// The production date is written only for Vortex, matching the columns
						// that are visible.
						if (!harmony.SetFirstCalDate(i, prodDates[i - 1]))
						{
							return;
						}
					}
				}
			}

			// After every channel is written, StoreAllDates is sent once; if any earlier write
			// failed, this step never runs.
			if (!harmony.SetProcessState(FeatureType.ForceNVMSave, 1))
			{
				return;
			}

			// Reached only when every write and the save request returned true.
			e.Result = true;
		}

		/// <summary>
		/// Raised after DoWork ends, whether it returned normally or threw.
		/// </summary>
		private void bgwDates_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
		{
			// The dialog is re-enabled before the message, whatever the outcome.
			Enabled = true;

			// An exception in DoWork, or a null result that converts to false, is
			// reported as a failure.
			if (e.Error == null && Convert.ToBoolean(e.Result))
			{
				AppGlobalsModule.RenrirenMessageBox("Successfully updated.", "DEFAULT", MessageBoxButtons.OK, null, false, "");
			}
			else
			{
				AppGlobalsModule.RenrirenMessageBox("Failed update.", "DEFAULT", MessageBoxButtons.OK, null, false, "");
			}
		}

		#endregion

		#endregion

	}
}
