/*
 * Main window of the device program. The constructor sets up settings, the licence theme and the
 * local database before any control exists. The sidebar, menu, port scanner and background workers
 * then all work through one active device and one active page. A scan creates a PortScanner whose
 * events send each detected device either to SetActiveDevice or to the sidebar, and
 * SetActiveDevice builds pages through the abstract SetUpPages and SelectDevice and switches the
 * keep-alive and notification timers. Each timer tick hands device I/O to a BackgroundWorker, and
 * its completion handler acts on the result back on the UI thread.
 */
using System;
using System.Collections.Generic;
using Renriren.Device;
using System.Threading;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using System.Linq;
using System.IO;
using Microsoft.VisualBasic;
using System.Security.AccessControl;
using System.Security.Principal;

namespace Renriren.Controls
{
    public abstract partial class frmMain : Form
    {
        /// <summary>
        /// Backing fields for the properties below. Set them through the properties so that event
        /// handlers move with the object.
        /// </summary>
        private Renriren.Device.Device _Device;
        private Settings _LocalAppSettings;
        private dlgOutput _Out;
        private dlgRegister _Registering;
        private PortScanner _Scanner;

        /// <summary>
        /// Setting Device detaches Device_OutputMessage from the previous device before attaching
        /// it to the new one, so a replaced device stops writing to the output log. Assigning null
        /// only detaches. The keep-alive worker pings this device when it is started without an
        /// argument.
        /// </summary>
        protected Renriren.Device.Device Device
        {
            get
            {
                return _Device;
            }
            set
            {
                if (_Device != null)
                {
                    _Device.OutputMessage -= Device_OutputMessage;
                }

                _Device = value;
                if (value != null)
                {
                    _Device.OutputMessage += Device_OutputMessage;
                }
            }
        }

        /// <summary>
        /// Uses the same swap pattern as Device. The three change events drive the menu, sidebar
        /// and border handlers further down, and the constructor assigns the shared settings object
        /// here so that those handlers follow it.
        /// </summary>
        protected Settings LocalAppSettings
        {
            get
            {
                return _LocalAppSettings;
            }
            set
            {
                if (_LocalAppSettings != null)
                {
                    _LocalAppSettings.DisableTransitionsChanged -= LocalAppSettings_DisableTransitionsChanged;
                    _LocalAppSettings.CollapseSidebarChanged -= LocalAppSettings_CollapseSidebarChanged;
                    _LocalAppSettings.BorderModeChanged -= LocalAppSettings_BorderModeChanged;
                }

                _LocalAppSettings = value;
                if (value != null)
                {
                    _LocalAppSettings.DisableTransitionsChanged += LocalAppSettings_DisableTransitionsChanged;
                    _LocalAppSettings.CollapseSidebarChanged += LocalAppSettings_CollapseSidebarChanged;
                    _LocalAppSettings.BorderModeChanged += LocalAppSettings_BorderModeChanged;
                }
            }
        }

        protected dlgAbout About;

        /// <summary>
        /// Setting Out moves the CloseOccurred subscription, which clears the output entry in the
        /// menu when that window closes.
        /// </summary>
        protected dlgOutput Out
        {
            get
            {
                return _Out;
            }
            set
            {
                if (_Out != null)
                {
                    _Out.CloseOccurred -= Output_CloseOccurred;
                }

                _Out = value;
                if (value != null)
                {
                    _Out.CloseOccurred += Output_CloseOccurred;
                }
            }
        }

        /// <summary>
        /// Registering_KeyChanged follows whichever register dialog is current. ShowRegisterDialog
        /// creates a new dialog each time it opens, and this setter detaches the previous one.
        /// </summary>
        protected dlgRegister Registering
        {
            get
            {
                return _Registering;
            }
            set
            {
                if (_Registering != null)
                {
                    _Registering.KeyChanged -= Registering_KeyChanged;
                }

                _Registering = value;
                if (value != null)
                {
                    _Registering.KeyChanged += Registering_KeyChanged;
                }
            }
        }

        protected dlgDatabaseManagement DBManage;
        protected dlgFirstRun FirstRun;

        /// <summary>
        /// Each scan assigns a new PortScanner here. The setter moves the four scanner event
        /// handlers to it, so events from an earlier scanner no longer reach this form.
        /// </summary>
        protected PortScanner Scanner
        {
            get
            {
                return _Scanner;
            }
            set
            {
                if (_Scanner != null)
                {
                    _Scanner.ScanStarting -= Scanner_ScanStarting;
                    _Scanner.DeviceDetected -= Scanner_DeviceDetected;
                    _Scanner.ComPortFailed -= Scanner_PortFailed;
                    _Scanner.ScanComplete -= Scanner_ScanComplete;
                }

                _Scanner = value;
                if (value != null)
                {
                    _Scanner.ScanStarting += Scanner_ScanStarting;
                    _Scanner.DeviceDetected += Scanner_DeviceDetected;
                    _Scanner.ComPortFailed += Scanner_PortFailed;
                    _Scanner.ScanComplete += Scanner_ScanComplete;
                }
            }
        }

        /// <summary>
        /// Database tool class. Used to access current local database (that is, not the one stored in the software).
        /// </summary>
        protected Device.UserDatabaseComms DatabaseTool;

        /// <summary>
        /// Derived forms override this to choose the scan type in DoScan and the calibration
        /// routing in Sidebar_CalPage. The base value Unknown makes DoScan show a message instead
        /// of scanning.
        /// </summary>
        public virtual AppType Type
        {
            get
            {
                return AppType.Unknown;
            }
        }
        /// <summary>
        /// Always false, so InitStrings adds no suffix and the constructor skips its release
        /// notice.
        /// </summary>
        public bool Beta
        {
            get
            {
                return false;
            }
        }

        // Pages
        /// <summary>
        /// Parent page
        /// </summary>
        protected Page HomePage;

        /// <summary>
        /// Pages are kept per device, keyed by the Device instance. The sidebar handlers index
        /// these dictionaries with the active device, so an entry must exist for it before those
        /// buttons are used, or the indexer throws KeyNotFoundException.
        /// </summary>
        protected Dictionary<Device.Device, Page> SummaryPages = new Dictionary<Device.Device, Page>();

        protected Dictionary<Device.Device, pgCalibrate> CalibratePages = new Dictionary<Device.Device, pgCalibrate>();
        protected Dictionary<Device.Device, pgConfiguration> ConfigurationPages = new Dictionary<Device.Device, pgConfiguration>();
        protected pgLogging LoggingPage;
        protected Dictionary<Device.Device, pgStatus> StatusPages = new Dictionary<Device.Device, pgStatus>();
        protected pgServicing ServicePage;
        protected pgReports ReportsPage;

        // Misc
        private bool UpdateCheck = true;
        /// <summary>
        /// Set by Scanner_ScanStarting and cleared after the first detection, so only the first
        /// device of a scan can be auto-accepted.
        /// </summary>
        private bool FirstScan = false;
        /// <summary>
        /// When true, frmMain_Load closes the form at once and OnFormClosing skips the
        /// unsaved-changes prompt.
        /// </summary>
        private bool CloseSoftware = false;

        public class DatabaseTooNewException : Exception
        {
            public DatabaseTooNewException() : base()
            {
            }
        }

        public class DatabaseNotFoundException : Exception
        {
            public DatabaseNotFoundException() : base()
            {
            }
        }

        /// <summary>
        /// Names the device family this build handles. DoScan maps Portable, Fixed, Panel and FGA
        /// to scan types. Every other value, including the base Unknown, makes it show a message
        /// instead of scanning.
        /// </summary>
        public enum AppType
        {
            Unknown,
            Fixed,
            Portable,
            Panel,
            GasStation,
            ITest,
            FGA
        }

