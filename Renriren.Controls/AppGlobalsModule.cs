/*
 * Static front over the AppGlobals state (active device, settings, colour theme, licence manager,
 * main form, language). Controls reach that shared state through its properties, which read and
 * write through to AppGlobals, and through wrappers that forward calls. It also holds its own
 * helpers: product display names, an update check, string loading, licence registration over
 * control trees, and colour and image helpers for dark themes. CheckForUpdates stores
 * LatestVersion and LatestLink, and NewVersionAvailable then compares the stored LatestVersion
 * with the running version.
 */
using Renriren.Device;
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Renriren.Controls
{
	public static class AppGlobalsModule
	{
		[DllImport("user32.dll", EntryPoint = "GetSystemMetrics")]
		public static extern int GetSystemMetrics(int nIndex);

		public static Device.Device ActiveDevice
		{
			get
			{
				return AppGlobals.ActiveDevice;
			}
			set
			{
				AppGlobals.ActiveDevice = value;
			}
		}

		public static Settings AppSettings
		{
			get
			{
				return AppGlobals.AppSettings;
			}
			set
			{
				AppGlobals.AppSettings = value;
			}
		}

		public static IColourTheme ActiveColourTheme
		{
			get
			{
				return AppGlobals.ActiveColourTheme;
			}
			set
			{
				AppGlobals.ActiveColourTheme = value;
			}
		}

		public static LicenseManager AppLicenseManager
		{
			get
			{
				return AppGlobals.LicenseManager;
			}
			set
			{
				AppGlobals.LicenseManager = value;
			}
		}

		public static frmMain MainForm
		{
			get
			{
				return AppGlobals.MainForm;
			}
			set
			{
				AppGlobals.MainForm = value;
			}
		}

		/// <summary>
		/// Tablet mode is a constant here, always Disabled, whatever the settings hold;
		/// TouchEnabled likewise always returns true.
		/// </summary>
		public static Settings.TabletModeSetting TabletMode
		{
			get
			{
				return Settings.TabletModeSetting.Disabled;
			}
		}

		public static bool TouchEnabled()
		{
			return true;
		}

		/// <summary>
		/// The Gas-Pro name depends first on the licensed company and then on whether the active
		/// device is clandestine, not on any device passed in, so ActiveDevice must be set for that
		/// branch. Types without a special case fall back to the enum member's name.
		/// </summary>
		public static string GetFriendlyName(DeviceType type)
		{
			string result;
			if (type == DeviceType.GasPro)
			{
				if (AppGlobalsModule.AppLicenseManager.Company == LicenseManager.CompanyType.RALRINOR)
				{
					result = "GR-5";
				}
				else if (AppGlobalsModule.ActiveDevice.IsClandestine())
				{
					result = "Gas-Pro Clandestine";
				}
				else
				{
					result = "Gas-Pro";
				}
			}
			else if (type == DeviceType.T4)
			{
				result = "T4";
			}
			else if (type == DeviceType.XgardIQ)
			{
				result = "XgardIQ";
			}
			else if (type == DeviceType.XgardIQDisplay)
			{
				result = "XgardIQ Display";
			}
			else if (type == DeviceType.XgardIQSensor)
			{
				result = "XgardIQ Sensor";
			}
			else
			{
				result = type.ToString();
			}
			return result;
		}

		/// <summary>
		/// The version and link are both fetched before Success is checked. On success the result
		/// comes from NewVersionAvailable, which reads LatestVersion; when the server returns "0",
		/// LatestVersion keeps its previous value.
		/// </summary>
		public static AppGlobalsModule.UpdateResult CheckForUpdates()
		{
			AppGlobalsModule.UpdateResult result = AppGlobalsModule.UpdateResult.UpToDate;
			VersionData versionData = new VersionData();
			string latestVersion = versionData.GetLatestVersion(Application.ProductName);
			string latestLink = versionData.GetDownloadLink(Application.ProductName);
			if (versionData.Success)
			{
				// "0" means the server does not list this program; the running version then stays.
				if (latestVersion != "0")
				{
					AppGlobalsModule.LatestVersion = latestVersion;
					AppGlobalsModule.LatestLink = latestLink;
				}
				result = (AppGlobalsModule.NewVersionAvailable() ? AppGlobalsModule.UpdateResult.NewVersionAvailable : AppGlobalsModule.UpdateResult.UpToDate);
			}
			else
			{
				result = AppGlobalsModule.UpdateResult.CouldntReachServer;
			}
			return result;
		}

		/// <summary>
		/// Compares major, then minor, then build, and ignores any fourth part. For example,
		/// "2.3.10" against a running 2.3.9 gives true, and "2.2.99" against 2.3.0 gives false.
		/// LatestVersion needs at least three dot-separated integers, or int.Parse or the indexing
		/// throws.
		/// </summary>
		public static bool NewVersionAvailable()
		{
			bool result = false;
			string[] parts = AppGlobalsModule.LatestVersion.Split(new char[]
			{
				'.'
			});
			int major = int.Parse(parts[0]);
			int minor = int.Parse(parts[1]);
			int build = int.Parse(parts[2]);
			if (major > My.TheApplication.Application.Info.Version.Major)
			{
				result = true;
			}
			else if (major == My.TheApplication.Application.Info.Version.Major)
			{
				if (minor > My.TheApplication.Application.Info.Version.Minor)
				{
					result = true;
				}
				else if (minor == My.TheApplication.Application.Info.Version.Minor)
				{
					if (build > My.TheApplication.Application.Info.Version.Build)
					{
						result = true;
					}
				}
			}
			return result;
		}

		/// <summary>
		/// Builds a report page with a null argument and disposes it at once, so only the side
		/// effects of its construction remain.
		/// </summary>
		public static void ForceReportingLoad()
		{
            using (swpReportPage swpReportPage = new swpReportPage(null))
            {
            }
		}

		/// <summary>
		/// In design mode the id itself is returned, so the designer shows keys without needing a
		/// loaded language.
		/// </summary>
		public static string LoadStr(string id)
		{
			string result;
			if (AppGlobalsModule.IsDesignMode())
			{
				result = id;
			}
			else
			{
				result = AppGlobals.LoadStr(id);
			}
			return result;
		}

		public static string LoadEStr(object e)
		{
			return AppGlobals.ActiveLanguage.LoadEnumString(e, true);
		}

		/// <summary>
		/// Does nothing for a null or empty id or when no language is loaded. The enum overloads
		/// call ActiveLanguage without that check.
		/// </summary>
		public static void LoadStr(object ctrl, string id, string prefix = "", string suffix = "")
		{
			if (!string.IsNullOrEmpty(id))
			{
				if (AppGlobals.ActiveLanguage != null)
				{
					AppGlobals.ActiveLanguage.SetControl(ctrl, id, prefix, suffix);
				}
			}
		}

		public static void LoadEStr(object ctrl, object e)
		{
			AppGlobals.ActiveLanguage.SetControl(ctrl, e);
		}

		public static void DoEvents()
		{
			AppGlobals.DoEvents();
		}

		public static bool IsDesignMode()
		{
			return AppGlobals.IsDesignMode();
		}

		public static DialogResult RenrirenMessageBox(string text, string header = "DEFAULT", MessageBoxButtons type = MessageBoxButtons.OK, Image img = null, bool dontshow = false, string dontshowID = "")
		{
			return AppGlobals.RenrirenMessageBox(text, header, type, img, dontshow, dontshowID);
		}

		/// <summary>
		/// The new Language must be assigned before UpdateControls, because the refresh runs on the
		/// active instance.
		/// </summary>
		public static void SetLanguage(string lang)
		{
			AppGlobals.ActiveLanguage = new Language(lang);
			AppGlobals.ActiveLanguage.UpdateControls();
		}

		public static void OutMsg(string str, bool loadStr = true)
		{
			AppGlobals.OutMsg(str, loadStr);
		}

		public static void AddSidebarMessage(Device.Device dev, int level, NotificationType t)
		{
			AppGlobals.AddSidebarMessage(dev, level, t);
		}

		public static string GetTemperatureString(float celsius, int dp = 1)
		{
			return AppGlobals.GetTemperatureString(celsius, dp);
		}

		/// <summary>
		/// 0 gives "Inactive" and 1 gives "Active"; any other value returns an empty string.
		/// </summary>
		public static string GetAlarmStateString(ushort value)
		{
			string result = "";
			if (value != 0)
			{
				if (value == 1)
				{
					result = AppGlobalsModule.LoadStr("Active");
				}
			}
			else
			{
				result = AppGlobalsModule.LoadStr("Inactive");
			}
			return result;
		}

		/// <summary>
		/// Registers the object if it is licensable, then recurses into child controls, drop-down
		/// items and menu strip items. One object can match several checks: a MenuStrip is also a
		/// Control, so both its Controls and its Items are walked.
		/// </summary>
		public static void InitLicensing(object ctrl)
		{
			if (ctrl is ILicensable)
			{
				ILicensable licensable = (ILicensable)ctrl;
				AppGlobals.LicenseManager.SetLicensedControl(licensable, licensable.LicenseType, licensable.LicenseAction);
			}
			if (ctrl is Control)
			{
				foreach (object obj in ((Control)ctrl).Controls)
				{
					AppGlobalsModule.InitLicensing(obj);
				}
			}
			if (ctrl is ToolStripMenuItem)
			{
				foreach (object obj2 in ((ToolStripMenuItem)ctrl).DropDownItems)
				{
					AppGlobalsModule.InitLicensing(obj2);
				}
			}
			if (ctrl is MenuStrip)
			{
				foreach (object obj3 in ((MenuStrip)ctrl).Items)
				{
					AppGlobalsModule.InitLicensing(obj3);
				}
			}
		}

		/// <summary>
		/// Scales each colour channel and caps it at 255, keeping alpha. For example, R=200 with
		/// amount 1.5 gives 300, capped to 255, while R=100 with 0.5 gives 50. Convert.ToInt32
		/// rounds halves to even.
		/// </summary>
		public static Color Brighten(Color col, float amount)
		{
			int red = Convert.ToInt32(col.R * amount);
			int green = Convert.ToInt32(col.G * amount);
			int blue = Convert.ToInt32(col.B * amount);
			if (red > 255)
			{
				red = 255;
			}
			if (green > 255)
			{
				green = 255;
			}
			if (blue > 255)
			{
				blue = 255;
			}
			return Color.FromArgb((int)col.A, red, green, blue);
		}

		/// <summary>
		/// Each getter creates a new Font sized in pixels, so every call yields a separate object
		/// for the caller to dispose.
		/// </summary>
		public static Font SmallFont
		{
			get
			{
				return new Font("Segoe UI", 10f, GraphicsUnit.Pixel);
			}
		}

		public static Font MedFont
		{
			get
			{
				return new Font("Segoe UI", 12f, GraphicsUnit.Pixel);
			}
		}

		public static Font LargeFont
		{
			get
			{
				return new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
			}
		}

		public static Font HugeFont
		{
			get
			{
				return new Font("Segoe UI", 16f, GraphicsUnit.Pixel);
			}
		}

		/// <summary>
		/// On a light theme the same instance is returned; on a dark theme a new inverted bitmap is
		/// returned.
		/// </summary>
		public static Image DarkImage(Image img)
		{
			Image result;
			if (!AppGlobalsModule.ActiveColourTheme.IsDark)
			{
				result = img;
			}
			else
			{
				result = AppGlobalsModule.InvertImage(img);
			}
			return result;
		}

		/// <summary>
		/// Works on a copy, so the input image is left unchanged, and null passes through as null.
		/// </summary>
		public static Image InvertImage(Image img)
		{
			Image result;
			if (img == null)
			{
				result = null;
			}
			else
			{
				Bitmap bitmap = new Bitmap(img);
				checked
				{
					int lastX = bitmap.Width - 1;
					for (int i = 0; i <= lastX; i++)
					{
						int lastY = bitmap.Height - 1;
						for (int j = 0; j <= lastY; j++)
						{
							Color pixel = bitmap.GetPixel(i, j);
							// Only RGB is inverted and alpha is kept, so (A,R,G,B) =
							// (255,10,200,0) becomes (255,245,55,255).
							Color color = Color.FromArgb((int)pixel.A, 255 - (int)pixel.R, 255 - (int)pixel.G, 255 - (int)pixel.B);
							bitmap.SetPixel(i, j, color);
						}
					}
					result = bitmap;
				}
			}
			return result;
		}

		/// <summary>
		/// Starts as the product version and changes only when CheckForUpdates gets a successful
		/// reply that is not "0".
		/// </summary>
		public static string LatestVersion { get; private set; } = Application.ProductVersion;

		public static string LatestLink { get; private set; } = "";

		public static bool GlobalResizing { get; set; } = false;

		public enum ImageSize
		{
			Tiny_16,
			Small_24,
			Normal_32,
			Mid_64,
			Large_96,
			Huge_256
		}

		public enum UpdateResult
		{
			UpToDate,
			NewVersionAvailable,
			CouldntReachServer
		}
	}
}
