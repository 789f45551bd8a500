using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Renriren.Device;
using Renriren.Controls.My_Project;

namespace Renriren.Controls
{
    /// <summary>
    /// The left panel of the main window. From the top: the Devices banner that starts and shows
    /// a scan, one entry per device found, the page buttons, and the notification messages. The
    /// panel raises the requests of its parts to the main window, which does the work and then
    /// calls back the Set methods here.
    /// </summary>
    public class SideBar : Panel
    {
        private const int ExpandedWidth = 200;

        public event EventHandler<DeviceEventArgs> RequestActive;
        public event EventHandler<DeviceEventArgs> RequestDisconnect;
        public event EventHandler<DeviceEventArgs> ReleaseCOMPortRequest;
        public event EventHandler<EventArgs> RequestScan;
        public event EventHandler<EventArgs> ScanStopRequested;

        /// <summary>
        /// Raised when a page button is clicked; the sender is the button.
        /// </summary>
        public event EventHandler<EventArgs> ButtonClicked;

        public event EventHandler<EventArgs> AcknowledgeBump;
        public event EventHandler<EventArgs> AcknowledgeCal;
        public event EventHandler<EventArgs> AcknowledgeStatus;
        public event EventHandler<EventArgs> AcknowledgeLicensing;
        public event EventHandler<EventArgs> AcknowledgeUpgrade;
        public event EventHandler<EventArgs> AcknowledgeOccurred;

        public SidebarBannerButtonDevice bnrDevices;
        public SidebarButton btnSummary;
        public SidebarButton btnStatus;
        public SidebarButton btnConfiguration;
        public SidebarButton btnCalibration;
        public SidebarButton btnEventLogging;
        public SidebarButton btnReports;
        public SidebarButton btnService;
        public SidebarPanel pnlMessages;

        /// <summary>
        /// One entry per device, in the order they were added.
        /// </summary>
        private List<DeviceControl> DeviceControls = new List<DeviceControl>();

        private bool _Collapsed;

        public SideBar() : base()
        {
            // Layout waits until every part exists, since OnLayout places them all.
            SuspendLayout();
            BackgroundStyle = PanelBackgroundStyle.Standard;
            BorderRight = true;

            bnrDevices = new SidebarBannerButtonDevice();
            bnrDevices.Identifier = "Devices";
            bnrDevices.Text = "Devices";
            bnrDevices.MouseOverText.Identifier = "ScanForDevices";
            bnrDevices.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            bnrDevices.Click += bnrDevices_Click;
            bnrDevices.StopRequested += bnrDevices_StopRequested;
            Controls.Add(bnrDevices);

            btnSummary = NewButton("Summary");
            btnStatus = NewButton("Status");
            btnConfiguration = NewButton("Configuration");
            btnCalibration = NewButton("Calibration");
            btnEventLogging = NewButton("EventLogging");
            btnReports = NewButton("Reports");
            btnService = NewButton("Service");

            pnlMessages = new SidebarPanel();
            pnlMessages.ControlRemoved += pnlMessages_ControlRemoved;
            Controls.Add(pnlMessages);
            ResumeLayout(false);
        }

        private SidebarButton NewButton(string id)
        {
            SidebarButton btn = new SidebarButton();
            btn.Identifier = id;
            btn.Text = id;
            btn.Click += Button_Click;
            Controls.Add(btn);
            return btn;
        }

        /// <summary>
        /// The buttons in the order they are shown, the device pages first.
        /// </summary>
        private SidebarButton[] Buttons
        {
            get
            {
                return new SidebarButton[] { btnSummary, btnStatus, btnConfiguration, btnCalibration, btnEventLogging, btnReports, btnService };
            }
        }

        /// <summary>
        /// A collapsed sidebar is narrow and shows icons only; the parts read this when they
        /// paint.
        /// </summary>
        public bool Collapsed
        {
            get
            {
                return _Collapsed;
            }
            set
            {
                _Collapsed = value;
                ResizeContents();
            }
        }

        /// <summary>
        /// The devices listed, as a new list on each call, so a caller can disconnect devices
        /// while it walks the list.
        /// </summary>
        public List<Renriren.Device.Device> Devices
        {
            get
            {
                List<Renriren.Device.Device> list = new List<Renriren.Device.Device>();
                foreach (DeviceControl dc in DeviceControls)
                {
                    list.Add(dc.Device);
                }
                return list;
            }
        }

        /// <summary>
        /// The entry of the active device; null when no device is active.
        /// </summary>
        public DeviceControl ActiveControl
        {
            get
            {
                return GetDeviceControl(AppGlobalsModule.ActiveDevice);
            }
        }

        private DeviceControl GetDeviceControl(Renriren.Device.Device dev)
        {
            foreach (DeviceControl dc in DeviceControls)
            {
                if (dc.Device == dev)
                {
                    return dc;
                }
            }
            return null;
        }

