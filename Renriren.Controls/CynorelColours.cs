/*
 * Defines a light and a dark theme that share one Primary and one Secondary colour and differ in
 * which of them drives the hover and press schemes.
 */
namespace Renriren.Controls
{
    /// <summary>
    /// Only the two colours are overridden; GenericLightTheme's constructor reads Primary through
    /// virtual dispatch, so its hover and press schemes are built from this class's Primary.
    /// </summary>
    public class CynorelLightTheme : GenericLightTheme
    {

        public override System.Drawing.Color Primary
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 0, 163, 255);
            }
        }

        public override System.Drawing.Color Secondary
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 11, 54, 127);
            }
        }
    }
    public class CynorelDarkTheme : DarkTheme
    {
        private MouseOverScheme _MouseOver;
        private MouseDownScheme _MouseDown;
        public CynorelDarkTheme()
        {
            // The dark variant builds both schemes from Secondary; the override returns a
            // constant, so it gives the right value even while the constructor is still running.
            _MouseOver = new MouseOverScheme(Secondary);
            _MouseDown = new MouseDownScheme(Secondary);
        }

        public override IColourScheme MouseDown
        {
            get
            {
                return _MouseDown;
            }
        }

        public override IColourScheme MouseOver
        {
            get
            {
                return _MouseOver;
            }
        }

        public override System.Drawing.Color Primary
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 0, 163, 255);
            }
        }

        public override System.Drawing.Color Secondary
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 11, 54, 127);
            }
        }
    }
}