        /// <summary>
        /// Order matters here. Settings and licensing are set up before anything themed or logged,
        /// and the database is opened before InitializeComponent. The output window exists before
        /// SetActivePage and SetActiveDevice run, so their messages are recorded.
        /// </summary>
        public frmMain()
        {
            // GetHomePage is virtual and runs before the body of a derived constructor, so an
            // override must not rely on fields that the derived class sets in its own constructor.
            HomePage = GetHomePage();
            DoubleBuffered = true; // No flickering

            AppGlobalsModule.MainForm = this;
            AppGlobals.AppSettings = new Settings();
            LocalAppSettings = AppGlobals.AppSettings;
            if (String.IsNullOrEmpty(AppGlobalsModule.AppSettings.SelectTerritory))
            {
                // Force stroring of default settings
                AppGlobalsModule.AppSettings.SaveSettings();
            }

            SetupLicensing(); // Needs to happen before output window is created!

            SetIcons();

            // Setups are hidden only for the service company licence. The licence has been decoded
            // just above, so Company is already known at this point.
            pnlMenu.SetSetupsAvailable(AppGlobalsModule.AppLicenseManager.Company != LicenseManager.CompanyType.RenrirenService);
            AppGlobalsModule.SetLanguage(AppGlobals.AppSettings.Language);
            if (Beta)
                AppGlobalsModule.RenrirenMessageBox("This is a beta release of " + Application.ProductName + Environment.NewLine + "Please report any bugs or strange behaviour to Renriren.");

            // Device definitions are read from this configured folder. The demo menu items also
            // load their example fleets from it.
            GasDatabaseComms.FolderPath = AppGlobalsModule.AppSettings.DeviceDatabaseFolder;

            // Check to see if we last closed correctly
            if (Convert.ToBoolean(AppGlobalsModule.AppSettings.GetSetting("Settings", "TidyUp", Convert.ToString(true))))
            {
                // No worries mate
                AppGlobalsModule.AppSettings.SaveSetting("Settings", "TidyUp", Convert.ToString(false));
            }
            else
            {
                // :(
                if (AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("CrashRecoveryInfo"), AppGlobalsModule.LoadStr("CrashRecovery"), MessageBoxButtons.YesNo, My_Project.Resources.ic_warning_amber_18dp) == DialogResult.Yes)
                    AppGlobals.SendSupportLogEmail(false);
            }

            // InitDatabase runs before InitializeComponent, so DatabaseTool and the global
            // database tool exist before any control is created. Its result only decides whether
            // the "Database Updated" line is written once the output window exists below.
            bool dbUpgraded = InitDatabase();

            InitializeComponent();
            InitStrings();
            AppGlobals.Menubar = pnlMenu;
            AppGlobals.Sidebar = pnlSideBar;

            // The sidebar buttons keep the current LoggingPage and ReportsPage references.
            // Assigning those fields again later does not update the buttons.
            pnlSideBar.btnEventLogging.Page = LoggingPage;
            pnlSideBar.btnReports.Page = ReportsPage;

            About = new dlgAbout();
            Out = new dlgOutput();
            AppGlobals.Output = Out;
            if (dbUpgraded)
                Out.AppendMessage("Database Updated", false);
            // HomePage is shown first. SetActivePage hands it whatever the global active device
            // holds at construction.
            SetActivePage(HomePage);
            // With no active device yet, this logs nothing, leaves both timers off and still calls
            // SelectDevice(null).
            SetActiveDevice(); // Forces disable of loggingpages

            // Load settings
            pnlMenu.SetDisableTransitions(AppGlobalsModule.AppSettings.DisableTransitions);
            pnlMenu.SetSidebarCollapsed(AppGlobalsModule.AppSettings.CollapseSidebar);
            // The menu check and the sidebar are both set from the same setting, matching what
            // LocalAppSettings_CollapseSidebarChanged does later.
            pnlSideBar.Collapsed = AppGlobalsModule.AppSettings.CollapseSidebar;

            // force static constructor of modbus address resolver
            Renriren.Device.AppGlobals.ForceModbusLoad();
            AppGlobalsModule.ForceReportingLoad();
        }

        /// <summary>
        /// Called on each Tools_Settings click inside a using block, so it must return a new dialog
        /// every time. A cached instance would be disposed after its first use.
        /// </summary>
        protected abstract Dialog GetSettingsDialog();

        /// <summary>
        /// Returns home page to use whilst facilitating different behaviour in different applications
        /// </summary>
        protected virtual Page GetHomePage()
        {
            // The base form uses pgHome. The constructor shows the result, and so does any sidebar
            // click whose sender is not a SidebarButton.
            return new pgHome();
        }

