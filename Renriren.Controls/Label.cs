/*
 * Label whose text colour follows the theme, and whose Text setter may be called from any thread.
 * The translation properties feed AppGlobalsModule.LoadStr.
 */
using System.Windows.Forms;
using Renriren.Device;
using System.Drawing;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class Label : System.Windows.Forms.Label, ITranslatable, ILicensable
	{
		// Delegates
		private delegate void SetTextInvoke(string value);

		// Properties
		public LicenseManager.LicenseAction LicenseAction
		{
			get;
			set;
		}
		public LicenseManager.LicenseType LicenseType
		{
			get;
			set;
		}
		/// <summary>
		/// Defaults to true, which makes the theme foreground replace any colour the caller sets.
		/// </summary>
		public bool OverrideColor
		{
			get;
			set;
		} = true;

		public Label()
		{
			InitializeComponent();
            this.DoubleBuffered = true;
        }

        public override Color ForeColor
        {
            // Disabled wins over OverrideColor. Otherwise the theme foreground is used, or the
            // stored colour when OverrideColor is false.
            get
            {
                if (!this.Enabled)
                {
                    return AppGlobalsModule.ActiveColourTheme.Disabled;
                }
                if (OverrideColor)
                {
                    return AppGlobalsModule.ActiveColourTheme.ForeGround;
                }
                else
                {
                    return base.ForeColor;
                }
            }
            set
            {
                if (OverrideColor)
                {
                    base.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
                }
                else
                {
                    base.ForeColor = value;
                }
            }
        }
        public override string Text
        {
            get
            {
                return base.Text;
            }
            set
            {
                // Invoke blocks until the UI thread has run SetText, which calls this setter
                // again. There InvokeRequired is false, so base.Text is set.
                if (InvokeRequired)
                {
                    Invoke(new SetTextInvoke(SetText), value);
                }
                else
                {
                    base.Text = value;
                }
            }
        }

        // Methods
        private void SetText(string value)
        {
            Text = value;
        }

        public string Identifier
		{
			get;
			set;
        }
		public string Prefix
		{
			get;
			set;
        }
		public string Suffix
		{
			get;
			set;
        }

		/// <summary>
		/// The translated text is loaded using Identifier, Prefix and Suffix.
		/// </summary>
		public void LoadString()
		{
			AppGlobalsModule.LoadStr(this, Identifier, Prefix, Suffix);
		}
	}

}
