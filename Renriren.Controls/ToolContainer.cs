/*
 * Stacks a sequence of ToolPage controls vertically inside one tab page, each one tab-page height
 * below the last, and moves between them by animating a PositionThread offset that repositions
 * every page. The pages raise NextPage, Cancel, FinalPage and Restart events. The handlers lock or
 * unlock tab switching and call SetProgress, which initialises the target page, disables all pages
 * until the animation completes, and raises EnterTool at page 1 and ExitTool at page 0. WriteData
 * then stores a Reports row, one row for each data container that has a defined result, and
 * finally a CRC over all written values back into the same report row.
 */
using Renriren.Device;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using System.Linq;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;

namespace Renriren.Controls
{
    /// <summary>
    /// Container class to show the tool pages in sequence as required by the host process. This class also manages the current tool data entered and stores this in the database after the process has completed.
    /// </summary>
    public class ToolContainer
    {
        #region Events
        /// <summary>
        /// Raised by SetProgress whenever the target page is 1, including after Restart, before the
        /// pages are disabled and the scroll begins.
        /// </summary>
        public event EventHandler EnterTool;
        /// <summary>
        /// Raised by SetProgress whenever the target page is 0, as happens through CancelPage.
        /// </summary>
        public event EventHandler ExitTool;
        #endregion

        #region Fields
        public pgCalibrate CalPage;
        //Contains the list of pages to cycle through
        public List<ToolPage> Pages;

        /// <summary>
        /// Only CancelPage sets its TabChangeLock back to false; NextPage, FinalPage and Restart
        /// all set it to true.
        /// </summary>
        private TabControl TabControl;

        private TabPage _TabPage;
        private TabPage TabPage
        {
            [DebuggerNonUserCode]
            get
            {
                return _TabPage;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                // Unhooking the old tab page stops a replaced page from still resizing these pages
                // through TabPage_SizeChanged.
                if ((_TabPage != null))
                {
                    _TabPage.SizeChanged -= TabPage_SizeChanged;
                }

                _TabPage = value;
                if ((value != null))
                {
                    _TabPage.SizeChanged += TabPage_SizeChanged;
                }
            }
        }

        private PositionThread _PositionThread;
        private PositionThread PositionThread
        {
            [DebuggerNonUserCode]
            get
            {
                return _PositionThread;
            }
            [MethodImpl(MethodImplOptions.Synchronized), DebuggerNonUserCode]
            set
            {
                if ((_PositionThread != null))
                {
                    // Detaching the old thread's handlers stops a replaced thread from still
                    // moving or enabling the pages.
                    _PositionThread.ThreadUpdated -= PositionThread_ThreadUpdated;
                    _PositionThread.ThreadComplete -= PositionThread_ThreadComplete;
                }

                _PositionThread = value;
                if ((value != null))
                {
                    _PositionThread.ThreadUpdated += PositionThread_ThreadUpdated;
                    _PositionThread.ThreadComplete += PositionThread_ThreadComplete;
                }
            }
        }
        #endregion

        #region Properties
        public FeatureType Type;
        public Control Tag { get; set; }
        #endregion

        #region Constructor
        public Collection<ToolDataContainer> DataContainers { get; set; }

        /// <summary>
        /// Returns the first container; First() throws on an empty collection, so a non-null
        /// DataContainers needs at least one entry before Data is read.
        /// </summary>
        public ToolDataContainer Data
        {
            get
            {
                if (DataContainers == null)
                {
                    return null;
                }
                else
                {
                    return DataContainers.First();
                }
            }
        }

