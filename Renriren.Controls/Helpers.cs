/*
 * Paints a custom border on a control's window frame and keeps the application's settings in a
 * persisted XML store. CustomDrawHandler is driven by a control: OnResize forces a frame repaint
 * through RedrawWindow, PreHandleMessage flags the two paint messages, and WndProc draws a
 * three-pixel gradient rectangle straight onto the window device context, preferring error colours
 * over hover colours. Settings loads its values in its constructor through GetSetting, each with a
 * default string, and converts them to the property types. SaveSettings writes most of them back,
 * while chart colours and the licence key have their own save methods. Three interface properties
 * raise change events from their setters, including while loading.
 */
using Renriren.Device;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Reflection;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Runtime.InteropServices;
using Microsoft.Win32;
using System.Resources;

namespace Renriren.Controls
{
    /// <summary>
    /// Holds no state: every call works only on the handle, message and control passed in, so one
    /// instance can serve several controls.
    /// </summary>
    public class CustomDrawHandler
    {
        #region Native Methods

        /// <summary>
        /// Returns a device context covering the whole window, non-client frame included, which is
        /// what lets WndProc paint outside the client area; it must be paired with ReleaseDC.
        /// </summary>
        [DllImport("User32.dll")]
        static extern IntPtr GetWindowDC(IntPtr hWnd);

        /// <summary>
        /// Gives back a device context obtained from GetWindowDC for the same window handle.
        /// </summary>
        [DllImport("user32.dll")]
        static extern bool ReleaseDC(IntPtr hWnd, IntPtr hDC);

        /// <summary>
        /// Bit flags for RedrawWindow; each value is a single bit, so they combine with the |
        /// operator, as OnResize does.
        /// </summary>
        [Flags()]
        enum RedrawWindowFlags : uint
        {
            /// <summary>
            /// Invalidates the rectangle or region that you specify in lprcUpdate or hrgnUpdate.
            /// You can set only one of these parameters to a non-NULL value. If both are NULL, RDW_INVALIDATE invalidates the entire window.
            /// </summary>
            Invalidate = 0x1,

            /// <summary>Causes the OS to post a WM_PAINT message to the window regardless of whether a portion of the window is invalid.</summary>
            InternalPaint = 0x2,

            /// <summary>
            /// Causes the window to receive a WM_ERASEBKGND message when the window is repainted.
            /// Specify this value in combination with the RDW_INVALIDATE value; otherwise, RDW_ERASE has no effect.
            /// </summary>
            Erase = 0x4,

            /// <summary>
            /// Validates the rectangle or region that you specify in lprcUpdate or hrgnUpdate.
            /// You can set only one of these parameters to a non-NULL value. If both are NULL, RDW_VALIDATE validates the entire window.
            /// This value does not affect internal WM_PAINT messages.
            /// </summary>
            Validate = 0x8,

            /// <summary>
            /// Suppresses pending internal WM_PAINT messages; paint messages caused by an invalid
            /// area are not affected.
            /// </summary>
            NoInternalPaint = 0x10,

            /// <summary>Suppresses any pending WM_ERASEBKGND messages.</summary>
            NoErase = 0x20,

            /// <summary>Excludes child windows, if any, from the repainting operation.</summary>
            NoChildren = 0x40,

            /// <summary>Includes child windows, if any, in the repainting operation.</summary>
            AllChildren = 0x80,

            /// <summary>Causes the affected windows (as specified by the RDW_ALLCHILDREN and RDW_NOCHILDREN values) to receive WM_PAINT messages before the RedrawWindow returns, if necessary.</summary>
            UpdateNow = 0x100,

            /// <summary>
            /// Causes the affected windows (as specified by the RDW_ALLCHILDREN and RDW_NOCHILDREN values) to receive WM_NCPAINT and WM_ERASEBKGND messages, if necessary, before the function returns.
            /// WM_PAINT messages are received if they are necessary.
            /// </summary>
            EraseNow = 0x200,

            /// <summary>
            /// Sends WM_NCPAINT when the non-client frame lies in the update region; used with
            /// Invalidate in OnResize so the border is repainted.
            /// </summary>
            Frame = 0x400,

            /// <summary>
            /// Keeps WM_NCPAINT from being sent, the reverse of Frame.
            /// </summary>
            NoFrame = 0x800
        }

        /// <summary>
        /// OnResize passes both update arguments as IntPtr.Zero, so the whole window is taken as
        /// the update region.
        /// </summary>
        [DllImport("user32.dll")]
        private static extern bool RedrawWindow(IntPtr hWnd, IntPtr lprcUpdate, IntPtr hrgnUpdate, RedrawWindowFlags flags);

        #endregion

