/*
 * Holds the program's shared state in static fields (main form, settings, active device, language,
 * output window, side and menu bars) and the helpers that controls call against that state. Text
 * lookups go through LoadStr to the active language and fall back to the raw identifier. Message
 * boxes read and write a per-ID "don't show" setting, and device dialogs open modally over
 * MainForm. Drawing helpers build gradient brushes from the active colour theme, grey out colours
 * and images, and pick device pictures by type and size. Support helpers build web and mailto
 * links and hand them to the shell. Most methods expect MainForm, AppSettings and ActiveLanguage
 * to be assigned first; only LoadStr, GetUILock and OutMsg test these shared fields for null.
 */
using Renriren.Device;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Linq;
using System.ComponentModel;
using System.Windows.Forms;
using Renriren.Controls.My;

namespace Renriren.Controls
{
    public class AppGlobals
    {
        /// <summary>
        /// Null until assigned. The one-argument message box uses it as the owner window, and
        /// SetUILock writes to it without a null check.
        /// </summary>
        public static frmMain MainForm;
        public static Settings AppSettings;
        public static Device.Device ActiveDevice;
        public static UserDatabaseComms ActiveDatabaseTool;
        /// <summary>
        /// LoadStr falls back to returning identifiers while this is null, but AddSidebarMessage
        /// calls it directly and needs it set.
        /// </summary>
        public static Language ActiveLanguage;
        public static Page ActivePage;
        /// <summary>
        /// OutMsg drops messages silently while this is null. SendSupportLogEmail reads its text
        /// box directly.
        /// </summary>
        public static dlgOutput Output;
        public static SideBar Sidebar;
        public static MenuPanel Menubar;

        public const int SleepTimeLong = 15;
        public const int SleepTimeShort = 3;

        /// <summary>
        /// Returns a new midnight value of kind Unspecified on each read. CalcDate and CalcSecs
        /// both count seconds from it, so they round-trip.
        /// </summary>
        public static DateTime BaseDate
        {
            get { return new DateTime(1970, 1, 1, 0, 0, 0, 0); }
        }

        /// <summary>
        /// Returns the identifier itself when running in the designer or before a language is
        /// loaded, so controls show their IDs instead of failing.
        /// </summary>
        public static string LoadStr(string id)
        {
            if (IsDesignMode())
                return id;

            if (ActiveLanguage == null)
                return id;

            return ActiveLanguage.LoadString(id);
        }

        /// <summary>
        /// Walks the control tree depth first. Each control translates itself before its children,
        /// and ListView column headers are translated after the ListView's child controls. Only
        /// objects that implement ITranslatable are touched.
        /// </summary>
        public static void InitStrings(Control ctrl)
        {
            if (ctrl is ITranslatable)
                (ctrl as ITranslatable).LoadString();

            foreach (Control c in ctrl.Controls)
                InitStrings(c);

            if (ctrl is ListView) {
                foreach (ColumnHeader header in (ctrl as ListView).Columns) {
                    if (header is ITranslatable)
                        (header as ITranslatable).LoadString();
                }
            }
        }

        /// <summary>
        /// "DEFAULT" is a sentinel header that gets replaced by the localised "Information" string.
        /// The header is resolved here before delegating, so the second overload's check finds
        /// nothing to replace.
        /// </summary>
        public static DialogResult RenrirenMessageBox(string text, string header = "DEFAULT", MessageBoxButtons type = MessageBoxButtons.OK, Image img = null, bool dontshow = false, string dontshowID = "")
        {
            if (header.Equals("DEFAULT"))
                header = LoadStr("Information");

            return RenrirenMessageBox(MainForm, text, header, type, img, dontshow, dontshowID);
        }

