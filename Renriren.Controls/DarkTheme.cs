/*
 * Abstract base for dark themes: it fixes background, foreground, border, disabled and error
 * colours and the standard button scheme, and leaves Primary, Secondary and the hover and press
 * schemes to each subclass. Derived text colours are computed on each read from whatever the
 * subclass returns.
 */
namespace Renriren.Controls
{
    public abstract class DarkTheme : IColourTheme
    {
        public bool IsDark
        {
            get
            {
                return true;
            }
        }

        public IColourScheme Standard
        {
            get
            {
                return _Standard;
            }
        }

        /// <summary>
        /// The initializer runs before any subclass constructor body, so Standard is never null,
        /// and each theme object keeps this one scheme instance.
        /// </summary>
        private DarkStandardScheme _Standard = new DarkStandardScheme();
        public System.Drawing.Color BackGround
        {
            get
            {
                return System.Drawing.Color.FromArgb(35, 35, 40);
            }
        }
        public System.Drawing.Color ForeGround
        {
            get
            {
                return System.Drawing.Color.FromArgb(241, 241, 241);
            }
        }
        public System.Drawing.Color Border
        {
            get
            {
                return System.Drawing.Color.FromArgb(75, 75, 75);
            }
        }

        public System.Drawing.Color Disabled
        {
            get
            {
                return System.Drawing.Color.DimGray;
            }
        }

        public System.Drawing.Color ErrorText
        {
            get
            {
                return System.Drawing.Color.Red;
            }
        }
        public System.Drawing.Color PrimaryText
        {
            get
            {
                // Passes the subclass's Primary with factor 1.1, whereas LightTheme uses 0.85 for
                // the same property.
                return AppGlobalsModule.Brighten(Primary, 1.1f);
            }
        }
        public System.Drawing.Color SecondaryText
        {
            get
            {
                // On dark themes secondary text is just the foreground colour, not Secondary.
                return ForeGround;
            }
        }
        public abstract IColourScheme MouseDown
        {
            get;
        }
        public abstract IColourScheme MouseOver
        {
            get;
        }

        public abstract System.Drawing.Color Primary
        {
            get;
        }
        public abstract System.Drawing.Color Secondary
        {
            get;
        }
    }
}