        /// <summary>
        /// Meant to run after a control's size changes: the border drawn by WndProc is sized from
        /// the old width and height, so the frame has to be repainted at once.
        /// </summary>
        public void OnResize(IntPtr handle)
        {
            // user32 is not there under Mono, which redraws the frame itself.
            try
            {
                // Invalidate with no rectangle or region marks the whole window, Frame adds the
                // frame so WM_NCPAINT follows, and UpdateNow delivers the paint messages before
                // this call returns rather than later from the queue.
                RedrawWindow(handle, IntPtr.Zero, IntPtr.Zero, RedrawWindowFlags.Invalidate | RedrawWindowFlags.UpdateNow | RedrawWindowFlags.Frame);
            }
            catch (EntryPointNotFoundException)
            {
            }
        }

        /// <summary>
        /// Reports whether a message is one of the two paint messages and leaves the caller to act
        /// on it; for example 0x000F and 0x0085 give true, while 0x0200 gives false.
        /// </summary>
        public bool PreHandleMessage(ref Message m)
        {
            // WM_PAINT
            if (m.Msg == 0x000F)
            {
                // The message itself is left unchanged; only the returned flag marks it.
                return true;
            }

            // Handle the non-client area (that left-over unpainted area on the outside, that save as when a title bar is drawn).
            // Listening for WM_NCPAINT and by swallowing it before it arrives, we effectively kill off any drawing of space on the limits of the control's boundary
            // WM_NCPAINT == 0x0085
            if (m.Msg == 0x85)
            {
                // Returned for WM_NCPAINT as well, the message OnResize provokes through the Frame
                // flag.
                return true;
            }

            // Every other message falls through here, including WM_ERASEBKGND (0x0014).
            return false;
        }

        /// <summary>
        /// Draws the border over the frame: bError wins over bChanged, and with both false nothing
        /// is drawn, but the device context is still fetched and released. ctrl supplies only its
        /// Width and Height, so it has to be the control that owns m.HWnd; the colours are read
        /// from the active colour theme on each call, so a theme change shows at the next paint.
        /// </summary>
        public void WndProc(ref Message m, bool bChanged, Control ctrl, bool bError = false)
        {
            IntPtr hDC;
            // user32 is not there under Mono: the border is then left as drawn.
            try
            {
                // An EntryPointNotFoundException here returns before any drawing, so no device
                // context is held and ReleaseDC is not needed.
                hDC = GetWindowDC(m.HWnd);
            }
            catch (EntryPointNotFoundException)
            {
                return;
            }
            // The Graphics is disposed at the end of this block, before ReleaseDC runs, so GDI+
            // has finished with the handle before it is given back.
            using (Graphics g = Graphics.FromHdc(hDC))
            {
                // Change the border if there's an error
                if (bError)
                {
                    // The gradient runs diagonally from the top-left corner to the bottom-right.
                    // For a 100 by 20 control the brush spans (0,0) to (99,19) and the rectangle
                    // is 0,0,99,19, so its right and bottom edges sit on the last pixel column and
                    // row. The 3-pixel pen is centred on that outline, so part of its width falls
                    // outside the window and is clipped.
                    using (LinearGradientBrush brErr = new LinearGradientBrush(new Point(0, 0), new Point(ctrl.Width - 1, ctrl.Height - 1), AppGlobalsModule.ActiveColourTheme.ErrorText, AppGlobalsModule.ActiveColourTheme.MouseOver.MidBottom))
                    using (Pen penErr = new Pen(brErr, 3))
                    {
                        g.DrawRectangle(penErr, new Rectangle(0, 0, ctrl.Width - 1, ctrl.Height - 1));
                    }
                }

                // Change the border if the control is being hovered over
                else if (bChanged)
                {
                    // Same geometry as the error case, only with the two hover colours from the
                    // theme.
                    using (LinearGradientBrush brChg = new LinearGradientBrush(new Point(0, 0), new Point(ctrl.Width - 1, ctrl.Height - 1), AppGlobalsModule.ActiveColourTheme.MouseOver.Bottom, AppGlobalsModule.ActiveColourTheme.MouseOver.MidBottom))
                    using (Pen penChg = new Pen(brChg, 3))
                    {
                        g.DrawRectangle(penChg, new Rectangle(0, 0, ctrl.Width - 1, ctrl.Height - 1));
                    }
                }
            }

            // Each GetWindowDC call must be matched by ReleaseDC on the same handle; every path
            // that got a context reaches this line.
            ReleaseDC(m.HWnd, hDC);
        }
    }

    // Settings class: application settings stored in an XML file
    public class Settings : XmlDocument
    {
        // Startup settings
        public bool ScanOnStartup { get; set; }
        public bool StopScanOnFirst { get; set; }
        public bool AutoAcceptFirst { get; set; }
        public bool MuteOnDetect { get; set; }

        // General
        public bool TidyUp { get; set; } = true;                // Perform app cleanups at startup
        public string Language { get; set; }
        public bool FirstRun { get; set; } = true;          // First run flag: has the application been run before?

