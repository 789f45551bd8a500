/*
 * Maps each kind of log entry to a text colour that depends on whether the active theme is dark:
 * every getter picks a lighter colour for dark themes and a darker one for light themes. Nothing
 * is cached; AppGlobalsModule.ActiveColourTheme is read on every call, so a theme switch changes
 * the colours returned from then on, and the theme must be set before any getter runs.
 */
namespace Renriren.Controls
{
    public class LogColours
    {
        public static System.Drawing.Color PowerOn
        {
            get
            {
                // PowerOn is the only entry drawn in a blue pair; the others use red, green or
                // purple.
                if (AppGlobalsModule.ActiveColourTheme.IsDark)
                {
                    return System.Drawing.Color.DeepSkyBlue;
                }
                else
                {
                    return System.Drawing.Color.RoyalBlue;
                }
            }
        }
        /// <summary>
        /// Corrupt, StatusSet, Alarm and Assert all return the same pair, LightCoral on dark and
        /// Firebrick on light, so these entries cannot be told apart by colour.
        /// </summary>
        public static System.Drawing.Color Corrupt
        {
            get
            {
                if (AppGlobalsModule.ActiveColourTheme.IsDark)
                {
                    return System.Drawing.Color.LightCoral;

                }
                else
                {
                    return System.Drawing.Color.Firebrick;
                }


            }
        }
        public static System.Drawing.Color StatusSet
        {
            get
            {
                if (AppGlobalsModule.ActiveColourTheme.IsDark)
                {
                    return System.Drawing.Color.LightCoral;
                }
                else
                {
                    return System.Drawing.Color.Firebrick;
                }
            }
        }
        public static System.Drawing.Color StatusClear
        {
            get
            {
                // StatusClear uses a green pair, keeping it distinct from StatusSet.
                if (AppGlobalsModule.ActiveColourTheme.IsDark)
                {
                    return System.Drawing.Color.PaleGreen;
                }
                else
                {
                    return System.Drawing.Color.ForestGreen;
                }
            }
        }
        /// <summary>
        /// Service has its own Plum and Purple pair.
        /// </summary>
        public static System.Drawing.Color Service
        {
            get
            {
                if (AppGlobalsModule.ActiveColourTheme.IsDark)
                {
                    return System.Drawing.Color.Plum;
                }
                else
                {
                    return System.Drawing.Color.Purple;
                }
            }
        }
        public static System.Drawing.Color Alarm
        {
            get
            {
                if (AppGlobalsModule.ActiveColourTheme.IsDark)
                {
                    return System.Drawing.Color.LightCoral;

                }
                else
                {
                    return System.Drawing.Color.Firebrick;
                }

            }
        }
        public static System.Drawing.Color Assert
        {
            get
            {
                if (AppGlobalsModule.ActiveColourTheme.IsDark)
                {
                    return System.Drawing.Color.LightCoral;

                }
                else
                {
                    return System.Drawing.Color.Firebrick;
                }
            }
        }
    }
}
