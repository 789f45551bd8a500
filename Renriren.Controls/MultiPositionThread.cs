/*
 * Animates the heights of several sidebar items at once on a single BackgroundWorker. Callers
 * register each item with AddControl, which creates its entries in Values, Targets and Sources,
 * and then call Update to set a target height. DoWork moves each visible item's Value toward its
 * Target on every frame. ProgressChanged pushes the Values into the items with ForceHeight and
 * raises ThreadUpdated. RunWorkerCompleted records new starting points, then either restarts if a
 * visible item is still off target or raises ThreadComplete.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading;
using System.Windows.Forms;

namespace Renriren.Controls
{
    public class MultiPositionThread : BackgroundWorker
    {
        private bool EventsSubscribed = false;
        public event EventHandler<RunWorkerCompletedEventArgs> ThreadComplete;
        public event EventHandler<ProgressChangedEventArgs> ThreadUpdated;

        public List<SidebarObject> Controls = new List<SidebarObject>();
        public Dictionary<Control, int> Values = new Dictionary<Control, int>();
        public Dictionary<Control, int> Targets = new Dictionary<Control, int>();
        /// <summary>
        /// Height each item had when the current run started; while an item is far from its target,
        /// the distance travelled from here sets the step size, so movement starts slowly and
        /// speeds up.
        /// </summary>
        private Dictionary<Control, int> Sources = new Dictionary<Control, int>();

        public MultiPositionThread()
        {
            WorkerReportsProgress = true;
            Controls.Clear();
            Values.Clear();
            Targets.Clear();
            Sources.Clear();
            SubscribeToEvents();
        }

        public void AddControl(SidebarObject ctrl)
        {
            // Dictionary.Add throws for a control that is already registered, so each item can be
            // added only once.
            Controls.Add(ctrl);
            Values.Add(ctrl, 0);
            Targets.Add(ctrl, 0);
            Sources.Add(ctrl, 0);
        }

        public void Update(Control ctrl, int pos)
        {
            if (AppGlobals.AppSettings is null) { return; }
            if (AppGlobals.AppSettings.DisableTransitions)
            {
                // With transitions off, all three values jump to pos, so a later animated run
                // starts from there.
                Values[ctrl] = pos;
                Targets[ctrl] = pos;
                Sources[ctrl] = pos;
                ctrl.Refresh();
            } else
            {
                // A running worker rereads Targets on every frame, so the worker only needs
                // starting when it is idle.
                Targets[ctrl] = pos;
                if (!IsBusy)
                {
                    RunWorkerAsync();
                }
            }
        }

        private void MultiPositionThread_DoWork(object sender, DoWorkEventArgs e)
        {
            if (AppGlobals.AppSettings.DisableTransitions)
            {
                foreach (SidebarObject i in Controls)
                {
                    // Hidden items keep their current Value and are left out of the completion
                    // check.
                    if (i.Visible == false) continue;
                    Values[i] = Targets[i];
                }
                ReportProgress(0);
                return;
            }

            while (true)
            {
                foreach (SidebarObject i in Controls)
                {
                    if (i.Visible == false) continue;
                    int valDiffTarget = Values[i] - Targets[i];
                    int valDiffSource = Values[i] - Sources[i];
                    // When more than 20 below the target, the step is 1, 3 or 10 depending on how
                    // far the item has risen from its source, plus a further 10, giving 11, 13 or
                    // 20. At -21, a step of 20 leaves -1, so the item never passes its target.
                    if (valDiffTarget < -20)
                    {
                        if (valDiffSource < 5)
                        {
                            Values[i] += 1;
                        } else if (valDiffSource < 20)
                        {
                            Values[i] += 3;
                        } else
                        {
                            Values[i] += 10;
                        }
                        Values[i] += 10;
                    }
                    else if (valDiffTarget < -5)
                    {
                        // Near the target the step shrinks on either side: 3 within a distance of
                        // 6 to 20, and 1 within 1 to 5.
                        Values[i] += 3;
                    }
                    else if (valDiffTarget == 0)
                    {
                        // Do nothing
                    }
                    else if (valDiffTarget < 0)
                    {
                        Values[i] += 1;
                    }
                    else if (valDiffTarget <= 5)
                    {
                        Values[i] -= 1;
                    }
                    else if (valDiffTarget <= 20)
                    {
                        Values[i] -= 3;
                    }
                    else
                    {
                        // Far above the target, the step grows from 1 to 3 to 10 once the item has
                        // fallen more than 5 and then more than 20 below its source.
                        if (valDiffSource > -5)
                        {
                            Values[i] -= 1;
                        }
                        else if (valDiffSource > -20)
                        {
                            Values[i] -= 3;
                        }
                        else Values[i] -= 10;
                    }
                }
                ReportProgress(0);

                // The run ends once every visible item sits on its target; otherwise it sleeps for
                // SleepTimeLong before the next frame.
                bool complete = true;
                foreach (SidebarObject i in Controls)
                {
                    if (i.Visible && Values[i] != Targets[i])
                    {
                        complete = false;
                        break;
                    }
                }
                if (complete) break;

                Thread.Sleep(AppGlobals.SleepTimeLong);
            }
        }

        private void MultiPositionThread_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            foreach (SidebarObject i in Controls)
            {
                // Runs on the thread that started the worker, so heights are set there. Every
                // registered item is resized, including hidden ones.
                i.ForceHeight(Values[i]);
            }
            if (!(ThreadUpdated is null))
            {
                ThreadUpdated.Invoke(this, e);
            }
        }

        private void MultiPositionThread_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            foreach (Control i in Controls)
            {
                // Sources are reset to where each item stopped, so the next run eases in from that
                // point.
                Sources[i] = Values[i];
            }

            foreach (Control i in Controls)
            {
                // A target changed after the loop's last check is caught here and animated by a
                // fresh run. ThreadComplete fires only once every visible item has arrived.
                if (i.Visible && Values[i] != Targets[i])
                {
                    RunWorkerAsync();
                    return;
                }
            }
            if (!(ThreadComplete is null))
            {
                ThreadComplete.Invoke(this, e);
            }
        }

        private void SubscribeToEvents()
        {
            if (EventsSubscribed) return;
            EventsSubscribed = true;
            DoWork += MultiPositionThread_DoWork;
            ProgressChanged += MultiPositionThread_ProgressChanged;
            RunWorkerCompleted += MultiPositionThread_RunWorkerCompleted;
        }
    }
}