        /// <summary>
        /// When dontshow is set, dontshowID keys a "DontShow" setting stored as the text of a bool.
        /// A stored "True" skips the dialog and returns a fixed answer; otherwise the dialog is
        /// shown and can store "True" for next time.
        /// </summary>
        public static DialogResult RenrirenMessageBox(IWin32Window parent, string text, string header = "DEFAULT", MessageBoxButtons type = MessageBoxButtons.OK, Image img = null, bool dontshow = false, string dontshowID = "")
        {
            DialogResult result = DialogResult.None;

            if (header.Equals("DEFAULT"))
                header = LoadStr("Information");

            // The setting defaults to Convert.ToString(false), which is "False", so an ID that has
            // never been saved shows the dialog. Convert.ToBoolean parses the stored text back.
            if (dontshow && Convert.ToBoolean(AppSettings.GetSetting("DontShow", dontshowID, Convert.ToString(false))))
            {
                // A suppressed box answers OK for OK and OKCancel, and Yes for YesNo and
                // YesNoCancel. Any other button set falls through, so result stays None and the
                // dialog is shown anyway.
                switch (type)
                {
                    case MessageBoxButtons.OK:
                    case MessageBoxButtons.OKCancel:
                        return DialogResult.OK;
                    case MessageBoxButtons.YesNo:
                    case MessageBoxButtons.YesNoCancel:
                        return DialogResult.Yes;
                }
            }

            if (result == DialogResult.None)
                using (MessageDialog msgDialog = new MessageDialog())
                {
                    // With no image supplied, the blue info icon is used.
                    if (img == null)
                        img = Controls.My_Project.Resources.ic_info_blue_18dp;

                    msgDialog.Init(text, header, img, type, dontshow);
                    result = msgDialog.ShowDialog(parent);

                    // The choice is stored only when the caller allowed suppression and the user
                    // ticked the box. Cancelling with the box ticked still stores it.
                    if (dontshow && msgDialog.DontShowInFuture)
                        AppSettings.SaveSetting("DontShow", dontshowID, Convert.ToString(true));
                }

            return result;
        }


        public static void RenrirenNotImplemented()
        {
            RenrirenMessageBox("Not Implemented.");
        }

        public static void ConnectionLost()
        {
            RenrirenMessageBox(LoadStr("ConnectionLost"));
        }

        /// <summary>
        /// Returns whatever Device the dialog holds after it closes, whatever the dialog result
        /// was. This is null if the dialog never set one.
        /// </summary>
        public static Device.Device RenrirenOpenBox()
        {
            Device.Device result = null;

            using (dlgOpenSetup dlg = new dlgOpenSetup())
            {
                dlg.ShowDialog(MainForm);
                result = dlg.Device;
            }

            return result;
        }

        /// <summary>
        /// The selected type alone decides the result, and the dialog result is not checked. Seven
        /// types map to a factory call with the setup name. Any other selection, including one the
        /// dialog left unset, returns null.
        /// </summary>
        public static Device.Device RenrirenSelectBox()
        {
            Device.Device result = null;

            using (dlgNewSetup dlg = new dlgNewSetup(true))
            {
                dlg.ShowDialog(MainForm);

                DeviceFactory df = new DeviceFactory();

                if (dlg.SelectedType == DeviceType.IRmax)
                    result = df.GetDevice<IRmax>(dlg.SetupName);
                else if (dlg.SelectedType == DeviceType.IREX)
                    result = df.GetDevice<IREX>(dlg.SetupName);
                else if (dlg.SelectedType == DeviceType.XgardIQ)
                    result = df.GetDevice<IQ>(dlg.SetupName);
                else if (dlg.SelectedType == DeviceType.GasPro)
                    result = df.GetDevice<GasPro>(dlg.SetupName);
                else if (dlg.SelectedType == DeviceType.T4)
                    result = df.GetDevice<T4>(dlg.SetupName);
                else if (dlg.SelectedType == DeviceType.SprintV)
                    result = df.GetDevice<SprintV>(dlg.SetupName);
                else if (dlg.SelectedType == DeviceType.SprintEVO)
                    result = df.GetDevice<SprintEVO>(dlg.SetupName);
            }

            return result;
        }

        public static object ImageInvert(Image img)
        {
            return null;
        }

        /// <summary>
        /// Writes alpha first, for example A=255, R=10, G=20, B=30 gives "255,10,20,30".
        /// ARGBStringToColour reads this order back.
        /// </summary>
        public static string ColourToARGBString(Color col)
        {
            return col.A.ToString() + "," + col.R.ToString() + "," + col.G.ToString() + "," + col.B.ToString();
        }

