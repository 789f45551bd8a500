/*
 * Menu item that adds a menu button type, translation properties and licensing settings to the
 * WinForms ToolStripMenuItem. LoadString passes its Identifier, Prefix and Suffix to
 * AppGlobalsModule.LoadStr.
 */
using System.ComponentModel;
using System.Security.Permissions;
using System.Windows.Forms.Design;

namespace Renriren.Controls
{

	public class ToolStripMenuItem : System.Windows.Forms.ToolStripMenuItem,ITranslatable, ILicensable
	{
		public MenuPanel.MenuButtonType MenuButtonType { get; set; } = MenuPanel.MenuButtonType.Standard;

		public string Identifier { get; set; }
		public string Prefix { get; set; }
		public string Suffix { get; set; }

		public void LoadString()
		{
			AppGlobalsModule.LoadStr(this, this.Identifier, this.Prefix, this.Suffix);
		}

		/// <summary>
		/// By default no license action applies and the item counts as Standard.
		/// </summary>
		public LicenseManager.LicenseAction LicenseAction { get; set; } = LicenseManager.LicenseAction.None;
		public LicenseManager.LicenseType LicenseType { get; set; } = LicenseManager.LicenseType.Standard;
	}
}