        /// <summary>
        /// Creates a new ToolContainer and the page objects inside of it that will contain
        /// the individual requested processes.
        /// </summary>
        /// <param name="par">The calibration page that owns the container</param>
        /// <param name="t">The feature the container performs</param>
        /// <param name="tabCtrl">The control containing the container in it's tab page</param>
        /// <param name="tabPg">The tabpage context the process will be occuring in</param>
        /// <param name="pgs">The pages that will be added to the container</param>
        /// <param name="tag">Optional control shown beside the pages</param>
        public ToolContainer(pgCalibrate par, FeatureType t, TabControl tabCtrl, TabPage tabPg, List<ToolPage> pgs, Control tag = null)
        {
            CalPage = par;
            Type = t;
            TabControl = tabCtrl;
            // Assigning through the property hooks SizeChanged before Init lays out the pages.
            TabPage = tabPg;
            Pages = pgs;
            Tag = tag;
            Init();
        }

        /// <summary>
        /// Adds each page to the tab control and prepares them for being used.
        /// </summary>
        public void Init()
        {
            // Sets each page's vertical position; with a 400-pixel tab page, the pages start at y
            // = 0, 400, 800 and so on.
            int top = 0;

            foreach (ToolPage page in Pages)
            {
                page.NextPage += new EventHandler<EventArgs>(NextPage);
                page.Cancel += new EventHandler<EventArgs>(CancelPage);
                page.FinalPage += new EventHandler<EventArgs>(FinalPage);
                page.Restart += new EventHandler<EventArgs>(Restart);
                page.Container = this;
                TabPage.Controls.Add(page);
                // Pages are narrowed by the Tag width and shifted right by the same amount, so the
                // Tag control keeps the left strip.
                page.Width = TabPage.Width - (Tag == null ? 0 : Tag.Width);
                page.Height = TabPage.Height;
                page.Location = new Point(Tag == null ? 0 : Tag.Width, top);
                top += TabPage.Height;
            }

            // Only the first page is initialised here; later pages are initialised when
            // SetProgress reaches them.
            Pages[0].Init();

            // Created after the pages are placed, so its first updates move pages that already
            // exist.
            PositionThread = new PositionThread(TabPage);
        }

        private void TabPage_SizeChanged(object sender, EventArgs e)
        {
            foreach (ToolPage page in Pages)
            {
                // Only the widths follow a resize; page heights keep the values set in Init.
                page.Width = TabPage.Width - (Tag == null ? 0 : Tag.Width);
            }
        }
        #endregion

        #region Processes
        /// <summary>
        /// Monitors the progress of the animation
        /// </summary>
        private void PositionThread_ThreadUpdated(object sender, ProgressChangedEventArgs e)
        {
            int top = 0;

            foreach (ToolPage page in Pages)
            {
                // Each page is shifted up by the thread's current Value. With a 400-pixel tab page
                // and Value 800, page 2 sits at y = 800 - 800 = 0 and page 0 at -800.
                page.Location = new Point(Tag == null ? 0 : Tag.Width, top + PositionThread.Value * -1);
                top += TabPage.Height;
            }
        }

        /// <summary>
        /// Enables the pages after the animation completes.
        /// </summary>
        private void PositionThread_ThreadComplete(object sender, RunWorkerCompletedEventArgs e)
        {
            foreach (ToolPage page in Pages)
            {
                // Re-enables the pages that SetProgress disabled, so no input reaches them while
                // they are moving.
                page.Enabled = true;
            }
        }

        /// <summary>
        /// Progress to the next page
        /// </summary>
        private void NextPage(object sender, EventArgs e)
        {
            TabControl.TabChangeLock = true;

            // IndexOf returns -1 for a sender not in Pages, which makes this call SetProgress(0)
            // while leaving the tab lock set.
            int index = Pages.IndexOf((ToolPage)sender);

            SetProgress(index + 1);
        }

        /// <summary>
        /// Cancels the current operation
        /// </summary>
        public void CancelPage(object sender, EventArgs e)
        {
            // Returns to page 0, so SetProgress raises ExitTool and releases the UI lock.
            TabControl.TabChangeLock = false;
            SetProgress(0);
        }

