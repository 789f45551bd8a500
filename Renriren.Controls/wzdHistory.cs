/*
 * Loads all service events and report records once in Init, fills the user and task combos from
 * the events, and then rebuilds the whole list in PopulateList whenever a filter control changes.
 * PopulateList applies the user, task, serial and date filters, colours rows by outcome, groups
 * rows into sessions keyed by task and user, and uses LookupCalReport to attach a matching report
 * to "Calibrate" rows. Init sets IsInit around its own control changes so that the handlers skip
 * rebuilding. PopulateList also widens Earliest and Latest, which Init then uses to set the date
 * picker ranges. Clicking a row that has a report hides the list and filters and shows the report
 * page, and that page's NextPage event brings them back.
 */
using Renriren.Device;
using static Renriren.Device.UserDatabaseComms;
using static Renriren.Controls.AppGlobalsModule;
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Renriren.Controls
{
	/// <summary>
	/// Service history screen. It lists past service events from the user database, filtered by
	/// user, task, serial and date, with optional colouring by outcome and grouping by session.
	/// </summary>
	public class wzdHistory : ServiceWizard
	{

		#region "Designer"

		private System.ComponentModel.IContainer components;
		internal ListViewEx lvwHistory;
		internal GroupBox grpFiltering;
		internal FlowLayoutPanel flpFiltering;
		internal CheckBox chkGroupSession;
		internal Label lblUser;
		internal ComboBox cmbUser;
		internal Label lblWizard;
		internal ComboBox cmbWizard;
		internal CheckBox chkColour;
		internal Label lblSerial;
		internal TextBox txtSerial;
		internal TableLayoutPanel tlpUser;
		internal TableLayoutPanel tlpWizard;
		internal TableLayoutPanel tlpSerial;
		internal TableLayoutPanel tlpDates;
		internal Label lblFrom;
		internal DateTimePicker dtpFrom;
		internal Label lblTo;
		internal DateTimePicker dtpTo;

		/// <summary>
		/// Disposes the designer components only when disposing, and the finally block makes sure
		/// base.Dispose runs even if that throws.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && components != null)
					components.Dispose();
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		/// <summary>
		/// Handlers are attached only after every property is set, so the designer's assignments
		/// cannot call PopulateList before Init has loaded Events.
		/// </summary>
		[System.Diagnostics.DebuggerStepThrough]
		private void InitializeComponent()
		{
			lvwHistory = new ListViewEx();
			grpFiltering = new GroupBox();
			flpFiltering = new FlowLayoutPanel();
			chkColour = new CheckBox();
			chkGroupSession = new CheckBox();
			tlpUser = new TableLayoutPanel();
			lblUser = new Label();
			cmbUser = new ComboBox();
			tlpWizard = new TableLayoutPanel();
			lblWizard = new Label();
			cmbWizard = new ComboBox();
			tlpSerial = new TableLayoutPanel();
			lblSerial = new Label();
			txtSerial = new TextBox();
			tlpDates = new TableLayoutPanel();
			lblFrom = new Label();
			dtpFrom = new DateTimePicker();
			lblTo = new Label();
			dtpTo = new DateTimePicker();
			grpFiltering.SuspendLayout();
			flpFiltering.SuspendLayout();
			tlpUser.SuspendLayout();
			tlpWizard.SuspendLayout();
			tlpSerial.SuspendLayout();
			tlpDates.SuspendLayout();
			SuspendLayout();
			// 
			// lvwHistory
			// 
			lvwHistory.AllowHeaderClick = false;
			lvwHistory.AllowSelection = true;
			lvwHistory.AutosizeColumns = false;
			lvwHistory.BlockSize = new System.Drawing.Size(100, 40);
			lvwHistory.CheckBoxes = false;
			lvwHistory.Dock = DockStyle.Fill;
			lvwHistory.ImageColumns = true;
			lvwHistory.Location = new System.Drawing.Point(0, 0);
			lvwHistory.Mode = ListViewEx.ListMode.SmartList;
			lvwHistory.MouseOverItem = null;
			lvwHistory.Name = "lvwHistory";
			lvwHistory.SelectedItem = null;
			lvwHistory.Size = new System.Drawing.Size(1004, 443);
			lvwHistory.TabIndex = 0;
			lvwHistory.UseColumns = true;
			lvwHistory.UseGroups = false;
			// 
			// grpFiltering
			// 
			grpFiltering.AutoSize = true;
			grpFiltering.Collapsable = false;
			grpFiltering.Collapsed = false;
			grpFiltering.Controls.Add(flpFiltering);
			grpFiltering.Dock = DockStyle.Bottom;
			grpFiltering.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			grpFiltering.Identifier = "Filtering";
			grpFiltering.ListStyle = false;
			grpFiltering.Location = new System.Drawing.Point(0, 443);
			grpFiltering.Margin = new Padding(3, 3, 3, 6);
			grpFiltering.Name = "grpFiltering";
			grpFiltering.Prefix = null;
			grpFiltering.Size = new System.Drawing.Size(1004, 92);
			grpFiltering.Suffix = null;
			grpFiltering.TabIndex = 1;
			grpFiltering.TabStop = false;
			grpFiltering.Text = "[Filtering]";
			// 
			// flpFiltering
			// 
			flpFiltering.AutoSize = true;
			flpFiltering.Controls.Add(chkColour);
			flpFiltering.Controls.Add(chkGroupSession);
			flpFiltering.Controls.Add(tlpUser);
			flpFiltering.Controls.Add(tlpWizard);
			flpFiltering.Controls.Add(tlpSerial);
			flpFiltering.Controls.Add(tlpDates);
			flpFiltering.Dock = DockStyle.Fill;
			flpFiltering.Location = new System.Drawing.Point(3, 19);
			flpFiltering.MinimumSize = new System.Drawing.Size(0, 70);
			flpFiltering.Name = "flpFiltering";
			flpFiltering.Size = new System.Drawing.Size(998, 70);
			flpFiltering.TabIndex = 0;
			// 
			// chkColour
			// 
			chkColour.Anchor = AnchorStyles.Left;
			chkColour.AutoSize = true;
			chkColour.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			chkColour.Identifier = "ColourByCategory";
			chkColour.IsChanged = false;
			chkColour.LicenseAction = LicenseManager.LicenseAction.None;
			chkColour.LicenseType = LicenseManager.LicenseType.Standard;
			chkColour.Location = new System.Drawing.Point(3, 8);
			chkColour.Name = "chkColour";
			chkColour.PartnerLabel = null;
			chkColour.Prefix = null;
			chkColour.Size = new System.Drawing.Size(129, 19);
			chkColour.Suffix = null;
			chkColour.TabIndex = 5;
			chkColour.Text = "Colour by Category";
			chkColour.UseVisualStyleBackColor = true;
			chkColour.WordWrap = false;
			// 
			// chkGroupSession
			// 
			chkGroupSession.Anchor = AnchorStyles.Left;
			chkGroupSession.AutoSize = true;
			chkGroupSession.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			chkGroupSession.Identifier = "GroupBySession";
			chkGroupSession.IsChanged = false;
			chkGroupSession.LicenseAction = LicenseManager.LicenseAction.None;
			chkGroupSession.LicenseType = LicenseManager.LicenseType.Standard;
			chkGroupSession.Location = new System.Drawing.Point(138, 8);
			chkGroupSession.Name = "chkGroupSession";
			chkGroupSession.PartnerLabel = null;
			chkGroupSession.Prefix = null;
			chkGroupSession.Size = new System.Drawing.Size(117, 19);
			chkGroupSession.Suffix = null;
			chkGroupSession.TabIndex = 0;
			chkGroupSession.Text = "Group by Session";
			chkGroupSession.UseVisualStyleBackColor = true;
			chkGroupSession.WordWrap = false;
			// 
			// tlpUser
			// 
			tlpUser.Anchor = AnchorStyles.Left;
			tlpUser.AutoSize = true;
			tlpUser.ColumnCount = 2;
			tlpUser.ColumnStyles.Add(new ColumnStyle());
			tlpUser.ColumnStyles.Add(new ColumnStyle());
			tlpUser.Controls.Add(lblUser, 0, 0);
			tlpUser.Controls.Add(cmbUser, 1, 0);
			tlpUser.Location = new System.Drawing.Point(261, 3);
			tlpUser.Name = "tlpUser";
			tlpUser.RowCount = 1;
			tlpUser.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
			tlpUser.Size = new System.Drawing.Size(220, 30);
			tlpUser.TabIndex = 12;
			// 
			// lblUser
			// 
			lblUser.Anchor = AnchorStyles.Left;
			lblUser.AutoSize = true;
			lblUser.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			lblUser.Identifier = "User";
			lblUser.LicenseAction = LicenseManager.LicenseAction.None;
			lblUser.LicenseType = LicenseManager.LicenseType.Standard;
			lblUser.Location = new System.Drawing.Point(3, 7);
			lblUser.Name = "lblUser";
			lblUser.OverrideColor = true;
			lblUser.Prefix = null;
			lblUser.Size = new System.Drawing.Size(38, 15);
			lblUser.Suffix = null;
			lblUser.TabIndex = 1;
			lblUser.Text = "[User]";
			// 
			// cmbUser
			// 
			cmbUser.Anchor = AnchorStyles.Left;
			cmbUser.DrawMode = DrawMode.OwnerDrawFixed;
			cmbUser.DropDownStyle = ComboBoxStyle.DropDownList;
			cmbUser.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			cmbUser.FormattingEnabled = true;
			cmbUser.IsChanged = false;
			cmbUser.Items.AddRange(new object[] { "<All>" });
			cmbUser.LicenseAction = LicenseManager.LicenseAction.None;
			cmbUser.LicenseType = LicenseManager.LicenseType.Standard;
			cmbUser.Location = new System.Drawing.Point(47, 3);
			cmbUser.Name = "cmbUser";
			cmbUser.Size = new System.Drawing.Size(170, 24);
			cmbUser.TabIndex = 2;
			cmbUser.TextInputIsAllowed = false;
			// 
			// tlpWizard
			// 
			tlpWizard.Anchor = AnchorStyles.Left;
			tlpWizard.AutoSize = true;
			tlpWizard.ColumnCount = 2;
			tlpWizard.ColumnStyles.Add(new ColumnStyle());
			tlpWizard.ColumnStyles.Add(new ColumnStyle());
			tlpWizard.Controls.Add(lblWizard, 0, 0);
			tlpWizard.Controls.Add(cmbWizard, 1, 0);
			tlpWizard.Location = new System.Drawing.Point(487, 3);
			tlpWizard.Name = "tlpWizard";
			tlpWizard.RowCount = 1;
			tlpWizard.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
			tlpWizard.Size = new System.Drawing.Size(233, 30);
			tlpWizard.TabIndex = 13;
			// 
			// lblWizard
			// 
			lblWizard.Anchor = AnchorStyles.Left;
			lblWizard.AutoSize = true;
			lblWizard.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			lblWizard.Identifier = "Wizard";
			lblWizard.LicenseAction = LicenseManager.LicenseAction.None;
			lblWizard.LicenseType = LicenseManager.LicenseType.Standard;
			lblWizard.Location = new System.Drawing.Point(3, 7);
			lblWizard.Name = "lblWizard";
			lblWizard.OverrideColor = true;
			lblWizard.Prefix = null;
			lblWizard.Size = new System.Drawing.Size(51, 15);
			lblWizard.Suffix = null;
			lblWizard.TabIndex = 3;
			lblWizard.Text = "[Wizard]";
			// 
			// cmbWizard
			// 
			cmbWizard.Anchor = AnchorStyles.Left;
			cmbWizard.DrawMode = DrawMode.OwnerDrawFixed;
			cmbWizard.DropDownStyle = ComboBoxStyle.DropDownList;
			cmbWizard.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			cmbWizard.FormattingEnabled = true;
			cmbWizard.IsChanged = false;
			cmbWizard.Items.AddRange(new object[] { "<All>" });
			cmbWizard.LicenseAction = LicenseManager.LicenseAction.None;
			cmbWizard.LicenseType = LicenseManager.LicenseType.Standard;
			cmbWizard.Location = new System.Drawing.Point(60, 3);
			cmbWizard.Name = "cmbWizard";
			cmbWizard.Size = new System.Drawing.Size(170, 24);
			cmbWizard.TabIndex = 4;
			cmbWizard.TextInputIsAllowed = false;
			// 
			// tlpSerial
			// 
			tlpSerial.Anchor = AnchorStyles.Left;
			tlpSerial.AutoSize = true;
			tlpSerial.ColumnCount = 2;
			tlpSerial.ColumnStyles.Add(new ColumnStyle());
			tlpSerial.ColumnStyles.Add(new ColumnStyle());
			tlpSerial.Controls.Add(lblSerial, 0, 0);
			tlpSerial.Controls.Add(txtSerial, 1, 0);
			tlpSerial.Location = new System.Drawing.Point(726, 3);
			tlpSerial.Name = "tlpSerial";
			tlpSerial.RowCount = 1;
			tlpSerial.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
			tlpSerial.Size = new System.Drawing.Size(173, 29);
			tlpSerial.TabIndex = 14;
			// 
			// lblSerial
			// 
			lblSerial.Anchor = AnchorStyles.Left;
			lblSerial.AutoSize = true;
			lblSerial.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			lblSerial.Identifier = "Serial";
			lblSerial.LicenseAction = LicenseManager.LicenseAction.None;
			lblSerial.LicenseType = LicenseManager.LicenseType.Standard;
			lblSerial.Location = new System.Drawing.Point(3, 7);
			lblSerial.Name = "lblSerial";
			lblSerial.OverrideColor = true;
			lblSerial.Prefix = null;
			lblSerial.Size = new System.Drawing.Size(43, 15);
			lblSerial.Suffix = null;
			lblSerial.TabIndex = 6;
			lblSerial.Text = "[Serial]";
			// 
			// txtSerial
			// 
			txtSerial.Anchor = AnchorStyles.Left;
			txtSerial.AutoCompleteMode = AutoCompleteMode.Suggest;
			txtSerial.AutoCompleteSource = AutoCompleteSource.CustomSource;
			txtSerial.BorderStyle = BorderStyle.FixedSingle;
			txtSerial.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			txtSerial.Identifier = null;
			txtSerial.IsChanged = false;
			txtSerial.IsError = false;
			txtSerial.IsReadOnly = false;
			txtSerial.LicenseAction = LicenseManager.LicenseAction.None;
			txtSerial.LicenseType = LicenseManager.LicenseType.Standard;
			txtSerial.Location = new System.Drawing.Point(52, 3);
			txtSerial.Name = "txtSerial";
			txtSerial.Prefix = null;
			txtSerial.Size = new System.Drawing.Size(118, 23);
			txtSerial.Suffix = null;
			txtSerial.TabIndex = 7;
			// 
			// tlpDates
			// 
			tlpDates.Anchor = AnchorStyles.Left;
			tlpDates.AutoSize = true;
			tlpDates.ColumnCount = 4;
			tlpDates.ColumnStyles.Add(new ColumnStyle());
			tlpDates.ColumnStyles.Add(new ColumnStyle());
			tlpDates.ColumnStyles.Add(new ColumnStyle());
			tlpDates.ColumnStyles.Add(new ColumnStyle());
			tlpDates.Controls.Add(lblFrom, 0, 0);
			tlpDates.Controls.Add(dtpFrom, 1, 0);
			tlpDates.Controls.Add(lblTo, 2, 0);
			tlpDates.Controls.Add(dtpTo, 3, 0);
			tlpDates.Location = new System.Drawing.Point(3, 39);
			tlpDates.Name = "tlpDates";
			tlpDates.RowCount = 1;
			tlpDates.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
			tlpDates.Size = new System.Drawing.Size(354, 29);
			tlpDates.TabIndex = 15;
			// 
			// lblFrom
			// 
			lblFrom.Anchor = AnchorStyles.Left;
			lblFrom.AutoSize = true;
			lblFrom.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			lblFrom.Identifier = "From";
			lblFrom.LicenseAction = LicenseManager.LicenseAction.None;
			lblFrom.LicenseType = LicenseManager.LicenseType.Standard;
			lblFrom.Location = new System.Drawing.Point(3, 7);
			lblFrom.Name = "lblFrom";
			lblFrom.OverrideColor = true;
			lblFrom.Prefix = null;
			lblFrom.Size = new System.Drawing.Size(43, 15);
			lblFrom.Suffix = null;
			lblFrom.TabIndex = 8;
			lblFrom.Text = "[From]";
			// 
			// dtpFrom
			// 
			dtpFrom.Anchor = AnchorStyles.Left;
			dtpFrom.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			dtpFrom.IsChanged = false;
			dtpFrom.IsReadOnly = false;
			dtpFrom.LicenseAction = LicenseManager.LicenseAction.None;
			dtpFrom.LicenseType = LicenseManager.LicenseType.Standard;
			dtpFrom.Location = new System.Drawing.Point(52, 3);
			dtpFrom.MaxDate = new DateTime(2038, 1, 19, 3, 14, 7, 0);
			dtpFrom.MinDate = new DateTime(1970, 1, 1, 0, 0, 0, 0);
			dtpFrom.Name = "dtpFrom";
			dtpFrom.Size = new System.Drawing.Size(129, 23);
			dtpFrom.TabIndex = 9;
			// 
			// lblTo
			// 
			lblTo.Anchor = AnchorStyles.Left;
			lblTo.AutoSize = true;
			lblTo.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			lblTo.Identifier = "To";
			lblTo.LicenseAction = LicenseManager.LicenseAction.None;
			lblTo.LicenseType = LicenseManager.LicenseType.Standard;
			lblTo.Location = new System.Drawing.Point(187, 7);
			lblTo.Name = "lblTo";
			lblTo.OverrideColor = true;
			lblTo.Prefix = null;
			lblTo.Size = new System.Drawing.Size(29, 15);
			lblTo.Suffix = null;
			lblTo.TabIndex = 10;
			lblTo.Text = "[To]";
			// 
			// dtpTo
			// 
			dtpTo.IsChanged = false;
			dtpTo.IsReadOnly = false;
			dtpTo.LicenseAction = LicenseManager.LicenseAction.None;
			dtpTo.LicenseType = LicenseManager.LicenseType.Standard;
			dtpTo.Location = new System.Drawing.Point(222, 3);
			dtpTo.MaxDate = new DateTime(2038, 1, 19, 3, 14, 7, 0);
			dtpTo.MinDate = new DateTime(1970, 1, 1, 0, 0, 0, 0);
			dtpTo.Name = "dtpTo";
			dtpTo.Size = new System.Drawing.Size(129, 23);
			dtpTo.TabIndex = 11;
			// 
			// wzdHistory
			// 
			AutoScaleMode = AutoScaleMode.None;
			Controls.Add(lvwHistory);
			Controls.Add(grpFiltering);
			Name = "wzdHistory";
			Size = new System.Drawing.Size(1004, 535);
			grpFiltering.ResumeLayout(false);
			grpFiltering.PerformLayout();
			flpFiltering.ResumeLayout(false);
			flpFiltering.PerformLayout();
			tlpUser.ResumeLayout(false);
			tlpUser.PerformLayout();
			tlpWizard.ResumeLayout(false);
			tlpWizard.PerformLayout();
			tlpSerial.ResumeLayout(false);
			tlpSerial.PerformLayout();
			tlpDates.ResumeLayout(false);
			tlpDates.PerformLayout();
			ResumeLayout(false);
			PerformLayout();

			chkColour.CheckedChanged += chkColour_CheckedChanged;
			chkGroupSession.CheckedChanged += chkGroupSession_CheckedChanged;
			cmbUser.SelectedIndexChanged += cmbUser_SelectedIndexChanged;
			cmbWizard.SelectedIndexChanged += cmbWizard_SelectedIndexChanged;
			txtSerial.TextChanged += txtSerial_TextChanged;
			dtpFrom.ValueChanged += dtpFrom_ValueChanged;
			dtpTo.ValueChanged += dtpTo_ValueChanged;
			lvwHistory.MouseOverItemChanged += lvwHistory_MouseOverItemChanged;
			lvwHistory.MouseOverItemClicked += lvwHistory_Click;
		}

		#endregion

		public wzdHistory(pgServicing pg) : base(pg)
		{
			// The report page is created before InitializeComponent, and assigning it through
			// ReportPage subscribes to its NextPage event.
			ReportPage = new swpReportPage(this);
			InitializeComponent();
		}

		/// <summary>
		/// Each call creates a new UserDatabaseComms and reloads Events and Reports. The combos are
		/// not cleared, but the Contains checks keep each name from being added twice.
		/// </summary>
		public override void Init()
		{
			base.Init();
			IDatabaseConnectionFactory Factory = Renriren.Device.AppGlobals.DefaultDBFactory;
			var DBComms = new UserDatabaseComms(Factory, null);

			// Setup List
			lvwHistory.Columns.Clear();
			// PopulateList adds its sub-items in this same order after an empty first one, so a
			// new column needs a matching AddSubItem there.
			lvwHistory.AddColumn(LoadStr("Time"), 125);
			lvwHistory.AddColumn(LoadStr("Wizard"), 125);
			lvwHistory.AddColumn(LoadStr("Data"), 200);
			lvwHistory.AddColumn(LoadStr("Event"), 75);
			lvwHistory.AddColumn(LoadStr("User"), 150);
			lvwHistory.AddColumn(LoadStr("Device"), 75);
			lvwHistory.AddColumn(LoadStr("Serial"), 100);

			// Fill in arrays from DB
			Events = DBComms.GetServiceEvents();
			Reports = DBComms.GetReportInfos().ConvertAll(i => (ReportInfo)i);

			// Build combos
			foreach (ServiceEvent evt in Events)
			{
				// An ActionID outside the types handled by ProcessTypeToString maps to an empty
				// name, and that empty string is added once as a task combo entry.
				string wizardName = ProcessTypeToString((pgServicing.ProcessType)evt.ActionID);
				// User names are lower-cased so that the same user with different casing appears
				// only once.
				if (!cmbUser.Items.Contains(evt.User.ToLower()))
					cmbUser.Items.Add(evt.User.ToLower());
				if (!cmbWizard.Items.Contains(wizardName))
					cmbWizard.Items.Add(wizardName);
			}
			// Set before any control is changed so that every filter handler returns early instead
			// of rebuilding the list.
			IsInit = true;
			// These are sentinels. If no event exists they stay as they are, and Earliest >
			// DateTime.Now below then means there is no history.
			Earliest = DateTime.MaxValue;
			Latest = DateTime.MinValue;

		// This fires CheckedChanged, but the handler returns at once because IsInit is set.
		chkColour.Checked = true;
			chkGroupSession.Checked = true;
			// PopulateList has to run here, after Earliest and Latest are reset and before the
			// pickers are set, because it is the only place that works out the event date range.
			PopulateList();
			// Index 0 is the "<All>" entry added in InitializeComponent, and PopulateList treats
			// index 0 as no user or task filter.
			cmbUser.SelectedIndex = 0;
			cmbWizard.SelectedIndex = 0;
			txtSerial.Text = "";



			if (Earliest > DateTime.Now)
			{
				//No services yet - cant set from and to dates
				dtpFrom.Enabled = false;
				dtpTo.Enabled = false;
			}
			else
			{
				dtpFrom.Enabled = true;
				dtpTo.Enabled = true;
				dtpFrom.Value = Earliest;
				// PopulateList compares with evt.DateTime > dtpTo.Value, so the latest event,
				// whose time equals this value exactly, still passes the filter.
				dtpTo.Value = Latest;
				// Widen the picker bounds by one day on each side so that the earliest and latest
				// event times stay selectable.
				dtpFrom.MinDate = Earliest.AddDays(-1);
				dtpFrom.MaxDate = Latest.AddDays(1);
				dtpTo.MinDate = dtpFrom.MinDate;
				dtpTo.MaxDate = dtpFrom.MaxDate;
			}

			// Cleared only after the pickers are set, so their ValueChanged events do not rebuild
			// the list. The unfiltered list built during Init matches the default filters of
			// <All>, an empty serial and the full range.
			IsInit = false;

		}

		#region "Data Caching"

		/// <summary>
		/// PopulateList only ever widens this range. Only Init resets it to the sentinels.
		/// </summary>
		DateTime Earliest, Latest;
		bool IsInit = false;

		/// <summary>
		/// Both lists stay null until Init has run, and PopulateList iterates Events without a null
		/// check.
		/// </summary>
		private List<ServiceEvent> Events;
		private List<UserDatabaseComms.ReportInfo> Reports;

		/// <summary>
		/// Reports are grouped by serial, built the first time a serial is looked up and then
		/// reused. Nothing ever clears this cache.
		/// </summary>
		private Dictionary<string, List<ReportInfo>> ReportSerialDict = new Dictionary<string, List<ReportInfo>>();

		// Cached search result
		private ReportInfo LookupCalReport(string serial, DateTime dt)
		{
			ReportInfo found = null;
			List<ReportInfo> cacheLookup = null;

			// The first lookup for a serial scans every report. A serial with no reports still
			// caches an empty list, so that scan is not repeated.
			if (ReportSerialDict.ContainsKey(serial))
			{
				cacheLookup = ReportSerialDict[serial];
			}
			else
			{
				cacheLookup = new List<ReportInfo>();
				foreach (ReportInfo inf in Reports)
				{
					if (inf.Serial == serial)
					{
						cacheLookup.Add(inf);
					}
				}
				ReportSerialDict.Add(serial, cacheLookup);
			}

			var localsecs = AppGlobals.CalcSecs(dt);

			foreach (ReportInfo inf in cacheLookup)
			{
				var reportsecs = AppGlobals.CalcSecs(inf.Created);
				// A report belongs to the event if it was created 0 to 60 seconds after it. For an
				// event at 10:00:00, a report at 10:00:45 matches and one at 10:01:05 does not.
				// The first match in Reports order wins.
				if (reportsecs >= localsecs && reportsecs <= localsecs + 60)
				{
					found = inf;
					break;
				}
			}

			return found;
		}

		#endregion

		/// <summary>
		/// The same string is used both for the task combo entries and for the task filter
		/// comparison in PopulateList, so a type must always map to the same text. Any type not
		/// listed returns "".
		/// </summary>
		private string ProcessTypeToString(pgServicing.ProcessType type)
		{
			string ret = "";
			switch (type)
			{
				case pgServicing.ProcessType.AddNewSensor:
					ret = LoadStr("SERVICEWIZARD_ADDSENSOR");
					break;
				case pgServicing.ProcessType.FirmwareCheck:
					ret = LoadStr("SERVICEWIZARD_FIRMWARE");
					break;
				case pgServicing.ProcessType.PerformCalibration:
					ret = LoadStr("SERVICEWIZARD_PERFORMCAL");
					break;
				case pgServicing.ProcessType.ReplaceSensor:
					ret = LoadStr("SERVICEWIZARD_REPLACESENSOR");
					break;
				case pgServicing.ProcessType.RemoveSensor:
					ret = LoadStr("SERVICEWIZARD_REMOVESENSOR");
					break;
				case pgServicing.ProcessType.ReplaceHarmonyMainBoard:
					ret = LoadStr("SERVICEWIZARD_REPLACEMAINBOARD");
					break;
				case pgServicing.ProcessType.ReplaceT4SensorBoard:
					ret = LoadStr("SERVICEWIZARD_REPLACESENSORBOARD");
					break;
				case pgServicing.ProcessType.ReplaceXgardIQDisplayBoard:
					ret = LoadStr("SERVICEWIZARD_REPLACEXGARDIQDISPLAYBOARD");
					break;
				case pgServicing.ProcessType.ReplaceXgardIQMainBoard:
					ret = LoadStr("SERVICEWIZARD_REPLACEXGARDIQMAINBOARD");
					break;
				case pgServicing.ProcessType.SerialNumberChange:
					ret = LoadStr("SERVICEWIZARD_SERIAL");
					break;
			}
			return ret;
		}

		/// <summary>
		/// Clears the items, the groups and the serial autocomplete list, then rebuilds everything
		/// from the full Events list on every call, including events that end up hidden.
		/// </summary>
		private void PopulateList()
		{
			lvwHistory.Items.Clear();
			lvwHistory.Groups.Clear();
			txtSerial.AutoCompleteCustomSource.Clear();

			var groups = new Dictionary<string, ListViewExGroup>();

			//Go through all events, adding to list
			foreach (ServiceEvent evt in Events)
			{
				var wizardName = ProcessTypeToString((pgServicing.ProcessType)evt.ActionID);
				var use = true;

				// Keep track of min/max range
				if (evt.DateTime < Earliest)
					Earliest = evt.DateTime;
				if (evt.DateTime > Latest)
					Latest = evt.DateTime;
				//Filtering
				if (cmbUser.SelectedIndex > 0 && evt.User.ToLower() != Convert.ToString(cmbUser.SelectedItem).ToLower())
					use = false;

				if (cmbWizard.SelectedIndex != 0 && wizardName != Convert.ToString(cmbWizard.SelectedItem))
					use = false;

				// The serial filter is a case-insensitive substring match.
				if (!string.IsNullOrEmpty(txtSerial.Text) && !evt.Serial.ToUpper().Contains(txtSerial.Text.ToUpper()))
					use = false;

				// Both ends are inclusive. An event exactly at dtpFrom.Value or dtpTo.Value is
				// kept.
				if (evt.DateTime < dtpFrom.Value || evt.DateTime > dtpTo.Value)
					use = false;

				// During Init every event is shown whatever the filters say, because the date
				// pickers still hold their default values and would otherwise hide events.
				if (IsInit)
					use = true;

				// Add matching items
				var item = new ListViewExItem(lvwHistory, null, null);
				// This empty sub-item comes before the Time value, so the remaining values line up
				// with the seven columns set up in Init.
				item.AddSubItem("");
				item.AddSubItem(evt.DateTime.ToString("dd/MMM/yyyy HH:mm:ss"));
				item.AddSubItem(wizardName);
				// evt.Data is shown through LoadStr, but the raw value is what gets compared with
				// "Calibrate" below.
				item.AddSubItem(LoadStr(evt.Data));
				// Enum ToString gives the outcome name. A value that is not defined in OutcomeID
				// shows as its number.
				item.AddSubItem(((ServiceWizard.OutcomeID)evt.EventID).ToString());
				item.AddSubItem(evt.User + ", " + evt.Network);
				// A DevType of 0 or below has no device name and shows "---".
				item.AddSubItem(evt.DevType > 0 ? AppGlobalsModule.GetFriendlyName((Device.DeviceType)evt.DevType) : "---");
				item.AddSubItem(evt.Serial);
				item.TimeStamp = evt.DateTime;

				// Check for matching report - might be a calibration
				if (evt.Data == "Calibrate")
				{
					// Tag stays null when no report was created within 60 seconds, and
					// lvwHistory_Click ignores rows with a null Tag.
					item.Tag = LookupCalReport(evt.Serial, evt.DateTime);
					if (item.Tag != null)
						item.Image = AppGlobalsModule.DarkImage(Renriren.Controls.My_Project.Resources.file_tiny);
				}

				// Build Serial combo
				if (!txtSerial.AutoCompleteCustomSource.Contains(evt.Serial) && evt.Serial != "---" && evt.Serial != "")
					txtSerial.AutoCompleteCustomSource.Add(evt.Serial);

				// Colour code
				if (chkColour.Checked)
				{
					// Outcomes not listed here keep the default colour. With the box unchecked, no
					// colour is set at all.
					switch ((ServiceWizard.OutcomeID)evt.EventID)
					{
						case ServiceWizard.OutcomeID.Started:
						case ServiceWizard.OutcomeID.Exitted:
							item.Color = System.Drawing.Color.RoyalBlue;
							break;
						case ServiceWizard.OutcomeID.Success:
							item.Color = System.Drawing.Color.ForestGreen;
							break;
						case ServiceWizard.OutcomeID.Failure:
							item.Color = AppGlobalsModule.ActiveColourTheme.ErrorText;
							break;
					}
				}

				// Sessions
				if (chkGroupSession.Checked)
				{
					// The session key joins the task and the lower-cased user, for example
					// "Calibration, bob".
					string Key = wizardName + ", " + evt.User.ToLower();
					ListViewExGroup Group = null;
					// EventID 0 starts a new session. It gets a new group that replaces any
					// earlier group for the same task and user, and the events after it join that
					// latest group.
					if (evt.EventID == (int)OutcomeID.Started)
					{
						Group = lvwHistory.AddGroup(Key, false);
						if (groups.ContainsKey(Key))
							groups[Key] = Group;
						else
							groups.Add(Key, Group);
					}
					else if (!groups.ContainsKey(Key))
					{
						// Groups are created even for events that are filtered out, so the session
						// boundaries do not depend on the filters.
						Group = lvwHistory.AddGroup(Key, false);
						groups.Add(Key, Group);
					}
					else
						Group = groups[Key];
					if (use)
					{
						// Only rows that pass the filters are added, but they still go into the
						// session group chosen above.
						lvwHistory.AddItem(item);
						item.SetGroup(Group);
					}
				}
				else
				{
					if (use)
						lvwHistory.AddItem(item);
				}

			}
			// Set after the loop, just before Populate, so the list shows groups only when session
			// grouping is on.
			lvwHistory.UseGroups = chkGroupSession.Checked;
			lvwHistory.Populate();

		}

		/// <summary>
		/// Every filter handler does nothing while IsInit is set. This stops Init's own control
		/// changes from rebuilding the list again and again.
		/// </summary>
		private void chkColour_CheckedChanged(object sender, EventArgs e)
		{
			if (IsInit)
				return;
			PopulateList();
		}

		private void chkGroupSession_CheckedChanged(object sender, EventArgs e)
		{
			if (IsInit)
				return;
			PopulateList();
		}

		private void cmbUser_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (IsInit)
				return;
			PopulateList();
		}

		private void cmbWizard_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (IsInit)
				return;
			PopulateList();
		}

		private void txtSerial_TextChanged(object sender, EventArgs e)
		{
			if (IsInit)
				return;
			PopulateList();
		}

		private void dtpFrom_ValueChanged(object sender, EventArgs e)
		{
			if (IsInit)
				return;
			PopulateList();
		}

		private void dtpTo_ValueChanged(object sender, EventArgs e)
		{
			if (IsInit)
				return;
			PopulateList();
		}

		#region Launch report popup

		/// <summary>
		/// Assigned once in the constructor. The same page instance is reused for every report
		/// opened.
		/// </summary>
		private swpReportPage _ReportPage;

		private swpReportPage ReportPage
		{
			get
			{
				return _ReportPage;
			}
			set
			{
				// Unsubscribe from the previous page so that it no longer calls back into this
				// screen.
				if (_ReportPage != null)
				{
					_ReportPage.NextPage -= ReportPage_NextPage;
				}

				_ReportPage = value;

				if (value != null)
				{
					_ReportPage.NextPage += ReportPage_NextPage;
				}
			}
		}

		/// <summary>
		/// Shows the hand cursor over any row, including rows with no report, which do nothing when
		/// clicked.
		/// </summary>
		private void lvwHistory_MouseOverItemChanged(object sender, EventArgs e)
		{
			if (lvwHistory.MouseOverItem == null)
				Cursor = System.Windows.Forms.Cursors.Default;
			else
				Cursor = Cursors.Hand;
		}

		private void lvwHistory_Click(object sender, EventArgs e)
		{
			if (lvwHistory.MouseOverItem != null && lvwHistory.MouseOverItem.Tag != null)
			{
				// The Tag holds the matched calibration report, or null when there was none.
				Data.ReportInfo = (ReportInfo)lvwHistory.MouseOverItem.Tag;
				// Data.ReportInfo is set before ReportPage.Init is called. The page is added to
				// Controls on each click and taken out again in ReportPage_NextPage.
				ReportPage.Init();
				Controls.Add(ReportPage);
				ReportPage.Dock = System.Windows.Forms.DockStyle.Fill;
				lvwHistory.Visible = false;
				grpFiltering.Visible = false;
			}
		}

		/// <summary>
		/// Hide the report page and show the list and filters again.
		/// </summary>
		private void ReportPage_NextPage(object sender, EventArgs e)
		{
			// The list is not rebuilt here, so it comes back with the same rows and filters it had
			// before the report was opened.
			lvwHistory.Visible = true;
			grpFiltering.Visible = true;
			Controls.Remove(ReportPage);
		}

		#endregion

		public override string WizardNameID => "ServiceWizard_ViewHistory";
	}
}