        /// <summary>
        /// Expects at least four comma-separated integers in A,R,G,B order. With fewer parts the
        /// indexing throws, non-numeric parts make int.Parse throw, and values outside 0–255 make
        /// FromArgb throw.
        /// </summary>
        public static Color ARGBStringToColour(string str)
        {
            string[] split = str.Split(',');
            return Color.FromArgb(int.Parse(split[0]), int.Parse(split[1]), int.Parse(split[2]), int.Parse(split[3]));
        }

        /// <summary>
        /// Plain mean of R, G and B with alpha kept. Convert.ToInt32 rounds the double half to
        /// even, for example (10+20+31)/3.0 = 20.33 gives 20.
        /// </summary>
        public static Color GreyScale(Color col)
        {
            int av = Convert.ToInt32((Convert.ToInt32(col.R) + Convert.ToInt32(col.G) + Convert.ToInt32(col.B)) / 3.0);
            return Color.FromArgb(col.A, av, av, av);
        }

        /// <summary>
        /// Works on a new Bitmap copy, so the caller's image is left unchanged. It reads and writes
        /// one pixel at a time with GetPixel and SetPixel.
        /// </summary>
        public static Image GreyScaleImage(Image img)
        {
            Bitmap b = new Bitmap(img);

            int x = 0;
            int y = 0;
            int av = 0;

            for (x = 0; x < b.Width; x++) {
                for (y = 0; y < b.Height; y++) {
                    Color pb = b.GetPixel(x, y);
                    // The first term is an int, so the sum of the three byte channels is done in
                    // int and cannot wrap.
                    av = Convert.ToInt32(pb.R) + pb.G + pb.B;
                    // Convert.ToInt32(3.5) rounds half to even, giving 4, so this divides by 4.
                    // For example, 200+100+60 = 360 gives 90.
                    av /= Convert.ToInt32(3.5);

                    // On a light theme the grey is lifted by 50 and capped at 255, so 90 becomes
                    // 140. On a dark theme it stays at 90.
                    if (!ActiveColourTheme.IsDark)
                    {
                        av += 50;

                        if (av>255)
                            av = 255;
                    }

                    b.SetPixel(x, y, Color.FromArgb(pb.A, av, av, av));
                }
        }

            return b;
        
        }

        /// <summary>
        /// Starts as the light theme. GreyScaleImage and both gradient methods read whatever theme
        /// is current at call time.
        /// </summary>
        public static IColourTheme ActiveColourTheme = new RenrirenLightTheme();

        /// <summary>
        /// The fully qualified System.ComponentModel.LicenseManager in IsDesignMode is needed
        /// because this static field has the same name.
        /// </summary>
        public static LicenseManager LicenseManager = new LicenseManager(Application.ProductName);