        /// <summary>
        /// Images are set once the window is built, when the colour theme is known; the buttons
        /// with a page are shown then.
        /// </summary>
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            bnrDevices.Image = Resources.ScanForDevices;
            bnrDevices.TabletImage = AppGlobalsModule.DarkImage(Resources.ic_my_location_black_18dp_tablet);
            SetImages(btnSummary, Resources.ic_assignment_black_18dp, Resources.ic_assignment_black_18dp_tablet);
            SetImages(btnStatus, Resources.ic_sms_failed_black_18dp, Resources.ic_sms_failed_black_18dp_tablet);
            SetImages(btnConfiguration, Resources.ic_settings_black_18dp, Resources.ic_settings_black_18dp_tablet);
            SetImages(btnCalibration, Resources.ic_local_gas_station_black_18dp, Resources.ic_local_gas_station_black_18dp_tablet);
            SetImages(btnEventLogging, Resources.ic_insert_drive_file_black_18dp, Resources.ic_insert_drive_file_black_18dp_tablet);
            SetImages(btnReports, Resources.ic_pageview_black_18dp, Resources.ic_pageview_black_18dp_tablet);
            SetImages(btnService, Resources.ic_group_work_black_18dp, Resources.ic_group_work_black_18dp_tablet);
            UpdateButtons();
        }

        private static void SetImages(SidebarButton btn, System.Drawing.Image img, System.Drawing.Image imgLarge)
        {
            btn.Image = AppGlobalsModule.DarkImage(img);
            btn.ImageLarge = AppGlobalsModule.DarkImage(imgLarge);
        }

        /// <summary>
        /// Stacks the visible parts from the top in their fixed order, each as wide as the panel.
        /// </summary>
        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            List<Control> ordered = new List<Control>();
            ordered.Add(bnrDevices);
            ordered.AddRange(DeviceControls);
            ordered.AddRange(Buttons);
            ordered.Add(pnlMessages);