        // Interface settings
        private bool _DisableTransitions;
        /// <summary>
        /// Raised from the setter on every assignment, even when the value is unchanged, with null
        /// passed as the EventArgs. The constructor's load runs before anyone can subscribe, so
        /// handlers only see later assignments or later calls to LoadSettings.
        /// </summary>
        public event EventHandler<EventArgs> DisableTransitionsChanged;
        public bool DisableTransitions
        {
            get { return _DisableTransitions; }
            set
            {
                // The field is stored before the event is raised, so a handler reading
                // DisableTransitions sees the new value.
                _DisableTransitions = value;
                if (this.DisableTransitionsChanged != null)
                {
                    this.DisableTransitionsChanged(this, null);
                }
            }
        }
        private bool _CollapseSidebar;
        public event EventHandler<EventArgs> CollapseSidebarChanged;
        public bool CollapseSidebar
        {
            get { return _CollapseSidebar; }
            set
            {
                // Same pattern as DisableTransitions: the field is stored first, then
                // CollapseSidebarChanged is raised with null arguments on every assignment.
                _CollapseSidebar = value;
                if (this.CollapseSidebarChanged != null)
                {
                    this.CollapseSidebarChanged(this, null);
                }
            }
        }

        private bool _BorderMode;
        public event EventHandler<EventArgs> BorderModeChanged;
        public bool BorderMode
        {
            get { return _BorderMode; }
            set
            {
                // Same pattern again. LoadSettings assigns this property, so calling LoadSettings
                // on a live instance fires BorderModeChanged to current subscribers.
                _BorderMode = value;
                if (this.BorderModeChanged != null)
                {
                    this.BorderModeChanged(this, null);
                }
            }
        }

        private TabletModeSetting _TabletMode;

        public TabletModeSetting TabletMode
        {
            get
            {
                return TabletModeSetting.EnabledNormal;
            }
            set
            {
                _TabletMode = value;
            }
        }

        /// <summary>
        /// Stored under the "Tablet" key. Enum.Parse in LoadSettings accepts either the names or
        /// their numbers, so "EnabledLarge" and "2" load the same value.
        /// </summary>
        public enum TabletModeSetting
        {
            Disabled,
            EnabledNormal,
            EnabledLarge
        }

        // Chart settings - gas, analogue output
        public bool ChartGasReading { get; set; }
        public bool ChartAOutReading { get; set; }
        public bool ChartRawReading { get; set; }
        public bool ChartRawAvgReading { get; set; }

        // Colours in an array to make saving/restoring easier
        Color[] ChartColours = new Color[8];

        /// <summary>
        /// idx must be 0 to 7, the length of ChartColours; any other index throws
        /// IndexOutOfRangeException.
        /// </summary>
        public Color get_ChartGasColour(int idx)
        {
            return ChartColours[idx];
        }

        /// <summary>
        /// Writes straight into the array; nothing is persisted until SaveColours runs.
        /// </summary>
        public void set_ChartGasColour(int idx, Color value)
        {
            ChartColours[idx] = value;
        }

        // Legacy colour getters/setters - these use the colour array with a fixed index
        public Color ChartGasColour
        {
            // Slot 0 is the same slot get_ChartGasColour(0) reads. The named properties below map
            // slots 1 to 3 in the same way, and slots 4 to 7 are reachable only by index.
            get { return ChartColours[0]; }
            set { ChartColours[0] = value; }
        }

        public Color ChartAOutColour
        {
            get { return ChartColours[1]; }
            set { ChartColours[1] = value; }
        }

        public Color ChartRawColour
        {
            get { return ChartColours[2]; }
            set { ChartColours[2] = value; }
        }

        public Color ChartRawAvgColour
        {
            get { return ChartColours[3]; }
            set { ChartColours[3] = value; }
        }

        //  Chart history
        public int ChartHistory { get; set; }

        // Chart update resolution
        public int ChartResolution { get; set; }

        // COM ports
        private List<string> _COMPorts = new List<string>();
        /// <summary>
        /// Getter only: callers edit the returned list in place. LoadSettings clears and refills
        /// this same list rather than replacing it, so references taken earlier stay current.
        /// </summary>
        public List<string> COMPorts
        {
            get { return _COMPorts; }
        }

        // Baud rates
        private List<string> _BaudRates = new List<string>();
        /// <summary>
        /// Same in-place list as COMPorts; its entries are the comma-separated pieces of the stored
        /// "BaudRates" value, kept as strings.
        /// </summary>
        public List<string> BaudRates
        {
            get { return _BaudRates; }
        }

        // Scan all ports, or only the fixed list
        public bool ScanAllPorts { get; set; }

        // Default min and mac Modbus address range
        public int MinModbusAddress { get; set; }
        public int MaxModbusAddress { get; set; }