        /// <summary>
        /// All resource images listed here are loaded when the class is first used. A few entries
        /// put one size's image in a second slot (for example the 24 px picture as the 32 px one),
        /// so those two sizes return the same image.
        /// </summary>
        private static Dictionary<DeviceType, DeviceImages> DeviceImagesDictionary = new Dictionary<DeviceType, DeviceImages>() {
            {DeviceType.XgardIQ, new DeviceImages(My_Project.Resources.XgardIQ_16, My_Project.Resources.XgardIQ_24, My_Project.Resources.XgardIQ_24, My_Project.Resources.XgardIQ_64, My_Project.Resources.XgardIQ_96, My_Project.Resources.XgardIQ_256)},
            {DeviceType.XgardIQDisplay, new DeviceImages(My_Project.Resources.XgardIQDisplay_16, My_Project.Resources.XgardIQDisplay_24, My_Project.Resources.XgardIQDisplay_24, My_Project.Resources.XgardIQDisplay_64, My_Project.Resources.XgardIQDisplay_96, My_Project.Resources.XgardIQDisplay_256)},
            {DeviceType.XgardIQSensor, new DeviceImages(My_Project.Resources.XgardIQSensor_16, My_Project.Resources.XgardIQSensor_24, My_Project.Resources.XgardIQSensor_24, My_Project.Resources.XgardIQSensor_64, My_Project.Resources.XgardIQSensor_96, My_Project.Resources.XgardIQSensor_256)},
            {DeviceType.IREX, new DeviceImages(My_Project.Resources.IREX_16, My_Project.Resources.IREX_24, My_Project.Resources.IREX_32, My_Project.Resources.IREX_64, My_Project.Resources.IREX_96, My_Project.Resources.IREX_256)},
            {DeviceType.IRmax, new DeviceImages(My_Project.Resources.IRmax_16, My_Project.Resources.IRmax_24, My_Project.Resources.IRmax_32, My_Project.Resources.IRmax_64, My_Project.Resources.IRmax_96, My_Project.Resources.IRmax_256)},
            {DeviceType.IRMaxFiller, new DeviceImages(My_Project.Resources.IRmax_16, My_Project.Resources.IRmax_24, My_Project.Resources.IRmax_32, My_Project.Resources.IRmax_64, My_Project.Resources.IRmax_96, My_Project.Resources.IRmax_256)},
            {DeviceType.GasmasterII, new DeviceImages(My_Project.Resources.gasmasterii_16, My_Project.Resources.gasmasterii_24, My_Project.Resources.gasmasterii_32, My_Project.Resources.gasmasterii_64, My_Project.Resources.gasmasterii_96, My_Project.Resources.gasmasterii_256)},
            {DeviceType.GasmasterIII, new DeviceImages(My_Project.Resources.gasmasteriii_16, My_Project.Resources.gasmasteriii_24, My_Project.Resources.gasmasteriii_32, My_Project.Resources.gasmasteriii_64, My_Project.Resources.gasmasteriii_96, My_Project.Resources.gasmasteriii_256)},
            {DeviceType.GasPro, new DeviceImages(My_Project.Resources.GasPro_16, My_Project.Resources.GasPro_24, My_Project.Resources.GasPro_32, My_Project.Resources.GasPro_64, My_Project.Resources.GasPro_96, My_Project.Resources.GasPro_256)},
            {DeviceType.T4, new DeviceImages(My_Project.Resources.T4_16, My_Project.Resources.T4_24, My_Project.Resources.T4_32, My_Project.Resources.T4_64, My_Project.Resources.T4_96, My_Project.Resources.T4_256)},
            {DeviceType.Tetra, new DeviceImages(My_Project.Resources.Tetra_16, My_Project.Resources.Tetra_24, My_Project.Resources.Tetra_32, My_Project.Resources.Tetra_64, My_Project.Resources.Tetra_96, My_Project.Resources.Tetra_256)},
            {DeviceType.Tetra3, new DeviceImages(My_Project.Resources.Tetra3_16, My_Project.Resources.Tetra3_24, My_Project.Resources.Tetra3_32, My_Project.Resources.Tetra3_64, My_Project.Resources.Tetra3_96, My_Project.Resources.Tetra3_256)},
            {DeviceType.GasMan, new DeviceImages(My_Project.Resources.Gasman_16, My_Project.Resources.Gasman_24, My_Project.Resources.Gasman_32, My_Project.Resources.Gasman_64, My_Project.Resources.Gasman_96, My_Project.Resources.Gasman_256)},
            {DeviceType.GasMonitor, new DeviceImages(My_Project.Resources.Gasmonitor_16, My_Project.Resources.Gasmonitor_24, My_Project.Resources.Gasmonitor_32, My_Project.Resources.Gasmonitor_64, My_Project.Resources.Gasmonitor_96, My_Project.Resources.Gasmonitor_256)},
            {DeviceType.CheckboxIMH, new DeviceImages(My_Project.Resources.Checkbox_16, My_Project.Resources.Checkbox_24, My_Project.Resources.Checkbox_32, My_Project.Resources.Checkbox_32, My_Project.Resources.Checkbox_96, My_Project.Resources.Checkbox_256)},
            {DeviceType.Vortex, new DeviceImages(My_Project.Resources.vortex_16, My_Project.Resources.vortex_24, My_Project.Resources.vortex_32, My_Project.Resources.vortex_64, My_Project.Resources.vortex_96, My_Project.Resources.vortex_256)},
            {DeviceType.SprintEVO, new DeviceImages(My_Project.Resources.sprintevo_16, My_Project.Resources.sprintevo_24, My_Project.Resources.sprintevo_32, My_Project.Resources.sprintevo_64, My_Project.Resources.sprintevo_96, My_Project.Resources.sprintevo_256)},
            {DeviceType.SprintV, new DeviceImages(My_Project.Resources.sprintv_16, My_Project.Resources.sprintv_24, My_Project.Resources.sprintv_32, My_Project.Resources.sprintv_64, My_Project.Resources.sprintv_96, My_Project.Resources.sprintv_96)},
            {DeviceType.SprintPro, new DeviceImages(My_Project.Resources.SprintPro_16, My_Project.Resources.SprintPro_24, My_Project.Resources.SprintPro_32, My_Project.Resources.SprintPro_64, My_Project.Resources.SprintPro_96, My_Project.Resources.SprintPro_256)}
        };

