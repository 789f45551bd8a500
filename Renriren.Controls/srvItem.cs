/*
 * A user control that presents one servicing process as an image button beside header, description
 * and devices labels. Clicking the button or the header raises ServiceItemSelected, which carries
 * the item's ProcessType. Wheel movement over any child is re-raised from this control as
 * MouseWheelScrolled. Header and Devices store string identifiers rather than text, so Init must
 * run after they are set for the labels to load their strings.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;

namespace Renriren.Controls
{
    public partial class srvItem : UserControl, ILicensable
    {

        public event EventHandler<ServiceItemSelectedEventArgs> ServiceItemSelected;


        public Image ButtonImage
        {
            get
            {
                return btnItem.Image;
            }
            set
            {
                // The theme is checked only at assignment time, so in a dark theme the getter
                // returns the inverted image, and a later theme change does not re-invert it.
                if (AppGlobalsModule.ActiveColourTheme.IsDark)
                {
                    value = AppGlobalsModule.InvertImage(value);
                }
                btnItem.Image = value;
            }
        }
        public string Header
        {
            get
            {
                return lblHeader.Identifier;
            }
            set
            {
                // This sets an identifier, not visible text. The description identifier is derived
                // from it, for example "Bump" gives "BumpDesc".
                lblHeader.Identifier = value;
                lblDescription.Identifier = value + "Desc";
            }
        }
        public string Devices
        {
            get
            {
                return lblDevices.Identifier;
            }
            set
            {
                // A null or empty identifier makes Init blank this label instead of loading a
                // string.
                lblDevices.Identifier = value;
            }
        }
        public string Description
        {
            get
            {
                return lblDescription.Text;
            }
            // Unlike Header, this works on the label's text directly rather than on an identifier.
            set
            {
                lblDescription.Text = value;
            }
        }

        public pgServicing.ProcessType ProcessType { get; set; }


        /// <summary>
        /// Raised with this control as the sender, whichever child received the wheel event.
        /// </summary>
        public event EventHandler<MouseEventArgs> MouseWheelScrolled;

        public LicenseManager.LicenseAction LicenseAction { get; set; }
        public LicenseManager.LicenseType LicenseType { get; set; }

        public class ServiceItemSelectedEventArgs : EventArgs
        {
            public pgServicing.ProcessType ProcessType { get; set; }

            public ServiceItemSelectedEventArgs(pgServicing.ProcessType t)
            {
                ProcessType = t;
            }
        }

        public srvItem()
        {
            InitializeComponent();
            // Every child is wired the same way, so hovering and scrolling behave identically over
            // any part of the item.
            btnItem.MouseEnter += ItemFocus;
            lblDescription.MouseEnter += ItemFocus;
            lblHeader.MouseEnter += ItemFocus;
            lblDevices.MouseEnter += ItemFocus;
            tlpItem.MouseEnter += ItemFocus;

            btnItem.MouseWheel += MouseWheelMove;
            lblDescription.MouseWheel += MouseWheelMove;
            lblHeader.MouseWheel += MouseWheelMove;
            lblDevices.MouseWheel += MouseWheelMove;
            tlpItem.MouseWheel += MouseWheelMove;
        }

        private void btnItem_Click(object sender, EventArgs e)
        {
            OnClicked();
        }

        protected virtual void OnClicked()
        {
            // The event carries the ProcessType value at the time of the click. With no
            // subscribers the click does nothing.
            ServiceItemSelectedEventArgs e = new ServiceItemSelectedEventArgs(ProcessType);
            if (ServiceItemSelected != null)
            {
                ServiceItemSelected(this, e);
            }
        }

        public virtual void Init()
        {
            lblHeader.LoadString();
            lblDescription.LoadString();
            // Lets items without a device list show an empty line rather than whatever LoadString
            // would produce for a missing identifier.
            if (string.IsNullOrEmpty(lblDevices.Identifier))
            {
                lblDevices.Text = "";
            }
            else
            {
                lblDevices.LoadString();
            }
        }

        void ItemFocus(object sender, EventArgs e)
        {
            // In WinForms, wheel input goes to the focused control, so focusing the child under
            // the pointer lets MouseWheelMove receive it.
            Control c = (Control)sender;
            c.Focus();
        }


        void MouseWheelMove(object sender, MouseEventArgs e)
        {
            if (MouseWheelScrolled != null)
            {
                MouseWheelScrolled(this, e);
            }
        }

        private void lblHeader_MouseEnter(object sender, EventArgs e)
        {
            // The hand cursor is set on the whole control. The header then shows Primary on hover,
            // Secondary while pressed, Primary again on release, and ForeGround on leave.
            this.Cursor = System.Windows.Forms.Cursors.Hand;
            lblHeader.ForeColor = AppGlobalsModule.ActiveColourTheme.Primary;
        }

        private void lblHeader_MouseLeave(object sender, EventArgs e)
        {
            this.Cursor = System.Windows.Forms.Cursors.Default;
            lblHeader.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
        }

        private void lblHeader_MouseDown(object sender, MouseEventArgs e)
        {
            lblHeader.ForeColor = AppGlobalsModule.ActiveColourTheme.Secondary;
        }

        private void lblHeader_MouseUp(object sender, MouseEventArgs e)
        {
            lblHeader.ForeColor = AppGlobalsModule.ActiveColourTheme.Primary;
        }

        private void lblHeader_Click(object sender, EventArgs e)
        {
            // A click on the header raises the same selection event as a click on the button.
            OnClicked();
        }
    }
}