        // Keep instrument alive when connected
        public bool KeepAlive { get; set; }
        // Convert temperature to Fahrenheit
        public bool TemperatureFahrenheit { get; set; }
        // Territory selection
        public string SelectTerritory { get; set; }
        // Pressure unit
        public int PressureUnit { get; set; }
        // Folder for auto saving log files
        public string AutoSaveLogsFolder { get; set; }
        public string DatabaseLocation { get; set; }
        // Folder for device databases
        public string DeviceDatabaseFolder { get; set; }
        // License key (for licencing options)
        public string LicenseKey { get; set; }

        // Maximum log files per device
        public int MaxLogFiles { get; set; }

        // Dark theme
        public bool DarkTheme { get; set; }

        // Firmware folder
        public string FirmwareFolder { get; set; }

        // Free-form report save folder
        public string ReportFileFolder { get; set; }

        // Check for updates at startup
        public bool CheckForUpdates { get; set; }

        // Company details
        public string CompanyName { get; set; }
        public string CompanyAddress { get; set; }
        public string CompanyPhone { get; set; }
        public string CompanyEmail { get; set; }
        public string CompanyWebsite { get; set; }
        public string CompanyLogoPath { get; set; }
        public string CompanyConformity { get; set; }
        public string EngineerSignaturePath { get; set; }
        public bool AutoExportPDF { get; set; }
        public string AutoExportPDFPath { get; set; }
        public bool CollapseSidebarInService { get; set; }

        public string CynorelShipName { get; set; }
        public string CynorelIMO { get; set; }
        public string CynorelLocation { get; set; }

        /// <summary>
        /// The common application data folder plus a fixed subfolder, ending in a backslash.
        /// FileName, set below to the product name, is also compared in LoadSettings to pick the
        /// BaudRates default.
        /// </summary>
        protected override string Directory { get; set; } = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + @"\Renriren\Settings\";
        protected override string Extension { get; set; } = "xml";
        protected override string Root { get; set; } = Application.ProductName;
        protected override string FileName { get; set; } = Application.ProductName;
        protected override bool Permissions { get; set; } = true;

        // Constructor
        public Settings()
            : base()
        {
            // Members with initialisers (TidyUp, FirstRun, the two lists, the colour array) are
            // already set before this load runs.
            try
            {
                this.LoadSettings();
            }
            catch (Exception)
            {
                // If this fails - the file's corrupted so delete and recreate
                if (File.Exists(FilePath))
                {
                    // On any exception, an existing file is deleted and loading runs again, so
                    // every key falls back to its default. If no file exists, the exception is
                    // swallowed and the properties keep whatever was set before the failure. A
                    // second failure inside this retry is not caught.
                    File.Delete(FilePath);
                    LoadSettings();
                }
            }
        }

        /// <summary>
        /// Fills the company fields for two of the CompanyType values and copies a matching
        /// embedded logo to disk; any other value leaves every field as it was. The text fields are
        /// set only in memory here, while the logo step saves through the global settings instance.
        /// </summary>
        public void SetCompanyDefaults(LicenseManager.CompanyType comp)
        {
            if (comp == LicenseManager.CompanyType.Cynorel)
            {
                // Cynorel
                this.CompanyName = "Harbour Marine Supply";
                this.CompanyAddress = "P.O. Box 00";
                this.CompanyPhone = "N-0000 Exampleby";
                this.CompanyEmail = "Norway";
                this.CompanyWebsite = "harbourmarine.example/service";
                this.CompanyConformity = "This gas detector has been calibrated in accordance with the appropriate methods and procedures.";
                // A null stream, for example when the resource name is not in the assembly, makes
                // ExtractEmbeddedImage return without touching CompanyLogoPath.
                Stream logo = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Renriren.Controls.cynorel_main.png");
                ExtractEmbeddedImage(logo, "Cynorel.png");
            }
            else if (comp == LicenseManager.CompanyType.RenrirenService)
            {
                // Renriren
                this.CompanyName = "Northfield Safety Systems";
                this.CompanyAddress = "1 Example Road" + Environment.NewLine +
                                      "Example Park" + Environment.NewLine +
                                      "Sampletown" + Environment.NewLine +
                                      "AB1 2CD";
                this.CompanyPhone = "+44 (0)1234 000000";
                this.CompanyEmail = "support@northfield.example";
                this.CompanyWebsite = "www.northfield.example";
                this.CompanyConformity = "This gas detector has been calibrated in accordance with the methods and procedures set out in Northfield's LRQA validated ISO9001 quality manual." + Environment.NewLine +
                    "The test equipment used has been UKAS calibrated and is traceable to national standards. Standard calibration gas mixtures has been prepared in accordance with BS EN ISO 6145-1-2008." + Environment.NewLine +
                    "This gas detector must be used in accordance to the instruction manual.";
                Stream logo = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Renriren.Controls.RENRIREN_LARGE.png");
                ExtractEmbeddedImage(logo, "Renriren.png");
            }
        }