        /// <summary>
        /// Holds alternate pictures for two types only. GetDeviceImage with alt set does not fall
        /// back to the main dictionary, so other types get the placeholder icon.
        /// </summary>
        private static Dictionary<DeviceType, DeviceImages> DeviceAltImagesDictionary = new Dictionary<DeviceType, DeviceImages>() {
            {DeviceType.XgardIQ, new DeviceImages(My_Project.Resources.XgardIQ_Stainless_16, My_Project.Resources.XgardIQ_Stainless_24, My_Project.Resources.XgardIQ_Stainless_24, My_Project.Resources.XgardIQ_Stainless_64, My_Project.Resources.XgardIQ_Stainless_96, My_Project.Resources.XgardIQ_Stainless_256)},
            {DeviceType.GasPro, new DeviceImages(My_Project.Resources.GasPro_16, My_Project.Resources.GasPro_24, My_Project.Resources.GasPro_32, My_Project.Resources.GasPro_64, My_Project.Resources.GasPro_96, My_Project.Resources.GasPro_256)}
        };

        /// <summary>
        /// One image per ImageSize value. Image maps the enum to a slot and returns null for any
        /// size it does not list.
        /// </summary>
        private class DeviceImages
        {
            private Image Tiny;
            private Image Small;
            private Image Normal;
            private Image Mid;
            private Image Large;
            private Image Huge;

            public DeviceImages(Image tiny, Image small, Image normal, Image mid, Image large, Image huge)
            {
                Tiny = tiny;
                Small = small;
                Normal = normal;
                Mid = mid;
                Large = large;
                Huge = huge;
            }

            public Image Image(AppGlobalsModule.ImageSize size)
            {
                switch (size)
                {
                    case AppGlobalsModule.ImageSize.Tiny_16:
                        return Tiny;
                    case AppGlobalsModule.ImageSize.Small_24:
                        return Small;
                    case AppGlobalsModule.ImageSize.Normal_32:
                        return Normal;
                    case AppGlobalsModule.ImageSize.Mid_64:
                        return Mid;
                    case AppGlobalsModule.ImageSize.Large_96:
                        return Large;
                    case AppGlobalsModule.ImageSize.Huge_256:
                        return Huge;
                    default:
                        return null;
                }
            }
        }

        /// <summary>
        /// A zero width or height makes the LinearGradientBrush rectangle constructor throw. Both
        /// checks return a 1-pixel black brush instead.
        /// </summary>
        public static LinearGradientBrush GenerateGradientBackground(Rectangle rect, SelectedScheme style, float angle = 270.0F, int fadeAmount = 255)
        {
            if (rect.Height == 0)
                return new LinearGradientBrush(new Point(0, 0), new Point(1, 1), Color.Black, Color.Black);

            if (rect.Width == 0)
                return new LinearGradientBrush(new Point(0, 0), new Point(1, 1), Color.Black, Color.Black);

            LinearGradientBrush lgb = new LinearGradientBrush(rect, Color.Black, Color.Black, angle);

            ColorBlend cb = new ColorBlend();

            IColourScheme scheme = null;

            // MouseOver and MouseDown pick their own schemes, and every other SelectedScheme value
            // uses the Standard colours.
            switch (style) {
                case SelectedScheme.MouseOver:
                    scheme = ActiveColourTheme.MouseOver;
                    break;
                case SelectedScheme.MouseDown:
                    scheme = ActiveColourTheme.MouseDown;
                    break;
                default:
                    scheme = ActiveColourTheme.Standard;
                    break;
            }

            // fadeAmount becomes the alpha of all four colours, so 255 is opaque and 0 is fully
            // transparent.
            cb.Colors = new Color[]{Color.FromArgb(fadeAmount, scheme.Bottom), Color.FromArgb(fadeAmount, scheme.MidBottom), Color.FromArgb(fadeAmount, scheme.MidTop), Color.FromArgb(fadeAmount, scheme.Top)};
            // Two stops share position 0.5, so the two halves meet at a hard edge instead of
            // blending. At the default 270° angle, position 0 (Bottom) lies at the bottom of the
            // rectangle and 1.0 (Top) lies at the top.
            cb.Positions = new float[]{0.0F, 0.5F, 0.5F, 1.0F};
            lgb.InterpolationColors = cb;
            return lgb;
        }