        /// <summary>
        /// Decodes the stored licence key, then picks a dark or light colour theme from settings.
        /// Certain licence companies then get their own theme. One company gets the same theme in
        /// both modes, two companies share one theme in light mode, and any other company keeps the
        /// default theme for its mode.
        /// </summary>
        protected virtual void SetupLicensing()
        {
            AppGlobalsModule.AppLicenseManager.DecodeKey(AppGlobalsModule.AppSettings.LicenseKey);

            if (AppGlobalsModule.AppSettings.DarkTheme)
            {
                AppGlobalsModule.ActiveColourTheme = new RenrirenDarkTheme();

                switch (AppGlobalsModule.AppLicenseManager.Company)
                {
                    case LicenseManager.CompanyType.RALRINOR:
                        {
                            AppGlobalsModule.ActiveColourTheme = new RALRINORTheme();
                            break;
                        }

                    case LicenseManager.CompanyType.Cynorel:
                        {
                            AppGlobalsModule.ActiveColourTheme = new CynorelDarkTheme();
                            break;
                        }

                    case LicenseManager.CompanyType.Meldetec:
                        {
                            AppGlobalsModule.ActiveColourTheme = new MeldetecDarkTheme();
                            break;
                        }
                }
            }
            else
            {
                AppGlobalsModule.ActiveColourTheme = new RenrirenLightTheme();

                switch (AppGlobalsModule.AppLicenseManager.Company)
                {
                    case LicenseManager.CompanyType.RALRINOR:
                        {
                            AppGlobalsModule.ActiveColourTheme = new RALRINORTheme();
                            break;
                        }

                    case LicenseManager.CompanyType.Cynorel:
                        {
                            AppGlobalsModule.ActiveColourTheme = new CynorelLightTheme();
                            break;
                        }

                    case LicenseManager.CompanyType.Meldetec:
                    case LicenseManager.CompanyType.RenrirenUSA:
                        {
                            AppGlobalsModule.ActiveColourTheme = new MeldetecLightTheme();
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// Initialises the renriren database. Returns true if changes were made.
        /// </summary>
        protected bool InitDatabase()
        {
            // Perhaps one day we'll need to connect to Microsoft SQL SERVER, so we
            // should use the abstract classes and provide a way to set the application to 
            // use a SQL connection instead of this.
            bool changesMade = false;
            // The service company uses a SQL Server factory and skips the schema build, so
            // changesMade stays false on that path.
            if (AppGlobalsModule.AppLicenseManager.Company == LicenseManager.CompanyType.RenrirenService)
            {
                Renriren.Device.AppGlobals.DefaultDBFactory = new SqlServerConnectionFactory();
                DatabaseTool = GetDatabaseComms(Renriren.Device.AppGlobals.DefaultDBFactory);
            }
            else
            {
                // Jet is a Windows component: elsewhere the Access stand-in holds the database.
                Renriren.Device.AppGlobals.DefaultDBFactory = Environment.OSVersion.Platform == PlatformID.Win32NT ? (IDatabaseConnectionFactory)new OleDatabaseConnectionFactory() : new JetSqlite.JetSqliteConnectionFactory();

                // A stored location is used only if the file exists. Otherwise the default under
                // CommonAppDataPath is chosen and saved, so an empty or stale setting is replaced
                // at startup. The | operator evaluates File.Exists even for an empty path, which
                // returns false.
                string databaselocation = AppGlobals.AppSettings.DatabaseLocation;
                if (String.IsNullOrEmpty(databaselocation) | !File.Exists(databaselocation))
                {
                    databaselocation = Application.CommonAppDataPath + @"\RenrirenDevice.mdb";
                    // Authenticated users get Modify rights on the shared data folder, inherited
                    // by its files and subfolders, so the database can be written by every user.
                    // Where the platform has no ACLs (Mono) the folder keeps its own permissions.
                    DirectoryInfo info = Directory.CreateDirectory(Application.CommonAppDataPath);
                    try
                    {
                        var security = info.GetAccessControl();
                        var securityId = new SecurityIdentifier(WellKnownSidType.AuthenticatedUserSid, null);
                        var accessRule = new FileSystemAccessRule(securityId, FileSystemRights.Modify, InheritanceFlags.ContainerInherit | InheritanceFlags.ObjectInherit, PropagationFlags.NoPropagateInherit, AccessControlType.Allow);
                        security.AddAccessRule(accessRule);
                        info.SetAccessControl(security);
                    }
                    catch (PlatformNotSupportedException)
                    {
                    }
                    AppGlobalsModule.AppSettings.DatabaseLocation = databaselocation;
                    AppGlobalsModule.AppSettings.SaveSettings();
                }

                // The schema is an embedded XML resource of this assembly. DatabaseBuilder.Build
                // applies it to the file at databaselocation, and its boolean becomes the method's
                // return value.
                DBSchema schema = new DBSchema(System.Reflection.Assembly.GetExecutingAssembly(), "RenrirenDevice.xml");
                changesMade = DatabaseBuilder.Build(databaselocation, schema, false);
                // This reads the setting instead of the local variable. Both hold the same path,
                // because the fallback branch above saved its choice into the setting first.
                DatabaseTool = GetDatabaseComms(AppGlobals.AppSettings.DatabaseLocation);
            }

            // Published globally so that other code uses the same database tool as this form.
            AppGlobals.ActiveDatabaseTool = DatabaseTool;
            return changesMade;
        }

        /// <summary>
        /// Virtual so a derived form can supply a subclass of UserDatabaseComms. This overload
        /// serves the SQL Server path.
        /// </summary>
        protected virtual UserDatabaseComms GetDatabaseComms(IDatabaseConnectionFactory factory)
        {
            return new UserDatabaseComms(factory);
        }

        /// <summary>
        /// This overload serves the local-file path used by every other licence.
        /// </summary>
        protected virtual UserDatabaseComms GetDatabaseComms(string path)
        {
            return new UserDatabaseComms(path);
        }

        /// <summary>
        /// Load does the work that needs the window up: the delayed startup scan, the update check
        /// and an immediate notification pass. tmrNotifications only runs while a device is active,
        /// so this pass is what shows licence and update notices before any device is selected.
        /// </summary>
        private void frmMain_Load(object sender, EventArgs e)
        {
            if (CloseSoftware)
            {
                Close();
                return;
            }
            else
            {
                // Start watching for device changes
                if (AppGlobalsModule.AppSettings.ScanOnStartup)
                    tmrScanOnStartup.Start(); // Give the computer a bit of time to initialise things first, else WMI crashes it

                // Check for updates
                if (AppGlobalsModule.AppSettings.CheckForUpdates)
                    AppGlobalsModule.CheckForUpdates();
            }

            tmrNotifications_Tick(null, null);
        }

        /// <summary>
        /// Two prompts can stop the close. A busy prompt appears when the UI lock or a scan is
        /// active. Only when not busy, an unsaved-changes prompt appears for the active device's
        /// configuration page. Answering No cancels. Otherwise the pages, the output window and the
        /// settings are shut down in order before the base handler runs.
        /// </summary>
        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            // Check for clean up: the program is busy while the interface is locked or a scan runs.
            if (AppGlobals.GetUILock() || AppGlobals.Scanning)
            {
                if (AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("SoftwareBusyConfirm"), AppGlobalsModule.LoadStr("Confirm"), MessageBoxButtons.YesNo) == DialogResult.No)
                {
                    e.Cancel = true;
                }
            }
            else if (!CloseSoftware && AppGlobalsModule.ActiveDevice != null && ConfigurationPages.ContainsKey(AppGlobalsModule.ActiveDevice) && ConfigurationPages[AppGlobalsModule.ActiveDevice].ActiveConfigPage != null && ConfigurationPages[AppGlobalsModule.ActiveDevice].ActiveConfigPage.IsChanged && AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("UnsavedChanges"), AppGlobalsModule.LoadStr("Confirm"), MessageBoxButtons.YesNo, AppGlobalsModule.DarkImage(My_Project.Resources.ic_info_black_18dp), true, "Exit") == DialogResult.No)
            {
                e.Cancel = true;
                return;
            }

            // Cleanup runs only if neither prompt cancelled, and a Cancel set before this override
            // also skips it.
            if (!e.Cancel)
            {
                if (ReportsPage != null)
                    ReportsPage.TidyUp();

                // The page shown last is deinitialised so it can release what its Init took, as
                // SetActivePage does on every switch.
                if (AppGlobals.ActivePage != null)
                    AppGlobals.ActivePage.Deinit();

                // Logged before the output window closes, so this is the window's last message.
                AppGlobals.OutMsg("Closing", true);
                AppGlobals.Output.Close();

                // Pairs with the startup check. The constructor reads TidyUp (default true),
                // writes false, and offers to send a support log when it finds false. A run that
                // ends without reaching this line is therefore reported on the next start.
                AppGlobalsModule.AppSettings.TidyUp = true;
                AppGlobalsModule.AppSettings.SaveSettings();
            }

            base.OnFormClosing(e);
        }

        /// <summary>
        /// The title shows product name and version, and the status strip shows the name only. With
        /// Beta false, the suffix is empty in both.
        /// </summary>
        public override void InitStrings()
        {
            base.InitStrings();
            Text = Application.ProductName + " " + Application.ProductVersion + (AppGlobalsModule.MainForm.Beta ? " Beta" : "");
            stsStrip.Message = Application.ProductName + " " + (AppGlobalsModule.MainForm.Beta ? " Beta" : "");
        }

        private void SetActiveDevice()
        {
            SetActiveDevice(AppGlobalsModule.ActiveDevice);
        }

        /// <summary>
        /// Finds the sidebar's own instance of the chosen device, logs the selection, builds its
        /// pages and switches the keep-alive and notification timers. SelectDevice is called in
        /// every case, null included, and what it does is left to the derived form.
        /// </summary>
        public void SetActiveDevice(Device.Device dev)
        {
            // Select the device in the sidebar
            foreach (Device.Device sbarDev in pnlSideBar.Devices)
            {
                // Matches compares devices, so a device coming from a scan or the open dialog is
                // swapped for the equal object already in the sidebar. The per-device page
                // dictionaries are keyed by instance, so using the sidebar's object keeps their
                // lookups on one key.
                if (sbarDev.Matches(dev))
                {
                    // Make sure we aren't mixing forms here
                    dev = sbarDev;
                    break;
                }
            }

            if (dev == null)
            {
                // A Disconnected line is logged only when something was active, so clearing with
                // nothing selected stays silent.
                if (AppGlobalsModule.ActiveDevice != null)
                {
                    AppGlobalsModule.OutMsg("Disconnected", true);
                }
            }
            else
            {
                if (dev.IsVirtual)
                {
                    AppGlobalsModule.OutMsg("SetupSelected");
                }
                else
                {
                    AppGlobalsModule.OutMsg("DeviceSelected");
                }
                AppGlobalsModule.OutMsg(AppGlobalsModule.LoadStr("Type") + ": " + dev.Identifier);
                AppGlobalsModule.OutMsg(AppGlobalsModule.LoadStr("Serial") + ": " + dev.Serial);

                // Pages are built only for a non-null device. On null, the existing page entries
                // stay in the dictionaries.
                SetUpPages(dev);
            }

            // Checks the connection every so many seconds to reduce false disconnections
            // For some reason we don't get any output from the sprint pro during this :(
            try
            {
                // One device type is polled every 3000 ms. All others use 15000 ms, the designer
                // default.
                if (dev != null)
                {
                    if (dev.Type == DeviceType.SprintPro)
                        tmrKeepAlive.Interval = 3000;
                    else
                        tmrKeepAlive.Interval = 15000;
                }
            }
            catch
            {
            }

            // Both timers run only while a device is selected. bgwKeepAlive_RunWorkerCompleted
            // re-enables the keep-alive timer after each good ping.
            tmrKeepAlive.Enabled = dev != null;
            tmrNotifications.Enabled = dev != null;
            SelectDevice(dev);
        }

        protected abstract void SetUpPages(Device.Device dev);

        protected abstract void SelectDevice(Device.Device dev);

        /// <summary>
        /// Worker side of the time check. A null or virtual device is passed to the scanner's
        /// disconnect and leaves Result null, which the completion handler treats as nothing to do.
        /// A real device produces a two-item list of the device and its clock.
        /// </summary>
        private void bgwTimeCheck_DoWork(object sender, DoWorkEventArgs e)
        {
            Device.Device dev = (Device.Device)e.Argument;

            if (dev == null || dev.IsVirtual)
            {
                if (Scanner != null)
                    Scanner.DisconnectDevice(dev);

                return;
            }

            List<object> result = new List<object>();
            result.Add(dev);
            result.Add(dev.GetDateTime());
            e.Result = result;
        }

        /// <summary>
        /// Compares the device clock with the PC clock and, when they are too far apart, shows both
        /// times with the gap and offers to resynchronise. The gap is pcTime minus deviceTime, so
        /// it is negative when the device is ahead.
        /// </summary>
        private void bgwTimeCheck_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Result == null)
                return;

