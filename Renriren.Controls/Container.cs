/*
 * A base form that keeps its background locked to the active colour theme and restores or centres
 * itself when it loads. When SaveSizingToRegistry is set, the Load handler reads the window state,
 * border mode and bounds stored under the form's Name from AppGlobalsModule.AppSettings, and the
 * FormClosing handler writes them back under the same keys. When it is not set, the form is
 * centred over AppGlobals.MainForm instead. Both handlers are attached once in the constructor, so
 * every derived form gets this behaviour without wiring anything itself.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

namespace Renriren.Controls
{
    public class Container : System.Windows.Forms.Form
    {

        private double FadeCurrent { get; set; }
        private double FadeTarget { get; set; }
        public bool SaveSizingToRegistry { get; set; }

        /// <summary>
        /// The getter always returns the theme background and the setter ignores the assigned
        /// value, so code or the designer cannot give this form any other back colour.
        /// </summary>
        public override System.Drawing.Color BackColor
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.BackGround;
            }
            set
            {
                base.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
            }
        }

        /// <summary>
        /// Setting this directly does not change FormBorderStyle; only SetCustomBorderMode applies
        /// it. Its value is saved as "BorderMode" on closing.
        /// </summary>
        protected bool CustomBorderMode { get; set; } = true;

        public Container()
        {
            DoubleBuffered = true;
            SubscribeToEvents();
        }

        private void Container_Load(object sender, EventArgs e)
        {
            DoubleBuffered = true;
            ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
            // Runs at Load, after the derived constructor has set the size, so the current Left,
            // Top, Width and Height are the fallbacks when nothing is stored yet.
            SetPosition();
        }

        private void Container_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (SaveSizingToRegistry)
            {
                AppGlobalsModule.AppSettings.SaveSetting(this.Name, "BorderMode", Convert.ToString(CustomBorderMode));
                // Stored as the enum's integer, for example Maximized becomes "2", which
                // Enum.Parse on read accepts.
                AppGlobalsModule.AppSettings.SaveSetting(this.Name, "WindowState", ((int)WindowState).ToString());
                // While minimized, DesktopLocation and Size describe the minimized window, so
                // RestoreBounds supplies the normal bounds instead.
                Rectangle bounds = WindowState == FormWindowState.Minimized ? RestoreBounds : new Rectangle(DesktopLocation, Size);
                AppGlobalsModule.AppSettings.SaveSetting(this.Name, "Left", bounds.X.ToString());
                AppGlobalsModule.AppSettings.SaveSetting(this.Name, "Top", bounds.Y.ToString());
                AppGlobalsModule.AppSettings.SaveSetting(this.Name, "Width", bounds.Width.ToString());
                AppGlobalsModule.AppSettings.SaveSetting(this.Name, "Height", bounds.Height.ToString());
            }
        }

        protected virtual void SetPosition()
        {
            // Skipped in the designer, so design-time forms neither read settings nor move.
            if (AppGlobalsModule.IsDesignMode()) { return; }
            if (SaveSizingToRegistry)
            {
                // The default "0" means Normal. A maximized form only restores its state; the
                // border mode and bounds are left as they are.
                if ((FormWindowState)Enum.Parse(typeof(FormWindowState), AppGlobalsModule.AppSettings.GetSetting(this.Name, "WindowState", 0.ToString()).ToString()) == FormWindowState.Maximized)
                {
                    WindowState = FormWindowState.Maximized;
                }
                else
                {
                    SetCustomBorderMode(Convert.ToBoolean(AppGlobalsModule.AppSettings.GetSetting(this.Name, "BorderMode", "True")));
                    int left = Convert.ToInt32(AppGlobalsModule.AppSettings.GetSetting(this.Name, "Left", this.Left.ToString()));
                    int top = Convert.ToInt32(AppGlobalsModule.AppSettings.GetSetting(this.Name, "Top", this.Top.ToString()));
                    // Only negative coordinates are clamped to 0; nothing checks the right or
                    // bottom edge against the screen.
                    if (left < 0) { left = 0; }
                    if (top < 0) { top = 0; }
                    DesktopLocation = new Point(left, top);
                    int width = Convert.ToInt32(AppGlobalsModule.AppSettings.GetSetting(this.Name, "Width", this.Width.ToString()));
                    int height = Convert.ToInt32(AppGlobalsModule.AppSettings.GetSetting(this.Name, "Height", this.Height.ToString()));
                    this.Size = new Size(width, height);
                }
            }
            else
            {
                // if not using the registry, then centre on the main form
                if (AppGlobals.MainForm == null) { return; }
                // Aligns the two centres, for example main X=100, width 800 and this width 400
                // give 100+400-200=300.
                int x = Convert.ToInt32((AppGlobals.MainForm.DesktopLocation.X + AppGlobals.MainForm.Width / 2d) - (this.Width / 2d));
                int y = Convert.ToInt32((AppGlobals.MainForm.DesktopLocation.Y + AppGlobals.MainForm.Height / 2d) - (this.Height / 2d));
                Point p = new Point(x, y);
                DesktopLocation = p;
            }
        }

        protected virtual void SetCustomBorderMode(bool b)
        {
            // The stored flag is updated first, so closing saves the mode that is actually in use:
            // true gives a borderless window and false a sizable one.
            CustomBorderMode = b;

            if (b)
            {
                FormBorderStyle = FormBorderStyle.None;
            }
            else
            {
                FormBorderStyle = FormBorderStyle.Sizable;
            }
        }

        public virtual void InitStrings()
        {
            // Passes this form to AppGlobals.InitStrings. Derived forms can override this to do
            // more.
            AppGlobals.InitStrings(this);
        }

        private bool EventsSubscribed;
        private void SubscribeToEvents()
        {
            // Guards against attaching the Load and FormClosing handlers twice, which would make
            // each one run twice.
            if (EventsSubscribed == true) { return; }
            EventsSubscribed = true;
            Load += Container_Load;
            FormClosing += Container_FormClosing;
        }
    }
}