        /// <summary>
        /// Show the final page before exiting the container.
        /// </summary>
        public void FinalPage(object sender, EventArgs e)
        {
            TabControl.TabChangeLock = true;
            // Jumps straight to the last page, skipping any pages in between.
            SetProgress(Pages.Count - 1);
        }

        /// <summary>
        /// Resets the process to the second page- saves repeating entry.
        /// </summary>
        /// <param name="sender">The sender object</param>
        /// <param name="e">The event arguments</param>
        public void Restart(object sender, EventArgs e)
        {
            TabControl.TabChangeLock = true;
            // Goes back to page 1 rather than page 0, so the first page's entry is kept and
            // EnterTool fires again.
            SetProgress(1);
        }
        
        /// <summary>
        /// Sets the page to the index provided- starts an animation thread to make it look nice.
        /// </summary>
        public void SetProgress(int pos)
        {
            AppGlobalsModule.OutMsg(Type.ToString() + ": Page " + pos, false);
            // The application UI stays locked on every page except the first.
            AppGlobals.SetUILock(pos > 0);

            if (pos == 0 && ExitTool != null)
            {
                ExitTool(this, new EventArgs());
            }

            if (pos == 1 && EnterTool != null)
            {
                EnterTool(this, new EventArgs());
            }


            foreach (ToolPage page in Pages)
            {
                page.Enabled = false;
            }

            // The scroll target in pixels; for pos 3 on a 400-pixel tab page it is 1200, the
            // offset that brings page 3 to y = 0.
            PositionThread.Target = TabPage.Height * pos;

            if (pos > 0)
            {
                // Deinit is called on the page just before the target, then Init on the target; at
                // pos 0 no page is deinitialised.
                Pages[pos - 1].Deinit();
            }
            Pages[pos].Init();

            // The thread is started only when it is idle; while it is busy, only its Target is
            // changed.
            if (!PositionThread.IsBusy)
            {
                PositionThread.RunWorkerAsync();
            }
        }
        #endregion

        #region Database
        /// <summary>
        /// Writes the processed and complete data to the database if the active device is present, and the DataContainers variable is correctly set.
        /// </summary>
        public void WriteData()
        {
            // Nothing is written without an active device or a container collection.
            if (AppGlobalsModule.ActiveDevice == null || DataContainers == null)
            {
                return;
            }

            if (DataContainers.Count == 0)
            {
                return;
            }

            UserDatabaseComms comm = AppGlobalsModule.ActiveDevice.DBComms;
            int recordId = 0;
            int reportId = 0;

            List<DatabaseComms.ReadWriteObject> data = new List<DatabaseComms.ReadWriteObject>();
            string where;
            List<DatabaseComms.ReadWriteObject> items;
            List<DatabaseComms.ReadWriteObject> verifyData = new List<DatabaseComms.ReadWriteObject>();
            UInt16 verify = 0;
            string verifySt = "";


            // Report header fields; their values are also joined, in this order, into the verify
            // string below.
            data.Add(new DatabaseComms.ReadWriteObject("ReportType", Convert.ToInt32(Data.ReportType), DatabaseComms.ReadWriteObject.FieldType.ftNumeric));
            data.Add(new DatabaseComms.ReadWriteObject("DeviceType", Convert.ToInt32(AppGlobalsModule.ActiveDevice.Type), DatabaseComms.ReadWriteObject.FieldType.ftNumeric));
            data.Add(new DatabaseComms.ReadWriteObject("Created", Renriren.Device.AppGlobals.CalcSecs(DateTime.Now), DatabaseComms.ReadWriteObject.FieldType.ftNumeric));
            data.Add(new DatabaseComms.ReadWriteObject("DeviceSerial", AppGlobalsModule.ActiveDevice.Serial, DatabaseComms.ReadWriteObject.FieldType.ftString));
            data.Add(new DatabaseComms.ReadWriteObject("DeviceFirmware", AppGlobalsModule.ActiveDevice.Version, DatabaseComms.ReadWriteObject.FieldType.ftString));

            // For XgardIQ devices the sensor's type, serial and firmware fill the secondary
            // columns. Otherwise, under the Cynorel company, ship and location details fill them.
            if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQ)
            {
                IQ iq = (IQ)AppGlobalsModule.ActiveDevice;
                data.Add(new DatabaseComms.ReadWriteObject("DeviceType2", Convert.ToInt32(iq.IQSensor.Type), DatabaseComms.ReadWriteObject.FieldType.ftNumeric));
                data.Add(new DatabaseComms.ReadWriteObject("DeviceSerial2", iq.IQSensor.Serial, DatabaseComms.ReadWriteObject.FieldType.ftString));
                data.Add(new DatabaseComms.ReadWriteObject("DeviceFirmware2", iq.IQSensor.Version, DatabaseComms.ReadWriteObject.FieldType.ftString));
            }
            else if (AppGlobalsModule.AppLicenseManager.Company == LicenseManager.CompanyType.Cynorel)
            {
                string shipName = AppGlobalsModule.AppSettings.CynorelShipName;
                string IMO = AppGlobalsModule.AppSettings.CynorelIMO;
                string location = AppGlobalsModule.AppSettings.CynorelLocation;
                // The ship name and IMO are each padded to 25 characters, giving at least 50
                // characters; a 6-character name gets 19 trailing spaces.
                var SerW = shipName.PadRight(25) + IMO.PadRight(25);
                data.Add(new DatabaseComms.ReadWriteObject("DeviceSerial2", SerW, DatabaseComms.ReadWriteObject.FieldType.ftString));
                data.Add(new DatabaseComms.ReadWriteObject("DeviceFirmware2", location, DatabaseComms.ReadWriteObject.FieldType.ftString));
            }

