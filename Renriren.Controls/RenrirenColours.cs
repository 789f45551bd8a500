/*
 * Defines the light and dark variants of one theme: the light variant overrides only Primary and
 * Secondary, and the dark variant also builds its own hover and press schemes from Secondary.
 */
namespace Renriren.Controls
{
    public class RenrirenLightTheme : GenericLightTheme
    {
        public override System.Drawing.Color Primary
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 247, 151, 38);
            }
        }

        public override System.Drawing.Color Secondary
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 0, 82, 155);
            }
        }
    }
    public class RenrirenDarkTheme : DarkTheme
    {
        private MouseOverScheme _MouseOver;
        private MouseDownScheme _MouseDown;
        public RenrirenDarkTheme()
        {
            // Secondary returns the same (247, 151, 38) as Primary, so the dark hover and press
            // shades come from that colour; the light variant's schemes come from its Primary
            // through GenericLightTheme's constructor.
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
                return System.Drawing.Color.FromArgb(255, 247, 151, 38);
            }
        }

        public override System.Drawing.Color Secondary
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 247, 151, 38);
            }
        }
    }
}
