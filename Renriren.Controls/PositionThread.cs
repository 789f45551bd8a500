/*
 * Animates one integer position, Val, toward Target on a BackgroundWorker, easing in from Source
 * when far away and slowing down near the end. Update either sets the position at once or sets the
 * target and starts the worker. DoWork steps Val on the worker thread and reports each frame, and
 * ProgressChanged refreshes Control and raises ThreadUpdated. RunWorkerCompleted restarts if the
 * target moved, or else raises ThreadComplete. Control may be null, in which case progress is
 * reported only through the events.
 */
using System;
using System.ComponentModel;
using System.Threading;
using System.Windows.Forms;

namespace Renriren.Controls
{
    public class PositionThread : BackgroundWorker
    {
        public Control Control;
        public int Val { get; set; }
        public int Value => Val;
        private int _Target;
        /// <summary>
        /// Setting Target through this property also makes the current Val the new Source, which
        /// restarts the slow ease-in. Update with force false writes _Target directly so the old
        /// Source is kept.
        /// </summary>
        public int Target
        {
            get
            {
                return _Target;
            }
            set
            {
                _Target = value;
                Source = Val;
            }
        }
        public int Source { get; set; }

        /// <summary>
        /// The chained constructors call SubscribeToEvents twice; this flag makes sure the handlers
        /// are attached only once.
        /// </summary>
        private bool EventsSubscribed = false;
        public event EventHandler<RunWorkerCompletedEventArgs> ThreadComplete;
        public event EventHandler<ProgressChangedEventArgs> ThreadUpdated;

        public PositionThread()
        {
            WorkerReportsProgress = true;
            Val = 0;
            Target = 0;
            Source = 0;
            SubscribeToEvents();
        }

        /// <summary>
        /// When true, frames are 6 ms apart instead of 15 ms.
        /// </summary>
        public bool ShortSleepTime { get; set; }
        public PositionThread(Control ctrl)
            : this()
        {
            Control = ctrl;
            SubscribeToEvents();

        }

        public void Update(int pos, bool force = true)
        {
            if (AppGlobals.AppSettings is null) { return;  }
            if (AppGlobals.AppSettings.DisableTransitions)
            {
                Val = pos;
                Target = pos;
                Source = pos;
                Control?.Refresh();
                // ThreadUpdated is still raised here, with pos as the progress value, so listeners
                // see the jump even though no worker run takes place.
                if (!(ThreadUpdated is null))
                {
                    ThreadUpdated.Invoke(this, new ProgressChangedEventArgs(pos, null));
                }
            } else
            {
                if (force)
                {
                    Target = pos;
                } else
                {
                    // Keeps Source, so a target changed mid-move continues at the current speed
                    // instead of starting slowly again.
                    _Target = pos;
                }
                if (IsBusy == false)
                {
                    RunWorkerAsync();
                }
            }
        }

        private void PositionThread_DoWork(object sender, DoWorkEventArgs e)
        {
            if (AppGlobals.AppSettings.DisableTransitions)
            {
                Val = Target;
                ReportProgress(0);
            } else
            {
                // No step is larger than the remaining distance, so Val lands exactly on Target
                // and the loop ends.
                while (Val != Target)
                {
                    int distanceFromTarget = Val - Target;
                    int distanceFromSource = Val - Source;
                    // For example, from Val 0 to Target 300 with Source 0, the steps are 1 until
                    // 5, 3 until 20, 10 until 100, and 20 until 200, where the distance is no
                    // longer beyond 100. After that they are 10 until 280, 3 until 295, and 1
                    // until 300.
                    if (distanceFromTarget < -100)
                    {
                        if (distanceFromSource < 5)
                        {
                            Val += 1;
                        } else if (distanceFromSource < 20)
                        {
                            Val += 3;
                        } else if (distanceFromSource < 100)
                        {
                            Val += 10;
                        } else
                        {
                            Val += 20;
                        }
                    }
                    else if (distanceFromTarget < -20)
                    {
                        Val += 10;
                    }
                    else if (distanceFromTarget < -5)
                    {
                        Val += 3;
                    }
                    else if (distanceFromTarget < 0)
                    {
                        Val += 1;
                    }
                    else if (distanceFromTarget <= 5)
                    {
                        Val -= 1;
                    }
                    else if (distanceFromTarget <= 20)
                    {
                        Val -= 3;
                    }
                    else if (distanceFromTarget <= 100)
                    {
                        Val -= 10;
                    }
                    else
                    {
                        if (distanceFromSource > -5)
                        {
                            Val -= 1;
                        }
                        else if (distanceFromSource > -20)
                        {
                            Val -= 3;
                        }
                        else if (distanceFromSource > -100)
                        {
                            Val -= 10;
                        }
                        else Val -= 20;
                    }

                    ReportProgress(0);
                    Thread.Sleep(ShortSleepTime ? 6 : 15);
                }
            }
        }
        private delegate void InvokeRefresh();
        private void PositionThread_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            if (!(Control is null))
            {
                if (Control.InvokeRequired)
                {
                    // Refresh must run on the control's own thread, so a call from any other
                    // thread is marshalled through Invoke.
                    Control.Invoke(new InvokeRefresh(Control.Refresh));
                }
                else
                {
                    Control.Refresh();
                }
            }

            if (!(ThreadUpdated is null))
            {
                ThreadUpdated.Invoke(this, e);
            }
        }

        private void PositionThread_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // The stop point becomes the next run's Source. A target set after the loop's last
            // check starts another run, and ThreadComplete fires only on arrival.
            Source = Val;
            if (Val != Target)
            {
                RunWorkerAsync();
                return;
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

            DoWork += PositionThread_DoWork;
            ProgressChanged += PositionThread_ProgressChanged;
            RunWorkerCompleted += PositionThread_RunWorkerCompleted;
        }
    }
}
