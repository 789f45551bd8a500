/*
 * Defines a single dark theme with no light counterpart; it is the one dark theme here whose hover
 * and press schemes are derived from Primary rather than Secondary.
 */
namespace Renriren.Controls
{
    public class RALRINORTheme : DarkTheme
    {
        private MouseOverScheme _MouseOver;
        private MouseDownScheme _MouseDown;
        public RALRINORTheme()
        {
            _MouseOver = new MouseOverScheme(Primary);
            _MouseDown = new MouseDownScheme(Primary);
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
                // The three-argument FromArgb yields an opaque colour, alpha 255, like the
                // four-argument forms in the other themes.
                return System.Drawing.Color.FromArgb(244, 39, 39);
            }
        }

        public override System.Drawing.Color Secondary
        {
            get
            {
                return System.Drawing.Color.FromArgb(224, 0, 0);
            }
        }
    }
}
