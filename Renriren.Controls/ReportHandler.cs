/*
 * Fills a WinForms ReportViewer's local report with header parameters and subreport data for a
 * stored configuration, calibration or bump-test report, and can save the rendered result as a
 * PDF. SetReport stores the ReportInfo, builds the shared parameter set and calls Refresh, which
 * sets page margins and starts rendering. During rendering, the viewer's SubreportProcessing event
 * calls back into rptViewer_SubReportProcessing, which uses the stored ReportInfo and DeviceType
 * to query the active database and attach data sources to the matching subreport. When rendering
 * ends, rptViewer_RenderingComplete either reports an error or may export a PDF, with
 * AutoRendering guarding its own render call. Because these callbacks read ReportInfo and
 * DeviceType from the instance, SetReport has to run before any render this class handles.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Renriren.Device;
using Microsoft.Reporting.WinForms;
using Microsoft.VisualBasic.CompilerServices;
using ReadWriteObject = Renriren.Device.DatabaseComms.ReadWriteObject;
using ReportInfo = Renriren.Device.UserDatabaseComms.ReportInfo;

namespace Renriren.Controls;

/// <summary>
/// Owns the event wiring between one ReportViewer and the report database, keeping the last
/// ReportInfo passed to SetReport as the source for every later subreport callback and export.
/// </summary>
public class ReportHandler
{
  /// <summary>
  /// Backing field for rptViewer; always assign through the property so the RenderingComplete
  /// handler moves with the viewer.
  /// </summary>
  [AccessedThroughProperty("rptViewer")]
  private ReportViewer _rptViewer;
  /// <summary>
  /// Set on the first SetReport so the SubreportProcessing handler is attached once per instance;
  /// attaching it again would make each subreport get its data sources added twice.
  /// </summary>
  protected bool Connected;
  /// <summary>
  /// Cleared at the start of every SetReport; if it is true when rendering completes, the viewer is
  /// cleared and a message shown instead of exporting.
  /// </summary>
  protected bool ErrorOccurred;
  /// <summary>
  /// Copy of info.Type taken in SetReport; the populate methods read it to choose unit-name lookup,
  /// number layout and column blanking.
  /// </summary>
  protected DeviceType DeviceType;
  /// <summary>
  /// The report currently shown; the subreport and rendering callbacks read it, so it must be set
  /// before the viewer renders.
  /// </summary>
  protected ReportInfo ReportInfo;

  /// <summary>
  /// Display names ordered to match RoomSafetyApplianceType: index 0 is Test Preparation and index
  /// 5 is Room Sealed Appliance, so SCRAPPL_ID_MAX (6) equals the array length.
  /// </summary>
  public string[] RoomSafetyAppliance = new string[6]
  {
    "Test Preparation",
    "Boiler",
    "Cooker",
    "Water Heater",
    "Space Heater",
    "Room Sealed Appliance"
  };
  /// <summary>
  /// True only while rptViewer_RenderingComplete is rendering its own PDF, so a RenderingComplete
  /// raised during that render returns immediately.
  /// </summary>
  protected bool AutoRendering;
  protected ReportViewer rptViewer
  {
    [DebuggerNonUserCode] get => this._rptViewer;
    // Synchronized so two threads cannot swap viewers at once and leave a handler on the wrong
    // one.
    [MethodImpl(MethodImplOptions.Synchronized)]
    [DebuggerNonUserCode]
    set
    {
      // Unhook from the previous viewer first, otherwise the old viewer would keep calling
      // rptViewer_RenderingComplete after being replaced.
      if (this._rptViewer != null)
        this._rptViewer.RenderingComplete -= new RenderingCompleteEventHandler(this.rptViewer_RenderingComplete);
      this._rptViewer = value;
      // Assigning null just detaches; no handler is added.
      if (this._rptViewer == null)
        return;
      this._rptViewer.RenderingComplete += new RenderingCompleteEventHandler(this.rptViewer_RenderingComplete);
    }
  }

  /// <summary>
  /// Values are cast from ReportInfo.Report, so NONE is 0, CONFIG 1, CAL 2 and BUMP 3; this class
  /// builds display names and subreport data only for CONFIG, CAL and BUMP.
  /// </summary>
  public enum ReportType
  {
    NONE,
    CONFIG,
    CAL,
    BUMP,
    FGA_FLUE,
    FGA_PRESSURE,
    FGA_TEMPERATURE,
    FGA_ROOMSAFETY,
    FGA_FLUE_EXTENDED,
    FGA_EMISSIONS,
    FGA_PRESSURE_USA,
    FGA_ROOMSAFETY_USA,
    FGA_PRESSURE_WORKING,
    FGA_PRESSURE_OPERATING,
    FGA_SWEEP,
    FGA_GASESCAPE,
    FGA_AMBIANT_AIR_MONITOR,
  }

  /// <summary>
  /// Numeric values are the indexes into RoomSafetyAppliance; SCRAPPL_ID_MAX (6) is the count
  /// rather than an appliance.
  /// </summary>
  public enum RoomSafetyApplianceType
  {
    SCRAPPL_ID_TEST_PREPARATION,
    SCRAPPL_ID_BOILER,
    SCRAPPL_ID_COOKER,
    SCRAPPL_ID_WATERHEATER,
    SCRAPPL_ID_SPACEHEATER,
    SCRAPPL_ID_ROOMSEALED,
    SCRAPPL_ID_MAX,
  }

  /// <summary>
  /// Assigns through the property so RenderingComplete is hooked from construction on.
  /// </summary>
  public ReportHandler(ReportViewer vwr) => this.rptViewer = vwr;

  /// <summary>
  /// Builds every report parameter, then calls Refresh to render, which in turn raises the
  /// subreport callbacks that read the ReportInfo stored here.
  /// </summary>
  public virtual void SetReport(ReportInfo info)
  {
    // The subreport handler is attached to the LocalReport of the viewer present on the first call
    // only.
    if (!this.Connected)
    {
      this.rptViewer.LocalReport.SubreportProcessing += new SubreportProcessingEventHandler(this.rptViewer_SubReportProcessing);
      this.Connected = true;
    }
    this.ReportInfo = info;
    // Revision code built from the report kind, the device type as a number, the serial and
    // CalcSecs of the creation time, joined with dashes after an RPT prefix.
    string revision = "RPT-" + info.Report.ToString() + "-" + Convert.ToInt32(info.Type).ToString() + "-" + info.Serial + "-" + Renriren.Device.AppGlobals.CalcSecs(info.Created).ToString();
    this.ErrorOccurred = false;
    this.rptViewer.BackColor = Color.White;
    this.rptViewer.LocalReport.EnableExternalImages = true;
    ReportParameterCollection reportParameterCollection = new ReportParameterCollection();
    reportParameterCollection.Add(new ReportParameter("CompanyName", AppGlobalsModule.AppSettings.CompanyName));
    reportParameterCollection.Add(new ReportParameter("CompanyAddress", AppGlobalsModule.AppSettings.CompanyAddress));
    reportParameterCollection.Add(new ReportParameter("CompanyPhone", AppGlobalsModule.AppSettings.CompanyPhone));
    reportParameterCollection.Add(new ReportParameter("CompanyEmail", AppGlobalsModule.AppSettings.CompanyEmail));
    reportParameterCollection.Add(new ReportParameter("CompanyWebsite", AppGlobalsModule.AppSettings.CompanyWebsite));
    // When the logo file is missing, the literal "blank" is passed instead of a path.
    reportParameterCollection.Add(new ReportParameter("CompanyLogoPath", File.Exists(AppGlobalsModule.AppSettings.CompanyLogoPath) ? AppGlobalsModule.AppSettings.CompanyLogoPath : "blank"));
    reportParameterCollection.Add(new ReportParameter("ReportRevision", revision));
    reportParameterCollection.Add(new ReportParameter("ApplicationName", Application.ProductName));
    reportParameterCollection.Add(new ReportParameter("ApplicationVersion", AppGlobalsModule.LoadStr("Version") + " " + Application.ProductVersion + (AppGlobalsModule.MainForm.Beta ? " Beta" : "")));
    // In the non-Cynorel branch this is the only test for a second device: any non-zero Type2
    // counts as present.
    bool device2Exists = info.Type2 != 0;
    ReportHandler.ReportType reportType = (ReportHandler.ReportType) info.Report;
    // Only the three handled kinds set DisplayName; any other kind keeps whatever DisplayName the
    // LocalReport already had, and that value becomes ReportName below.
    switch (reportType)
    {
      case ReportHandler.ReportType.CAL:
        this.rptViewer.LocalReport.DisplayName = AppGlobalsModule.LoadStr("CalibrationReport");
        break;
      case ReportHandler.ReportType.BUMP:
        this.rptViewer.LocalReport.DisplayName = AppGlobalsModule.LoadStr("BumpTestReport");
        break;
      case ReportHandler.ReportType.CONFIG:
        this.rptViewer.LocalReport.DisplayName = AppGlobalsModule.LoadStr("ConfigurationReport");
        break;
    }
    reportParameterCollection.Add(new ReportParameter("ReportName", this.rptViewer.LocalReport.DisplayName));
    reportParameterCollection.Add(new ReportParameter("DeviceSerial", info.Serial));
    reportParameterCollection.Add(new ReportParameter("DeviceFirmware", info.Firmware));
    reportParameterCollection.Add(new ReportParameter("DeviceType", AppGlobalsModule.GetFriendlyName(info.Type)));
    this.DeviceType = info.Type;
    // This company setting stores the second device's type and serial together in Serial2, so it
    // is split here rather than read from Type2.
    if (AppGlobalsModule.AppLicenseManager.Company == LicenseManager.CompanyType.Cynorel)
    {
      string deviceType2 = "";
      string deviceSerial2 = "";
      string deviceFirmware2 = "";
      // Presence is assumed and withdrawn only if splitting Serial2 fails.
      device2Exists = true;
      try
      {
        string serial2 = info.Serial2;
        // The first 25 characters hold the type and the rest the serial; for example, a
        // 32-character Serial2 gives a trimmed 25-character type and a 7-character serial.
        deviceType2 = serial2.Substring(0, 25).Trim();
        deviceSerial2 = serial2.Substring(25, serial2.Length - 25).Trim();
        deviceFirmware2 = info.Firmware2;
      }
      catch (Exception)
      {
        // A Serial2 that is null or shorter than 25 characters throws here, and the report then
        // shows no second device with empty fields.
        device2Exists = false;
      }
      reportParameterCollection.Add(new ReportParameter("Device2Exist", device2Exists.ToString()));
      reportParameterCollection.Add(new ReportParameter("DeviceType2", deviceType2));
      reportParameterCollection.Add(new ReportParameter("DeviceSerial2", deviceSerial2));
      reportParameterCollection.Add(new ReportParameter("DeviceFirmware2", deviceFirmware2));
    }
    else
    {
      reportParameterCollection.Add(new ReportParameter("Device2Exist", device2Exists.ToString()));
      reportParameterCollection.Add(new ReportParameter("DeviceSerial2", info.Serial2));
      reportParameterCollection.Add(new ReportParameter("DeviceFirmware2", info.Firmware2));
      reportParameterCollection.Add(new ReportParameter("DeviceType2", info.Type2.ToString()));
    }
    // OEMName depends only on the license company, with a default for every company not listed.
    switch (AppGlobalsModule.AppLicenseManager.Company)
    {
      case LicenseManager.CompanyType.RALRINOR:
        reportParameterCollection.Add(new ReportParameter("OEMName", "Zentrix"));
        break;
      case LicenseManager.CompanyType.Cynorel:
        reportParameterCollection.Add(new ReportParameter("OEMName", "Cynorel"));
        break;
      default:
        reportParameterCollection.Add(new ReportParameter("OEMName", "Renriren"));
        break;
    }
    // Two lines: when the report was created, then the current time when it is being printed, both
    // as dd/MMM/yyyy HH:mm.
    string generatedTime = AppGlobalsModule.LoadStr("Generated") + ": " + info.Created.ToString("dd/MMM/yyyy HH:mm") + Environment.NewLine + AppGlobalsModule.LoadStr("Printed") + ": " + DateTime.Now.ToString("dd/MMM/yyyy HH:mm");
    reportParameterCollection.Add(new ReportParameter("GeneratedTime", generatedTime));
    reportParameterCollection.Add(new ReportParameter("ReportType", reportType.ToString()));
    reportParameterCollection.Add(new ReportParameter("Page", AppGlobalsModule.LoadStr("Page")));
    // All parameters are sent in one call; the report's expressions see them on the next render
    // started by Refresh.
    this.rptViewer.LocalReport.SetParameters(reportParameterCollection);
    this.Refresh();
  }

  /// <summary>
  /// Re-renders the report in print layout; when a valid default printer exists, it first centres
  /// the report on that printer's paper.
  /// </summary>
  protected void Refresh()
  {
    this.rptViewer.LocalReport.Refresh();
    this.rptViewer.SetDisplayMode(DisplayMode.PrintLayout);
    PageSettings defaultPageSettings = new PrintDocument().DefaultPageSettings;
    // With no printer installed (Mono) every page setting throws, so the viewer keeps its own.
    if (!defaultPageSettings.PrinterSettings.IsValid)
    {
      this.rptViewer.RefreshReport();
      return;
    }
    // PaperSize.Width is in hundredths of an inch, the same unit as the fixed 738 report width and
    // the margins.
    int paperWidth = defaultPageSettings.PaperSize.Width;
    int reportWidth = 738;
    // Splits the spare width between left and right; an 827-wide page gives 44.5, which
    // Convert.ToInt32 rounds to even as 44, while a page narrower than 738 gives a negative value
    // that is clamped to 0 below.
    int margin = Convert.ToInt32((paperWidth - reportWidth) / 2.0);
    if (margin < 0)
      margin = 0;
    // Top and bottom margins are fixed at 40 hundredths of an inch whatever the paper.
    defaultPageSettings.Margins.Top = 40;
    defaultPageSettings.Margins.Bottom = 40;
    defaultPageSettings.Margins.Left = margin;
    defaultPageSettings.Margins.Right = margin;
    this.rptViewer.SetPageSettings(defaultPageSettings);
    this.rptViewer.RefreshReport();
  }

  /// <summary>
  /// Raised by the viewer for each subreport it renders; the report kind chooses the populate
  /// method, and each of those checks ReportPath, so a subreport with another name gets no data
  /// from here.
  /// </summary>
  private void rptViewer_SubReportProcessing(
    object sender,
    SubreportProcessingEventArgs e)
  {
    switch ((ReportHandler.ReportType) this.ReportInfo.Report)
    {
      case ReportHandler.ReportType.CAL:
        this.PopulateCalibrationReport(e, this.ReportInfo);
        break;
      case ReportHandler.ReportType.BUMP:
        this.PopulateBumpTestReport(e, this.ReportInfo);
        break;
      case ReportHandler.ReportType.CONFIG:
        this.PopulateConfigurationReport(e, this.ReportInfo);
        break;
    }
  }

  /// <summary>
  /// Builds one row per configuration item, flattening all sections of the report into the dsItems
  /// data source.
  /// </summary>
  private void PopulateConfigurationReport(
    SubreportProcessingEventArgs e,
    ReportInfo item)
  {
    // Only the subreport named rptConfiguration is filled; any other path returns without adding
    // data.
    if (!(e.ReportPath == "rptConfiguration"))
      return;
    UserDatabaseComms activeDatabaseTool = AppGlobals.ActiveDatabaseTool;
    List<ReadWriteObject> rd = new List<ReadWriteObject>();
    List<ReportConfigSection> reportConfigSectionList = new List<ReportConfigSection>();
    // odd and index run across the whole report rather than per section: if the first section has
    // 3 items they get 0,1,2 with odd true,false,true, and the next section starts at index 3 with
    // odd false.
    bool odd = true;
    rd.Add(new ReadWriteObject("[ID]"));
    rd.Add(new ReadWriteObject("HeaderTextID"));
    // Section rows are selected by ReportID equal to the report's Key; their IDs then select items
    // by SectionID.
    activeDatabaseTool.GetValuesFromTable("ReportConfig_Section", ref rd, item.Key.ToString(), "ReportID");
    int index = 0;
    foreach (DataRow sectionRow in activeDatabaseTool.DataTable.Rows)
    {
      int sectionId = Convert.ToInt32(sectionRow[0]);
      string headerTextId = Convert.ToString(sectionRow[1]).Trim();
      // A header text containing a space is shown as written; one without a space is used as a key
      // into the string resources.
      string header = headerTextId.Contains(" ") ? headerTextId : AppGlobalsModule.LoadStr(headerTextId);
      List<ReadWriteObject> itemFields = new List<ReadWriteObject>();
      itemFields.Add(new ReadWriteObject("HeaderTextID"));
      itemFields.Add(new ReadWriteObject("[Type]"));
      itemFields.Add(new ReadWriteObject("[Value]"));
      // Each section triggers its own item query on the same database tool.
      activeDatabaseTool.GetValuesFromTable("ReportConfig_Item", ref itemFields, sectionId.ToString(), "SectionID");
      foreach (DataRow itemRow in activeDatabaseTool.DataTable.Rows)
      {
        string itemHeader = AppGlobalsModule.LoadStr(Convert.ToString(itemRow[0]));
        // The column value is unboxed straight to ItemType, so the column must hold the enum's
        // underlying integer type or the cast throws.
        ConfigReportItem.ItemType itemType = (ConfigReportItem.ItemType) itemRow[1];
        string itemValue = "";
        // An item type not listed here leaves the value as an empty string.
        switch (itemType)
        {
          case ConfigReportItem.ItemType.Text:
            itemValue = Convert.ToString(itemRow[2]).Trim();
            // Blank or whitespace-only text is shown as --- so the cell is never empty.
            if (string.IsNullOrWhiteSpace(itemValue))
              itemValue = "---";
            break;
          case ConfigReportItem.ItemType.TextID:
            itemValue = AppGlobalsModule.LoadStr(Convert.ToString(itemRow[2]).Trim());
            break;
          case ConfigReportItem.ItemType.Date:
            // Integer values are converted with CalcDate; anything that does not parse as an int
            // is shown as stored.
            if (int.TryParse(Convert.ToString(itemRow[2]), out int dateValue))
            {
              DateTime local = Renriren.Device.AppGlobals.CalcDate(dateValue);
              itemValue = local.ToString("dd/MMM/yyyy");
              break;
            }
            itemValue = Convert.ToString(itemRow[2]);
            break;
        }
        ReportConfigSection reportConfigSection = new ReportConfigSection();
        reportConfigSection.Index = index;
        reportConfigSection.Header = header;
        reportConfigSection.ItemHeader = itemHeader;
        reportConfigSection.ItemValue = itemValue;
        reportConfigSection.Odd = odd;
        reportConfigSectionList.Add(reportConfigSection);
        odd = !odd;
        ++index;
      }
    }
    // The data source name must match the dataset name the subreport expects.
    e.DataSources.Add(new ReportDataSource("dsItems", reportConfigSectionList));
  }

  /// <summary>
  /// Fills the calibration subreport with a single header row (dsHeader) and one channel row per
  /// ReportCal_Item record (dsChannels), with the overall Pass or Fail worked out from every
  /// channel.
  /// </summary>
  private void PopulateCalibrationReport(
    SubreportProcessingEventArgs e,
    ReportInfo item)
  {
    if (!(e.ReportPath == "rptCalibration"))
      return;
    List<ReportCalHeader> reportCalHeaderList = new List<ReportCalHeader>();
    ReportCalHeader reportCalHeader = new ReportCalHeader();
    bool allPassed = true;
    reportCalHeader.HeaderConformity = AppGlobalsModule.LoadStr("StatementOfConformity");
    reportCalHeader.Conformity = AppGlobalsModule.AppSettings.CompanyConformity;
    reportCalHeader.CalibratedBy = AppGlobalsModule.LoadStr("CalibratedInspectedBy");
    reportCalHeader.HeaderResult = AppGlobalsModule.LoadStr("Result");
    // As with the logo, a missing signature file is replaced by the literal "blank".
    reportCalHeader.SignaturePath = File.Exists(AppGlobalsModule.AppSettings.EngineerSignaturePath) ? AppGlobalsModule.AppSettings.EngineerSignaturePath : "blank";
    reportCalHeaderList.Add(reportCalHeader);
    e.DataSources.Add(new ReportDataSource("dsHeader", reportCalHeaderList));
    List<ReportCalChannel> reportCalChannelList = new List<ReportCalChannel>();
    List<ReadWriteObject> rd = new List<ReadWriteObject>();
    rd.Add(new ReadWriteObject("GasName"));
    rd.Add(new ReadWriteObject("Range"));
    rd.Add(new ReadWriteObject("UnitName"));
    rd.Add(new ReadWriteObject("AlarmOne"));
    rd.Add(new ReadWriteObject("AlarmTwo"));
    rd.Add(new ReadWriteObject("CalLevel"));
    rd.Add(new ReadWriteObject("PreCalReading"));
    rd.Add(new ReadWriteObject("PostCalReading"));
    rd.Add(new ReadWriteObject("CalDue"));
    rd.Add(new ReadWriteObject("Temperature"));
    rd.Add(new ReadWriteObject("CrossCalGas"));
    rd.Add(new ReadWriteObject("CrossCalLevel"));
    rd.Add(new ReadWriteObject("Result"));
    rd.Add(new ReadWriteObject("IsCrossCal"));
    // The dictionary holds the same ReadWriteObject instances as rd, so each lookup by field name
    // reads the row currently loaded into rd.
    Dictionary<string, ReadWriteObject> dictionary = rd.ToDictionary(x => x.Field);
    AppGlobals.ActiveDatabaseTool.GetValuesFromTable("ReportCal_Item", ref rd, item.Key.ToString(), "ReportKey");
    // do/while runs the body before checking for another row, so one channel is added even when
    // the query returns nothing; IncrementDataTable moves rd on to the next row.
    do
    {
      string unitSuffix = " " + Convert.ToString(dictionary["UnitName"].Value).Trim();
      // For these two device types the stored unit name is a resource key and is translated; for
      // others it is shown as stored.
      if (this.DeviceType == DeviceType.GasPro || this.DeviceType == DeviceType.T4)
        unitSuffix = " " + AppGlobalsModule.LoadStr(Convert.ToString(dictionary["UnitName"].Value).Trim());
      float range = Convert.ToSingle(dictionary["Range"].Value);
      // Precision depends on the sensor range: above 100 uses N0, above 10 up to 100 uses N1, and
      // 10 or less uses N2, so range 1000 shows as 1,000, range 50 as 50.0 and range 5 as 5.00.
      string numberFormat = range > 10f ? (range > 100f ? "N0" : "N1") : "N2";
      ReportCalChannel reportCalChannel = new ReportCalChannel();
      reportCalChannel.HeaderTargetGas = AppGlobalsModule.LoadStr("SensorType");
      reportCalChannel.HeaderSensorRange = AppGlobalsModule.LoadStr("SensorRange");
      reportCalChannel.HeaderAlarms = AppGlobalsModule.LoadStr("Alarms");
      reportCalChannel.HeaderCalLevel = AppGlobalsModule.LoadStr("CalibrationLevel");
      reportCalChannel.HeaderCalGas = AppGlobalsModule.LoadStr("CalibrationGas");
      reportCalChannel.HeaderPreCalReading = AppGlobalsModule.LoadStr("PreReading");
      reportCalChannel.HeaderPostCalReading = AppGlobalsModule.LoadStr("PostReading");
      reportCalChannel.HeaderResult = AppGlobalsModule.LoadStr("Result");
      reportCalChannel.HeaderCalDue = AppGlobalsModule.LoadStr("CalibrationDue");
      reportCalChannel.bPortable = this.DeviceType == DeviceType.GasPro || this.DeviceType == DeviceType.T4;
      // Stays false unless one of the device-specific branches below sets it, so a channel on any
      // other device type counts as failed.
      reportCalChannel.bResult = false;
      reportCalChannel.bCrossCal = Convert.ToBoolean(dictionary["IsCrossCal"].Value);
      reportCalChannel.TargetGas = Convert.ToString(dictionary["GasName"].Value).Trim();
      reportCalChannel.SensorRange = Convert.ToSingle(dictionary["Range"].Value).ToString(numberFormat) + unitSuffix;
      reportCalChannel.Alarms = Convert.ToSingle(dictionary["AlarmOne"].Value).ToString(numberFormat) + unitSuffix + ", " + Convert.ToSingle(dictionary["AlarmTwo"].Value).ToString(numberFormat) + unitSuffix;
      reportCalChannel.CalLevel = Convert.ToSingle(dictionary["CalLevel"].Value).ToString(numberFormat) + unitSuffix;
      reportCalChannel.PreCalReading = Convert.ToSingle(dictionary["PreCalReading"].Value).ToString(numberFormat) + unitSuffix;
      reportCalChannel.PostCalReading = Convert.ToSingle(dictionary["PostCalReading"].Value).ToString(numberFormat) + unitSuffix;
      reportCalChannel.CalDue = Renriren.Device.AppGlobals.CalcDate(dictionary["CalDue"].Value);
      // Each device family stores Result as its own enum, so the cast and the set of passing
      // values depend on item.Type.
      if (item.Type == DeviceType.XgardIQ || item.Type == DeviceType.XgardIQSensor || item.Type == DeviceType.XgardIQDisplay || item.Type == DeviceType.IQCharge)
      {
        Renriren.Device.IQ.CAL_STATUS_CAL calStatusCal = (Renriren.Device.IQ.CAL_STATUS_CAL) dictionary["Result"].Value;
        reportCalChannel.Result = AppGlobalsModule.LoadEStr(calStatusCal);
        reportCalChannel.bResult = calStatusCal == Renriren.Device.IQ.CAL_STATUS_CAL.PASS;
      }
      else if (item.Type == DeviceType.GasPro || item.Type == DeviceType.T4)
      {
        Renriren.Device.Harmony.CAL_RESULT calResult = (Renriren.Device.Harmony.CAL_RESULT) dictionary["Result"].Value;
        reportCalChannel.Result = AppGlobalsModule.LoadEStr(calResult);
        // Three result codes count as a pass here, including the gain-warning one.
        reportCalChannel.bResult = calResult == Renriren.Device.Harmony.CAL_RESULT.PASS || calResult == Renriren.Device.Harmony.CAL_RESULT.BUMP_CAL_PASS || calResult == Renriren.Device.Harmony.CAL_RESULT.PASS_GAIN_WARNING;
        // For FLAM gases the cross-cal level is looked up in two correction-factor tables, with
        // the first table checked first; a level found in neither shows as Custom followed by the
        // level.
        if (reportCalChannel.TargetGas.StartsWith("FLAM"))
        {
          reportCalChannel.HeaderCalGas = AppGlobalsModule.LoadStr("ConfiguredGas");
          float crossCalLevel = Convert.ToSingle(dictionary["CrossCalLevel"].Value);
          string calGas = "Custom, ";
          if (Renriren.Device.T4.CorrectionFactors4P75.ContainsKey(crossCalLevel))
            calGas = Renriren.Device.T4.CorrectionFactors4P75[crossCalLevel] + ", ";
          else if (Renriren.Device.T4.CorrectionFactorsSGX.ContainsKey(crossCalLevel))
            calGas = Renriren.Device.T4.CorrectionFactorsSGX[crossCalLevel] + ", ";
          // F uses the culture's default number of decimals, for example 1.50 with two.
          calGas += crossCalLevel.ToString("F");
          reportCalChannel.CalGas = calGas;
        }
        // A stored -9999 replaces the formatted number with --- in each of these three columns.
        if (Convert.ToInt32(dictionary["CalLevel"].Value) == -9999)
          reportCalChannel.CalLevel = "---";
        if (Convert.ToInt32(dictionary["PreCalReading"].Value) == -9999)
          reportCalChannel.PreCalReading = "---";
        if (Convert.ToInt32(dictionary["PostCalReading"].Value) == -9999)
          reportCalChannel.PostCalReading = "---";
      }
      else if (item.Type == DeviceType.Tetra || item.Type == DeviceType.Tetra3)
      {
        TetraCalibrationResult calibrationResult = (TetraCalibrationResult) dictionary["Result"].Value;
        reportCalChannel.Result = AppGlobalsModule.LoadEStr(calibrationResult);
        reportCalChannel.bResult = calibrationResult == TetraCalibrationResult.Pass || calibrationResult == TetraCalibrationResult.CS_TETRA_CAL_RESULT_COMPLETED_NO_RESULT || calibrationResult == TetraCalibrationResult.CS_TETRA_CAL_RESULT_SIGMA_TEST_FAST_PASSED || calibrationResult == TetraCalibrationResult.CS_TETRA_CAL_RESULT_SIGMA_TEST_SLOW_PASSED;
        if (Convert.ToInt32(dictionary["CalLevel"].Value) == -9999)
          reportCalChannel.CalLevel = "---";
        if (Convert.ToInt32(dictionary["PreCalReading"].Value) == -9999)
          reportCalChannel.PreCalReading = "---";
        if (Convert.ToInt32(dictionary["PostCalReading"].Value) == -9999)
          reportCalChannel.PostCalReading = "---";
      }
      // Only the first matching case below applies; a cross-cal channel replaces any CalGas set
      // above with the cross-cal gas, its level and the unit.
      if (reportCalChannel.IsCrossCal)
      {
        reportCalChannel.CalGas = Convert.ToString(dictionary["CrossCalGas"].Value).Trim() + " @ " + Convert.ToSingle(dictionary["CrossCalLevel"].Value).ToString(numberFormat) + unitSuffix;
        reportCalChannel.HeaderCalTemperature = AppGlobalsModule.LoadStr("Temperature");
        reportCalChannel.CalTemperature = AppGlobalsModule.GetTemperatureString(Convert.ToSingle(dictionary["Temperature"].Value), 1);
      }
      else if (reportCalChannel.IsHighRange)
      {
        // Adds a fixed 100 %VOL upper band in the channel's number format, for example 100.0 when
        // the format is N1.
        string highRange = 100f.ToString(numberFormat) + " " + AppGlobalsModule.LoadStr("%VOL");
        reportCalChannel.SensorRange = reportCalChannel.SensorRange + ", " + highRange;
        reportCalChannel.CalLevel = reportCalChannel.CalLevel + ", " + highRange;
        reportCalChannel.PostCalReading = reportCalChannel.PostCalReading + ", " + highRange;
        // Three spaces rather than empty text blank the calibration gas columns for this row.
        reportCalChannel.HeaderCalGas = "   ";
        reportCalChannel.CalGas = "   ";
      }
      else if (reportCalChannel.IsFixed)
      {
        reportCalChannel.HeaderCalGas = AppGlobalsModule.LoadStr("Temperature");
        reportCalChannel.CalGas = AppGlobalsModule.GetTemperatureString(Convert.ToSingle(dictionary["Temperature"].Value), 1);
        // A fixed channel is then laid out like a portable one, with temperature shown in the
        // calibration gas column.
        reportCalChannel.bPortable = true;
      }
      else if (reportCalChannel.IsPortable && !reportCalChannel.TargetGas.StartsWith("FLAM"))
      {
        reportCalChannel.HeaderCalGas = "   ";
        reportCalChannel.CalGas = "   ";
      }
      // One failing channel makes the whole report Fail.
      if (!reportCalChannel.bResult)
        allPassed = false;
      reportCalChannelList.Add(reportCalChannel);
    }
    while (AppGlobals.ActiveDatabaseTool.IncrementDataTable(ref rd));
    // Set only after the loop, once every channel has been checked.
    reportCalHeader.Result = allPassed ? AppGlobalsModule.LoadStr("Pass") : AppGlobalsModule.LoadStr("Fail");
    e.DataSources.Add(new ReportDataSource("dsChannels", reportCalChannelList));
  }

  /// <summary>
  /// Same structure as the calibration subreport, filled from ReportBump_Item rows with test type,
  /// criteria and due date per channel.
  /// </summary>
  private void PopulateBumpTestReport(SubreportProcessingEventArgs e, ReportInfo item)
  {
    if (!(e.ReportPath == "rptBumpTest"))
      return;
    List<ReportBumpHeader> reportBumpHeaderList = new List<ReportBumpHeader>();
    ReportBumpHeader reportBumpHeader = new ReportBumpHeader();
    bool allPassed = true;
    reportBumpHeader.HeaderConformity = AppGlobalsModule.LoadStr("StatementOfConformity");
    reportBumpHeader.Conformity = AppGlobalsModule.AppSettings.CompanyConformity;
    reportBumpHeader.CalibratedBy = AppGlobalsModule.LoadStr("CalibratedInspectedBy");
    reportBumpHeader.HeaderResult = AppGlobalsModule.LoadStr("Result");
    reportBumpHeaderList.Add(reportBumpHeader);
    e.DataSources.Add(new ReportDataSource("dsHeader", reportBumpHeaderList));
    List<ReadWriteObject> rd = new List<ReadWriteObject>();
    rd.Add(new ReadWriteObject("GasName"));
    rd.Add(new ReadWriteObject("Range"));
    rd.Add(new ReadWriteObject("UnitName"));
    rd.Add(new ReadWriteObject("BumpType"));
    rd.Add(new ReadWriteObject("BumpCriteria"));
    rd.Add(new ReadWriteObject("BumpDue"));
    rd.Add(new ReadWriteObject("AlarmOne"));
    rd.Add(new ReadWriteObject("AlarmTwo"));
    rd.Add(new ReadWriteObject("Temperature"));
    rd.Add(new ReadWriteObject("Result"));
    Dictionary<string, ReadWriteObject> dictionary = rd.ToDictionary(x => x.Field);
    AppGlobals.ActiveDatabaseTool.GetValuesFromTable("ReportBump_Item", ref rd, item.Key.ToString(), "ReportKey");
    List<ReportBumpChannel> reportBumpChannelList = new List<ReportBumpChannel>();
    do
    {
      ReportBumpChannel reportBumpChannel = new ReportBumpChannel();
      string unitSuffix = " " + Convert.ToString(dictionary["UnitName"].Value).Trim();
      if (this.DeviceType == DeviceType.GasPro || this.DeviceType == DeviceType.T4)
        unitSuffix = " " + AppGlobalsModule.LoadStr(Convert.ToString(dictionary["UnitName"].Value).Trim());
      float range = Convert.ToSingle(dictionary["Range"].Value);
      string numberFormat = range > 10f ? (range > 100f ? "N0" : "N1") : "N2";
      reportBumpChannel.HeaderTargetGas = AppGlobalsModule.LoadStr("SensorType");
      reportBumpChannel.HeaderSensorRange = AppGlobalsModule.LoadStr("SensorRange");
      reportBumpChannel.HeaderAlarms = AppGlobalsModule.LoadStr("Alarms");
      reportBumpChannel.HeaderTestType = AppGlobalsModule.LoadStr("TestType");
      reportBumpChannel.HeaderTestCriteria = AppGlobalsModule.LoadStr("TestCriteria");
      reportBumpChannel.HeaderTemperature = AppGlobalsModule.LoadStr("Temperature");
      reportBumpChannel.HeaderResult = AppGlobalsModule.LoadStr("Result");
      reportBumpChannel.HeaderBumpDue = AppGlobalsModule.LoadStr("BumpDue");
      string testType = "";
      // BumpType 0 shows as Speedy and 1 as Smart; any other value leaves the test type empty.
      switch (Convert.ToInt32(dictionary["BumpType"].Value))
      {
        case 0:
          testType = AppGlobalsModule.LoadStr("Speedy");
          break;
        case 1:
          testType = AppGlobalsModule.LoadStr("Smart");
          break;
      }
      // Only these two device types map the IQ bump result, and only PASS counts as passed.
      if (item.Type == DeviceType.XgardIQ || item.Type == DeviceType.XgardIQSensor)
      {
        Renriren.Device.IQ.BUMP_RESULT bumpResult = (Renriren.Device.IQ.BUMP_RESULT) dictionary["Result"].Value;
        reportBumpChannel.Result = AppGlobalsModule.LoadEStr(bumpResult);
        reportBumpChannel.bResult = bumpResult == Renriren.Device.IQ.BUMP_RESULT.PASS;
      }
      else if (item.Type == DeviceType.GasPro || item.Type == DeviceType.T4)
      {
        Renriren.Device.Harmony.CAL_RESULT calResult = (Renriren.Device.Harmony.CAL_RESULT) dictionary["Result"].Value;
        reportBumpChannel.Result = AppGlobalsModule.LoadEStr(calResult);
        // Only BUMP_PASS counts as passed for these device types, unlike calibration where three
        // codes pass.
        reportBumpChannel.bResult = calResult == Renriren.Device.Harmony.CAL_RESULT.BUMP_PASS;
      }
      reportBumpChannel.TargetGas = Convert.ToString(dictionary["GasName"].Value).Trim();
      // Shown as a span from zero, e.g. range 20 gives 0-20.0 followed by the unit.
      reportBumpChannel.SensorRange = "0-" + Convert.ToSingle(dictionary["Range"].Value).ToString(numberFormat) + unitSuffix;
      reportBumpChannel.Alarms = Convert.ToSingle(dictionary["AlarmOne"].Value).ToString(numberFormat) + unitSuffix + ", " + Convert.ToSingle(dictionary["AlarmTwo"].Value).ToString(numberFormat) + unitSuffix;
      reportBumpChannel.TestType = testType;
      // The criteria text is shown as stored plus the unit, without the range-based number format.
      reportBumpChannel.TestCriteria = Convert.ToString(dictionary["BumpCriteria"].Value).Trim() + unitSuffix;
      reportBumpChannel.Temperature = AppGlobalsModule.GetTemperatureString(Convert.ToSingle(dictionary["Temperature"].Value), 1);
      reportBumpChannel.BumpDue = Renriren.Device.AppGlobals.CalcDate(dictionary["BumpDue"].Value);
      if (!reportBumpChannel.bResult)
        allPassed = false;
      // These device types blank the temperature column with spaces after it has been filled.
      if (this.DeviceType == DeviceType.GasPro || this.DeviceType == DeviceType.T4)
      {
        reportBumpChannel.Temperature = "   ";
        reportBumpChannel.HeaderTemperature = "   ";
      }
      reportBumpChannelList.Add(reportBumpChannel);
    }
    while (AppGlobals.ActiveDatabaseTool.IncrementDataTable(ref rd));
    reportBumpHeader.Result = allPassed ? AppGlobalsModule.LoadStr("Pass") : AppGlobalsModule.LoadStr("Fail");
    e.DataSources.Add(new ReportDataSource("dsChannels", reportBumpChannelList));
  }

  /// <summary>
  /// Runs after each render; when nothing went wrong it may save one PDF copy of the report to the
  /// configured export folder.
  /// </summary>
  protected virtual void rptViewer_RenderingComplete(
    object sender,
    RenderingCompleteEventArgs e)
  {
    if (this.AutoRendering)
      return;
    if (this.ErrorOccurred)
    {
      this.rptViewer.Clear();
      AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("CorruptReportData"));
    }
    else
    {
      // Auto export happens only when the setting is enabled and the application is running as
      // FGA, whose settings offer it.
      if (!(AppGlobalsModule.AppSettings.AutoExportPDF && AppGlobalsModule.MainForm.Type == frmMain.AppType.FGA))
        return;
      string reportName = ((ReportHandler.ReportType) this.ReportInfo.Report).ToString();
      // Slashes are removed from the serial so it cannot add folders to the file path.
      string serial = this.ReportInfo.Serial.Replace("/", "").Replace("\\", "");
      string created = this.ReportInfo.Created.ToString("dd-MMM-yyyy_HH-mm");
      // The name is the report kind, the cleaned serial and the creation time to the minute, for
      // example CAL_ serial _ time .pdf, so a report is exported at most once per name.
      string path = AppGlobalsModule.AppSettings.AutoExportPDFPath + "\\" + reportName + "_" + serial + "_" + created + ".pdf";
      // An existing file means this report was already exported, so nothing is rendered.
      if (File.Exists(path))
        return;
      // Set before rendering so any RenderingComplete raised by this render returns at once.
      this.AutoRendering = true;
      try
      {
        byte[] pdf = this.rptViewer.LocalReport.Render("PDF");
        // CreateNew throws if the file appears between the existence check and this line.
        using (FileStream fileStream = new FileStream(path, FileMode.CreateNew))
          fileStream.Write(pdf, 0, pdf.Count<byte>());
      }
      finally
      {
        // Cleared even when rendering or writing throws, so later renders are not ignored; the
        // exception itself still propagates.
        this.AutoRendering = false;
      }
    }
  }
}
