/*
 * Defines light and dark themes built on one colour pair; the light theme takes both colours from
 * the pair, while the dark theme returns the pair's first colour as both Primary and Secondary.
 */
namespace Renriren.Controls
{
    /// <summary>
    /// GenericLightTheme's constructor reads Primary virtually, so the hover and press schemes here
    /// derive from (250, 181, 56), not White.
    /// </summary>
    public class MeldetecLightTheme : GenericLightTheme
    {

        public override System.Drawing.Color Primary
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 250, 181, 56);
            }
        }

        public override System.Drawing.Color Secondary
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 46, 74, 134);
            }
        }
    }
    public class MeldetecDarkTheme : DarkTheme
    {
        private MouseOverScheme _MouseOver;
        private MouseDownScheme _MouseDown;
        public MeldetecDarkTheme()
        {
            // Secondary returns the same value as Primary, so building the schemes from Secondary
            // gives the same result as building them from Primary.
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
                return System.Drawing.Color.FromArgb(255, 250, 181, 56);
            }
        }

        public override System.Drawing.Color Secondary
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 250, 181, 56);
            }
        }
    }
}