        /// <summary>
        /// Copies the resource stream to a file called name in Application.CommonAppDataPath, then
        /// points the global settings' CompanyLogoPath at it and saves those settings. The stream
        /// is read from its current position to the end and is not disposed here.
        /// </summary>
        private void ExtractEmbeddedImage(Stream stream, string name)
        {
            // Returning here skips both the file write and the save.
            if (stream == null) return;
            string output = Application.CommonAppDataPath + @"\" + name;

            // CreateDirectory does nothing if the folder exists and returns its DirectoryInfo
            // either way, so the access rule below is applied on every call.
            DirectoryInfo info = System.IO.Directory.CreateDirectory(Application.CommonAppDataPath);
            DirectorySecurity security = info.GetAccessControl();
            var everyone = new SecurityIdentifier(WellKnownSidType.WorldSid, null);
            security.AddAccessRule(new FileSystemAccessRule(everyone,
                FileSystemRights.Modify,
                InheritanceFlags.ContainerInherit | InheritanceFlags.ObjectInherit,
                PropagationFlags.NoPropagateInherit,
                AccessControlType.Allow));
            info.SetAccessControl(security);

            // FileMode.Create overwrites an existing file of the same name, so repeated calls
            // replace the logo rather than failing.
            using (FileStream fstream = new FileStream(output, FileMode.Create))
            {
                stream.CopyTo(fstream);
            }
                  
            // Set on AppGlobalsModule.AppSettings and saved at once, so the path is persisted even
            // when the caller has not yet saved its other fields.
            AppGlobalsModule.AppSettings.CompanyLogoPath = output;
            AppGlobalsModule.AppSettings.SaveSettings();
        }

