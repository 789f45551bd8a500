/*
 * Supplies the colours a ToolStrip professional renderer paints menus, buttons, check marks and
 * image margins with, taking every one from AppGlobalsModule.ActiveColourTheme at the moment a
 * getter runs rather than storing any. RenrirenRenderer hands a new instance to its base renderer
 * when built without an argument, and then the base renderer reads these overrides while painting.
 * Highlight gradients start from the theme's Primary at alpha 100 and end at the same colour fully
 * opaque; margins and drop-down backgrounds use the theme's BackGround, and item borders its
 * Border. Any colour not overridden here falls back to ProfessionalColorTable's own.
 */
namespace Renriren.Controls
{
    /// <summary>
    /// ActiveColourTheme has to be set before the renderer paints, because each getter reads it
    /// directly with no fallback.
    /// </summary>
    public class ColourTable : System.Windows.Forms.ProfessionalColorTable
    {

        public override System.Drawing.Color MenuItemSelected
        {
            get
            {
                // FromArgb(alpha, colour) keeps the colour's red, green and blue and swaps in
                // alpha 100 of 255, about 39% opaque; a Primary of (0, 163, 255) gives (100, 0,
                // 163, 255).
                return System.Drawing.Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Primary);
            }
        }

        public override System.Drawing.Color MenuItemPressedGradientBegin
        {
            get
            {
                // Pressed items fade from this translucent Primary to the opaque Primary in the
                // matching End property, the same begin/end pairing used by every gradient below.
                return System.Drawing.Color.FromArgb(100,  AppGlobalsModule.ActiveColourTheme.Primary);
            }
        }


        public override System.Drawing.Color MenuItemPressedGradientEnd
        {
            get
            {
                return  AppGlobalsModule.ActiveColourTheme.Primary;
            }
        }

        public override System.Drawing.Color MenuStripGradientBegin
        {
            get
            {
                return  System.Drawing.Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Primary);
            }
        }

        public override System.Drawing.Color MenuStripGradientEnd
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.Primary;
            }
        }

        public override System.Drawing.Color ButtonSelectedGradientBegin
        {
            get
            {
                return System.Drawing.Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Primary);
            }
        }


        public override System.Drawing.Color ButtonSelectedGradientEnd
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.Primary;
            }
        }

        public override System.Drawing.Color MenuItemSelectedGradientBegin
        {
            get
            {
                return System.Drawing.Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Primary);
            }
        }


        public override System.Drawing.Color MenuItemSelectedGradientEnd
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.Primary;
            }
        }
        public override System.Drawing.Color ToolStripContentPanelGradientBegin
        {
            get
            {
                return System.Drawing.Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Primary);
            }
        }


        public override System.Drawing.Color ToolStripContentPanelGradientEnd
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.Primary;
            }
        }

        /// <summary>
        /// Only the item border uses the theme's Border colour; the tool strip's own border is not
        /// overridden and keeps the base table's default.
        /// </summary>
        public override System.Drawing.Color MenuItemBorder
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.Border;
            }
        }

        /// <summary>
        /// All three check states return the same opaque Primary, so a checked item looks the same
        /// whether idle, hovered or pressed.
        /// </summary>
        public override System.Drawing.Color CheckBackground
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.Primary;
            }
        }

        public override System.Drawing.Color CheckPressedBackground
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.Primary;
            }
        }

        public override System.Drawing.Color CheckSelectedBackground
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.Primary;
            }
        }

        /// <summary>
        /// The six image-margin stops, normal and revealed alike, all return BackGround, so the
        /// margin paints as one flat colour.
        /// </summary>
        public override System.Drawing.Color ImageMarginGradientBegin
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.BackGround;
            }
        }

        public override System.Drawing.Color ImageMarginGradientEnd
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.BackGround;
            }
        }

        public override System.Drawing.Color ImageMarginGradientMiddle
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.BackGround;
            }
        }

        public override System.Drawing.Color ImageMarginRevealedGradientBegin
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.BackGround;
            }
        }

        public override System.Drawing.Color ImageMarginRevealedGradientEnd
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.BackGround;
            }
        }

        public override System.Drawing.Color ImageMarginRevealedGradientMiddle
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.BackGround;
            }
        }

        public override System.Drawing.Color ToolStripDropDownBackground
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.BackGround;
            }
        }
    }
}