            where = Convert.ToString(recordId);
            // where goes in as "0" and is read back as the new record id, which becomes the
            // ReportKey of every container row.
            comm.WriteValuesToTable("Reports", data, ref where, true);
            recordId = Convert.ToInt32(where);

            foreach (DatabaseComms.ReadWriteObject t in data)
            {
                // The CRC input is the plain concatenation of values in insertion order, so
                // reordering the fields above changes the stored Verify value.
                verifySt += t.Value.ToString();
            }


            foreach (ToolDataContainer container in DataContainers)
            {
                // Containers whose result is Undefined are neither written nor counted in the CRC.
                if (container.Result != ToolDataContainer.EventResult.Undefined)
                {
                    items = container.GetReadWriteCollection();
                    items.Add(new DatabaseComms.ReadWriteObject("ReportKey", recordId, DatabaseComms.ReadWriteObject.FieldType.ftNumeric));
                    // reportId is never changed, so every container row is written with "0" as its
                    // where value.
                    string itemWhere = Convert.ToString(reportId);
                    comm.WriteValuesToTable(container.TableName, items, ref itemWhere, true);
                    foreach (DatabaseComms.ReadWriteObject item in items)
                    {
                        try
                        {
                            // A value whose ToString throws, such as a null Value, is left out of
                            // the verify string.
                            verifySt += item.Value.ToString();
                        }
                        catch (Exception)
                        {
                            /* Tough luck */
                        }
                    }
                }
            }

            // The verify string is ASCII-encoded before the CRC, so any non-ASCII characters in it
            // are replaced before hashing.
            verify = Renriren.Device.AppGlobals.GetCRC(System.Text.Encoding.ASCII.GetBytes(verifySt));
            verifyData.Add(new DatabaseComms.ReadWriteObject("Verify", verify, DatabaseComms.ReadWriteObject.FieldType.ftNumeric));
            // where still holds the record id returned by the first write, so Verify goes into
            // that same Reports row.
            comm.WriteValuesToTable("Reports", verifyData, ref where, false);
        }
        #endregion
    }
}
