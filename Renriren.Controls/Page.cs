using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Renriren.Controls
{
    /// <summary>
    /// Base of every page the main form shows in its page area. The main form binds the page to
    /// the active device with SetDevice, then calls Init when the page is shown and Deinit when
    /// another page replaces it.
    /// </summary>
    public class Page : UserControl, ITranslatable, ILicensable
    {
        /// <summary>
        /// The device this page shows; null when no device is active.
        /// </summary>
        public Renriren.Device.Device Device { get; set; }

        /// <summary>
        /// The theme background always wins over whatever colour is assigned, so the designer's
        /// colour never shows.
        /// </summary>
        public override Color BackColor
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

        public Page()
        {
            DoubleBuffered = true;
        }

        public Renriren.Device.Device GetDevice()
        {
            return Device;
        }

        public void SetDevice(Renriren.Device.Device dev)
        {
            Device = dev;
        }

        /// <summary>
        /// Runs each time the page is shown: the texts are loaded and the licence rules applied to
        /// every control on the page. Pages that override it call it or do both themselves.
        /// </summary>
        public virtual void Init()
        {
            InitStrings();
            InitLicensing();
        }

        /// <summary>
        /// Runs when the page is taken off screen; empty here, pages stop their timers and workers
        /// in their own override.
        /// </summary>
        public virtual void Deinit()
        {
        }

        public virtual void InitStrings()
        {
            AppGlobals.InitStrings(this);
        }

        public virtual void InitLicensing()
        {
            AppGlobalsModule.InitLicensing(this);
        }

        [DllImport("user32", EntryPoint = "SendMessageA", CharSet = CharSet.Ansi, SetLastError = true, ExactSpelling = true)]
        private static extern int SendMessageA(int hWnd, int wMsg, int wParam, int lParam);

        /// <summary>
        /// user32 is not there under Mono: there the window just keeps repainting.
        /// </summary>
        private static int SendMessage(int hWnd, int wMsg, int wParam, int lParam)
        {
            try
            {
                return SendMessageA(hWnd, wMsg, wParam, lParam);
            }
            catch (EntryPointNotFoundException)
            {
                return 0;
            }
        }

        private const int WM_SETREDRAW = 11;
        private List<Control> SuspendedControls = new List<Control>();

        /// <summary>
        /// A page counts as suspended while any control it suspended is still visible; hidden
        /// ones are kept until they can be resumed.
        /// </summary>
        public bool Suspended
        {
            get
            {
                bool b = false;
                foreach (Control c in SuspendedControls)
                {
                    if (c.Visible)
                    {
                        b = true;
                        break;
                    }
                }
                return b;
            }
        }

        /// <summary>
        /// The argument is ignored; the page always suspends itself and its visible descendants.
        /// Each call must be paired with ResumeDrawing.
        /// </summary>
        public virtual void SuspendDrawing(Control ctrl = null)
        {
            DoSuspend();
        }

        protected void DoSuspend(Control ctrl = null)
        {
            if (ctrl == null)
            {
                ctrl = this;
            }
            // Each control is suspended once, and hidden controls and their children are left
            // alone.
            if (SuspendedControls.Contains(ctrl))
            {
                return;
            }
            if (!ctrl.Visible)
            {
                return;
            }
            SuspendedControls.Add(ctrl);
            // WM_SETREDRAW with 0 stops the window repainting until it is sent again with 1.
            SendMessage((int)ctrl.Handle, WM_SETREDRAW, 0, 0);
            foreach (Control child in ctrl.Controls)
            {
                DoSuspend(child);
            }
        }

        /// <summary>
        /// Controls hidden since they were suspended are kept in the list, so a later call can
        /// resume them once they are visible again.
        /// </summary>
        public virtual void ResumeDrawing()
        {
            if (Suspended)
            {
                List<Control> reWork = new List<Control>();
                foreach (Control ctrl in SuspendedControls)
                {
                    if (!(ctrl.Visible))
                    {
                        reWork.Add(ctrl);
                        continue;
                    }
                    SendMessage((int)ctrl.Handle, WM_SETREDRAW, 1, 0);
                }
                SuspendedControls = reWork;
                Refresh();
            }
        }

        public string Identifier { get; set; }

        public string Prefix { get; set; }

        public string Suffix { get; set; }

        /// <summary>
        /// A page without an Identifier keeps its Text.
        /// </summary>
        public void LoadString()
        {
            AppGlobalsModule.LoadStr(this, Identifier, Prefix, Suffix);
        }

        public LicenseManager.LicenseAction LicenseAction { get; set; }

        public LicenseManager.LicenseType LicenseType { get; set; }
    }
}