        /// <summary>
        /// Blends colourA at position 0 into colourB at 1 across the rectangle. Zero-sized
        /// rectangles get the same black fallback as GenerateGradientBackground.
        /// </summary>
        public static LinearGradientBrush GenerateGradient(RectangleF rect, Color colourA, Color colourB, float angle = 270.0F)
        {
            if (rect.Height == 0)
                return new LinearGradientBrush(new Point(0, 0), new Point(1, 1), Color.Black, Color.Black);

            if (rect.Width == 0)
                return new LinearGradientBrush(new Point(0, 0), new Point(1, 1), Color.Black, Color.Black);

            LinearGradientBrush lgb = new LinearGradientBrush(Grow(rect), Color.Black, Color.Black, angle);

            ColorBlend cb = new ColorBlend();

            cb.Colors = new Color[]{colourA, colourB};
            cb.Positions = new float[]{0.0F, 1.0F};
            lgb.InterpolationColors = cb;
            return lgb;
        }

        /// <summary>
        /// Widens the rectangle by one unit on every side, for example (10,10,100,20) becomes
        /// (9,9,102,22). This makes the brush span slightly more than the area being filled.
        /// </summary>
        private static RectangleF Grow(RectangleF rect)
        {
            PointF pt = new PointF(rect.X - 1, rect.Y - 1);
            SizeF sz = new SizeF(rect.Width + 2, rect.Height + 2);
            return new RectangleF(pt, sz);
        }

        /// <summary>
        /// Seconds from BaseDate, for example 86400 gives one day after BaseDate. Negative values
        /// give times before it.
        /// </summary>
        public static DateTime CalcDate(int secs)
        {
            return BaseDate.AddSeconds(secs);
        }

        /// <summary>
        /// Convert.ToInt32 rounds fractional seconds half to even. It throws OverflowException for
        /// dates more than Int32.MaxValue seconds from BaseDate in either direction.
        /// </summary>
        public static int CalcSecs(DateTime dt)
        {
            return Convert.ToInt32(dt.Subtract(BaseDate).TotalSeconds);
        }

        public static void OpenSupportWebsite()
        {
            // Picks the support page from the licensed company, and the default page covers every
            // company not listed.
            switch (AppGlobalsModule.AppLicenseManager.Company)
            {
                case LicenseManager.CompanyType.Cynorel:
                    ProcessExecute("http://www.partner-one.example/shipsservice");
                    break;
                case LicenseManager.CompanyType.Meldetec:
                    ProcessExecute("http://www.partner-two.example");
                    break;
                case LicenseManager.CompanyType.RenrirenUSA:
                    ProcessExecute("https://www.vendor-us.example/find-out-more/");
                    break;
                default:
                    ProcessExecute("http://www.vendor.example/uk/service-support.html");
                    break;
            }
        }

        public static void OpenUpdateLink()
        {
            ProcessExecute(AppGlobalsModule.LatestLink);
        }

        public static void SendSupportKeyEmail()
        {
            // The mailto has no recipient, so the user fills it in. The subject carries the
            // product name and the ID from LicenseManager.GenerateID.
            ProcessExecute("mailto:?subject=" + My.TheApplication.Application.Info.ProductName + " Key Request: " + LicenseManager.GenerateID());
        }

