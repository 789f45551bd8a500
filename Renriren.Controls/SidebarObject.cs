/*
 * A UserControl base for sidebar panels that slide a FadeObject in or out horizontally when shown
 * or hidden, and can animate its height through a shared MultiPositionThread. Visible sets a
 * source and target offset, and FadeWorker steps FadeOffset between them on a worker thread with
 * easing. ProgressChanged moves the object on the UI thread, and RunWorkerCompleted hides the
 * control after a fade-out. Nothing animates until a subclass assigns FadeObject, and with
 * transitions disabled both position and height change at once.
 */
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Windows.Forms.DataVisualization.Charting;
using Renriren.Device;

namespace Renriren.Controls
{
    public partial class SidebarObject : UserControl
    {

        /// <summary>
        /// Side the panel slides from. Right mirrors the offset, so the object moves in from the
        /// right instead of the left.
        /// </summary>
        public enum SlideSourceType
        {
            Left = 0,
            Right = 1
        }

        public MultiPositionThread MultiThread;
        public SlideSourceType SlideSource { get; set; }
        /// <summary>
        /// The control that is moved. When it is this panel itself, only a repaint happens.
        /// </summary>
        protected Control FadeObject { get; set; }
        protected int FadeSource { get; set; }
        protected int FadeTarget { get; set; }
        protected int FadeOffset { get; set; }
        protected bool FadeOut { get; set; }
        /// <summary>
        /// Nearest SideBar ancestor found by walking up the parent chain, or null when there is
        /// none; Collapsed is then false.
        /// </summary>
        protected SideBar Sidebar
        {
            get
            {
                Control ctl = this;
                while (ctl.Parent != null)
                {
                    if (ctl.Parent is SideBar)
                        return (SideBar)ctl.Parent;
                    ctl = ctl.Parent;
                }
                return null;
            }
        }
        protected bool Collapsed
        {
            get
            {
                SideBar sb = Sidebar;
                return sb != null && sb.Collapsed;
            }
        }
        public SidebarObject()
        {
            InitializeComponent();
            base.Visible = false;
            // invisible by default

            FadeOffset = Width;
        }

        public new bool Visible
        {
            get
            {
                return base.Visible;
            }
            set
            {
                if (value == base.Visible)
                    return;
                if (AppGlobalsModule.AppSettings == null)
                    return;
                // Visibility does not change at all until FadeObject is set.
                if (FadeObject == null)
                    return;
                if (AppGlobalsModule.AppSettings.DisableTransitions)
                {
                    // Snaps the object back to x = 0, in case an earlier slide left it offset.
                    if (!ReferenceEquals(FadeObject, this))
                    {
                        FadeObject.Location = new Point(0, FadeObject.Location.Y);
                    }
                    base.Visible = value;
                }
                else
                {
                    // Stays visible during either slide; a fade-out hides the control only in
                    // RunWorkerCompleted. Showing runs the offset from Width to 0, hiding from 0
                    // to Width.
                    base.Visible = true;
                    FadeOut = !value;
                    if (value)
                    {
                        FadeTarget = 0;
                        FadeSource = Width;
                    }
                    else
                    {
                        FadeTarget = Width;
                        FadeSource = 0;
                    }
                    if (!FadeWorker.IsBusy)
                        FadeWorker.RunWorkerAsync();
                }
            }
        }
        /// <summary>
        /// Eases the offset: steps grow from 1 to 3, 10 and 20 as it leaves FadeSource, then shrink
        /// to 10, 3 and 1 within 100 pixels of FadeTarget. For example, a 300-wide show goes 300,
        /// 299, ... then moves by 3, then 10, then 20, and lands exactly on 0. Each step waits
        /// SleepTimeLong.
        /// </summary>
        private void FadeWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            while (FadeOffset != FadeTarget)
            {
                int fromSlideOut = FadeOffset - FadeTarget;
                int fromSlideIn = FadeOffset - FadeSource;
                // slide out fast, slows down then slide in slow to fast, slowing down
                if (fromSlideOut < -100)
                {
                    // about to slide out, speed up
                    if (fromSlideIn < 5)
                        FadeOffset += 1;
                    else if (fromSlideIn < 20)
                        FadeOffset += 3;
                    else if (fromSlideIn < 100)
                        FadeOffset += 10;
                    else
                        FadeOffset += 20;
                }
                else if (fromSlideOut < -20)
                    FadeOffset += 10;
                else if (fromSlideOut < -5)
                    FadeOffset += 3;
                else if (fromSlideOut < 0)
                    FadeOffset += 1;
                else if (fromSlideOut <= 5)
                    FadeOffset -= 1;
                else if (fromSlideOut <= 20)
                    FadeOffset -= 3;
                else if (fromSlideOut <= 100)
                    FadeOffset -= 10;
                else if (fromSlideIn > -5)
                    FadeOffset -= 1;
                else if (fromSlideIn > -20)
                    FadeOffset -= 3;
                else if (fromSlideIn > -100)
                    FadeOffset -= 10;
                else
                    FadeOffset -= 20;
                FadeWorker.ReportProgress(0);
                System.Threading.Thread.Sleep(AppGlobals.SleepTimeLong);
            }
        }
        private void FadeWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            int offset = FadeOffset;
            // Left slides the object to x = -offset; Right mirrors it, so offset 50 gives x 50.
            if (SlideSource == SlideSourceType.Right)
                offset *= -1;
            if (!ReferenceEquals(FadeObject, this))
                FadeObject.Location = new Point(0 - offset, FadeObject.Location.Y);
            Refresh();
        }
        private void FadeWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (FadeOut)
                base.Visible = false;
        }
        public new int Height
        {
            get
            {
                return base.Height;
            }
            set
            {
                if (AppGlobalsModule.AppSettings == null)
                    return;    // can't proceed without settings
                // With transitions on and a MultiThread present, the value only becomes this
                // control's target and the shared thread animates toward it; otherwise the height
                // is set at once.
                if (!AppGlobalsModule.AppSettings.DisableTransitions && MultiThread is object)
                {
                    MultiThread.Targets[this] = value;
                    if (!MultiThread.IsBusy)
                        MultiThread.RunWorkerAsync();
                }
                else
                    base.Height = value;
            }
        }
        /// <summary>
        /// Sets the real height immediately, bypassing the animation and the settings check.
        /// </summary>
        public void ForceHeight(int val)
        {
            base.Height = val;
        }
    }
}