        /// <summary>
        /// Reads each value with GetSetting(section, key, default) and converts the returned object
        /// with Convert. Defaults are strings in the form SaveSettings writes, such as "True" or
        /// "100". A value that fails to convert, say "yes" for a boolean or "abc" for a number,
        /// throws FormatException, which the constructor handles by deleting the file and loading
        /// again.
        /// </summary>
        public void LoadSettings()
        {
            // "Region" is the stored key for SelectTerritory. Key names and property names differ
            // in several places, so this method and SaveSettings must be changed together.
            this.SelectTerritory = Convert.ToString(GetSetting("Settings", "Region", ""));

            // Convert.ToString(true) gives "True", which Convert.ToBoolean reads back regardless
            // of case.
            this.FirstRun = Convert.ToBoolean(this.GetSetting("Settings", "FirstRun", Convert.ToString(true)));
            this.TidyUp = Convert.ToBoolean(this.GetSetting("Settings", "TidyUp", Convert.ToString(true)));

            this.ScanOnStartup = Convert.ToBoolean(this.GetSetting("Settings", "ScanOnStartup", Convert.ToString(false)));
            this.StopScanOnFirst = Convert.ToBoolean(this.GetSetting("Settings", "StopScanOnFirst", Convert.ToString(true)));
            this.AutoAcceptFirst = Convert.ToBoolean(this.GetSetting("Settings", "AutoAcceptFirst", Convert.ToString(true)));
            this.MuteOnDetect = Convert.ToBoolean(this.GetSetting("Settings", "MuteOnDetect", Convert.ToString(false)));

            // The default is a Logs folder under the common application data folder, joined with a
            // literal backslash.
            this.AutoSaveLogsFolder = Convert.ToString(this.GetSetting("Settings", "AutoSaveLogsFolder", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + @"\Renriren\Logs"));

            this.Language = Convert.ToString(this.GetSetting("Settings", "Language", "English"));

            this.DatabaseLocation = Convert.ToString(GetSetting("Settings", "DatabaseLocation", ""));

            // The default is a Databases folder beside the running program, taken from
            // AppDomain.CurrentDomain.BaseDirectory.
            this.DeviceDatabaseFolder = Convert.ToString(GetSetting("Settings", "DeviceDatabaseFolder", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Databases")));

            this.LicenseKey = Convert.ToString(GetSetting("Licensing", "Key", ""));

            // Defaults to true only on a machine with one processor: Environment.ProcessorCount ==
            // 1 becomes "True", otherwise "False".
            this.DisableTransitions = Convert.ToBoolean(this.GetSetting("Settings", "DisableTransitions", Convert.ToString(Environment.ProcessorCount == 1)));
            this.CollapseSidebar = Convert.ToBoolean(this.GetSetting("Settings", "CollapseSidebar", Convert.ToString(false)));
            this.BorderMode = Convert.ToBoolean(this.GetSetting("Settings", "BorderMode", Convert.ToString(true)));
            this.ScanAllPorts = Convert.ToBoolean(this.GetSetting("Settings", "ScanAllPorts", Convert.ToString(true)));
            // Both bounds default to 1, so with no stored values the range holds just address 1.
            this.MinModbusAddress = Convert.ToInt32(GetSetting("Settings", "MinModbus", "1"));
            this.MaxModbusAddress = Convert.ToInt32(GetSetting("Settings", "MaxModbus", "1"));
            this.KeepAlive = Convert.ToBoolean(this.GetSetting("Settings", "KeepAlive", Convert.ToString(true)));
            this.TemperatureFahrenheit = Convert.ToBoolean(this.GetSetting("Settings", "Fahrenheit", Convert.ToString(false)));
            this.MaxLogFiles = Convert.ToInt32(GetSetting("Settings", "MaxLogFiles", "100"));

            this.FirmwareFolder = Convert.ToString(GetSetting("Settings", "FirmwareFolder", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)+@"\Renriren\Firmware"));

            this.PressureUnit = Convert.ToInt32(GetSetting("Settings", "PressureUnit", "0"));

            this.CheckForUpdates = Convert.ToBoolean(this.GetSetting("Settings", "CheckForUpdates", Convert.ToString(false)));

            ReportFileFolder = Convert.ToString(this.GetSetting("Settings", "AutoSaveLogsFolder", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + @"\Renriren\Sprint-Pro USB"));
            CompanyName = Convert.ToString(this.GetSetting("Settings", "CompanyName", "<Company>"));
            CompanyAddress = Convert.ToString(this.GetSetting("Settings", "CompanyAddress", "<Address Line 1>" + Environment.NewLine + "<Address Line 2>" + Environment.NewLine + "<Address Line 3>" + Environment.NewLine + "<Address Line 4>"));
            CompanyPhone = Convert.ToString(this.GetSetting("Settings", "CompanyPhone", "<Phone>"));
            CompanyEmail = Convert.ToString(this.GetSetting("Settings", "CompanyEmail", "<Email>"));
            CompanyWebsite = Convert.ToString(this.GetSetting("Settings", "CompanyWebsite", "<Website>"));
            CompanyLogoPath = Convert.ToString(this.GetSetting("Settings", "CompanyLogoPath", ""));
            CompanyConformity = Convert.ToString(this.GetSetting("Settings", "CompanyConformity", "<Statement of Conformity>"));
            EngineerSignaturePath = Convert.ToString(this.GetSetting("Settings", "EngineerSignaturePath", ""));
            AutoExportPDF = Convert.ToBoolean(this.GetSetting("Settings", "AutoExportPDF", "False"));
            AutoExportPDFPath = Convert.ToString(this.GetSetting("Settings", "AutoExportPDFPath", Environment.GetFolderPath(Environment.SpecialFolder.Personal) + @"\Reports"));
            CollapseSidebarInService = Convert.ToBoolean(this.GetSetting("Settings", "CollapseSidebarInService", "True"));

            // Chart settings
            this.ChartGasReading = Convert.ToBoolean(this.GetSetting("Settings", "ChartGas", Convert.ToString(true)));
            this.ChartAOutReading = Convert.ToBoolean(this.GetSetting("Settings", "ChartAOut", Convert.ToString(true)));
            this.ChartRawReading = Convert.ToBoolean(this.GetSetting("Settings", "ChartRaw", Convert.ToString(false)));
            this.ChartRawAvgReading = Convert.ToBoolean(this.GetSetting("Settings", "ChartRawAvg", Convert.ToString(false)));
            // Colours are stored as strings from ColourToARGBString and parsed back with
            // ARGBStringToColour. There is one key per slot, ChartGasColour0 to ChartGasColour7,
            // with a named colour as each default.
            this.set_ChartGasColour(0, AppGlobals.ARGBStringToColour(Convert.ToString(this.GetSetting("Settings", "ChartGasColour0", Renriren.Controls.AppGlobals.ColourToARGBString(Color.Firebrick)))));
            this.set_ChartGasColour(1, AppGlobals.ARGBStringToColour(Convert.ToString(this.GetSetting("Settings", "ChartGasColour1", Renriren.Controls.AppGlobals.ColourToARGBString(Color.RoyalBlue)))));
            this.set_ChartGasColour(2, AppGlobals.ARGBStringToColour(Convert.ToString(this.GetSetting("Settings", "ChartGasColour2", Renriren.Controls.AppGlobals.ColourToARGBString(Color.ForestGreen)))));
            this.set_ChartGasColour(3, AppGlobals.ARGBStringToColour(Convert.ToString(this.GetSetting("Settings", "ChartGasColour3", Renriren.Controls.AppGlobals.ColourToARGBString(Color.DarkOrange)))));
            this.set_ChartGasColour(4, AppGlobals.ARGBStringToColour(Convert.ToString(this.GetSetting("Settings", "ChartGasColour4", Renriren.Controls.AppGlobals.ColourToARGBString(Color.Indigo)))));
            this.set_ChartGasColour(5, AppGlobals.ARGBStringToColour(Convert.ToString(this.GetSetting("Settings", "ChartGasColour5", Renriren.Controls.AppGlobals.ColourToARGBString(Color.Purple)))));
            this.set_ChartGasColour(6, AppGlobals.ARGBStringToColour(Convert.ToString(this.GetSetting("Settings", "ChartGasColour6", Renriren.Controls.AppGlobals.ColourToARGBString(Color.Violet)))));
            this.set_ChartGasColour(7, AppGlobals.ARGBStringToColour(Convert.ToString(this.GetSetting("Settings", "ChartGasColour7", Renriren.Controls.AppGlobals.ColourToARGBString(Color.Pink)))));
            // ChartHistory defaults to 30 and ChartResolution to 10. Both go through
            // Convert.ToInt32, so a non-numeric stored value throws.
            this.ChartHistory = Convert.ToInt32(this.GetSetting("Settings", "ChartHistory", "30"));
            this.ChartResolution = Convert.ToInt32(this.GetSetting("Settings", "ChartResolution", "10"));

            // Colour theme
            this.DarkTheme = Convert.ToBoolean(GetSetting("Settings", "Dark", Convert.ToString(false)));

            // Tablet mode
            object loadTabletMode = this.GetSetting("Settings", "Tablet", Convert.ToString(AppGlobalsModule.TouchEnabled() ? TabletModeSetting.EnabledNormal : TabletModeSetting.Disabled));
            // With nothing stored, the default is the enum name chosen by
            // AppGlobalsModule.TouchEnabled(). An unknown text makes Enum.Parse throw
            // ArgumentException, which also sends the constructor into its delete-and-reload path.
            this.TabletMode = (Settings.TabletModeSetting)Enum.Parse(typeof(Settings.TabletModeSetting), Convert.ToString(loadTabletMode));

            // COM port scanning settings
            COMPorts.Clear();
            // Splitting on commas keeps empty pieces: "COM1,COM3" gives two entries, and an empty
            // value gives one empty string rather than an empty list.
            foreach (string p in Convert.ToString(GetSetting("Settings", "COMPorts", "")).Split(','))
            {
                COMPorts.Add(p);
            }

            // Baud rate scanning settings
            BaudRates.Clear();
            // The default depends on FileName. When it equals "Panels-Pro" the default is the
            // single entry "GasMonitor"; otherwise "9600,38400" gives the two entries "9600" and
            // "38400".
            foreach (string p in Convert.ToString(GetSetting("Settings", "BaudRates", FileName == "Panels-Pro" ? "GasMonitor" : "9600,38400")).Split(','))
            {
                BaudRates.Add(p);
            }

            // OEM POST LOADING

            // Cynorel data
            CynorelShipName  = Convert.ToString(GetSetting("OEM", "CynorelShipName", ""));
            // The OEM section is read last; a missing value gives an empty string for each of
            // these three fields.
            CynorelIMO       = Convert.ToString(GetSetting("OEM", "CynorelIMO", ""));
            CynorelLocation  = Convert.ToString(GetSetting("OEM", "CynorelLocation", ""));
        }

        /// <summary>
        /// Writes to the same sections and keys LoadSettings reads, turning booleans and numbers
        /// into strings with Convert.ToString so they parse back. Chart colours are written only by
        /// SaveColours, and the licence key only by SaveLicenseKey.
        /// </summary>
        public void SaveSettings()
        {
            this.SaveSetting("Settings", "Region", this.SelectTerritory);

            this.SaveSetting("Settings", "FirstRun", Convert.ToString(this.FirstRun));
            this.SaveSetting("Settings", "TidyUp", Convert.ToString(this.TidyUp));

            this.SaveSetting("Settings", "ScanOnStartup", Convert.ToString(this.ScanOnStartup));
            this.SaveSetting("Settings", "StopScanOnFirst", Convert.ToString(this.StopScanOnFirst));
            this.SaveSetting("Settings", "AutoAcceptFirst", Convert.ToString(this.AutoAcceptFirst));
            this.SaveSetting("Settings", "MuteOnDetect", Convert.ToString(this.MuteOnDetect));

            this.SaveSetting("Settings", "AutoSaveLogsFolder", this.AutoSaveLogsFolder);

            this.SaveSetting("Settings", "Language", this.Language);

            this.SaveSetting("Settings", "DatabaseLocation", this.DatabaseLocation);

            this.SaveSetting("Settings", "DeviceDatabaseFolder", this.DeviceDatabaseFolder);

            this.SaveSetting("Settings", "DisableTransitions", Convert.ToString(this.DisableTransitions));
            this.SaveSetting("Settings", "CollapseSidebar", Convert.ToString(this.CollapseSidebar));
            this.SaveSetting("Settings", "BorderMode", Convert.ToString(this.BorderMode));
            this.SaveSetting("Settings", "ScanAllPorts", Convert.ToString(this.ScanAllPorts));
            this.SaveSetting("Settings", "MinModbus", Convert.ToString(this.MinModbusAddress));
            this.SaveSetting("Settings", "MaxModbus", Convert.ToString(this.MaxModbusAddress));
            this.SaveSetting("Settings", "KeepAlive", Convert.ToString(this.KeepAlive));
            this.SaveSetting("Settings", "Fahrenheit", Convert.ToString(this.TemperatureFahrenheit));
            this.SaveSetting("Settings", "MaxLogFiles", Convert.ToString(this.MaxLogFiles));

            this.SaveSetting("Settings", "Dark", Convert.ToString(this.DarkTheme));
            // The enum is written as its number, for example EnabledNormal as "1", which
            // Enum.Parse in LoadSettings accepts.
            this.SaveSetting("Settings", "Tablet", Convert.ToString(Convert.ToInt32(this.TabletMode)));

            this.SaveSetting("Settings", "FirmwareFolder", this.FirmwareFolder);

            this.SaveSetting("Settings", "PressureUnit", Convert.ToString(this.PressureUnit));

            this.SaveSetting("Settings", "CheckForUpdates", Convert.ToString(CheckForUpdates));

            SaveSetting("Settings", "CompanyName", CompanyName);
            SaveSetting("Settings", "CompanyAddress", CompanyAddress);
            SaveSetting("Settings", "CompanyPhone", CompanyPhone);
            SaveSetting("Settings", "CompanyEmail", CompanyEmail);
            SaveSetting("Settings", "CompanyWebsite", CompanyWebsite);
            SaveSetting("Settings", "CompanyLogoPath", CompanyLogoPath);
            SaveSetting("Settings", "CompanyConformity", CompanyConformity);
            SaveSetting("Settings", "EngineerSignaturePath", EngineerSignaturePath);
            SaveSetting("Settings", "AutoExportPDF", Convert.ToString(AutoExportPDF));
            SaveSetting("Settings", "AutoExportPDFPath", AutoExportPDFPath);
            SaveSetting("Settings", "CollapseSidebarInService", Convert.ToString(CollapseSidebarInService));

            // COM ports
            string comPorts = "";
            // Adds a comma after each entry that differs from the list's last entry.
            // ["COM1","COM3"] becomes "COM1,COM3", and a list holding one empty string becomes "",
            // which LoadSettings splits back into the same list.
            foreach (string port in COMPorts)
            {
                comPorts += port;
                if (port != COMPorts.Last())
                    comPorts += ",";
            }
            this.SaveSetting("Settings", "COMPorts", comPorts);

            // Baud rates
            string baudRates = "";
            // Same joining rule as the COM ports, so ["9600","38400"] is written as "9600,38400".
            foreach (string rate in BaudRates)
            {
                baudRates += rate;
                if (rate != BaudRates.Last())
                    baudRates += ",";
            }
            this.SaveSetting("Settings", "BaudRates", baudRates);

            // Written to the OEM section, where LoadSettings reads them.
            this.SaveSetting("OEM", "CynorelShipName", CynorelShipName);
            this.SaveSetting("OEM", "CynorelIMO", CynorelIMO);
            this.SaveSetting("OEM", "CynorelLocation", CynorelLocation);
        }

        /// <summary>
        /// Stores the key under Licensing/Key, then has the licence manager decode it and refresh
        /// its controls, in that order.
        /// </summary>
        public void SaveLicenseKey()
        {
            this.SaveSetting("Licensing", "Key", LicenseKey);
            AppGlobals.LicenseManager.DecodeKey(LicenseKey);
            AppGlobals.LicenseManager.RefreshControls();
        }

        /// <summary>
        /// Covers indexes 0 to 7 inclusive, all eight slots of ChartColours, using the key names
        /// and string format LoadSettings parses.
        /// </summary>
        public void SaveColours()
        {
            for (int i = 0; i <= 7; i++)
            {
                SaveSetting("Settings", "ChartGasColour" + i, Renriren.Controls.AppGlobals.ColourToARGBString(this.get_ChartGasColour(i)));
            }
        }

        /// <summary>
        /// Writes "False" to four keys in the DontShow section; this class holds no properties for
        /// them, so only the stored values change.
        /// </summary>
        public void ResetDontShow()
        {
            // Reset saved "Don't show this again" options
            SaveSetting("DontShow", "HelpEmail", Convert.ToString(false));
            SaveSetting("DontShow", "HelpWebsite", Convert.ToString(false));
            SaveSetting("DontShow", "Disconnect", Convert.ToString(false));
            SaveSetting("DontShow", "Exit", Convert.ToString(false));
        }
    }
}
