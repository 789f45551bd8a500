/*
 * Fades the alpha of a highlight colour on a control in response to mouse events, using the
 * BackgroundWorker as an animation loop. Mouse handlers on the control and on any extra controls
 * choose a target opacity and a cursor. MouseAction then either applies the colour at once or sets
 * Target and starts the worker. DoWork steps Value toward Target on the worker thread, and each
 * ReportProgress rebuilds OutputColour from Value and refreshes Control. Control must be set
 * before any mouse event arrives, because every handler uses it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;

namespace Renriren.Controls
{
    public class ColourThread : BackgroundWorker
    {
        public Control Control { get; set; }
        public int ZeroOpacity { get; set; }
        /// <summary>
        /// Current alpha, moved by DoWork and passed to Color.FromArgb, so it must stay within 0 to
        /// 255.
        /// </summary>
        public int Value { get; set; }
        public int Target { get; set; }
        public bool Disable { get; set; }
        /// <summary>
        /// Read from the active theme when the instance is created, so a later theme change only
        /// reaches this instance if the property is reassigned.
        /// </summary>
        public Color HighlightColour { get; set; } = AppGlobalsModule.ActiveColourTheme.Primary;
        public Color OutputColour { get; set; } = Color.Transparent;
        public int MouseOverOpacity { get; set; } = 100;
        public int MouseDownOpacity { get; set; } = 200;

        /// <summary>
        /// The two-argument constructor chains to the parameterless one, so SubscribeToEvents runs
        /// twice; this flag makes sure the worker handlers are attached only once.
        /// </summary>
        private bool EventsSubscribed = false;
        public ColourThread()
        {
            WorkerReportsProgress = true;
            SubscribeToEvents();
        }

        public ColourThread(Control ctrl, List<Control> mouseCtrls) : this()
        {
            Control = ctrl;
            // The main control and each extra control get the same handlers, so hovering over any
            // of them drives the one highlight on Control.
            AddMouseOverControl(ctrl);
            foreach (Control subCtrl in mouseCtrls)
            {
                AddMouseOverControl(subCtrl);
            }
            SubscribeToEvents();
        }

        public void AddMouseOverControl(Control ctrl)
        {
            ctrl.MouseEnter += MouseEnter;
            ctrl.MouseLeave += MouseLeave;
            ctrl.MouseUp += MouseUp;
            ctrl.MouseDown += MouseDown;
        }

        private void MouseDown(object sender, EventArgs e)
        {
            if (Disable) return;
            MouseAction(MouseDownOpacity, Control.Cursor);
        }

        /// <summary>
        /// Mouse up and mouse leave are not gated by Disable, so a disabled control still fades
        /// back and has its cursor reset.
        /// </summary>
        private void MouseUp(object sender, EventArgs e)
        {
            MouseAction(MouseOverOpacity, Control.Cursor);
        }

        private void MouseEnter(object sender, EventArgs e)
        {
            if (Disable) return;
            MouseAction(MouseOverOpacity, Cursors.Hand);
        }

        private void MouseLeave(object sender, EventArgs e)
        {
            MouseAction(ZeroOpacity, Cursors.Default);
        }

        private void MouseAction(int targetOpacity, Cursor cursor)
        {
            // In any tablet mode other than Disabled, the colour is left alone and only the cursor
            // changes.
            if (AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled)
            {
                if (AppGlobals.AppSettings.DisableTransitions)
                {
                    OutputColour = Color.FromArgb(targetOpacity, HighlightColour);
                    Control.Refresh();
                }
                else
                {
                    // A running worker rereads Target on every pass of its loop, so the worker
                    // only needs starting when it is idle; calling RunWorkerAsync while busy would
                    // throw.
                    Target = targetOpacity;
                    if (IsBusy == false)
                    {
                        RunWorkerAsync();
                    }
                }
            }
            Control.Cursor = cursor;
        }

        private void ColourThread_DoWork(object sender, DoWorkEventArgs e)
        {
            // Steps are 5 when more than 5 below the target, 2 when more than 5 above it, then 1
            // at a time, and none can pass Target, so the loop ends. For example, 0 to 100 goes 0,
            // 5, …, 95, then 96 up to 100.
            while (Value != Target)
            {
                if (Value - Target < -5)
                {
                    Value += 5;
                }
                else if (Value - Target < 0)
                {
                    Value += 1;
                }
                else if (Value - Target <= 5)
                {
                    Value -= 1;
                }
                else
                {
                    Value -= 2;
                }

                ReportProgress(0);
                Thread.Sleep(AppGlobals.SleepTimeShort);
            }
        }

        private void ColourThread_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            OutputColour = Color.FromArgb(Value, HighlightColour);
            Control.Refresh();
        }

        private void ColourThread_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
        }

        private void SubscribeToEvents()
        {
            if (EventsSubscribed) return;
            EventsSubscribed = true;
            DoWork += ColourThread_DoWork;
            ProgressChanged += ColourThread_ProgressChanged;
            RunWorkerCompleted += ColourThread_RunWorkerCompleted;
        }
    }
}
