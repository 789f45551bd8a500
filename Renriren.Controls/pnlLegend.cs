/*
 * A chart legend panel that lists each gas series of the current logging section with its colour,
 * a tick box, its range and its latest reading, under a time label. All open panels share one
 * static model and one data log. SetSection rebuilds the model, ExtendSection widens it, and the
 * data log's ValuesChanged handler writes readings into it before every panel rebuilds its list
 * from the model. Ticking an item writes IsVisible back to the model and recolours the matching
 * series on the data log's chart, so DataLog is read whenever ticks change. Two arrow buttons move
 * the panel between the parent's top-left and top-right corners.
 */
using Renriren.Controls.My_Project;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [DesignerGenerated]
    public class pnlLegend : Page
    {
        /// <summary>
        /// Holds designer components, which are disposed with the panel.
        /// </summary>
        private System.ComponentModel.IContainer components;
        internal ListViewEx lvwLegend;
        internal System.Windows.Forms.Label lblTime;
        internal Button btnLeft;
        internal Button btnRight;

        /// <summary>
        /// Ties the field to the DataLog property, whose setter moves the ValuesChanged
        /// subscription.
        /// </summary>
        [AccessedThroughProperty("DataLog")]
        private static pnlDataLog _DataLog;

        /// <summary>
        /// Shared by every panel. One model and one data log drive all legends at once.
        /// </summary>
        private static List<pnlLegend> Instances = new List<pnlLegend>();
        /// <summary>
        /// Order must match the order of the values in ValuesChanged events.
        /// </summary>
        private static List<ModelItem> Model = new List<ModelItem>();

        [System.Diagnostics.DebuggerNonUserCode]
        protected override void Dispose(bool disposing)
        {
            try
            {
                // Leaving Instances stops the static handlers from resizing or repopulating a
                // disposed panel.
                if (disposing)
                    Instances.Remove(this);
                if (disposing && components != null)
                    components.Dispose();
            }
            finally
            {
                // Base cleanup runs even if disposing the components throws.
                base.Dispose(disposing);
            }
        }

        /// <summary>
        /// Event handlers are attached after layout resumes. At start btnRight is shown and btnLeft
        /// is hidden, matching the panel's top-left position.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough]
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(pnlLegend));
            btnRight = new Button();
            btnLeft = new Button();
            lvwLegend = new ListViewEx();
            lblTime = new System.Windows.Forms.Label();
            SuspendLayout();
            // 
            // btnRight
            // 
            btnRight.AutosizeWidthOnText = false;
            btnRight.BackColor = System.Drawing.Color.Transparent;
            btnRight.DialogResult = DialogResult.None;
            btnRight.Flash = false;
            btnRight.Font = new System.Drawing.Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnRight.Identifier = null;
            btnRight.Image = (System.Drawing.Image)resources.GetObject("btnRight.Image");
            btnRight.LicenseAction = LicenseManager.LicenseAction.None;
            btnRight.LicenseType = LicenseManager.LicenseType.Standard;
            btnRight.Location = new System.Drawing.Point(303, -1);
            btnRight.MenuStyle = false;
            btnRight.MinimumAutosizeWidth = 20;
            btnRight.Name = "btnRight";
            btnRight.PadAutosizeWidth = 5;
            btnRight.Prefix = null;
            btnRight.Selected = false;
            btnRight.Size = new System.Drawing.Size(21, 21);
            btnRight.Suffix = null;
            btnRight.TabIndex = 7;
            btnRight.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // btnLeft
            // 
            btnLeft.AutosizeWidthOnText = false;
            btnLeft.BackColor = System.Drawing.Color.Transparent;
            btnLeft.DialogResult = DialogResult.None;
            btnLeft.Flash = false;
            btnLeft.Font = new System.Drawing.Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnLeft.Identifier = null;
            btnLeft.Image = (System.Drawing.Image)resources.GetObject("btnLeft.Image");
            btnLeft.LicenseAction = LicenseManager.LicenseAction.None;
            btnLeft.LicenseType = LicenseManager.LicenseType.Standard;
            btnLeft.Location = new System.Drawing.Point(0, 0);
            btnLeft.MenuStyle = false;
            btnLeft.MinimumAutosizeWidth = 20;
            btnLeft.Name = "btnLeft";
            btnLeft.PadAutosizeWidth = 5;
            btnLeft.Prefix = null;
            btnLeft.Selected = false;
            btnLeft.Size = new System.Drawing.Size(21, 21);
            btnLeft.Suffix = null;
            btnLeft.TabIndex = 6;
            btnLeft.TextAlign = ContentAlignment.MiddleCenter;
            btnLeft.Visible = false;
            // 
            // lvwLegend
            // 
            lvwLegend.AllowHeaderClick = false;
            lvwLegend.AllowSelection = true;
            lvwLegend.AutoSize = true;
            lvwLegend.AutosizeColumns = false;
            lvwLegend.BlockSize = new System.Drawing.Size(100, 40);
            lvwLegend.CheckBoxes = true;
            lvwLegend.Dock = DockStyle.Fill;
            lvwLegend.ImageColumns = false;
            lvwLegend.Location = new System.Drawing.Point(0, 20);
            lvwLegend.Mode = ListViewEx.ListMode.ClassicList;
            lvwLegend.MouseOverItem = null;
            lvwLegend.Name = "lvwLegend";
            lvwLegend.SelectedItem = null;
            lvwLegend.Size = new System.Drawing.Size(324, 160);
            lvwLegend.TabIndex = 0;
            lvwLegend.UseColumns = true;
            lvwLegend.UseGroups = true;
            // 
            // lblTime
            // 
            lblTime.Dock = DockStyle.Top;
            lblTime.Font = new System.Drawing.Font("Segoe UI", 12f, FontStyle.Bold, GraphicsUnit.Pixel);
            lblTime.Location = new System.Drawing.Point(0, 0);
            lblTime.Name = "lblTime";
            lblTime.Padding = new Padding(0, 3, 0, 3);
            lblTime.Size = new System.Drawing.Size(324, 20);
            lblTime.TabIndex = 1;
            lblTime.Text = "-";
            lblTime.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // pnlLegend
            // 
            AutoScaleMode = AutoScaleMode.None;
            Controls.Add(btnRight);
            Controls.Add(btnLeft);
            Controls.Add(lvwLegend);
            Controls.Add(lblTime);
            Name = "pnlLegend";
            Size = new System.Drawing.Size(324, 180);
            ResumeLayout(false);
            PerformLayout();
            lvwLegend.ItemChecked += lvwLegend_ItemChecked;
            btnRight.Click += btnRight_Click;
            btnLeft.Click += btnLeft_Click;
        }

        public pnlLegend()
        {
            InitializeComponent();
            // The panel registers before Populate runs, so the rebuild below reaches it too.
            Instances.Add(this);
            // Replaces the designer images with the dark-themed arrows.
            btnRight.Image = AppGlobalsModule.DarkImage((Bitmap)Resources.ic_arrow_forward_black_18dp);
            btnLeft.Image = AppGlobalsModule.DarkImage((Bitmap)Resources.ic_arrow_back_black_18dp);
            // With no argument this rebuilds every registered panel from the shared model, not
            // only this one.
            Populate();
        }

        /// <summary>
        /// A null argument fans out to all instances. Only that path swallows exceptions, and a
        /// direct call with a panel lets them propagate.
        /// </summary>
        private static void Populate(pnlLegend ctrl = null)
        {
            if (ctrl == null)
            {
                // A failure in one panel does not stop the others from refreshing.
                foreach (pnlLegend inst in Instances)
                {
                    try
                    {
                        Populate(inst);
                    }
                    catch (Exception)
                    {
                    }
                }
            }
            else
                ctrl.SetListView();
        }

        public static void SetSection(pgLogging.LogSection sect)
        {
            // Clearing the model drops any unticked state, so every gas of the new section starts
            // visible.
            Model.Clear();
            foreach (pgLogging.GasSeries ser in sect.Series.Values)
                GetOrCreateModelItem(ser);
            foreach (pnlLegend pl in Instances)
                pl.Size = new System.Drawing.Size(pl.Width, sect.Series.Count * 16 + 50);
            Populate();
        }

        /// <summary>
        /// Unlike SetSection, existing model items are kept, so their ticks and readings survive.
        /// Series that are new to the model are appended with their own range.
        /// </summary>
        public static void ExtendSection(pgLogging.LogSection sect)
        {
            foreach (pgLogging.GasSeries ser in sect.Series.Values)
            {
                ModelItem mod = GetOrCreateModelItem(ser);
                if (ser != null)
                {
                    // Widens the range only, comparing as float but storing as decimal. An
                    // existing Min or Max never narrows.
                    if (ser.Min < (float)mod.Min) mod.Min = Convert.ToDecimal(ser.Min);
                    // For example, a stored range of 0 to 25 with a series range of 5 to 30
                    // becomes 0 to 30.
                    if (ser.Max > (float)mod.Max) mod.Max = Convert.ToDecimal(ser.Max);
                }
            }
            foreach (pnlLegend pl in Instances)
                pl.Size = new System.Drawing.Size(pl.Width, sect.Series.Count * 16 + 50);
            Populate();
        }

        /// <summary>
        /// Matches by reference to the GasSeries. A new entry starts visible, with "-" as its
        /// reading.
        /// </summary>
        static ModelItem GetOrCreateModelItem(pgLogging.GasSeries ser)
        {
            ModelItem item = null;
            foreach (ModelItem i in Model)
                if (i.Tag == ser)
                {
                    item = i;
                    break;
                }
            // The lookup found no entry for this series, so a fresh visible entry is built from
            // the series' own name, unit, range and colour.
            if (item == null)
            {
                item = new ModelItem();
                item.IsVisible = true;
                item.GasName = ser.Name;
                item.Unit = ser.Unit;
                item.Min = Convert.ToDecimal(ser.Min);
                item.Max = Convert.ToDecimal(ser.Max);
                item.Value = "-";
                item.Colour = ser.Colour;
                item.Tag = ser;
                if (!ListContains(ser))
                    Model.Add(item);
            }
            return item;
        }

        static bool ListContains(pgLogging.GasSeries tag)
        {
            foreach (var r in Model)
                if (r.Tag == tag)
                    return true;
            return false;
        }

        /// <summary>
        /// Item order follows Model, which is also the order that readings are applied in.
        /// </summary>
        public void SetListView()
        {
            // The list is rebuilt from scratch each time, so ticks come from the model, not the
            // old items.
            lvwLegend.Columns.Clear();
            lvwLegend.Items.Clear();
            AddColumns();
            foreach (ModelItem item in Model)
                AddListViewItem(item);
            // Nothing is drawn for the rebuilt columns and items until this call.
            lvwLegend.Populate();
        }

        /// <summary>
        /// These flags choose the columns. AddColumns and AddListViewItem must test them in the
        /// same order, or sub-items will land under the wrong headers.
        /// </summary>
        private static bool bName = true;
        private static bool bUnit = true;
        private static bool bMin = false;
        private static bool bMinUnit = true;
        private static bool bMax = false;
        private static bool bMaxUnit = true;
        private static bool bValue = false;
        private static bool bValueUnit = true;

        /// <summary>
        /// With the default flags there are five columns: Gas, a hidden Unit, and Min, Max and
        /// Value, each showing its number with the unit.
        /// </summary>
        void AddColumns()
        {
            if (bName)
                lvwLegend.AddColumn(AppGlobalsModule.LoadStr("Gas"), 60);
            if (bUnit)
                lvwLegend.AddColumn(AppGlobalsModule.LoadStr("Unit"), 60).Visible = false;
            if (bMin)
                lvwLegend.AddColumn(AppGlobalsModule.LoadStr("Min"), 60);
            if (bMinUnit)
                lvwLegend.AddColumn(AppGlobalsModule.LoadStr("Min"), 60);
            if (bMax)
                lvwLegend.AddColumn(AppGlobalsModule.LoadStr("Max"), 60);
            if (bMaxUnit)
                lvwLegend.AddColumn(AppGlobalsModule.LoadStr("Max"), 60);
            if (bValue)
                lvwLegend.AddColumn(AppGlobalsModule.LoadStr("Value"), 60);
            if (bValueUnit)
                lvwLegend.AddColumn(AppGlobalsModule.LoadStr("Value"), 60);
        }

        /// <summary>
        /// Holds one legend row's state, keyed by its GasSeries in Tag. It outlives the list items,
        /// which are rebuilt on every refresh.
        /// </summary>
        private class ModelItem
        {
            public bool IsVisible = true;
            public System.Drawing.Color Colour;
            public string GasName;
            public string Unit;
            public decimal Min;
            public decimal Max;
            public string Value;
            public pgLogging.GasSeries Tag;
            /// <summary>
            /// For example, Value "20.9" with Unit "%" gives "20.9 %".
            /// </summary>
            public string ValueUnit
            {
                get
                {
                    // The "-" placeholder is shown without a unit.
                    if (Value != "-")
                        return Value.ToString() + " " + Unit;
                    else
                        return Value;
                }
            }
            public string MinUnit
            {
                get
                {
                    // "F" uses the culture's default decimal count, e.g. 20.9 becomes "20.90"
                    // followed by the unit.
                    return Min.ToString("F") + " " + Unit;
                }
            }
            public string MaxUnit
            {
                get
                {
                    return Max.ToString("F") + " " + Unit;
                }
            }
        }

        void AddListViewItem(ModelItem item)
        {
            ListViewExItem i = new ListViewExItem(lvwLegend, null, null);
            // Ticks are restored from the model on each rebuild.
            i.Checked = item.IsVisible;
            i.Color = item.Colour;
            if (bName)
                i.AddSubItem(item.GasName);
            if (bUnit)
                i.AddSubItem(item.Unit);
            if (bMin)
                i.AddSubItem(item.Min.ToString());
            if (bMinUnit)
                i.AddSubItem(item.MinUnit);
            if (bMax)
                i.AddSubItem(item.Max.ToString());
            if (bMaxUnit)
                i.AddSubItem(item.MaxUnit);
            if (bValue)
                i.AddSubItem(item.Value);
            if (bValueUnit)
                i.AddSubItem(item.ValueUnit);
            // The check handler and GetSeries find the model entry and chart series through this
            // GasSeries reference.
            i.Tag = item.Tag;
            lvwLegend.AddItem(i);
        }

        /// <summary>
        /// It is static and subscribed once through DataLog, so one event updates every panel.
        /// </summary>
        private static void DataLog_ValuesChanged(object sender, pnlDataLog.ValuesChangedEventArgs e)
        {
            int i = 0;
            // Values map to gases by position, so they are applied only when the count matches the
            // model. Otherwise the old readings stay, but the time label still updates.
            if (e.Values.Count == Model.Count)
            {
                // For example, three model gases and three values are assigned in order, while two
                // values would leave all readings unchanged.
                foreach (ModelItem item in Model)
                {
                    item.Value = e.Values[i];
                    i += 1;
                }
            }
            foreach (pnlLegend inst in Instances)
            {
                // Times on or before 1 Jan 1970 are shown as "-" rather than as a date.
                if (e.Time > new DateTime(1970, 1, 1))
                    inst.lblTime.Text = e.Time.ToString("dd/MMM/yyyy HH:mm:ss");
                else
                    inst.lblTime.Text = "-";
                // Repaints the time label now. The Populate call below then rebuilds every list so
                // the new readings appear.
                inst.Refresh();
            }
            Populate();
        }

        private void lvwLegend_ItemChecked(object sender, EventArgs e)
        {
            foreach (ListViewExItem ext in lvwLegend.Items)
            {
                // Every item is resynced on any check change. An unchecked series is painted
                // transparent rather than removed, so the chart keeps its series and axes.
                GetModelItem((pgLogging.GasSeries)ext.Tag).IsVisible = ext.Checked;
                System.Windows.Forms.DataVisualization.Charting.Series ser = GetSeries((pgLogging.GasSeries)ext.Tag);
                // A gas with no matching chart series only has its model flag updated.
                if (ser != null)
                {
                    ser.Color = lvwLegend.CheckedItems.Contains(ext) ? ext.Color : System.Drawing.Color.Transparent;
                    // The series' annotations are shown or hidden along with the series.
                    DataLog.SetAnnotationsVisible(ser, lvwLegend.CheckedItems.Contains(ext));
                }
            }
        }

        /// <summary>
        /// Compares each chart series' Tag by reference with the GasSeries, and returns null when
        /// none matches.
        /// </summary>
        private System.Windows.Forms.DataVisualization.Charting.Series GetSeries(pgLogging.GasSeries tag)
        {
            foreach (var r in DataLog.chrtGas.Series)
                if (r.Tag == (object)tag)
                    return r;
            return null;
        }

        /// <summary>
        /// Does a linear search by reference and returns null when the series is not in the model.
        /// </summary>
        private ModelItem GetModelItem(pgLogging.GasSeries tag)
        {
            foreach (var r in Model)
                if (r.Tag == tag)
                    return r;
            return null;
        }

        /// <summary>
        /// The old log is unsubscribed before the new one is hooked. This means only one log feeds
        /// the shared handler, and setting null detaches it.
        /// </summary>
        public static pnlDataLog DataLog
        {
            // On a static member, Synchronized locks on the type, so two concurrent sets cannot
            // interleave their unsubscribe and subscribe steps.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_DataLog != null)
                {
                    _DataLog.ValuesChanged -= DataLog_ValuesChanged;
                }
                _DataLog = value;
                if (_DataLog != null)
                {
                    _DataLog.ValuesChanged += DataLog_ValuesChanged;
                }
            }
            get
            {
                return _DataLog;
            }
        }

        private void btnRight_Click(object sender, EventArgs e)
        {
            // Only the arrow pointing to the other side stays visible.
            btnRight.Visible = false;
            btnLeft.Visible = true;
            this.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            // Docks right by anchoring top-right, with x = parent width minus panel width. For
            // example, 800 and 324 give x = 476. Parent must be set.
            Location = new System.Drawing.Point(Parent.Width - Width, 0);
        }

        /// <summary>
        /// Reverses btnRight_Click by anchoring top-left at the origin and swapping which arrow is
        /// visible.
        /// </summary>
        private void btnLeft_Click(object sender, EventArgs e)
        {
            btnRight.Visible = true;
            btnLeft.Visible = false;
            this.Anchor = AnchorStyles.Top | AnchorStyles.Left;
            Location = new System.Drawing.Point(0, 0);
        }
    }
}
