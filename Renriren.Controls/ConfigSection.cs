/*
 * Draws a settings section as a themed header box on the left with the section's text, a fading
 * strip under it, and a bordered area to the right where child input controls are laid out in
 * wrapping rows. Init wires the change events of descendant inputs to ChildItemChanged, which
 * repaints and raises ItemChanged. IsChanged asks ForceChanged first, then searches descendants
 * that implement IChangeable. A size change rebuilds the header and container rectangles and lets
 * CalculateSize set the height, with ResizeFlag stopping re-entry. SuspendDrawing and
 * ResumeDrawing switch window redraw off and on with WM_SETREDRAW and remember which controls they
 * switched.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [DesignerGenerated()]
    public class ConfigSection : UserControl, IChangeable<object>, ITranslatable, ILicensable
    {

        #region "Generated"

        private System.ComponentModel.IContainer components;

        // UserControl overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                // Components are released only when disposing is true, and base.Dispose sits in
                // finally so it runs even if components.Dispose throws.
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        /// <summary>
        /// Size is set before SizeChanged is hooked, so the constructor must call CreateBoxes
        /// itself. The Transparent assignment goes through the BackColor override, so the theme
        /// colour is what gets stored.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // ConfigSection
            // 
            this.BackColor = Color.Transparent;
            this.Font = new Font("Segoe UI", 12.0f, GraphicsUnit.Pixel);
            this.Margin = new Padding(100, 10, 10, 10);
            this.Size = new Size(400, 200);
            this.MouseClick += ConfigSection_MouseClick;
            this.MouseMove += ConfigSection_MouseMove;
            this.MouseLeave += ConfigSection_MouseLeave;
            this.Paint += ConfigSection_Paint;
            this.SizeChanged += ConfigSection_SizeChanged;
            this.ResumeLayout(false);
        }

        #endregion



        /// <summary>
        /// Raised on every ForceChanged assignment and on every change from a wired child control.
        /// </summary>
        public event EventHandler<EventArgs> ItemChanged;

        public int SectionID { get; set; }

        public bool DisableAutosize { get; set; }

        public Renriren.Device.Device Device { get; set; }

        /// <summary>
        /// True while at least one suspended control is still visible. A list holding only hidden
        /// controls reads as not suspended.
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
        public bool ForceChanged
        {
            get
            {
                return _ForceChanged;
            }

            // ItemChanged fires on every assignment, even when the value does not change.
            set
            {
                _ForceChanged = value;
                if (ItemChanged != null)
                {
                    ItemChanged(this, new EventArgs());
                }
            }
        }

        /// <summary>
        /// 10 px in from the left, HeaderWidth wide and 50 px tall, rebuilt by CreateBoxes.
        /// </summary>
        private Rectangle HeaderBox { get; set; }

        /// <summary>
        /// Runs from the header's right edge to the control's right edge. With width 400, height
        /// 200 and HeaderWidth 150 it starts at x 160 and is 240 wide and 190 tall.
        /// </summary>
        private Rectangle ContainerBox { get; set; }

        /// <summary>
        /// A new value only applies the next time CreateBoxes runs, which happens in the
        /// constructor or on a size change.
        /// </summary>
        public int HeaderWidth { get; set; } = 150;

        /// <summary>
        /// Reads as the active theme background, or white when there is no theme. The setter stores
        /// that colour whatever value is assigned.
        /// </summary>
        public override Color BackColor
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme?.BackGround ?? Color.White;
            }
            set
            {
                base.BackColor = AppGlobalsModule.ActiveColourTheme?.BackGround ?? Color.White;
            }
        }

        /// <summary>
        /// A left padding of 160 keeps children clear of the header, which is offset 10 px and is
        /// 150 px wide. CalculateSize places children from Padding.Left and Padding.Top.
        /// </summary>
        protected override Padding DefaultPadding
        {
            get
            {
                return new Padding(160, 10, 10, 20);
            }
        }

        public ConfigSection()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            InitializeComponent();
            CreateBoxes();
            DoubleBuffered = true;
        }

        /// <summary>
        /// Only controls present at call time are wired, so call this after children are added.
        /// Calling it again wires only controls not yet in HandlersAdded.
        /// </summary>
        public virtual void Init()
        {
            SetupEvents(this);
            InitLicensing();
        }

        public virtual void InitStrings()
        {
            AppGlobals.InitStrings(this);
        }

        public virtual void InitLicensing()
        {
            AppGlobalsModule.InitLicensing(this);
        }

        private void CreateBoxes()
        {
            HeaderBox = new Rectangle(10, 0, HeaderWidth, 50);
            ContainerBox = new Rectangle(HeaderBox.Right, 0, Width - HeaderBox.Right, Height - 10);
        }

        /// <summary>
        /// Below the Developer license type clicks do nothing. A click in the header toggles
        /// ForceChanged, which raises ItemChanged, and Refresh repaints at once so the header shows
        /// its new colour.
        /// </summary>
        private void ConfigSection_MouseClick(object sender, MouseEventArgs e)
        {
            if(AppGlobalsModule.AppLicenseManager.Type < LicenseManager.LicenseType.Developer)
            {
                return;
            }
            if (HeaderBox.Contains(e.Location))
            {
                ForceChanged = !ForceChanged;
                this.Refresh();
            }
        }
        /// <summary>
        /// Shows a hand cursor over the header, only for users who may click it.
        /// </summary>
        private void ConfigSection_MouseMove(object sender, MouseEventArgs e)
        {
            if(AppGlobalsModule.AppLicenseManager.Type < LicenseManager.LicenseType.Developer)
            {
                return;
            }
            if (HeaderBox.Contains(e.Location))
            {
                Cursor = Cursors.Hand;
            }
            else
            {
                Cursor = Cursors.Default;
            }
        }
        private void ConfigSection_MouseLeave(object sender, EventArgs e)
        {
            if (AppGlobalsModule.AppLicenseManager.Type < LicenseManager.LicenseType.Developer)
            {
                return;
            }
            Cursor = Cursors.Default;
        }

        private void ConfigSection_Paint(object sender, PaintEventArgs e)
        {
            // The strip sits under the header: x 10, y 50, header width, height minus 50. At
            // height 200 it is 150 tall. At 50 px or less the method returns before anything is
            // drawn, header included.
            var containerBox = new Rectangle(10, HeaderBox.Height, HeaderBox.Width, this.Height - 50);
            if (containerBox.Height <= 0)
            {
                return;
            }
            var txtColour = AppGlobalsModule.ActiveColourTheme.SecondaryText;
            var btmColour = AppGlobalsModule.ActiveColourTheme.Standard.MidBottom;
            IColourScheme cs = null;
            // A changed section paints its header with the MouseOver scheme and tints the strip
            // with Primary.
            if (IsChanged)
            {
                cs = AppGlobalsModule.ActiveColourTheme.MouseOver;
                txtColour = AppGlobalsModule.ActiveColourTheme.MouseOver.Text;
                btmColour = AppGlobalsModule.ActiveColourTheme.Primary;
            }
            else
            {
                cs = AppGlobalsModule.ActiveColourTheme.Standard;
            }
            using (LinearGradientBrush lgb = new LinearGradientBrush(HeaderBox, cs.Bottom, cs.MidBottom, LinearGradientMode.Vertical))
            {
                e.Graphics.FillRectangle(lgb, HeaderBox);
            }
            // The strip fades from the tint at alpha 150 down to transparent.
            using (LinearGradientBrush lgbRight = new LinearGradientBrush(containerBox, Color.FromArgb(150, btmColour), Color.Transparent, LinearGradientMode.Vertical))
            {
                e.Graphics.FillRectangle(lgbRight, containerBox);
            }
            e.Graphics.TextRenderingHint = TextRenderingHint.ClearTypeGridFit;
            
            using (Font font = new Font("Segoe UI", 14.0f, FontStyle.Bold, GraphicsUnit.Pixel))
            {
                string txt = AppGlobals.ResizeText(Text, font, e.Graphics, HeaderBox);
                using (StringFormat sf = new StringFormat())
                {
                    int X = HeaderBox.Left + 4;
                    // Y is the header's vertical middle, 25 for a 50 px header, and LineAlignment
                    // Center centres the text on it.
                    int Y = HeaderBox.Top + Convert.ToInt32(HeaderBox.Height / 2d);
                    var stringLocation = StringAlignment.Near;
                    using (var textBrush = new SolidBrush(txtColour))
                    {
                        sf.Alignment = stringLocation;
                        sf.LineAlignment = StringAlignment.Center;
                        e.Graphics.DrawString(txt, font, textBrush, X, Y, sf);
                    }
                }
            }

            // Borders are drawn last so they sit on top of the fills.
            using (Pen borderPen = new Pen(AppGlobalsModule.ActiveColourTheme.Border))
            {
                e.Graphics.DrawRectangle(borderPen, HeaderBox);
                e.Graphics.DrawRectangle(borderPen, ContainerBox);
            }
        }

        /// <summary>
        /// Lays visible children out left to right and wraps when the next one would pass
        /// ContainerBox.Width. Each child counts its margins. Row height is the tallest child in
        /// the row, and Height becomes the vertical padding plus all row heights. Skipped when
        /// DisableAutosize is set or there are no children.
        /// </summary>
        public void CalculateSize()
        {
            if (!DisableAutosize && Controls.Count > 0)
            {
                int vert = 0;
                int X = 0;
                int Y = Padding.Top + Padding.Bottom;
                int currLineHeight = 0;

                foreach (Control ctrl in Controls)
                {
                    if (ctrl.Visible)
                    {
                        int w = ctrl.Width + ctrl.Margin.Left + ctrl.Margin.Right;
                        int h = ctrl.Height + ctrl.Margin.Top + ctrl.Margin.Bottom;
                        // Example: a container 240 wide and children 100 wide with margins. The
                        // first two get offsets 0 and 100. The third gives 300 > 240, so X becomes
                        // 100, its offset is 0 and it starts a new row.
                        if ((X + w) > ContainerBox.Width)
                        {
                            X = w;
                            Y += currLineHeight;
                            vert += currLineHeight;
                            currLineHeight = 0;
                        }
                        else
                        {
                            X += w;
                        }
                        if (h > currLineHeight)
                        {
                            currLineHeight = h;
                        }
                        // X already includes this child's width, so X - w is its left offset
                        // within the row.
                        ctrl.Location = new Point(X - w + Padding.Left, vert + Padding.Top);
                    }
                }
                Y += currLineHeight;
                if (Height != Y)
                {
                    // ResizeFlag makes the SizeChanged raised by this assignment only rebuild the
                    // boxes, without calling CalculateSize again.
                    ResizeFlag = true;
                    Height = Y;
                    ResizeFlag = false;
                }
            }
        }
        /// <summary>
        /// In design mode nothing is rebuilt. CreateBoxes runs before the ResizeFlag check so the
        /// boxes follow the new size even during CalculateSize's own resize.
        /// </summary>
        private void ConfigSection_SizeChanged(object sender, EventArgs e)
        {
            if (AppGlobals.IsDesignMode())
            {
                return;
            }
            CreateBoxes();
            if (ResizeFlag)
            {
                return;
            }
            CalculateSize();
        }

        /// <summary>
        /// Repainting is skipped while drawing is suspended, and ResumeDrawing's Refresh shows the
        /// change later. ItemChanged carries the child's event args but this section as sender.
        /// </summary>
        protected virtual void ChildItemChanged(object sender, EventArgs e)
        {
            if (!Suspended)
            {
                this.Refresh();
            }
            if (ItemChanged != null)
            {
                ItemChanged(this, e);
            }
        }

        /// <summary>
        /// The getter returns at the first hit. The setter only sets ForceChanged, so setting false
        /// does not clear changes that children report.
        /// </summary>
        public virtual bool IsChanged
        {
            get
            {
                if (ForceChanged)
                {
                    return true;
                }
                foreach (Control c in Controls)
                {
                    if (CheckChanged(c))
                    {
                        return true;
                    }
                }
                return false;
            }
            set
            {
                ForceChanged = value;
            }
        }

        /// <summary>
        /// Only the first matching IChangeable type, in the order listed, is asked. A control's
        /// children are searched even when the control itself reports no change. Other generic
        /// types, such as IChangeable&lt;object&gt;, are not asked, so a nested ConfigSection
        /// counts only through its own descendants.
        /// </summary>
        private bool CheckChanged(Control ctrl)
        {
            if (ctrl is IChangeable<bool>)
            {
                if (((IChangeable<bool>)ctrl).IsChanged)
                {
                    return true;
                }
            }
            else if (ctrl is IChangeable<string>)
            {
                if (((IChangeable<string>)ctrl).IsChanged)
                {
                    return true;
                }
            }
            else if (ctrl is IChangeable<int>)
            {
                if (((IChangeable<int>)ctrl).IsChanged)
                {
                    return true;
                }
            }
            else if (ctrl is IChangeable<decimal>)
            {
                if (((IChangeable<decimal>)ctrl).IsChanged)
                {
                    return true;
                }
            }
            else if (ctrl is IChangeable<float>)
            {
                if (((IChangeable<float>)ctrl).IsChanged)
                {
                    return true;
                }
            }
            else if (ctrl is IChangeable<DateTime>)
            {
                if (((IChangeable<DateTime>)ctrl).IsChanged)
                {
                    return true;
                }
            }
            foreach (Control child in ctrl.Controls)
            {
                if (CheckChanged(child))
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Any exception from ToDataStructure is swallowed and becomes false.
        /// </summary>
        public bool TryToDataStructure()
        {
            bool b = true;
            try
            {
                ToDataStructure();
            }
            catch (Exception)
            {
                b = false;
            }
            return b;
        }

        /// <summary>
        /// These are empty in the base class so that subclasses can override them.
        /// </summary>
        public virtual void ToDataStructure()
        {
        }

        public virtual void LoadConfig(Renriren.Device.Device dev)
        {
        }

        public virtual void ValidateData()
        {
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

        private bool ResizeFlag;
        /// <summary>
        /// With this message, wParam 0 turns redraw off and 1 turns it back on.
        /// </summary>
        private const int WM_SETREDRAW = 11;
        /// <summary>
        /// Controls whose redraw was switched off and not yet switched back on.
        /// </summary>
        private List<Control> SuspendedControls = new List<Control>();

        /// <summary>
        /// Always suspends from this section down. The ctrl argument is not passed on.
        /// </summary>
        public virtual void SuspendDrawing(Control ctrl = null)
        {
            DoSuspend();
        }

        /// <summary>
        /// A null argument means this section. Controls already listed are skipped. A hidden
        /// control is skipped together with its children. Reading Handle creates the window handle
        /// if none exists yet.
        /// </summary>
        protected void DoSuspend(Control ctrl = null)
        {
            if (ctrl == null)
            {
                ctrl = this;
            }
            if (SuspendedControls.Contains(ctrl))
            {
                return;
            }
            if (!ctrl.Visible)
            {
                return;
            }
            SuspendedControls.Add(ctrl);
            SendMessage((int)ctrl.Handle, WM_SETREDRAW, 0, 0);
            foreach (Control child in ctrl.Controls)
            {
                DoSuspend(child);
            }
        }

        /// <summary>
        /// Acts only while Suspended. Visible controls get redraw back. Hidden ones stay in the
        /// list for a later call, though they no longer make Suspended true. Refresh then repaints
        /// the section.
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

        /// <summary>
        /// Walks the tree depth first. NumericUpDown and DateTimePicker are hooked through
        /// TextChanged, and DataGridView through CellValueChanged.
        /// </summary>
        protected void SetupEvents(Control ctrl)
        {
            foreach (Control child in ctrl.Controls)
            {
                SetupEvents(child);
                if (!HandlersAdded.Contains(child))
                {
                    if (child is TextBox)
                    {
                        ((TextBox)child).TextChanged += new EventHandler(ChildItemChanged);
                    }
                    else if (child is NumericUpDown)
                    {
                        ((NumericUpDown)child).TextChanged += new EventHandler(ChildItemChanged);
                    }
                    else if (child is RadioButton)
                    {
                        ((RadioButton)child).CheckedChanged += new EventHandler(ChildItemChanged);
                    }
                    else if (child is ComboBox)
                    {
                        ((ComboBox)child).SelectedIndexChanged += new EventHandler(ChildItemChanged);
                    }
                    else if (child is DateTimePicker)
                    {
                        ((DateTimePicker)child).TextChanged += new EventHandler(ChildItemChanged);
                    }
                    else if (child is CheckBox)
                    {
                        ((CheckBox)child).CheckedChanged += new EventHandler(ChildItemChanged);
                    }
                    else if (child is System.Windows.Forms.DataGridView)
                    {
                        ((System.Windows.Forms.DataGridView)child).CellValueChanged += new DataGridViewCellEventHandler(ChildItemChanged);
                    }
                    // Every visited child is recorded here, including types that got no handler,
                    // so each one is looked at only once.
                    HandlersAdded.Add(child);
                }
            }
        }
        /// <summary>
        /// Key that LoadString passes to LoadStr to get the section's Text.
        /// </summary>
        public string Identifier { get; set; }

        public void LoadString()
        {
            Text = AppGlobalsModule.LoadStr(Identifier);
        }

        public string Prefix { get; set; }

        public string Suffix { get; set; }

        public LicenseManager.LicenseAction LicenseAction { get; set; }

        public LicenseManager.LicenseType LicenseType { get; set; }

        public void InitValue(object value, object failValue = null)
        {
            // Throws ArgumentException on every call, whatever the arguments.
            throw new ArgumentException();
        }

        /// <summary>
        /// Static, so it is shared by all sections and keeps references to every control wired so
        /// far.
        /// </summary>
        static private List<Control> HandlersAdded = new List<Control>();
        /// <summary>
        /// Backing field for ForceChanged.
        /// </summary>
        private bool _ForceChanged;
    }
}
