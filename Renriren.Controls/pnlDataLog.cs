using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.DataVisualization.Charting;

namespace Renriren.Controls
{
    /// <summary>
    /// Chart of logged gas readings against time. Series hold the readings (ppm on the primary Y
    /// axis, percent on the secondary), image annotations mark the logged events, and moving the
    /// mouse over the chart reports the readings at that time to the legend.
    /// </summary>
    [DesignerGenerated]
    public class pnlDataLog : Page
    {
        private System.ComponentModel.IContainer components;
        internal Chart chrtGas;

        /// <summary>
        /// Kinds of logged event. Each is shown as an image annotation whose name starts with the
        /// member's name, which is how the data filtering panel sorts them.
        /// </summary>
        public enum DataEventType
        {
            Alarm,
            FaultSet,
            CalSuccess,
            CalFail,
            ZeroSuccess,
            ZeroFail,
            PellSaverEnter,
            PellSaverExit,
            BumpSuccess,
            BumpFail,
            BumpCalSuccess,
            BumpCalFail,
            PECPeak
        }

        public class ValuesChangedEventArgs : EventArgs
        {
            /// <summary>
            /// One reading per chart series, in series order; "-" where a series has no reading
            /// at Time.
            /// </summary>
            public List<string> Values { get; set; }
            public DateTime Time { get; set; }

            public ValuesChangedEventArgs(List<string> values, DateTime time)
            {
                Values = values;
                Time = time;
            }
        }

        public event EventHandler<ValuesChangedEventArgs> ValuesChanged;

        [System.Diagnostics.DebuggerNonUserCode]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                    components.Dispose();
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        [System.Diagnostics.DebuggerStepThrough]
        private void InitializeComponent()
        {
            ChartArea chartArea1 = new ChartArea();
            chrtGas = new Chart();
            ((System.ComponentModel.ISupportInitialize)chrtGas).BeginInit();
            SuspendLayout();
            // 
            // chrtGas
            // 
            chartArea1.AxisX.IntervalAutoMode = IntervalAutoMode.VariableCount;
            chartArea1.AxisX.LabelStyle.Format = "HH:mm";
            chartArea1.AxisX.MajorGrid.LineColor = Color.Gainsboro;
            chartArea1.AxisY.MajorGrid.LineColor = Color.Gainsboro;
            chartArea1.AxisY2.Enabled = AxisEnabled.True;
            chartArea1.AxisY2.MajorGrid.Enabled = false;
            chartArea1.BackColor = Color.Transparent;
            chartArea1.CursorX.IsUserEnabled = false;
            chartArea1.Name = "ChartArea1";
            chrtGas.BackColor = Color.Transparent;
            chrtGas.ChartAreas.Add(chartArea1);
            chrtGas.Dock = DockStyle.Fill;
            chrtGas.Location = new Point(0, 0);
            chrtGas.Name = "chrtGas";
            chrtGas.Size = new Size(600, 400);
            chrtGas.TabIndex = 0;
            chrtGas.MouseMove += new MouseEventHandler(chrtGas_MouseMove);
            // 
            // pnlDataLog
            // 
            AutoScaleMode = AutoScaleMode.None;
            Controls.Add(chrtGas);
            Name = "pnlDataLog";
            Size = new Size(600, 400);
            ((System.ComponentModel.ISupportInitialize)chrtGas).EndInit();
            ResumeLayout(false);
        }

        public pnlDataLog()
        {
            InitializeComponent();
        }

        public void SetXMinMax(DateTime min, DateTime max)
        {
            chrtGas.ChartAreas[0].AxisX.Minimum = min.ToOADate();
            chrtGas.ChartAreas[0].AxisX.Maximum = max.ToOADate();
        }

        public void SetYMinMax(float min, float max)
        {
            chrtGas.ChartAreas[0].AxisY.Minimum = min;
            chrtGas.ChartAreas[0].AxisY.Maximum = max;
        }

        public void SetY2MinMax(float min, float max)
        {
            chrtGas.ChartAreas[0].AxisY2.Minimum = min;
            chrtGas.ChartAreas[0].AxisY2.Maximum = max;
        }

        /// <summary>
        /// Shows or hides the annotations anchored to points of the given series, so a series
        /// hidden from the legend takes its event marks with it.
        /// </summary>
        public void SetAnnotationsVisible(Series ser, bool visible)
        {
            foreach (Annotation anno in chrtGas.Annotations)
            {
                if (anno.AnchorDataPoint != null && ser.Points.Contains(anno.AnchorDataPoint))
                    anno.Visible = visible;
            }
        }

        /// <summary>
        /// Reports each series' reading at the time under the mouse: the last point at or before
        /// that time, or "-" when the series starts later.
        /// </summary>
        private void chrtGas_MouseMove(object sender, MouseEventArgs e)
        {
            if (chrtGas.Series.Count == 0)
                return;

            Axis axis = chrtGas.ChartAreas[0].AxisX;
            double x = axis.PixelPositionToValue(e.X);

            List<string> values = new List<string>();
            foreach (Series ser in chrtGas.Series)
            {
                string value = "-";
                foreach (DataPoint pt in ser.Points)
                {
                    if (pt.XValue > x)
                        break;
                    value = pt.YValues[0].ToString();
                }
                values.Add(value);
            }

            ValuesChanged?.Invoke(this, new ValuesChangedEventArgs(values, DateTime.FromOADate(x)));
        }
    }
}
