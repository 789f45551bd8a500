/*
 * Handles the title-bar buttons of a borderless form and switches border styles when the window is
 * maximised. InitializeComponent, called from the constructor, wires the click, size, menu and
 * logo events to the handlers below. Menu selections go to HandleMenuEvent and the logo's about
 * request goes to pnlBarLogo_RequestAbout; both do nothing here so subclasses can override them.
 */
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class Form
    {
        private System.ComponentModel.IContainer components;

        public Form() : base()
        {

            // This call is required by the Windows Form Designer.
            InitializeComponent();
        }

        private void btnClose_Click(object sender, System.EventArgs e)
        {
            Close();
        }

        private void btnMaximise_Click(object sender, System.EventArgs e)
        {
            // Maximized becomes Normal, and any other state, including Minimized, becomes
            // Maximized.
            WindowState = WindowState == FormWindowState.Maximized ? FormWindowState.Normal : FormWindowState.Maximized;
        }

        private void btnMinimise_Click(object sender, System.EventArgs e)
        {
            WindowState = FormWindowState.Minimized;
        }

        private void Form_SizeChanged(object sender, System.EventArgs e)
        {
            // While maximised, the standard sizable border is used and the custom buttons are
            // hidden; any other size change reapplies the CustomBorderMode setting through the
            // override below.
            if (WindowState == FormWindowState.Maximized)
            {
                FormBorderStyle = FormBorderStyle.Sizable;
                tlpFormControls.Visible = false;
            }
            else
                SetCustomBorderMode(CustomBorderMode);
        }

        protected override void SetCustomBorderMode(bool b)
        {
            // The buttons and menu border are updated before the base class applies its own border
            // changes.
            tlpFormControls.Visible = b;
            pnlMenu.SetRenrirenBorder(b);
            base.SetCustomBorderMode(b);
        }

        protected void SetIcons()
        {
            // Replaces the button images loaded from resources with the light or dark set,
            // according to the active colour theme.
            if (AppGlobalsModule.ActiveColourTheme.IsDark)
            {
                btnMinimise.Image = My_Project.Resources.toolbar_minimise_dark;
                btnMaximise.Image = My_Project.Resources.toolbar_maximise_dark;
                btnClose.Image = My_Project.Resources.toolbar_close_dark;
            }
            else
            {
                btnMinimise.Image = My_Project.Resources.toolbar_minimise;
                btnMaximise.Image = My_Project.Resources.toolbar_maximise;
                btnClose.Image = My_Project.Resources.toolbar_close;
            }
        }

        private bool bLocked = false;

        public bool Locked
        {
            get
            {
                return bLocked;
            }

            set
            {
                bLocked = value;
            }
        }

        private void pnlMenu_MenuItemSelected(object sender, MenuPanel.MenuItemSelectedEventArgs e)
        {
            HandleMenuEvent(e.ButtonType);
        }

        protected virtual void HandleMenuEvent(MenuPanel.MenuButtonType type)
        {
        }

        protected virtual void pnlBarLogo_RequestAbout(object sender, System.EventArgs e)
        {
        }
    }
}
