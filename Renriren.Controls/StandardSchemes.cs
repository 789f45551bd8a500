/*
 * Provides the four-stop gradient and text colours used for button states. MouseOverScheme and
 * MouseDownScheme keep the colour passed at construction and compute each stop through
 * AppGlobalsModule.Brighten with a fixed factor whenever it is read, while LightStandardScheme and
 * DarkStandardScheme return constant colours; the light and dark base themes expose the constant
 * ones as Standard and leave the hover and press schemes to subclasses.
 */
namespace Renriren.Controls
{
    public class MouseOverScheme : IColourScheme
    {
        /// <summary>
        /// Fixed at construction; to follow a different colour a new scheme has to be created.
        /// </summary>
        private System.Drawing.Color _source;
        public MouseOverScheme(System.Drawing.Color source)
        {
            _source = source;
        }

        public System.Drawing.Color Bottom
        {
            get
            {
                // Hover factors run Top 1, MidTop 0.8, MidBottom 0.7, Bottom 0.9, so the factors
                // dip through the middle and rise again at the bottom.
                return AppGlobalsModule.Brighten(_source, 0.9f);
            }
        }

        public System.Drawing.Color MidBottom
        {
            get
            {
                return AppGlobalsModule.Brighten(_source, 0.7f);
            }
        }

        public System.Drawing.Color Top
        {
            get
            {
                return AppGlobalsModule.Brighten(_source, 1f);
            }
        }

        public System.Drawing.Color MidTop
        {
            get
            {
                return AppGlobalsModule.Brighten(_source, 0.8f);
            }
        }

        public System.Drawing.Color Text
        {
            get
            {
                // Text stays (241, 241, 241) whatever the source colour, the same value DarkTheme
                // uses for ForeGround, and this holds on light themes too.
                return System.Drawing.Color.FromArgb(241,241,241);
            }
        }
    }
    public class MouseDownScheme : IColourScheme
    {
        private System.Drawing.Color _source;
        public MouseDownScheme(System.Drawing.Color source)
        {
            _source = source;
        }
        public System.Drawing.Color Bottom
        {
            get
            {
                // Each press factor is 0.2 below the hover factor for the same stop: Bottom 0.7
                // against 0.9, MidBottom 0.5 against 0.7, Top 0.8 against 1, MidTop 0.6 against
                // 0.8.
                return AppGlobalsModule.Brighten(_source, 0.7f);
            }
        }

        public System.Drawing.Color MidBottom
        {
            get
            {
                return AppGlobalsModule.Brighten(_source, 0.5f);
            }
        }

        public System.Drawing.Color Top
        {
            get
            {
                return AppGlobalsModule.Brighten(_source, 0.8f);
            }
        }

        public System.Drawing.Color MidTop
        {
            get
            {
                return AppGlobalsModule.Brighten(_source, 0.6f);
            }
        }

        public System.Drawing.Color Text
        {
            get
            {
                return System.Drawing.Color.FromArgb(241, 241, 241);
            }
        }
    }
    /// <summary>
    /// Fixed colours exposed as LightTheme.Standard; its black text matches LightTheme.ForeGround.
    /// </summary>
    public class LightStandardScheme : IColourScheme
    {

        public System.Drawing.Color Bottom
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 235, 230, 225);
            }
        }

        public System.Drawing.Color MidBottom
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 220, 215, 210);
            }
        }

        public System.Drawing.Color Top
        {
            get
            {
                return System.Drawing.Color.FromArgb(242, 242, 242);
            }
        }

        public System.Drawing.Color MidTop
        {
            get
            {
                return System.Drawing.Color.FromArgb(235, 235, 235);
            }
        }

        public System.Drawing.Color Text
        {
            get
            {
                return System.Drawing.Color.Black;
            }
        }
    }
    /// <summary>
    /// Fixed colours exposed as DarkTheme.Standard, independent of any theme's Primary or
    /// Secondary.
    /// </summary>
    public class DarkStandardScheme : IColourScheme
    {
        public System.Drawing.Color Bottom
        {
            get
            {
                return System.Drawing.Color.FromArgb(20, 25, 30);
            }
        }

        public System.Drawing.Color MidBottom
        {
            get
            {
                return System.Drawing.Color.FromArgb(30, 35, 40);
            }
        }

        public System.Drawing.Color Top
        {
            get
            {
                return System.Drawing.Color.FromArgb(25, 25, 25);
            }
        }

        public System.Drawing.Color MidTop
        {
            get
            {
                return System.Drawing.Color.FromArgb(15, 15, 15);
            }
        }

        public System.Drawing.Color Text
        {
            get
            {
                return System.Drawing.Color.FromArgb(241, 241, 241);
            }
        }
    }
}
