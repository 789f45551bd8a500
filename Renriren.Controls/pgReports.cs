/*
 * Lists stored reports from the active database, filters them and shows the chosen one in a
 * ReportViewer with its own page, zoom, print and PDF export controls. Init resets every control,
 * loads Infos, fills the filter choices and date range from those records, then builds the list.
 * Each filter change handler rebuilds the list through PopulateList, which passes every record
 * through AddItem's filters. IsInit is the shared guard: while it is true the change handlers
 * return at once, so code that sets controls itself wraps those changes in it. Selecting a row
 * hands its ReportInfo to the ReportHandler, and the viewer's RenderingComplete event then turns
 * on the paging and print controls.
 */
using System;
using Microsoft.Reporting.WinForms;
using System.Windows.Forms;
using System.Linq;
using System.IO;
using System.Drawing;
using Renriren.Device;

namespace Renriren.Controls
{
    public partial class pgReports : Page
    {
        public pgReports()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Name of the embedded report definition that Init loads into the viewer; a derived page
        /// can override it to show a different template.
        /// </summary>
        protected virtual string ReportTemplate
        {
            get { return "Renriren.Controls.rptMaster.rdlc"; }
        }

        #region Initialisation
        /// <summary>
        /// Rebuilds the whole page from the database and is called again after a report is
        /// generated or customer details change, so it clears each list before refilling it. IsInit
        /// stays true until just before PopulateList so that setting the combos, text box and date
        /// pickers here does not rebuild the list many times over.
        /// </summary>
        public override void Init()
        {
            IsInit = true;
            InitStrings();

            // Template
            rptViewer.LocalReport.ReportEmbeddedResource = ReportTemplate;

            // Set image icons
            btnPageSetup.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_settings_overscan_black_18dp);
            btnPrint.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_print_black_18dp);
            btnExport.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_picture_as_pdf_black_18dp);
            btnCustomer.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_person_black_18dp);
            imgZoom.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_zoom_in_black_18dp);
            btnPrevPage.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_arrow_back_black_18dp);
            btnNextPage.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_arrow_forward_black_18dp);

            // Create the report handler
            if (Handler == null) Handler = CreateReportHandler();

            // Clear list
            cmbDevice.Items.Clear();
            cmbReport.Items.Clear();
            // The zoom entries are added in a fixed order: FullPage, PageWidth, then 50% to 250%.
            // cmbZoom_SelectedIndexChanged maps indexes 0 to 7 in that same order, so the two must
            // change together.
            cmbZoom.Items.Clear();
            txtSerial.AutoCompleteCustomSource.Clear();

            // Populate default values
            cmbZoom.Items.Add(AppGlobalsModule.LoadStr("FullPage"));
            cmbZoom.Items.Add(AppGlobalsModule.LoadStr("PageWidth"));
            cmbZoom.Items.Add("50%");
            cmbZoom.Items.Add("75%");
            cmbZoom.Items.Add("100%");
            cmbZoom.Items.Add("150%");
            cmbZoom.Items.Add("200%");
            cmbZoom.Items.Add("250%");
            lblPages.Text = "/ 1";

            // Disable report controls
            pnlReportControls.Enabled = false;

            // Populate combos
            cmbDevice.Items.Add(AppGlobalsModule.LoadStr("NoFilter"));
            // The NoFilter entry sits at index 0 of both combos. AddItem and
            // cmbDevice_SelectedIndexChanged treat index 0 as "no filter" and read a Tag only from
            // later entries.
            cmbReport.Items.Add(AppGlobalsModule.LoadStr("NoFilter"));

            // Set combo selected indexes
            cmbDevice.SelectedIndex = 0;
            // These selections fire the change handlers, which return at once because IsInit is
            // still true.
            cmbReport.SelectedIndex = 0;
            cmbZoom.SelectedIndex = 0;

            // Set text boxes
            txtSerial.Text = "";

            // Enable check box
            chkActive.Enabled = AppGlobalsModule.ActiveDevice != null;
            // The active-device filter reads AppGlobalsModule.ActiveDevice in AddItem, so the
            // check box can only be used while a device is active.
            lblFilter.Enabled = chkActive.Enabled;

            // Generation
            btnGenerate.Enabled = (AppGlobalsModule.ActiveDevice != null && AppGlobalsModule.ActiveDevice.AllowDBConfigurations && !AppGlobalsModule.ActiveDevice.IsVirtual);

            // Check the active check box if applicable
            if (AppGlobalsModule.ActiveDevice == null)
                chkActive.Checked = false;

            // Read button
            btnRead.Enabled = (AppGlobalsModule.ActiveDevice != null && !AppGlobalsModule.ActiveDevice.IsVirtual);

            // Initialise the list
            InitList();

            // Populate the options
            Infos = AppGlobals.ActiveDatabaseTool.GetReportInfos();
            // Adds each new serial, device type and report type from Infos to the filters, and
            // widens MinDate and MaxDate to cover every record's creation day.
            PopulateFilters();

            // Set the dates
            if (Infos.Count > 0)
            {
                // The pickers are bounded only when there are records. With no records on the
                // first call, MinDate is still DateTime.MaxValue and MaxDate is DateTime.MinValue,
                // so the range would be inverted; the pickers are disabled instead. MaxDate is set
                // before Value so that Value falls inside the new bounds.
                dtpFrom.MinDate = MinDate;
                dtpFrom.MaxDate = MaxDate;
                dtpFrom.Value = MinDate;
                dtpTo.MinDate = MinDate;
                dtpTo.MaxDate = MaxDate;
                dtpTo.Value = MaxDate;
                dtpFrom.Enabled = true;
                dtpTo.Enabled = true;
            }
            else
            {
                dtpFrom.Enabled = false;
                dtpTo.Enabled = false;
            }

            // FGA mode
            btnRead.Visible = (AppGlobalsModule.MainForm.Type == frmMain.AppType.FGA);
            // In FGA mode the page offers Read and Customer instead of Generate and hides the
            // active-device and device-type filters.
            btnGenerate.Visible = (AppGlobalsModule.MainForm.Type != frmMain.AppType.FGA);
            btnCustomer.Visible = (AppGlobalsModule.MainForm.Type == frmMain.AppType.FGA);
            chkActive.Visible = (AppGlobalsModule.MainForm.Type != frmMain.AppType.FGA);
            lblFilter.Visible = (AppGlobalsModule.MainForm.Type != frmMain.AppType.FGA);
            lblDevice.Visible = (AppGlobalsModule.MainForm.Type != frmMain.AppType.FGA);
            cmbDevice.Visible = (AppGlobalsModule.MainForm.Type != frmMain.AppType.FGA);

            // Hide the Prog Bar
            prgRead.Visible = false;

            // IsInit must be cleared first, because PopulateList does nothing while it is set.
            IsInit = false;
            PopulateList();
        }

        /// <summary>
        /// The column order Device, Serial, Report, CreatedOn matches the order in which AddItem
        /// adds sub-items; the numbers are the starting widths.
        /// </summary>
        protected virtual void InitList()
        {
            // Add columns
            lvwReports.Columns.Clear();
            lvwReports.AddColumn(AppGlobalsModule.LoadStr("Device"), 80);
            lvwReports.AddColumn(AppGlobalsModule.LoadStr("Serial"), 80);
            lvwReports.AddColumn(AppGlobalsModule.LoadStr("Report"), 80);
            lvwReports.AddColumn(AppGlobalsModule.LoadStr("CreatedOn"), 150);
        }

        /// <summary>
        /// Uses Contains and ContainsTag checks so that each serial, device type and report type
        /// appears only once, however many records share it. The foreach casts each Info to
        /// ReportInfo, so every record in Infos must be one.
        /// </summary>
        protected virtual void PopulateFilters()
        {
            // Populate filters
            foreach (Renriren.Device.UserDatabaseComms.ReportInfo info in Infos)
            {
                // Serial
                if (!txtSerial.AutoCompleteCustomSource.Contains(info.Serial))
                    txtSerial.AutoCompleteCustomSource.Add(info.Serial);
                // The second serial is offered only for report types whose "2" fields name a
                // device.
                if (NamesSecondDevice(info) && !txtSerial.AutoCompleteCustomSource.Contains(info.Serial2))
                    txtSerial.AutoCompleteCustomSource.Add(info.Serial2);

                // Device type
                if (!cmbDevice.ContainsTag(info.Type, true))
                    cmbDevice.AddItem(AppGlobalsModule.GetFriendlyName(info.Type), info.Type);
                // A record whose second device type is Unknown adds no second entry, matching
                // AddItem, which skips Unknown rows.
                if (info.Type2 != DeviceType.Unknown && NamesSecondDevice(info))
                    if (!cmbDevice.ContainsTag(info.Type2, true))
                        cmbDevice.AddItem(AppGlobalsModule.GetFriendlyName(info.Type2), info.Type2);

                // Report type
                if (!cmbReport.ContainsTag(info.Report, true))
                {
                    string r = "";
                    // These labels must match the ones AddItem writes into the Report column. A
                    // report value with no case here is still added, with an empty label.
                    switch ((ReportHandler.ReportType)info.Report)
                    {
                        case ReportHandler.ReportType.CONFIG:
                            r = AppGlobalsModule.LoadStr("Configuration");
                            break;
                        case ReportHandler.ReportType.CAL:
                            r = AppGlobalsModule.LoadStr("Calibration");
                            break;
                        case ReportHandler.ReportType.BUMP:
                            r = AppGlobalsModule.LoadStr("BumpTest");
                            break;
                        case ReportHandler.ReportType.FGA_EMISSIONS:
                            r = "Emissions";
                            break;
                        case ReportHandler.ReportType.FGA_FLUE:
                            r = "Flue";
                            break;
                        case ReportHandler.ReportType.FGA_PRESSURE:
                            r = "Pressure";
                            break;
                        case ReportHandler.ReportType.FGA_ROOMSAFETY:
                            r = "Room";
                            break;
                        case ReportHandler.ReportType.FGA_TEMPERATURE:
                            r = "Temperature";
                            break;
                        case ReportHandler.ReportType.FGA_SWEEP:
                            r = "Sweep";
                            break;
                    }
                    cmbReport.AddItem(r, info.Report);
                }

                // Dates
                if (info.Created < MinDate) MinDate = info.Created.Date;
                // The test uses the full timestamp, but the stored bound is cut to midnight. A
                // record created at 14:30 sets MinDate to 00:00 of that day, so the From picker
                // covers whole days.
                if (info.Created > MaxDate) MaxDate = info.Created.Date;
            }
        }

        /// <summary>
        /// Init calls this factory only while Handler is null, so one handler bound to rptViewer
        /// lasts for the life of the page.
        /// </summary>
        protected virtual ReportHandler CreateReportHandler()
        {
            // Create the report handler
            return new ReportHandler(rptViewer);
        }

        /// <summary>
        /// Removes every report-type choice, including the NoFilter entry at index 0, and all list
        /// rows. Device and zoom choices are left as they are.
        /// </summary>
        protected virtual void ClearList()
        {
            // Clear the list
            cmbReport.Items.Clear();
            lvwReports.Items.Clear();
        }

        /// <summary>
        /// Rebuilds the rows from the Infos already loaded, without going back to the database, so
        /// it is cheap enough to run on every filter change.
        /// </summary>
        protected virtual void PopulateList()
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            // Clear list
            lvwReports.Items.Clear();

            // Update columns
            lvwReports.Populate();
            // A record can yield two rows, one for each named device. Both rows carry the same
            // ReportInfo as their tag, so selecting either one opens the same report.
            foreach (Renriren.Device.UserDatabaseComms.ReportInfo info in Infos)
            {
                AddItem(info.Type, info.Serial, (ReportHandler.ReportType) info.Report, info.Created, info);
                if (NamesSecondDevice(info))
                    AddItem(info.Type2, info.Serial2, (ReportHandler.ReportType)info.Report, info.Created, info);
            }

            // Resize the columns
            lvwReports.Populate();
        }

        // The FGA (Sprint) reports keep the calibration due, fuel and report number in the "2"
        // columns, so only the other reports can name a second device.
        private static bool NamesSecondDevice(Renriren.Device.UserDatabaseComms.ReportInfo info)
        {
            // This depends on the numeric order of ReportHandler.ReportType. Every type
            // numerically below FGA_FLUE counts as naming a second device, so reordering the enum
            // changes which rows appear.
            return (ReportHandler.ReportType)info.Report < ReportHandler.ReportType.FGA_FLUE;
        }

        /// <summary>
        /// Applies the filters and, when the row passes them all, adds one row. The filters are
        /// read from the controls again for each row, so they always reflect the current control
        /// state.
        /// </summary>
        private void AddItem(DeviceType type, string serial, ReportHandler.ReportType report, DateTime created, object tag)
        {
            // Validate type
            if (type == DeviceType.Unknown) return;

            // Filters
            string filter = null;
            DeviceType? filterType = null;
            ReportHandler.ReportType? filterReport = null;

            // Check for active device filter first
            if (chkActive.Checked)
            {
                // When Active is checked, the active device's serial and type replace the serial
                // text and device combo; the report type and date filters still apply.
                filter = AppGlobalsModule.ActiveDevice.Serial.ToLower();
                filterType = AppGlobalsModule.ActiveDevice.Type;
            }
            else
            {
                // Serial?
                if (!string.IsNullOrEmpty(txtSerial.Text))
                    filter = txtSerial.Text.ToLower();

                // Device type?
                if (cmbDevice.SelectedIndex != 0)
                    filterType = (DeviceType)((ComboBox.ComboBoxItem)cmbDevice.SelectedItem).Tag;
            }

            // Report type?
            if (cmbReport.SelectedIndex != 0)
                filterReport = (ReportHandler.ReportType)((ComboBox.ComboBoxItem)cmbReport.SelectedItem).Tag;

            // Run the filters
            if (filter != null && !serial.ToLower().Contains(filter)) return;
            // The serial test is a case-insensitive substring match: the filter "ab1" keeps the
            // serial "XAB123".
            if (filterType != null && type != filterType) return;
            if (filterReport != null && report != filterReport) return;
            // From is compared at midnight, so any report made on the From day is kept.
            if (created < dtpFrom.Value.Date) return;
            // The upper bound is midnight at the end of the To day. If To is the 5th, the bound is
            // 00:00 on the 6th, so a report at 23:59 on the 5th stays in the list.
            if (created > dtpTo.Value.Date.AddDays(1)) return;

            // Create and populate the item
            var i = new ListViewExItem(lvwReports, null, null);
            // Sub-items are added in the column order set up by InitList.
            i.AddSubItem(AppGlobalsModule.GetFriendlyName(type));
            i.AddSubItem(serial);
            switch (report)
            {
                case ReportHandler.ReportType.CONFIG:
                    i.AddSubItem(AppGlobalsModule.LoadStr("Configuration"));
                    break;
                case ReportHandler.ReportType.CAL:
                    i.AddSubItem(AppGlobalsModule.LoadStr("Calibration"));
                    break;
                case ReportHandler.ReportType.BUMP:
                    i.AddSubItem(AppGlobalsModule.LoadStr("BumpTest"));
                    break;
                case ReportHandler.ReportType.FGA_EMISSIONS:
                    i.AddSubItem("Emissions");
                    break;
                case ReportHandler.ReportType.FGA_FLUE:
                    i.AddSubItem("Flue");
                    break;
                case ReportHandler.ReportType.FGA_PRESSURE:
                    i.AddSubItem("Pressure");
                    break;
                case ReportHandler.ReportType.FGA_ROOMSAFETY:
                    i.AddSubItem("Room");
                    break;
                case ReportHandler.ReportType.FGA_TEMPERATURE:
                    i.AddSubItem("Temperature");
                    break;
                case ReportHandler.ReportType.FGA_SWEEP:
                    i.AddSubItem("Sweep");
                    break;
            }
            // Gives the day, the abbreviated month name, a four-digit year and 24-hour time.
            i.AddSubItem(created.ToString("dd/MMM/yyyy HH:mm"));
            // The tag is the whole ReportInfo, which lvwReports_SelectedItemChanged casts back and
            // passes to the handler.
            i.Tag = tag;
            lvwReports.AddItem(i);
        }

        /// <summary>
        /// Frees the sandbox application domain that LocalReport uses for rendering. Both
        /// references are checked so that this can be called at any point in the page's life.
        /// </summary>
        public void TidyUp()
        {
            // Tidy the report if we can
            if (rptViewer != null)
                if (rptViewer.LocalReport != null)
                    rptViewer.LocalReport.ReleaseSandboxAppDomain();
        }
        #endregion

        #region Events
        protected virtual void lvwReports_SelectedItemChanged(object sender, EventArgs e)
        {
            if (IsInit) return;

            // Reset zoom
            IsInit = true;
            // Zoom and page are reset under IsInit, so cmbZoom and nudPages do not forward these
            // values to the viewer. The next RenderingComplete sets the page controls again.
            cmbZoom.SelectedIndex = 0;
            nudPages.Value = 1;
            btnPrevPage.Enabled = false;
            IsInit = false;

            if (rptViewer == null) return;

            // Selected item
            if (lvwReports.SelectedItem != null)
            {
                // Printing stays off until RenderingComplete reports that the new report has
                // finished rendering.
                btnPrint.Enabled = false;
                Handler.SetReport((Renriren.Device.UserDatabaseComms.ReportInfo) lvwReports.SelectedItem.Tag);

                // If the FGA Customer has been updated via setup then coming back we must refresh
                if (dlgFGACustomer.Updated)
                {
                    // Init reloads every record and rebuilds the list, so the customer changes
                    // appear. The flag is cleared afterwards so that the reload happens only once.
                    Init();
                    dlgFGACustomer.Updated = false;
                }
            }
        }

        private void cmbReport_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            PopulateList();
        }

        /// <summary>
        /// Rebuilds the serial suggestions so that they hold only serials for the chosen device
        /// type, checking both the first and second device of each record. IsInit is held only
        /// while the suggestions are rebuilt; it is then cleared and the list is rebuilt.
        /// </summary>
        private void cmbDevice_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            IsInit = true;

            // Clear serial filter data
            txtSerial.AutoCompleteCustomSource.Clear();

            if (cmbDevice.SelectedIndex != 0)
            {
                // Serial based on device for autofill
                DeviceType filterType = (DeviceType) ((ComboBox.ComboBoxItem) cmbDevice.SelectedItem).Tag;
                foreach (Renriren.Device.UserDatabaseComms.ReportInfo info in Infos)
                {
                    if (info.Type == filterType)
                        if (!txtSerial.AutoCompleteCustomSource.Contains(info.Serial))
                            txtSerial.AutoCompleteCustomSource.Add(info.Serial);
                    if (info.Type2 == filterType)
                        if (info.Type2 != DeviceType.Unknown)
                            if (!txtSerial.AutoCompleteCustomSource.Contains(info.Serial2))
                                txtSerial.AutoCompleteCustomSource.Add(info.Serial2);
                }
            }

            IsInit = false;
            PopulateList();
        }

        private void txtSerial_TextChanged(object sender, EventArgs e)
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            PopulateList();
        }

        private void chkActive_CheckedChanged(object sender, EventArgs e)
        {
            // IsInit is set so that resetting the device combo, serial text and dates does not
            // rebuild the list once per change; a single PopulateList runs at the end.
            IsInit = true;
            cmbDevice.SelectedIndex = 0;
            txtSerial.Text = "";
            // AddItem ignores the device and serial filters while Active is checked, so they are
            // disabled to match.
            cmbDevice.Enabled = !chkActive.Checked;
            txtSerial.Enabled = !chkActive.Checked;
            // Each date is capped at the current time. If the newest record is dated later than
            // now, To becomes now rather than that later date.
            dtpFrom.Value = (MinDate < DateTime.Now ? MinDate : DateTime.Now);
            dtpTo.Value = (MaxDate < DateTime.Now ? MaxDate : DateTime.Now);
            IsInit = false;
            PopulateList();
        }

        private void dtpFrom_ValueChanged(object sender, EventArgs e)
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            PopulateList();
        }

        private void dtpTo_ValueChanged(object sender, EventArgs e)
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            PopulateList();
        }

        /// <summary>
        /// Generates a configuration report, reloads the page so the new record appears in Infos,
        /// then finds that record by its returned key and displays it. If no record has that key,
        /// nothing is shown.
        /// </summary>
        protected virtual void btnGenerate_Click(object sender, EventArgs e)
        {
            // Create the report
            var g = new ConfigReportGenerator();
            // Generate returns the key of the record it creates, which the loop below searches
            // for.
            int key = g.Generate();
            // Init must run before the search because it replaces Infos with a fresh read from the
            // database.
            Init();

            // Display
            foreach (Renriren.Device.UserDatabaseComms.Info info in Infos)
            {
                if (info.Key == key)
                {
                    btnPrint.Enabled = false;
                    Handler.SetReport((Renriren.Device.UserDatabaseComms.ReportInfo)info);
                    return;
                }
            }
        }

        private void btnPrint_Click(object sender, EventArgs e)
        {
            rptViewer.PrintDialog();
        }

        private void btnExport_Click(object sender, EventArgs e)
        {
            // Default directory to last save
            DirectoryInfo d = new DirectoryInfo(AppGlobalsModule.AppSettings.AutoExportPDFPath);
            // If the remembered export folder exists, the dialog opens there; otherwise the dialog
            // keeps its own starting folder.
            if (d.Exists)
            {
                dlgSave.InitialDirectory = d.FullName;
            }

            if (dlgSave.ShowDialog() == DialogResult.OK)
            {
                string filename = dlgSave.FileName;
                // Renders the loaded report to PDF bytes in memory; the page's own print and
                // export controls stand in for the viewer's hidden toolbar.
                byte[] pdf = rptViewer.LocalReport.Render("PDF");
                // FileMode.Create replaces any existing file with the same name.
                using (FileStream f = new FileStream(filename, FileMode.Create))
                {
                    f.Write(pdf, 0, pdf.Count());
                }

                // Remember the export directory in FGA mode
                if (AppGlobalsModule.MainForm.Type == frmMain.AppType.FGA)
                {
                    // Only FGA mode saves the folder back to settings, so in other modes the
                    // folder stays as configured.
                    FileInfo f = new FileInfo(filename);
                    AppGlobalsModule.AppSettings.AutoExportPDFPath = f.DirectoryName;
                    AppGlobalsModule.AppSettings.SaveSettings();
                }
            }
        }

        /// <summary>
        /// Runs each time the viewer finishes rendering. It fits the page counter to the new report
        /// and turns on the report controls.
        /// </summary>
        private void rptViewer_RenderingComplete(object sender, RenderingCompleteEventArgs e)
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            // IsInit stops the changes to nudPages below from firing nudPages_ValueChanged, which
            // would move the viewer's page.
            IsInit = true;

            // Update controls
            int n = rptViewer.GetTotalPages() < 1 ? 1 : rptViewer.GetTotalPages();
            pnlReportControls.Enabled = true;
            // The page count is clamped to at least 1 because nudPages has a Minimum of 1. A
            // report that reports 0 pages therefore gives 1 for both Maximum and Value. Maximum is
            // set before Value so that the new value is always in range.
            nudPages.Maximum = n;
            // Keeps the viewer's current page inside 1 to n. A current page of 0 shows as 1, and a
            // page past the end shows as n.
            nudPages.Value = Math.Max(1, Math.Min(rptViewer.CurrentPage, n));
            lblPages.Text = "/ " + (n).ToString();
            // On a one-page report both arrows are disabled.
            btnPrevPage.Enabled = nudPages.Value > 1;
            btnNextPage.Enabled = nudPages.Value < n;
            btnPrint.Enabled = true;

            IsInit = false;
        }

        private void cmbZoom_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            // The index maps to the viewer zoom in the order that Init added the entries. Percent
            // entries set ZoomMode before ZoomPercent.
            switch (cmbZoom.SelectedIndex)
            {
                case 0:
                    //FullPage
                    rptViewer.ZoomMode = ZoomMode.FullPage;
                    break;
                case 1:
                    //PageWidth
                    rptViewer.ZoomMode = ZoomMode.PageWidth;
                    break;
                case 2:
                    //50%
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 50;
                    break;
                case 3:
                    //75%
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 75;
                    break;
                case 4:
                    //100%
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 100;
                    break;
                case 5:
                    //150%
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 150;
                    break;
                case 6:
                    //200%
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 200;
                    break;
                case 7:
                    //250%
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 250;
                    break;
            }
        }

        private void btnPrevPage_Click(object sender, EventArgs e)
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            // Only the counter is changed here; its ValueChanged handler moves the viewer and
            // updates both arrows.
            if (nudPages.Value > 1)
                nudPages.Value -= 1;
        }

        private void btnNextPage_Click(object sender, EventArgs e)
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            // The upper limit is read from the viewer's live page count rather than the counter's
            // Maximum.
            if (nudPages.Value < rptViewer.GetTotalPages())
                nudPages.Value += 1;
        }

        private void nudPages_ValueChanged(object sender, EventArgs e)
        {
            // Don't update if this is our initialisation sequence
            if (IsInit) return;

            // Moves the viewer to the counter's page. The counter holds a decimal, so it is
            // converted to an int.
            rptViewer.CurrentPage = Convert.ToInt32(nudPages.Value);

            // Update text
            btnPrevPage.Enabled = nudPages.Value > 1;
            btnNextPage.Enabled = nudPages.Value < rptViewer.GetTotalPages();
        }

        private void btnPageSetup_Click(object sender, EventArgs e)
        {
            rptViewer.PageSetupDialog();
        }

        /// <summary>
        /// Clicking the zoom icon opens the zoom drop-down, as if the combo itself had been
        /// clicked.
        /// </summary>
        private void imgZoom_Click(object sender, EventArgs e)
        {
            cmbZoom.DroppedDown = true;
        }

        /// <summary>
        /// The hand cursor shows that the icon can be clicked; MouseLeave puts the normal cursor
        /// back.
        /// </summary>
        private void imgZoom_MouseEnter(object sender, EventArgs e)
        {
            Cursor = Cursors.Hand;
        }

        private void imgZoom_MouseLeave(object sender, EventArgs e)
        {
            Cursor = Cursors.Default;
        }

        private void btnRead_Click(object sender, EventArgs e)
        {
            ReadClicked();
        }

        /// <summary>
        /// Hook for the Read button, which Init shows only in FGA mode. The body is empty here, so
        /// a derived page provides the behaviour.
        /// </summary>
        protected virtual void ReadClicked()
        {

        }

        private void btnCustomer_Click(object sender, EventArgs e)
        {
            UpdateCustomerDetails();
        }
        #endregion

        /// <summary>
        /// Hook for the Customer button, which Init shows only in FGA mode. The body is empty here,
        /// so a derived page provides the behaviour.
        /// </summary>
        protected virtual void UpdateCustomerDetails()
        {
        }
    }
}
