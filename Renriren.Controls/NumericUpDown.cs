/*
 * Numeric up-down whose inner TextBox and spin-button control are found by reflection, so theme
 * colours and hover detection can reach them. ForeColor and BackColor ignore assigned values and
 * push theme colours, with the error-text colour while InError, into both the base and the inner
 * box. Value swallows range errors into the private IsError. IsChanged parses the shown text,
 * minus any unit suffix, against a decimal baseline in Tag set by InitValue. WndProc sends wheel
 * messages to the parent unless the pointer is over the control, then hands each message to
 * CDHandler with IsChanged and IsError.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using Renriren.Device;
using System.Drawing;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated]
    public partial class NumericUpDown : System.Windows.Forms.NumericUpDown, IChangeable<int>, IChangeable<float>, IChangeable<decimal>, ILicensable
    {
        // Variables
        private const int WM_MOUSEWHEEL = 0x20A;

        private System.Windows.Forms.TextBox _textbox;
        private System.Windows.Forms.Control _upDownButtons;
        private bool IsOver;
        private CustomDrawHandler CDHandler = new CustomDrawHandler();
        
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
        /// Setting this calls UpdateEditText, so the text is redrawn at once. IsChanged strips " "
        /// plus this value before parsing.
        /// </summary>
        public string UnitString
        {
            get
            {
                return _UnitString;
            }
            set
            {
                _UnitString = value;
                UpdateEditText();
            }
        }

        private string _UnitString = "";

        public NumericUpDown()
        {
            InitializeComponent();
            this.DoubleBuffered = true;
            this.BorderStyle = BorderStyle.FixedSingle;

            // These fields are private to the framework's UpDownBase and are found by
            // reflection (Mono names them txtView and spnSpinner). The constructor throws if
            // either is missing.
            _textbox = GetPrivateField<System.Windows.Forms.TextBox>(this, "upDownEdit") ?? GetPrivateField<System.Windows.Forms.TextBox>(this, "txtView");
            if (_textbox == null)
            {
                throw new ArgumentNullException(
                    GetType().FullName + ": Can't find internal TextBox field.");
            }

            _upDownButtons = GetPrivateField<System.Windows.Forms.Control>(this, "upDownButtons") ?? GetPrivateField<System.Windows.Forms.Control>(this, "spnSpinner");
            if (_upDownButtons == null)
            {
                throw new ArgumentNullException(
                    GetType().FullName + ": Can't find internal UpDown buttons field.");
            }

            // This must follow the field lookup, because the colour setters write to _textbox.
            SetColours();

            // All three parts share one handler, which tests the pointer position. Moving from the
            // text box onto the buttons fires leave on one and enter on the other.
            _textbox.MouseEnter += _mouseEnterLeave;
            _textbox.MouseLeave += _mouseEnterLeave;

            _upDownButtons.MouseEnter += _mouseEnterLeave;
            _upDownButtons.MouseLeave += _mouseEnterLeave;

            MouseEnter += _mouseEnterLeave;
            MouseLeave += _mouseEnterLeave;

        }

        public void SetColours()
        {
            // The overridden setters ignore these values. Assigning simply makes them push the
            // theme colours into the base and the inner box.
            ForeColor = Color.Black;
            BackColor = Color.Black;
        }

        private bool _InError = false;
        public bool InError
        {
            get { return _InError; }
            set
            {
                _InError = value;
                // Reassigning reruns the setter, which applies the error or normal colour to the
                // inner box.
                this.ForeColor = this.ForeColor;
                Refresh();
            }
        }

        public override Color ForeColor
        {
            get
            {
                if (InError) return AppGlobalsModule.ActiveColourTheme.ErrorText;
                return AppGlobalsModule.ActiveColourTheme.ForeGround;
            }
            set
            {
                if (InError)
                {
                    base.ForeColor = AppGlobalsModule.ActiveColourTheme.ErrorText;
                    _textbox.ForeColor = AppGlobalsModule.ActiveColourTheme.ErrorText;
                }
                else
                {
                    base.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
                    _textbox.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
                }
            }
        }

        public override Color BackColor
        {
            get { return AppGlobalsModule.ActiveColourTheme.BackGround; }
            set { base.BackColor = _textbox.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround; }
        }

        /// <summary>
        /// This hides the base property. A call through a base-class reference skips the range
        /// handling below. An out-of-range value keeps the old Value and sets IsError.
        /// </summary>
        public new decimal Value
        {
            get
            {
                return base.Value;
            }
            set {
                try
                {
                    base.Value = value;
                    IsError = false;
                }
                catch (ArgumentOutOfRangeException)
                {
                    IsError = true;
                }
            }
        }

        private bool _IsError = false;

        /// <summary>
        /// IsError is separate from the public InError. It goes to CDHandler, and each text change
        /// clears it.
        /// </summary>
        private bool IsError
        {
            get { return _IsError; }
            set
            {
                _IsError = value;
                Refresh();
            }
        }

        /// <summary>
        /// Searches UpDownBase's non-public instance fields. Returns null when the field is missing
        /// or not a T.
        /// </summary>
        protected internal static T GetPrivateField<T>(NumericUpDown ctrl, string fieldName) where T : Control
        {
            FieldInfo fieldInfo = typeof(UpDownBase).GetField(
                fieldName,
                                BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy);

            if (fieldInfo == null)
            {
                return default(T);
            }
            return (fieldInfo.GetValue(ctrl) as T);
        }

        protected override void OnResize(System.EventArgs e)
        {
            base.OnResize(e);
            CDHandler.OnResize(this.Handle);
        }

        public bool IsChanged
        {
            get
            {
                if (!this.Visible)
                {
                    return false;
                }
                if (this.Tag == null)
                {
                    return false;
                }
                // Empty text never counts as changed.
                if (this.Text != null && (string.IsNullOrEmpty(this.Text)))
                {
                    return false;
                }
                decimal entered;
                var text = Text;
                if (!string.IsNullOrEmpty(UnitString))
                {
                    // Example: with UnitString "mm", "12.5 mm" becomes "12.5". Against a Tag of
                    // 12.5 that gives false. Parsing uses the current culture.
                    text = text.Replace(" " + UnitString, "");
                }
                if (!decimal.TryParse(text, out entered))
                {
                    return false;
                }
                var L = Convert.ToDecimal(this.Tag);
                return entered != L;
            }
            set
            {
                if (value)
                {
                    // The " unit" suffix is removed as in the getter; decimal.Parse throws if the
                    // rest is not a number.
                    var text = Text;
                    if (!string.IsNullOrEmpty(UnitString))
                    {
                        text = text.Replace(" " + UnitString, "");
                    }
                    this.Tag = decimal.Parse(text);
                }
            }
        }

        protected override void WndProc(ref Message m)
        {
            //this will redirect the mouse wheel message to the parent
            if (m.Msg == WM_MOUSEWHEEL && !IsOver) Parent.PreProcessMessage(ref m);
            //then the normal windows message loop
            base.WndProc(ref m);

            // This runs after the base, so CDHandler sees the message once native handling is
            // done.
            if (CDHandler.PreHandleMessage(ref m))
            {
                CDHandler.WndProc(ref m, this.IsChanged, (Control)this, this.IsError);
            }

        }

        private void TextBox_TextChanged(object sender, EventArgs e)
        {
            // Any edit clears the range error first. It then either sends message 133 (0x85, as
            // DateTimePicker does) through WndProc or simply repaints.
            IsError = false;
            if (IsChanged)
            {
                System.Windows.Forms.Message msg = new System.Windows.Forms.Message();
                msg.HWnd = this.Handle;
                msg.Msg = 133;

                this.WndProc(ref msg);
            }
            else
            {
                this.Refresh();
            }
        }

        public void Setup(int dp, decimal min, decimal max)
        {
            this.DecimalPlaces = dp;
            // dp 2 gives Increment 1 / 10^2 = 0.01, one step of the last shown digit.
            this.Increment = Convert.ToDecimal(1 / Math.Pow(10, dp));
            Minimum = min;
            Maximum = max;
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            // The wheel changes the value only while the pointer is over the control.
            if (IsOver) base.OnMouseWheel(e);
        }

        private void _mouseEnterLeave(object sender, EventArgs e)
        {
            //This "rectangle" is in screen points adjusted for this NumericUpDown's size and position
            Rectangle screenRectangle = RectangleToScreen(this.ClientRectangle);
            //"MousePosition" is already in screen points
            Point currentPoint = Control.MousePosition;

            // The pointer counts as over the control when its screen position is inside the
            // control's client area in screen coordinates.
            bool Over = screenRectangle.Contains(currentPoint);

            if (IsOver != Over)
            {
                IsOver = Over;
            }
        }

        public void InitValue(decimal value, decimal failValue = 0)
        {
            // Rounding first makes the baseline match the shown text: DecimalPlaces 1 turns 2.46
            // into 2.5. Value here is this class's property, which turns an out-of-range value
            // into IsError instead of throwing.
            value = Math.Round(value, DecimalPlaces);
            Tag = Convert.ToDecimal(value);
            try
            {
                Value = value;
            }
            catch (System.Exception)
            {
                Value = failValue;
            }
        }

        public void InitValue(int value, int failValue = 0)
        {
            // No rounding is needed, because an int already has no fractional digits.
            Tag = Convert.ToDecimal(value);
            try
            {
                Value = value;
            }
            catch (System.Exception)
            {
                Value = failValue;
            }
        }

        public void InitValue(float value, float failValue = 0)
        {
            // Converting from float keeps about seven significant digits, so 0.1f becomes 0.1
            // before rounding to DecimalPlaces.
            var dec = Convert.ToDecimal(value);
            dec = Math.Round(dec, DecimalPlaces);
            Tag = Convert.ToDecimal(dec);
            try
            {
                Value = Convert.ToDecimal(dec);
            }
            catch (System.Exception)
            {
                Value = Convert.ToDecimal(failValue);
            }
        }
        
        private void NumericUpDown_LostFocus(object sender, EventArgs e)
        {
            // Text typed but not yet committed is validated when focus leaves the control.
            ValidateEditText();
        }
    }

}
