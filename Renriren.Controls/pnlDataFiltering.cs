/*
 * Drives a side panel of filter controls for a data log chart. Three double-thumb track bars
 * narrow the time, ppm and percent ranges, and a set of event checkboxes shows or hides chart
 * image annotations by name prefix. Callers first set the ranges with SetTimeTrackValues or
 * ExtendTimeTrackValues and with SetReadingTrackValues. These store a base value and reset each
 * bar to its full span. When a thumb moves, its offset is added back to that base and the result
 * is passed to DataLog. Nothing reaches the chart while DataLog is null.
 */
using Renriren.Device;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls {
    public partial class pnlDataFiltering {
        /// <summary>
        /// Base time for the time bar; its values are seconds after this moment.
        /// </summary>
        private DateTime MinDT;
        /// <summary>
        /// Rounded lower ppm bound; trkPPM values are offsets above it, and MinPerc plays the same
        /// role for trkPerc.
        /// </summary>
        private float MinPPM;
        private float MinPerc;
        private DateTime MaxDT;
        /// <summary>
        /// Chart panel that receives the chosen ranges and event visibility; while null, the
        /// handlers only update labels.
        /// </summary>
        public pnlDataLog DataLog;
        /// <summary>
        /// True while grpEvents_CheckedChanged sets every child box, so EventChecked skips its
        /// per-box recount and filtering.
        /// </summary>
        private bool AddingCheck;

        public pnlDataFiltering() {
            //This call is required by the designer.
            InitializeComponent();

            // Overrides the designer's 178-pixel height for both vertical bars.
            this.trkPPM.Size = new System.Drawing.Size(25, 130);
            this.trkPerc.Size = new System.Drawing.Size(25, 130);

            // Event checkboxes
            chkEventAlarm.CheckedChanged += EventChecked;
            chkEventFault.CheckedChanged += EventChecked;
            chkEventPell.CheckedChanged += EventChecked;
            chkEventPEC.CheckedChanged += EventChecked;
            chkEventBump.CheckedChanged += EventChecked;
            chkEventCal.CheckedChanged += EventChecked;
            chkEventZero.CheckedChanged += EventChecked;

            // Only the alarm and PEC icons are passed through DarkImage; the other event icons
            // keep their designer images.
            imgEventAlarm.Image = AppGlobalsModule.DarkImage(Renriren.Controls.My_Project.Resources.bell);
            imgEventPEC.Image = AppGlobalsModule.DarkImage(Renriren.Controls.My_Project.Resources.ic_trending_up_black_16dp);

            InitStrings();
        }

        /// <summary>
        /// Rebuilds the group's tri-state from every checkbox in tlpEvents: all unchecked gives
        /// Unchecked, a mix gives Indeterminate, and anything else gives Checked, including when no
        /// checkbox is found.
        /// </summary>
        private void EventChecked(object sender, EventArgs e) {
            if (AddingCheck)
                return;

            CheckState parentCheck = CheckState.Unchecked;
            bool found_true = false;
            bool found_false = false;

            foreach (Control ctl in tlpEvents.Controls) {
                if (ctl is CheckBox) {
                    if (!(((CheckBox)ctl).Checked))
                        found_false = true;
                    else
                        found_true = true;
                }
            }

            if (found_false && !found_true)
                parentCheck = CheckState.Unchecked;
            else if (found_false && found_true)
                parentCheck = CheckState.Indeterminate;
            else
                parentCheck = CheckState.Checked;

            grpEvents.CheckBox.CheckState = parentCheck;

            FilterEvents();
        }

        public void SetTimeTrackValues(DateTime dtMin, DateTime dtMax) {
            MinDT = dtMin;
            MaxDT = dtMax;

            RecalcTimeTrack();
        }

        /// <summary>
        /// Widens the stored range to cover both the old and new bounds and never narrows it.
        /// </summary>
        public void ExtendTimeTrackValues(DateTime dtMin, DateTime dtMax) {
            if (dtMin < MinDT)
                MinDT = dtMin;
            if (dtMax > MaxDT)
                MaxDT = dtMax;

            RecalcTimeTrack();
        }

        /// <summary>
        /// lblDate shows only the date of MinDT. The bar spans MaxDT minus MinDT in seconds, so
        /// 08:00 to 09:30 on one day gives a Maximum of 5400, with the thumbs reset to the two
        /// ends.
        /// </summary>
        private void RecalcTimeTrack() {
            lblDate.Text = MinDT.ToString("dd/MMM/yyyy");
            lblTimeMin.Text = MinDT.ToString("HH:mm");
            lblTimeMax.Text = MaxDT.ToString("HH:mm");

            uint secsMinDT = Convert.ToUInt32(AppGlobals.CalcSecs(MinDT));
            uint secsMaxDT = Convert.ToUInt32(AppGlobals.CalcSecs(MaxDT));

            trkTime.Maximum = (decimal)(secsMaxDT - secsMinDT);
            trkTime.Value = 0;
            trkTime.Value2 = trkTime.Maximum;
        }

        public void SetReadingTrackValues(float ppmMin, float ppmMax, float percMin, float percMax) {
            // Forces each range to include at least 0 to 25.
            if (ppmMin > 0)
                ppmMin = 0;
            if (ppmMax < 25)
                ppmMax = 25;
            if (percMin > 0)
                percMin = 0;
            if (percMax < 25)
                percMax = 25;

            // Pushes the minimum down and the maximum up to whole numbers. For example, ppmMin
            // -3.2 becomes -3.7 and then -4, and ppmMax 41.3 becomes 41.79 and then 42, which
            // makes trkPPM.Maximum 46.
            ppmMin = Convert.ToInt32(ppmMin - 0.5);
            ppmMax = Convert.ToInt32(ppmMax + 0.49);
            percMin = Convert.ToInt32(percMin - 0.5);
            percMax = Convert.ToInt32(percMax + 0.49);

            MinPPM = ppmMin;
            MinPerc = percMin;

            trkPPM.Maximum = Convert.ToDecimal(ppmMax - ppmMin);
            trkPerc.Maximum = Convert.ToDecimal(percMax - percMin);

            lblPPMMax.Text = ppmMax.ToString("F");
            lblPPMMin.Text = ppmMin.ToString("F");
            lblPercMax.Text = percMax.ToString("F");
            lblPercMin.Text = percMin.ToString("F");

            // After this, each bar's thumbs sit at 0 and Maximum, so the whole range is selected.
            trkPPM.Value = 0;
            trkPerc.Value = 0;
            trkPPM.Value2 = trkPPM.Maximum;
            trkPerc.Value2 = trkPerc.Maximum;
        }

        private void trkTime_ValueChanged(object sender, EventArgs e) {
            DateTime dtStart = MinDT.AddSeconds(Convert.ToDouble(trkTime.Value));
            DateTime dtEnd = MinDT.AddSeconds(Convert.ToDouble(trkTime.Value2));

            lblStartValue.Text = dtStart.ToString("dd/MMM/yyyy HH:mm:ss");
            lblEndValue.Text = dtEnd.ToString("dd/MMM/yyyy HH:mm:ss");

            if (DataLog != null)
                DataLog.SetXMinMax(dtStart, dtEnd);
        }

        private void trkPPM_ValueChanged(object sender, EventArgs e) {
            // Adds the offset to the base, so with MinPPM -4 a Value of 10 gives 6.
            float ppmMin = MinPPM + (float)trkPPM.Value;
            float ppmMax = MinPPM + (float)trkPPM.Value2;

            lblPPMMinVal.Text = ppmMin.ToString("F");
            lblPPMMaxVal.Text = ppmMax.ToString("F");

            if (DataLog != null)
                DataLog.SetYMinMax(ppmMin, ppmMax);
        }

        private void trkPerc_ValueChanged(object sender, EventArgs e) {
            float percMin = MinPerc + (float)trkPerc.Value;
            float percMax = MinPerc + (float)trkPerc.Value2;

            lblPercMinVal.Text = percMin.ToString("F");
            lblPercMaxVal.Text = percMax.ToString("F");

            if (DataLog != null)
                DataLog.SetY2MinMax(percMin, percMax);
        }

        /// <summary>
        /// Only ImageAnnotations are touched. Any name that matches none of the listed prefixes
        /// follows the Alarms box.
        /// </summary>
        private void FilterEvents() {
            if (DataLog == null)
                return;

            foreach (var anno in DataLog.chrtGas.Annotations) {
                if (anno is System.Windows.Forms.DataVisualization.Charting.ImageAnnotation) {
                    if (anno.Name.StartsWith("FaultSet"))
                        anno.Visible = chkEventFault.Checked;
                    else if (anno.Name.StartsWith("CalSuccess") || anno.Name.StartsWith("CalFail"))
                        anno.Visible = chkEventCal.Checked;
                    else if (anno.Name.StartsWith("ZeroSuccess") || anno.Name.StartsWith("ZeroFail"))
                        anno.Visible = chkEventZero.Checked;
                    else if (anno.Name.StartsWith("PellSaverEnter") || anno.Name.StartsWith("PellSaverExit"))
                        anno.Visible = chkEventPell.Checked;
                    else if (anno.Name.StartsWith("BumpSuccess") || anno.Name.StartsWith("BumpFail") || anno.Name.StartsWith("BumpCalSuccess") || anno.Name.StartsWith("BumpCalFail"))
                        anno.Visible = chkEventBump.Checked;
                    else if (anno.Name.StartsWith("PECPeak"))
                        anno.Visible = chkEventPEC.Checked;
                    else
                        anno.Visible = chkEventAlarm.Checked;
                }
            }
        }

        /// <summary>
        /// An Indeterminate group state leaves the children alone; otherwise every checkbox takes
        /// grpEvents.Checked.
        /// </summary>
        private void grpEvents_CheckedChanged(object sender, EventArgs e) {
            if (grpEvents.CheckBox.CheckState == CheckState.Indeterminate)
                return;

            AddingCheck = true;
            foreach (Control ctl in tlpEvents.Controls) {
                if (ctl is CheckBox) {
                    ((CheckBox)ctl).Checked = grpEvents.Checked;
                }
            }
            AddingCheck = false;

            // Filters once after all children change, because EventChecked returned early for each
            // one.
            FilterEvents();
        }
    }
}
