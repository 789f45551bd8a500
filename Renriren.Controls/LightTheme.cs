/*
 * Gives the light counterpart of DarkTheme plus GenericLightTheme, the concrete light theme that
 * the light variants in the other theme files extend. LightTheme fixes the neutral colours and
 * standard scheme; GenericLightTheme adds a White Primary and WhiteSmoke Secondary and builds its
 * hover and press schemes from Primary when constructed.
 */
namespace Renriren.Controls
{
    public abstract class LightTheme : IColourTheme
    {
        public bool IsDark
        {
            get
            {
                return false;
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
        /// Built by the field initializer before any derived constructor runs, so Standard is
        /// always available.
        /// </summary>
        private LightStandardScheme _Standard = new LightStandardScheme();
        public System.Drawing.Color BackGround
        {
            get
            {
                return System.Drawing.Color.WhiteSmoke;
            }
        }


        public System.Drawing.Color ForeGround
        {
            get
            {
                return System.Drawing.Color.Black;
            }
        }
        public System.Drawing.Color Border
        {
            get
            {
                return System.Drawing.Color.FromArgb(255, 160, 160, 160);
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
                return System.Drawing.Color.Firebrick;
            }
        }

        public System.Drawing.Color PrimaryText
        {
            get
            {
                // Factor 0.85 here against 1.1 on DarkTheme; the result follows the subclass's
                // Primary on every read.
                return AppGlobalsModule.Brighten(Primary, 0.85f);
            }
        }

        public System.Drawing.Color SecondaryText
        {
            get
            {
                // Unlike DarkTheme, secondary text takes the theme's Secondary colour.
                return Secondary;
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
    public class GenericLightTheme : LightTheme
    {
        private MouseOverScheme _MouseOver;
        private MouseDownScheme _MouseDown;
        /// <summary>
        /// Primary is virtual, so when a subclass such as MeldetecLightTheme is constructed this
        /// call returns the subclass's override and the schemes take its colour. The overrides
        /// return constants, which is what lets them be read before the subclass has finished
        /// constructing.
        /// </summary>
        public GenericLightTheme()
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
                return System.Drawing.Color.White;
            }
        }

        public override System.Drawing.Color Secondary
        {
            get
            {
                return System.Drawing.Color.WhiteSmoke;
            }
        }
    }
}