            List<object> result = (List<object>)e.Result;
            Device.Device dev = (Device.Device)result[0];
            DateTime deviceTime = Convert.ToDateTime(result[1]);

            DateTime pcTime = DateTime.Now;
            TimeSpan diff = pcTime.Subtract(deviceTime);
            DateTime lower = pcTime.AddMinutes(-10);
            DateTime upper = pcTime.AddMinutes(10);

            // Both bounds are strict, so a gap of exactly 10 minutes counts as out of time.
            bool inTime = (deviceTime < upper && deviceTime > lower);
            if (!inTime)
            {
                string timeMessage = "";

                // A gap of more than 7 whole days either way gets the fixed over-a-week text. A
                // gap of 7 days and 5 hours still falls through to the breakdown.
                if (diff.Days > 7 || diff.Days < -7)
                {
                    timeMessage = AppGlobalsModule.LoadStr("OverAWeek");
                }
                else
                {
                    // need to show what the difference is
                    if (diff.Days != 0)
                        timeMessage = timeMessage + diff.Days + " " + AppGlobalsModule.LoadStr("UNITDAYS") + " ";
                    // Example: a device 2 days 3 hours ahead gives Days -2, Hours -3 and Minutes
                    // 0. That builds "-2 <day unit> -3 <hour unit> ", and the Replace below turns
                    // it into "2 <day unit> 3 <hour unit> ". Seconds are never shown.
                    if (diff.Hours != 0)
                        timeMessage = timeMessage + diff.Hours + " " + AppGlobalsModule.LoadStr("UNITHOURS") + " ";
                    if (diff.Minutes != 0)
                        timeMessage = timeMessage + diff.Minutes + " " + AppGlobalsModule.LoadStr("UNITMINS");
                }

                timeMessage = timeMessage.Replace("-", ""); // Remove the -'ve sign as it adds no information for the user and just causes confusion

                if (AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("DateTimeMismatch") + Environment.NewLine + Environment.NewLine + AppGlobalsModule.LoadStr("PCTime") + ": " + pcTime + Environment.NewLine + AppGlobalsModule.LoadStr("DeviceTime") + ": " + deviceTime + Environment.NewLine + AppGlobalsModule.LoadStr("Discrepancy") + ": " + timeMessage + Environment.NewLine + Environment.NewLine + AppGlobalsModule.LoadStr("SynchroniseQuestion"), AppGlobalsModule.LoadStr("SynchroniseHeader"), MessageBoxButtons.YesNo) == DialogResult.Yes)
                {
                    AppGlobalsModule.OutMsg("Resynchronising Time");
                    // The request is dropped if a previous set is still running, since
                    // BackgroundWorker throws InvalidOperationException when started while busy.
                    if (!bgwTimeSet.IsBusy)
                        bgwTimeSet.RunWorkerAsync(dev);
                }
            }
        }

        /// <summary>
        /// Runs SetDateTime on the worker thread. Its result, read with Convert.ToBoolean, decides
        /// whether a failure is reported.
        /// </summary>
        private void bgwTimeSet_DoWork(object sender, DoWorkEventArgs e)
        {
            Device.Device dev = (Device.Device)e.Argument;
            e.Result = dev.SetDateTime();
        }

        /// <summary>
        /// A null Result converts to false, so a missing result is also reported as a failure.
        /// </summary>
        private void bgwTimeSet_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // We don't really care if this works or doesn't really, as long as it windges a quiet windge
            if (!Convert.ToBoolean(e.Result))
            {
                AppGlobalsModule.OutMsg("SynchroniseFailed", true);
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("SynchroniseFailed"));
            }
        }

        /// <summary>
        /// Switching is skipped only when the same page is already shown for the same active
        /// device, so a device change re-initialises even the same page. Otherwise the old page is
        /// removed from pnlPage and deinitialised before the new one gets the device and is
        /// initialised. The new page is recorded as active only after Init succeeds.
        /// </summary>
        public void SetActivePage(Page pg)
        {
            if (AppGlobals.ActivePage == pg && AppGlobals.ActivePage != null && AppGlobals.ActivePage.GetDevice() == AppGlobalsModule.ActiveDevice)
            {
                return;
            }

            if (AppGlobals.ActivePage != null)
            {
                pnlPage.Controls.Clear();
                AppGlobals.ActivePage.Deinit();
            }

            // The sidebar highlight moves before Init, so for a refused page the recursive call
            // below moves it back.
            pnlSideBar.SetActiveButton(pg);

            // SetDevice comes before Init so the page initialises for the current device.
            pg.SetDevice(AppGlobalsModule.ActiveDevice);
            try
            {
                pg.Init();
            }
            catch (UnauthorizedAccessException ex)
            {
                // A page the licence does not allow (pgServicing) refuses in Init: it is not
                // opened, and the page shown before comes back.
                AppGlobalsModule.OutMsg(ex.Message);
                Page previous = AppGlobals.ActivePage;
                // ActivePage is cleared first so the recursive call neither returns early on the
                // equality check nor deinitialises the previous page a second time. pnlPage was
                // already emptied, so the recursive call has to add the previous page again.
                AppGlobals.ActivePage = null;
                if (previous != null)
                    SetActivePage(previous);
                return;
            }
            pg.Dock = DockStyle.Fill;
            pnlPage.Controls.Add(pg);
            AppGlobals.ActivePage = pg;
        }

        /// <summary>
        /// Only one scan runs at a time. The Scanning flag set here is cleared in ScanComplete or,
        /// when no ports are configured, in DoScan. Each scan gets a new PortScanner.
        /// </summary>
        protected virtual void ScanPorts()
        {
            if (AppGlobals.Scanning)
                return;

            AppGlobals.Scanning = true;
            pnlSideBar.SetScanning(true);

            Scanner = new PortScanner();
            DoScan(Scanner);
        }

        /// <summary>
        /// Copies the scan settings into the scanner, marks ports already used by sidebar devices,
        /// then starts the scan type that matches Type. Results come back through the scanner
        /// events wired in the Scanner setter.
        /// </summary>
        protected void DoScan(PortScanner scan)
        {
            scan.StopScanOnFirst = AppGlobalsModule.AppSettings.StopScanOnFirst;
            scan.AllCOMPorts = AppGlobalsModule.AppSettings.ScanAllPorts;
            // BaudRates is cleared first so the list holds only the configured rates.
            scan.BaudRates.Clear();
            foreach (string baudRate in AppGlobalsModule.AppSettings.BaudRates)
                scan.BaudRates.Add(baudRate);
            scan.COMPorts = AppGlobalsModule.AppSettings.COMPorts;

            // Remove already existing COM ports from scanning list
            for (int i = 0; i < pnlSideBar.Devices.Count; i++)
            {
                // The inner loop reaches the device itself, at j equal to i at the latest, so
                // every sidebar device's port is added. Two devices on one port add that port
                // twice.
                string scanned = pnlSideBar.Devices[i].COMPort;
                for (int j = 0; j < pnlSideBar.Devices.Count; j++)
                {
                    if (scanned.Equals(pnlSideBar.Devices[j].COMPort))
                    {
                        scan.COMPortsAlreadyScanned.Add(scanned);
                        break;
                    }
                }
            }

            // With no ports configured the scanner is never started and ScanComplete is not
            // raised, so the scanning state set in ScanPorts is cleared here.
            if (scan.COMPorts.Count == 0)
            {
                AppGlobals.Scanning = false;
                pnlSideBar.SetScanning(false);
                return;
            }

            // The sidebar gets the scanner only after the empty-port check.
            pnlSideBar.SetScanner(scan);

            // Request scan
            scan.ModbusStart = AppGlobalsModule.AppSettings.MinModbusAddress;
            // The Modbus address range from settings is set before any scan type is started.
            scan.ModbusEnd = AppGlobalsModule.AppSettings.MaxModbusAddress;
            switch (this.Type)
            {
                case AppType.Portable:
                    {
                        scan.ScanPorts(PortScanner.ScanTypes.Gas);
                        break;
                    }
                case AppType.Fixed:
                    {
                        scan.ScanPorts(PortScanner.ScanTypes.TX);
                        break;
                    }
                case AppType.Panel:
                    {
                        scan.ScanPorts(PortScanner.ScanTypes.FireDetection);
                        break;
                    }
                case AppType.FGA:
                    {
                        // The FGA scan discards the configured baud rates and tries 9600 only.
                        scan.BaudRates.Clear();
                        scan.BaudRates.Add("9600");
                        scan.ScanPorts(PortScanner.ScanTypes.FGAFleet);
                        break;
                    }
                default:
                    {
                        AppGlobalsModule.RenrirenMessageBox("Unknown app type, cannot proceed");
                        break;
                    }
            }
        }

        /// <summary>
        /// Clears the active device only. The device itself stays in the sidebar.
        /// </summary>
        private void RequestDisconnect()
        {
            SetActiveDevice(null);
        }

        /// <summary>
        /// Removes the device from the sidebar. The active device is cleared only when it is the
        /// one being removed.
        /// </summary>
        private void RequestDisconnect(Device.Device dev)
        {
            pnlSideBar.DisconnectDevice(dev);
            // RequestDisconnect if the active device is the one being disconnected

            if (AppGlobalsModule.ActiveDevice == dev)
            {
                SetActiveDevice(null);
            }
        }

        /// <summary>
        /// Refused while a scan runs. A device picked in the dialog goes through SetActiveDevice
        /// like a scanned one, and cancelling (null) changes nothing. RequestOpen follows the same
        /// rules.
        /// </summary>
        protected virtual void RequestNew()
        {
            if (AppGlobals.Scanning)
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("ScanInProgress"));
                return;
            }

            var ps = AppGlobals.RenrirenSelectBox();

            if (ps != null)
                SetActiveDevice(ps);
        }

        protected virtual void RequestOpen()
        {
            if (AppGlobals.Scanning)
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("ScanInProgress"));
                return;
            }

            Device.Device dev = AppGlobals.RenrirenOpenBox();
            if (dev != null)
                SetActiveDevice(dev);
        }

        /// <summary>
        /// Each opening makes a new dialog. Assigning it through Registering moves the key-changed
        /// handler off the previous one.
        /// </summary>
        private void ShowRegisterDialog()
        {
            if (AppGlobals.Scanning)
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("ScanInProgress"));
                return;
            }

            Registering = new dlgRegister();
            Registering.ShowDialog(this);
        }

        /// <summary>
        /// After a licence key change, the home page, the sidebar layout and the menu's developer
        /// mode are refreshed.
        /// </summary>
        private void Registering_KeyChanged(object sender, EventArgs e)
        {
            AppGlobalsModule.OutMsg("LicenseKeyChanged", true);
            // Update the home page
            HomePage.Init();
            pnlSideBar.ResizeContents();

            pnlMenu.InitDevMode();
        }

        /// <summary>
        /// Maps menu buttons to actions. File_Save and Help_Manual show a not-implemented notice,
        /// Help_Updates does nothing, and unlisted values fall to the empty default.
        /// </summary>
        protected override void HandleMenuEvent(MenuPanel.MenuButtonType type)
        {
            AppGlobalsModule.OutMsg("Menu item clicked: " + type);

            switch (type)
            {
                case MenuPanel.MenuButtonType.File_Close:
                    {
                        Close();
                        break;
                    }

                case MenuPanel.MenuButtonType.File_New:
                    {
                        RequestNew();
                        break;
                    }

                case MenuPanel.MenuButtonType.File_Open:
                    {
                        RequestOpen();
                        break;
                    }

                case MenuPanel.MenuButtonType.File_Save:
                    {
                        AppGlobals.RenrirenNotImplemented();
                        break;
                    }

                // The scanner, if there is one, is told to drop the active device before the
                // selection is cleared. The device stays in the sidebar.
                case MenuPanel.MenuButtonType.Device_Disconnect:
                    {
                        if (Scanner != null)
                            Scanner.DisconnectDevice(AppGlobalsModule.ActiveDevice);

                        RequestDisconnect();
                        break;
                    }

                case MenuPanel.MenuButtonType.Device_Scan:
                    {
                        ScanPorts();
                        break;
                    }

                // About is created once in the constructor and shown again on each click.
                case MenuPanel.MenuButtonType.Help_About:
                    {
                        About.ShowDialog(this);
                        break;
                    }

                case MenuPanel.MenuButtonType.Help_Email:
                    {
                        if (AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("EmailSupportConfirm"), AppGlobalsModule.LoadStr("EmailSupport"), MessageBoxButtons.YesNo, AppGlobalsModule.DarkImage(My_Project.Resources.ic_local_post_office_black_18dp), true, "HelpEmail") == DialogResult.Yes)
                        {
                            AppGlobals.SendSupportHelpEmail();
                        }
                        break;
                    }

                case MenuPanel.MenuButtonType.Help_Manual:
                    {
                        AppGlobals.RenrirenNotImplemented();
                        break;
                    }

                case MenuPanel.MenuButtonType.Help_Register:
                    {
                        ShowRegisterDialog();
                        break;
                    }

                case MenuPanel.MenuButtonType.Help_Updates:
                    {
                        break;
                    }
                // Nothing right now
                case MenuPanel.MenuButtonType.Help_Website:
                    {
                        if (AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("SupportWebsiteConfirm"), AppGlobalsModule.LoadStr("SupportWebsite"), MessageBoxButtons.YesNo, AppGlobalsModule.DarkImage(My_Project.Resources.ic_language_black_18dp), true, "HelpWebsite") == DialogResult.Yes)
                        {
                            AppGlobals.OpenSupportWebsite();
                        }
                        break;
                    }

                case MenuPanel.MenuButtonType.Help_FirstRun:
                    {
                        // Made on first use, and again once a closed one has been disposed.
                        if (FirstRun == null || FirstRun.IsDisposed)
                            FirstRun = new dlgFirstRun();

                        FirstRun.Show();
                        FirstRun.BringToFront();
                        break;
                    }

                case MenuPanel.MenuButtonType.Tools_Settings:
                    {
                        using (var settingsDlg = GetSettingsDialog())
                        {
                            settingsDlg.ShowDialog(this);
                        }

                        break;
                    }

                // Shows the output window created in the constructor and brings it to the front.
                case MenuPanel.MenuButtonType.Tools_Output:
                    {
                        AppGlobals.Output.Show();
                        AppGlobals.Output.BringToFront();
                        break;
                    }

                case MenuPanel.MenuButtonType.Tools_Database:
                    {
                        // Remembers the selected report's Key, shows the database dialog, then
                        // rebuilds the report list and reselects that key. Example: if report 42
                        // was selected and then deleted in the dialog, the search fails and the
                        // first item is selected. With nothing selected before (key -1), no item
                        // is selected. An empty list clears the viewer.
                        Device.UserDatabaseComms.ReportInfo report = null;
                        int currentReport = -1;
                        bool newDataSelected = false;

                        if (AppGlobals.ActivePage is pgReports)
                        {
                            // Record the active report
                            ListViewExItem selItem = ReportsPage.lvwReports.SelectedItem;
                            // The ?. gives null when nothing is selected, so currentReport stays
                            // -1.
                            report = (Device.UserDatabaseComms.ReportInfo)selItem?.Tag;
                            if (report != null)
                                currentReport = report.Key;
                        }

                        DBManage = new dlgDatabaseManagement();
                        DBManage.ShowDialog(this);
                       
                        // Derived forms refresh their own database lists here. The base version
                        // does nothing.
                        RefreshDatabaseLists();

                        if (AppGlobals.ActivePage is pgReports)
                        {
                            // The wait cursor stays on while the reports page reinitialises and
                            // reselects, and is cleared after both branches below.
                            UseWaitCursor = true;
                            // Refresh
                            ReportsPage.Init();
                            if (ReportsPage.lvwReports.Items.Count > 0)
                            {
                                ReportsPage.Refresh();
                                if (currentReport != -1)
                                {
                                    // Find it
                                    for (int i = 0; i < ReportsPage.lvwReports.Items.Count; i++)
                                    {
                                        if (((Device.UserDatabaseComms.ReportInfo)ReportsPage.lvwReports.Items[i].Tag).Key == currentReport)
                                        {
                                            ReportsPage.lvwReports.SelectedItem = ReportsPage.lvwReports.Items[i];
                                            ReportsPage.lvwReports.Select();
                                            ReportsPage.lvwReports.Refresh();
                                            ReportsPage.rptViewer.RefreshReport();
                                            newDataSelected = true;
                                            break;
                                        }
                                    }
                                }

                                if (!newDataSelected && currentReport != -1)
                                {
                                    // Select first item
                                    ReportsPage.lvwReports.SelectedItem = ReportsPage.lvwReports.Items[0];
                                    ReportsPage.lvwReports.Select();
                                    ReportsPage.lvwReports.Refresh();
                                    ReportsPage.rptViewer.RefreshReport();
                                }
                            }
                            else
                            {
                                ReportsPage.rptViewer.Clear();
                            }
                            UseWaitCursor = false;
                        }
                        break;
                    }

                case MenuPanel.MenuButtonType.View_NoBorder:
                    {
                        // The View items only flip the stored flag. The visible change is made by
                        // the LocalAppSettings handler bound to the matching change event.
                        AppGlobalsModule.AppSettings.BorderMode = !AppGlobalsModule.AppSettings.BorderMode;
                        break;
                    }

                case MenuPanel.MenuButtonType.View_DisableTransitions:
                    {
                        AppGlobalsModule.AppSettings.DisableTransitions = !AppGlobalsModule.AppSettings.DisableTransitions;
                        break;
                    }

                case MenuPanel.MenuButtonType.View_SidebarCollapse:
                    {
                        AppGlobalsModule.AppSettings.CollapseSidebar = !AppGlobalsModule.AppSettings.CollapseSidebar;
                        break;
                    }

                case MenuPanel.MenuButtonType.Tools_Reprogram:
                    {
                        UpgradeFirmware();
                        break;
                    }

                // The fleet dialog is shown modally and disposed by the using block when it
                // closes.
                case MenuPanel.MenuButtonType.Tools_FGAFleet:
                    {
                        using(dlgFGAFleet dlg = new dlgFGAFleet())
                            dlg.ShowDialog();
                        break;
                    }

                // Each demo item disconnects every sidebar device and then loads an example fleet
                // file from the device database folder. It loads through a database dialog that is
                // never shown, then refreshes the sidebar fleet.
                case MenuPanel.MenuButtonType.Demo_GasPro:
                    {
                        // Clear all devices
                        foreach (Device.Device dev in pnlSideBar.Devices)
                        {
                            // Close device and remove it from the open list
                            pnlSideBar.DisconnectDevice(dev);
                        }
                        DBManage = new dlgDatabaseManagement();
                        DBManage.LoadFleet(System.IO.Path.Combine(AppGlobalsModule.AppSettings.DeviceDatabaseFolder, "example.xml"));
                        pnlSideBar.RefreshCurrentFleet();
                        break;
                    }

                case MenuPanel.MenuButtonType.Demo_IQ:
                    {
                        // Clear all devices
                        foreach (Device.Device dev in pnlSideBar.Devices)
                        {
                            // Close device and remove it from the open list
                            pnlSideBar.DisconnectDevice(dev);
                        }
                        DBManage = new dlgDatabaseManagement();
                        DBManage.LoadFleet(System.IO.Path.Combine(AppGlobalsModule.AppSettings.DeviceDatabaseFolder, "iqexample.xml"));
                        pnlSideBar.RefreshCurrentFleet();
                        break;
                    }


                default:
                    {
                        break;
                    }
            }
        }

        /// <summary>
        /// A null device clears the selection at once. Otherwise the choice is confirmed by a ping.
        /// The handler waits, pumping messages, until any running keep-alive finishes, because
        /// RunWorkerAsync throws on a busy worker. It then pings the chosen device, and
        /// bgwKeepAlive_RunWorkerCompleted selects it only if it answers.
        /// </summary>
        private void pnlSideBar_RequestActive(object sender, DeviceEventArgs e)
        {
            if (e.Device == null)
            {
                AppGlobalsModule.OutMsg("Deselected device");
                SetActiveDevice(null);
                return;
            }

            while (bgwKeepAlive.IsBusy)
                AppGlobalsModule.DoEvents();

            AppGlobalsModule.OutMsg("Selected device: " + e.Device.Type + ", " + e.Device.Serial);
            bgwKeepAlive.RunWorkerAsync(e.Device);
        }

        /// <summary>
        /// Frees the serial port without removing the device. One device type uses its own comms
        /// close, and every other type uses ClosePort.
        /// </summary>
        private void pnlSideBar_ReleaseCOMPortRequest(object sender, DeviceEventArgs e)
        {
            if (e.Device != null)
            {
                if (e.Device.Type == DeviceType.SprintPro)
                    ((SprintProDevice)e.Device).CloseSprintProComms();
                else
                    e.Device.ClosePort();
            }
        }

        private void pnlSideBar_RequestScan(object sender, EventArgs e)
        {
            ScanPorts();
        }

        /// <summary>
        /// For the device type with its own comms, closing goes through the scanner when one
        /// exists; other types close their port directly. Either way the device is then removed
        /// from the sidebar and, if it was active, deselected.
        /// </summary>
        private void pnlSideBar_RequestDisconnect(object sender, DeviceEventArgs e)
        {
            if (e.Device != null)
            {
                if (e.Device.Type == DeviceType.SprintPro)
                {
                    var sprintPro = (SprintProDevice)e.Device;
                    if (Scanner != null)
                        Scanner.DisconnectDevice(sprintPro);
                }
                else
                    e.Device.ClosePort();
            }

            RequestDisconnect(e.Device);
        }

        /// <summary>
        /// The sender is recognised by its exact runtime type name, so a subclass of SidebarButton
        /// would take the home branch. Any other sender returns to HomePage.
        /// </summary>
        private void pnlSideBar_ButtonClicked(object sender, EventArgs e)
        {
            if (sender.GetType().Name.Equals("SidebarButton"))
            {
                Control c = (Control)sender;
                AppGlobalsModule.OutMsg("Changed page: " + c.Text);
                var btn = (SidebarButton)sender;
                SetActivePage(btn.Page);
            }
            else
            {
                AppGlobalsModule.OutMsg("Changed page: Home");
                SetActivePage(HomePage);
            }
        }

        /// <summary>
        /// Requires Scanner to have been set by an earlier ScanPorts call.
        /// </summary>
        protected virtual void pnlSideBar_ScanStopRequested(object sender, EventArgs e)
        {
            AppGlobalsModule.OutMsg(AppGlobalsModule.LoadStr("ScanCancelled"), true);
            Scanner.StopScan();
        }

        /// <summary>
        /// Requires a calibrate page for the active device. The page is shown first, then switched
        /// to its bump tab.
        /// </summary>
        private void Sidebar_BumpPage(object sender, EventArgs e)
        {
            var page = CalibratePages[AppGlobalsModule.ActiveDevice];
            SetActivePage(page);
            page.SetTabPage(pgCalibrate.ToolIdentifier.Bump);
        }

        /// <summary>
        /// Fixed builds open the calibrate tab. Portable builds open the status page below a
        /// Service licence and the service page from Service upward, comparing licence types by
        /// enum order. Other app types ignore the request.
        /// </summary>
        private void Sidebar_CalPage(object sender, EventArgs e)
        {
            switch (Type)
            {
                case AppType.Fixed:
                    {
                        var page = CalibratePages[AppGlobalsModule.ActiveDevice];
                        SetActivePage(page);
                        page.SetTabPage(pgCalibrate.ToolIdentifier.Calibrate);
                        break;
                    }

                case AppType.Portable:
                    {
                        if (AppGlobalsModule.AppLicenseManager.Type < LicenseManager.LicenseType.Service)
                        {
                            var page = StatusPages[AppGlobalsModule.ActiveDevice];
                            SetActivePage(page);
                            break;
                        }
                        else
                        {
                            SetActivePage(ServicePage);
                            break;
                        }
                    }
            }
        }

        private void Sidebar_StatusPage(object sender, EventArgs e)
        {
            var page = StatusPages[AppGlobalsModule.ActiveDevice];
            SetActivePage(page);
        }

        private void Sidebar_LicensingPage(object sender, EventArgs e)
        {
            ShowRegisterDialog();
        }

        protected virtual void Sidebar_UpgradeDlg(object sender, EventArgs e)
        {
            UpgradeFirmware();
        }

        /// <summary>
        /// Requires an active device that supports the bootloader feature. It then opens the
        /// service page with the keep-alive timer paused during the switch and restored to its
        /// earlier state afterwards. While that page is active, the keep-alive tick and the
        /// notification tick skip their device polls.
        /// </summary>
        private void UpgradeFirmware()
        {
            if (AppGlobalsModule.ActiveDevice == null)
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("NoDeviceSelected"));
                return;
            }

            if (!AppGlobalsModule.ActiveDevice.SupportsFeature(FeatureType.Bootloader))
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("DeviceNotSupported"));
                return;
            }

            bool keepAliveEnabled = tmrKeepAlive.Enabled;
            tmrKeepAlive.Enabled = false;

            var page = ServicePage;
            SetActivePage(page);
            tmrKeepAlive.Enabled = keepAliveEnabled;
        }

        /// <summary>
        /// FirstScan marks that this scan has not reported a device yet.
        /// </summary>
        private void Scanner_ScanStarting(object sender, EventArgs e)
        {
            FirstScan = true;
            AppGlobalsModule.OutMsg("ScanStarting", true);
        }

        /// <summary>
        /// Logs the find, then either activates the device or adds it to the sidebar. A device is
        /// activated when it is the first of the scan and AutoAcceptFirst is on, or whenever
        /// nothing is active yet. For example, with AutoAcceptFirst off and no active device, each
        /// detection goes to SetActiveDevice until one becomes active.
        /// </summary>
        private void Scanner_DeviceDetected(object sender, DeviceEventArgs e)
        {
            // Detected objects
            string id = e.Device.Identifier;
            string com = e.Device.COMPort;
            string addr = Convert.ToString(e.Device.ModbusAddress);
            AppGlobalsModule.OutMsg("DeviceDetected", true);
            AppGlobalsModule.OutMsg(id + ", " + com + ", Modbus " + addr);

            // When there's only one device on a sequential or random scan
            if ((AppGlobalsModule.AppSettings.AutoAcceptFirst && FirstScan) || AppGlobalsModule.ActiveDevice == null)
            {
                SetActiveDevice(e.Device);
            }
            else
            {
                // Add to Sidebar
                pnlSideBar.AddDevice(e.Device, true);
            }

            FirstScan = false;
        }

        private void Scanner_PortFailed(object sender, COMPortEventArgs e)
        {
            // Not sure whether we need to do anything with this
        }

        /// <summary>
        /// Forwards to the virtual ScanComplete so that derived forms can change end-of-scan
        /// handling.
        /// </summary>
        private void Scanner_ScanComplete(object sender, DeviceListEventArgs e)
        {
            ScanComplete(sender, e);
        }

        /// <summary>
        /// Clears the scan state set in ScanPorts. It reports that no devices were found only when
        /// the scan found none and nothing is active, so a rescan with a device already open stays
        /// quiet.
        /// </summary>
        protected virtual void ScanComplete(object sender, DeviceListEventArgs e)
        {
            AppGlobals.Scanning = false;
            pnlSideBar.SetScanning(false);

            if (e.Devices.Count == 0 && AppGlobalsModule.ActiveDevice == null)
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("NoDevicesFound"));
                AppGlobalsModule.OutMsg("NoDevicesFound", true);
            }
        }

        /// <summary>
        /// Forwards each message from the current Device to the output log.
        /// </summary>
        private void Device_OutputMessage(object sender, MessageEventArgs e)
        {
            // Hack to stop stack overflows being thrown on startup
            if (AppGlobals.Output == null)
                return;
            AppGlobalsModule.OutMsg(e.Message);
        }

        /// <summary>
        /// The guards run in order: setting off, no Device, service page shown, worker busy. When a
        /// ping does go out, the timer is stopped. It restarts when the completion handler sees a
        /// good answer or when a device is selected, so pings never overlap.
        /// </summary>
        private void tmrKeepAlive_Tick(object sender, EventArgs e)
        {
            // Keep alive is used to send a ping to devices periodically to ensure that
            // we don't lose the connection to a device.
            if (!AppGlobalsModule.AppSettings.KeepAlive)
                return;
            if (Device == null)
                return;

            // Don't ping the device while the service page is active.
            if (AppGlobals.ActivePage == ServicePage)
                return;

            if (bgwKeepAlive.IsBusy)
                return;

            tmrKeepAlive.Enabled = false;
            bgwKeepAlive.RunWorkerAsync();
        }

        /// <summary>
        /// With an argument, the device from the sidebar is pinged; without one, the Device
        /// property is pinged. Any exception from AreYouThere, including the NullReferenceException
        /// from a null device, counts as not alive. The result is a two-item list of the device and
        /// the answer.
        /// </summary>
        private void bgwKeepAlive_DoWork(object sender, DoWorkEventArgs e)
        {
            List<object> result = new List<object>();

            Device.Device dev = null;
            bool alive = false;
            if (e.Argument != null)
            {
                dev = (Device.Device)e.Argument;
            }
            else
            {
                dev = this.Device;
            }
            result.Add(dev);

            try
            {
                alive = dev.AreYouThere();
            }
            catch (Exception)
            {
                alive = false;
            }
            result.Add(alive);

            e.Result = result;
        }

        /// <summary>
        /// A result for the current Device is a keep-alive: failure reports the lost connection and
        /// clears the selection and the UI lock, while success restarts the timer. A result for any
        /// other device is a selection check from pnlSideBar_RequestActive: if the device answered
        /// it becomes active, otherwise a could-not-connect message is shown.
        /// </summary>
        private void bgwKeepAlive_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            List<object> result = (List<object>)e.Result;
            Device.Device dev = (Device.Device)result[0];
            bool alive = Convert.ToBoolean(result[1]);

            if (dev == this.Device)
            {
                if (!alive)
                {
                    AppGlobals.ConnectionLost();
                    AppGlobals.OutMsg("ConnectionLost", true);
                    SetActiveDevice(null);
                    AppGlobals.SetUILock(false); // If we fail, clear any locks
                    return;
                }
                else
                {
                    tmrKeepAlive.Enabled = true;
                    return;
                }
            }

            if (!alive)
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("CouldNotConnect"), "DEFAULT", MessageBoxButtons.OK, null, false, "");
                return;
            }
            else
            {
                // The user probably changed selection during the poll time
                SetActiveDevice(dev);
            }
        }

        /// <summary>
        /// Keeps the menu's output entry in step with the window being closed.
        /// </summary>
        private void Output_CloseOccurred(object sender, EventArgs e)
        {
            pnlMenu.SetOutput(false);
        }

        /// <summary>
        /// The logo opens the same About dialog as Help_About.
        /// </summary>
        protected override void pnlBarLogo_RequestAbout(object sender, EventArgs e)
        {
            About.ShowDialog(this);
        }

        private void LocalAppSettings_DisableTransitionsChanged(object sender, EventArgs e)
        {
            pnlMenu.SetDisableTransitions(AppGlobalsModule.AppSettings.DisableTransitions);
        }

        private void LocalAppSettings_CollapseSidebarChanged(object sender, EventArgs e)
        {
            pnlMenu.SetSidebarCollapsed(AppGlobalsModule.AppSettings.CollapseSidebar);
            pnlSideBar.Collapsed = AppGlobalsModule.AppSettings.CollapseSidebar;
        }

        /// <summary>
        /// Border mode is applied both to the menu and to the window frame through
        /// SetCustomBorderMode.
        /// </summary>
        private void LocalAppSettings_BorderModeChanged(object sender, EventArgs e)
        {
            pnlMenu.SetRenrirenBorder(AppGlobalsModule.AppSettings.BorderMode);
            SetCustomBorderMode(AppGlobalsModule.AppSettings.BorderMode);
        }

        /// <summary>
        /// The licence and update checks run on every tick, with or without a device. The device
        /// poll runs only when a device is active and the service page is not shown. The
        /// registration notice appears from 7 days before licence expiry onward, except on Standard
        /// licences. Example: expiry on day 20 gives day 13, so the notice shows after day 13;
        /// before that, any device-less registration notices are removed.
        /// </summary>
        private void tmrNotifications_Tick(object sender, EventArgs e)
        {
            if (AppGlobalsModule.AppLicenseManager.LicenseExpiryDate.AddDays(-7) < DateTime.Now && AppGlobalsModule.AppLicenseManager.Type != LicenseManager.LicenseType.Standard)
            {
                AppGlobalsModule.AddSidebarMessage(null, 1, NotificationType.Registration);
            }
            else
            {
                var messages = pnlSideBar.GetMessages(null).Where(x => x.Device == null && x.Type == NotificationType.Registration);
                foreach (SidebarMessage msg in messages)
                {
                    msg.Visible = false;
                    pnlSideBar.Controls.Remove(msg);
                }
            }

            if (AppGlobalsModule.NewVersionAvailable())
            {
                AppGlobalsModule.AddSidebarMessage(null, 1, NotificationType.SoftwareUpdate);
            }

            if (AppGlobalsModule.ActiveDevice == null)
                return;
            if (AppGlobals.ActivePage == ServicePage)
                return;

            // Skipped while a previous poll is still running.
            if (!bgwNotifications.IsBusy)
                bgwNotifications.RunWorkerAsync();
        }

        /// <summary>
        /// One-shot: the scan starts on the first tick and the timer stops, 2500 ms after Load
        /// started it.
        /// </summary>
        private void tmrScanOnStartup_Tick(object sender, EventArgs e)
        {
            ScanPorts();
            tmrScanOnStartup.Stop();
        }

        /// <summary>
        /// The result is an empty list unless a device is active when the worker runs. The active
        /// device is read again here, so it may differ from the one present at the tick.
        /// </summary>
        private void bgwNotifications_DoWork(object sender, DoWorkEventArgs e)
        {
            e.Result = new List<NotificationData>();
            if (AppGlobalsModule.ActiveDevice != null)
                e.Result = AppGlobalsModule.ActiveDevice.GetNotifications();
        }

        /// <summary>
        /// Adds each reported notification to the sidebar, leaving out SIL3 ones below a Service
        /// licence. It then removes the active device's sidebar messages whose type no longer
        /// appears in the report, matching by type alone. Below a Service licence, SIL3 messages
        /// are never removed here, because the removal loop skips that type just as the add loop
        /// does.
        /// </summary>
        private void bgwNotifications_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            List<NotificationData> messages = (List<NotificationData>)e.Result;

            foreach (NotificationData msg in messages)
            {
                if (msg.Type != NotificationType.SIL3 || AppGlobalsModule.AppLicenseManager.Type >= LicenseManager.LicenseType.Service)
                {
                    AppGlobals.AddSidebarMessage(msg.Device, msg.Level, msg.Type);
                }
            }
            // Delete now invalid ones
            foreach (SidebarMessage msg in pnlSideBar.GetMessages(AppGlobalsModule.ActiveDevice))
            {
                NotificationType type = msg.Type;
                bool found = false;
                if (type != NotificationType.SIL3 || AppGlobalsModule.AppLicenseManager.Type >= LicenseManager.LicenseType.Service)
                {
                    foreach (NotificationData n in messages)
                    {
                        if (n.Type == type)
                            found = true;
                    }

                    if (!found)
                    {
                        // Delete it
                        pnlSideBar.pnlMessages.Controls.Remove(msg);
                        pnlSideBar.SetMessagesSize();
                    }
                }
            }
        }

        /// <summary>
        /// Stop then Start restarts the 5000 ms countdown, so the next notification poll comes a
        /// full interval after an acknowledgement.
        /// </summary>
        private void pnlSideBar_AcknowledgeOccurred(object sender, EventArgs e)
        {
            tmrNotifications.Stop();
            tmrNotifications.Start();
        }

        private void frmMain_SizeChanged(object sender, EventArgs e)
        {
            ShowIcon = true;
            Icon = this.Icon;
        }
        /// <summary>
        /// Called after the database dialog closes. It is empty in the base form, for derived forms
        /// to refresh lists that depend on the database.
        /// </summary>
        protected virtual void RefreshDatabaseLists()
        {
            
        }
    }
}