        public static void SendSupportHelpEmail()
        {
            ProcessExecute("mailto:customersupport@vendor.example?subject=" + My.TheApplication.Application.Info.ProductName + " Support Problem");
        }

        /// <summary>
        /// Builds the body of a mailto URI. %0D%0A is an encoded CR LF, and each log line goes
        /// through Uri.EscapeDataString so characters such as &amp; or ? do not break the query.
        /// </summary>
        public static void SendSupportLogEmail(bool existing)
        {
            string body = "<" + LoadStr("EnterYourMessageHere") + ">%0D%0A%0D%0A";
            string email = "";

            if (existing)
            {
                // existing = true sends the text currently in the output window. Splitting on the
                // separate CR and LF characters gives one chunk per piece between them.
                foreach (string s in Output.txtOutput.Text.Split(Environment.NewLine.ToCharArray()))
                    body = body + Uri.EscapeDataString(s) + "%0D%0A";
            }
            else
            {
                // Otherwise the newest *.log in the auto-save folder is used, chosen by
                // LastWriteTime. First throws InvalidOperationException when the folder holds no
                // .log files.
                DirectoryInfo di = new DirectoryInfo(AppSettings.AutoSaveLogsFolder);
                FileInfo[] files = di.GetFiles("*.log");
                FileInfo last = files.First();

                foreach (FileInfo fi in files)
                {
                    if (fi.LastWriteTime > last.LastWriteTime)
                        last = fi;
                }

                using (StreamReader sr = new StreamReader(last.FullName))
                    while (!sr.EndOfStream)
                        body = body + Uri.EscapeDataString(sr.ReadLine()) + "%0D%0A";
            }

            // OS name, OS version and product name and version are appended after the log so the
            // mail carries the environment.
            body = body + "OS: " + My.TheComputer.Computer.Info.OSFullName + "%0D%0A";
            body = body + "OS Ver: " + Environment.OSVersion.Version.ToString() + "%0D%0A";
            body = body + "Software Ver: " + Application.ProductName + " " + Application.ProductVersion + "%0D%0A";

            if (MainForm.Beta)
            {
                email = "customersupport@vendor.example";
                body = "Please send this email to Renriren support for the attention of development, with some info on how it occurred. %0D%0A%0D%0A" + body;
            }
            else
                email = "customersupport@vendor.example";

            ProcessExecute("mailto:" + email + "?subject=" + My.TheApplication.Application.Info.ProductName + " Crash Log&body=" + body);
        }

        /// <summary>
        /// UseShellExecute lets the shell open a URL or mailto with its registered handler. A
        /// Win32Exception is swallowed, so callers get no sign of whether anything opened.
        /// </summary>
        private static void ProcessExecute(string file)
        {
            using (Process pcs = new Process())
            {
                pcs.StartInfo.FileName = file;
                pcs.StartInfo.UseShellExecute = true;
                pcs.StartInfo.RedirectStandardOutput = false;
                // Under Mono with no mail or web handler installed the shell finds nothing to
                // run; the program then goes on without it.
                try
                {
                    pcs.Start();
                }
                catch (Win32Exception)
                {
                }
            }
        }