            int y = AutoScrollPosition.Y;
            foreach (Control c in ordered)
            {
                if (!c.Visible)
                {
                    continue;
                }
                c.SetBounds(0, y, ClientSize.Width, c.Height);
                y += c.Height;
            }
        }

        /// <summary>
        /// Sets the width for the collapsed state and shows the buttons and messages that apply
        /// now; run after the licence or the collapsed state changes.
        /// </summary>
        public void ResizeContents()
        {
            int collapsedWidth = AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled ? 34 : 50;
            Width = Collapsed ? collapsedWidth : ExpandedWidth;
            UpdateButtons();
            SetMessagesSize();
            foreach (Control c in Controls)
            {
                c.Refresh();
            }
        }

        /// <summary>
        /// A button shows once it has a page; the device pages show only while a device is
        /// active.
        /// </summary>
        private void UpdateButtons()
        {
            bool hasDevice = AppGlobalsModule.ActiveDevice != null;
            btnSummary.Visible = btnSummary.Page != null && hasDevice;
            btnStatus.Visible = btnStatus.Page != null && hasDevice;
            btnConfiguration.Visible = btnConfiguration.Page != null && hasDevice;
            btnCalibration.Visible = btnCalibration.Page != null && hasDevice;
            btnEventLogging.Visible = btnEventLogging.Page != null;
            btnReports.Visible = btnReports.Page != null;
            btnService.Visible = btnService.Page != null;
            PerformLayout();
        }

        /// <summary>
        /// Marks the button of the page shown; a page without a button (the home page) leaves
        /// every button unmarked.
        /// </summary>
        public void SetActiveButton(Page pg)
        {
            foreach (SidebarButton btn in Buttons)
            {
                btn.Selected = pg != null && btn.Page == pg;
            }
        }

        /// <summary>
        /// Follows AppGlobals' active device: its entry is added if it is not listed yet and
        /// marked active, the device buttons are shown or hidden, and only the messages of that
        /// device and those of no device are shown.
        /// </summary>
        public void SetActiveDevice()
        {
            Renriren.Device.Device dev = AppGlobalsModule.ActiveDevice;
            if (dev != null && GetDeviceControl(dev) == null)
            {
                AddDevice(dev, true);
            }
            foreach (DeviceControl dc in DeviceControls)
            {
                dc.Active = dc.Device == dev;
            }
            foreach (SidebarMessage msg in pnlMessages.Controls)
            {
                msg.Visible = msg.Device == null || msg.Device == dev;
            }
            UpdateButtons();
            SetMessagesSize();
        }

        /// <summary>
        /// Lists a device under the banner; show makes the entry slide in at once.
        /// </summary>
        public void AddDevice(Renriren.Device.Device dev, bool show)
        {
            DeviceControl dc = new DeviceControl(dev);
            dc.ActiveRequest += DeviceControl_ActiveRequest;
            dc.DisconnectRequest += DeviceControl_DisconnectRequest;
            dc.ReleaseCOMPortRequest += DeviceControl_ReleaseCOMPortRequest;
            DeviceControls.Add(dc);
            Controls.Add(dc);
            dc.Visible = show;
            PerformLayout();
        }

        /// <summary>
        /// Takes the device's entry off the list; the port itself is closed by the caller.
        /// </summary>
        public void DisconnectDevice(Renriren.Device.Device dev)
        {
            DeviceControl dc = GetDeviceControl(dev);
            if (dc != null)
            {
                DeviceControls.Remove(dc);
                Controls.Remove(dc);
                dc.Dispose();
                PerformLayout();
            }
        }

        /// <summary>
        /// Redraws the device entries from their devices, after the devices' details changed.
        /// </summary>
        public void RefreshCurrentFleet()
        {
            foreach (DeviceControl dc in DeviceControls)
            {
                dc.UpdateTypeText();
            }
            ResizeContents();
        }

        public void SetScanning(bool b)
        {
            // The stop button is enabled again for each new scan.
            if (b)
            {
                bnrDevices.InitScan();
            }
            bnrDevices.Scanning = b;
        }

        public void SetScanner(PortScanner scan)
        {
            bnrDevices.Scanner = scan;
        }

        /// <summary>
        /// Adds a message unless one of the same type for the same device is already listed,
        /// since the same notices are reported on every poll.
        /// </summary>
        public void AddMessage(Renriren.Device.Device dev, string strMessage, string strPositive, string strNegative, int level, NotificationType t)
        {
            foreach (SidebarMessage m in pnlMessages.Controls)
            {
                if (m.Device == dev && m.Type == t)
                {
                    return;
                }
            }
            SidebarMessage msg = new SidebarMessage(dev, strMessage, strPositive, strNegative, level, t, this);
            msg.AcknowledgeOccurred += Message_AcknowledgeOccurred;
            msg.GoToBumpPage += Message_GoToBumpPage;
            msg.GoToCalibrationPage += Message_GoToCalibrationPage;
            msg.GoToStatusPage += Message_GoToStatusPage;
            msg.GoToLicensePage += Message_GoToLicensePage;
            msg.GoToFirmware += Message_GoToFirmware;
            pnlMessages.Controls.Add(msg);
            msg.Visible = dev == null || dev == AppGlobalsModule.ActiveDevice;
            SetMessagesSize();
        }

        /// <summary>
        /// The messages of one device, or every message when dev is null.
        /// </summary>
        public List<SidebarMessage> GetMessages(Renriren.Device.Device dev)
        {
            List<SidebarMessage> list = new List<SidebarMessage>();
            foreach (SidebarMessage msg in pnlMessages.Controls)
            {
                if (dev == null || msg.Device == dev)
                {
                    list.Add(msg);
                }
            }
            return list;
        }

        /// <summary>
        /// Fits the message panel to the messages shown; a message calls it while its height
        /// changes.
        /// </summary>
        public void SetMessagesSize()
        {
            int hgt = 0;
            foreach (Control c in pnlMessages.Controls)
            {
                if (c.Visible)
                {
                    hgt += c.Height;
                }
            }
            pnlMessages.Height = hgt;
            PerformLayout();
        }

        private void pnlMessages_ControlRemoved(object sender, ControlEventArgs e)
        {
            SetMessagesSize();
        }

        private void bnrDevices_Click(object sender, EventArgs e)
        {
            // While a scan runs the banner holds the scan progress; its stop button ends it.
            if (bnrDevices.Scanning)
            {
                return;
            }
            if (RequestScan != null)
            {
                RequestScan(this, e);
            }
        }

        private void bnrDevices_StopRequested(object sender, EventArgs e)
        {
            if (ScanStopRequested != null)
            {
                ScanStopRequested(this, e);
            }
        }

        private void Button_Click(object sender, EventArgs e)
        {
            if (ButtonClicked != null)
            {
                ButtonClicked(sender, e);
            }
        }

        private void DeviceControl_ActiveRequest(object sender, DeviceEventArgs e)
        {
            if (RequestActive != null)
            {
                RequestActive(this, e);
            }
        }

        private void DeviceControl_DisconnectRequest(object sender, DeviceEventArgs e)
        {
            if (RequestDisconnect != null)
            {
                RequestDisconnect(this, e);
            }
        }

        private void DeviceControl_ReleaseCOMPortRequest(object sender, DeviceEventArgs e)
        {
            if (ReleaseCOMPortRequest != null)
            {
                ReleaseCOMPortRequest(this, e);
            }
        }

        private void Message_AcknowledgeOccurred(object sender, EventArgs e)
        {
            if (AcknowledgeOccurred != null)
            {
                AcknowledgeOccurred(sender, e);
            }
        }

        private void Message_GoToBumpPage(object sender, EventArgs e)
        {
            if (AcknowledgeBump != null)
            {
                AcknowledgeBump(sender, e);
            }
        }

        private void Message_GoToCalibrationPage(object sender, EventArgs e)
        {
            if (AcknowledgeCal != null)
            {
                AcknowledgeCal(sender, e);
            }
        }

        private void Message_GoToStatusPage(object sender, EventArgs e)
        {
            if (AcknowledgeStatus != null)
            {
                AcknowledgeStatus(sender, e);
            }
        }

        private void Message_GoToLicensePage(object sender, EventArgs e)
        {
            if (AcknowledgeLicensing != null)
            {
                AcknowledgeLicensing(sender, e);
            }
        }

        private void Message_GoToFirmware(object sender, EventArgs e)
        {
            if (AcknowledgeUpgrade != null)
            {
                AcknowledgeUpgrade(sender, e);
            }
        }
    }
}