        /// <summary>
        /// Pumps pending window messages. Any exception raised while doing so is discarded, so
        /// callers go on without it.
        /// </summary>
        public static void DoEvents()
        {
            try
            {
                Application.DoEvents();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Reports whether the code is running inside the forms designer, where LoadStr returns raw
        /// identifiers.
        /// </summary>
        public static bool IsDesignMode()
        {
            return System.ComponentModel.LicenseManager.UsageMode == LicenseUsageMode.Designtime;
        }


        /// <summary>
        /// A type missing from the chosen dictionary gets the "clear" placeholder icon. A type that
        /// is present but asked for a size its DeviceImages does not map returns null.
        /// </summary>
        public static Image GetDeviceImage(DeviceType type, AppGlobalsModule.ImageSize size, bool alt = false)
        {
            Image img = Controls.My_Project.Resources.ic_clear_black_18dp;
            Dictionary<DeviceType, DeviceImages> dict = alt ? DeviceAltImagesDictionary : DeviceImagesDictionary;

            if (dict.ContainsKey(type))
                img = dict[type].Image(size);

            return img;
        }

        /// <summary>
        /// ack and rej are language identifiers, not display text. The message identifier is the
        /// notification name plus "_Message".
        /// </summary>
        public static void AddSidebarMessage(Device.Device dev, int level, NotificationType t)
        {
            string ack = "";
            string rej = "";

            // A fault under a license below Service always gets the fault acknowledgement. In the
            // Fixed app type, alarms and faults also get it while the license is below
            // UNUSED_LEVEL_2.
            if (t == NotificationType.InFault && AppGlobalsModule.AppLicenseManager.Type < LicenseManager.LicenseType.Service)
                ack = "InFault_Acknowledge";
            else if (AppGlobals.MainForm.Type == frmMain.AppType.Fixed && (t == NotificationType.InAlarm || t == NotificationType.InFault) && AppGlobalsModule.AppLicenseManager.Type < LicenseManager.LicenseType.UNUSED_LEVEL_2)
                ack = "InFault_Acknowledge";
            else
                ack = AppGlobals.ActiveLanguage.ContainsIdentifier(t.ToString() + "_Acknowledge") ? t.ToString() + "_Acknowledge" : "Dismiss";

            // rej stays empty unless the language defines "<type>_Reject".
            if (AppGlobals.ActiveLanguage.ContainsIdentifier(t.ToString() + "_Reject"))
                rej = t.ToString() + "_Reject";

            AppGlobals.Sidebar.AddMessage(dev, t.ToString() + "_Message", ack, rej, level, t);
        }

        public static bool Scanning = false;

        /// <summary>
        /// Locking disables the side and menu bars and records the state on MainForm. All three
        /// must already be assigned.
        /// </summary>
        public static void SetUILock(bool b)
        {
            Sidebar.Enabled = !b;
            Menubar.Enabled = !b;
            MainForm.Locked = b;
        }

        /// <summary>
        /// Reports unlocked while MainForm is still null, so it can be called before the main form
        /// exists.
        /// </summary>
        public static bool GetUILock()
        {
            if (MainForm == null)
                return false;

            return MainForm.Locked;
        }


        public static void OutMsg(string str, bool loadStr = true)
        {
            if (Output != null)
                Output.AppendMessage(str, loadStr);
        }

        /// <summary>
        /// Input is always Celsius. For example, 25 with Fahrenheit on and dp = 1 gives 25 × 1.8 +
        /// 32 = 77, formatted "N1" as "77.0", plus the Fahrenheit unit string. NaN shows "---" but
        /// still gets a unit.
        /// </summary>
        public static string GetTemperatureString(float celsius, int dp = 1)
        {
            float t = celsius;
            string c = "";

            if (!Single.IsNaN(celsius))
            {
                if (AppSettings.TemperatureFahrenheit)
                    t = Convert.ToSingle(celsius * 1.8 + 32);

                c = t.ToString("N" + dp.ToString());
            }
            else
                c = "---";

            if (AppSettings.TemperatureFahrenheit)
                c = c + " " + LoadStr("UnitFahrenheit");
            else
                c = c + " " + LoadStr("UnitCelsius");

            return c;
        }

        /// <summary>
        /// Measures against the control's client area. The text is not redrawn here; the caller
        /// draws the returned string.
        /// </summary>
        public static string ResizeText(string str, Font ft, Graphics g, Control ctrl)
        {
            return ResizeText(str, ft, g, ctrl.ClientRectangle);
        }

        /// <summary>
        /// When the measured width exceeds the rectangle, the first space at or after the middle
        /// becomes a line break. For example, "Hello big world" (15 chars) starts at index 7 and
        /// breaks at index 9, giving "Hello big" and "world". Only one break is made and the result
        /// is not measured again.
        /// </summary>
        public static string ResizeText(string str, Font ft, Graphics g, Rectangle ctrl)
        {
            string s = str;

            if (g.MeasureString(s, ft).Width > ctrl.Width)
            {
                int n = s.Length;
                for (int i = n / 2; i < n; i++)
                {
                    if (s[i] == ' ')
                    {
                        s = s.Remove(i, 1);
                        s = s.Insert(i, Environment.NewLine);
                        break;
                    }
                }
            }

            return s;
        }
    }
}
