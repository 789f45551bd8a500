using System;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    /// <summary>
    /// The menu bar in the main window's top bar. Every item raises MenuItemSelected with its
    /// MenuButtonType; the window acts on it, and tells the menu of state changes through the Set
    /// methods so the check marks and enabled items follow.
    /// </summary>
    public class MenuPanel : Bar, ITranslatable
    {
        /// <summary>
        /// The action of a menu item; the prefix names the menu that holds it. None and Standard
        /// are for items outside this menu, which raise nothing here.
        /// </summary>
        public enum MenuButtonType
        {
            None,
            Standard,
            File_New,
            File_Open,
            File_Save,
            File_Close,
            Device_Scan,
            Device_Disconnect,
            Tools_Settings,
            Tools_Output,
            Tools_Database,
            Tools_Reprogram,
            Tools_FGAFleet,
            View_NoBorder,
            View_DisableTransitions,
            View_SidebarCollapse,
            Help_Manual,
            Help_FirstRun,
            Help_Website,
            Help_Email,
            Help_Updates,
            Help_Register,
            Help_About,
            Demo_GasPro,
            Demo_IQ
        }

        public class MenuItemSelectedEventArgs : EventArgs
        {
            public MenuButtonType ButtonType { get; set; }

            public MenuItemSelectedEventArgs(MenuButtonType type)
            {
                ButtonType = type;
            }
        }

        public event EventHandler<MenuItemSelectedEventArgs> MenuItemSelected;

        internal MenuStrip mnuMain;
        internal ToolStripMenuItem mnuFile;
        internal ToolStripMenuItem mnuDevice;
        internal ToolStripMenuItem mnuTools;
        internal ToolStripMenuItem mnuView;
        internal ToolStripMenuItem mnuHelp;
        internal ToolStripMenuItem mnuDemo;

        internal ToolStripMenuItem tsiNew;
        internal ToolStripMenuItem tsiOpen;
        internal ToolStripMenuItem tsiSave;
        internal ToolStripMenuItem tsiClose;
        internal ToolStripMenuItem tsiScan;
        internal ToolStripMenuItem tsiDisconnect;
        internal ToolStripMenuItem tsiSettings;
        internal ToolStripMenuItem tsiOutput;
        internal ToolStripMenuItem tsiDatabase;
        internal ToolStripMenuItem tsiReprogram;
        internal ToolStripMenuItem tsiFGAFleet;
        internal ToolStripMenuItem tsiNoBorder;
        internal ToolStripMenuItem tsiDisableTransitions;
        internal ToolStripMenuItem tsiSidebarCollapse;
        internal ToolStripMenuItem tsiManual;
        internal ToolStripMenuItem tsiFirstRun;
        internal ToolStripMenuItem tsiWebsite;
        internal ToolStripMenuItem tsiEmail;
        internal ToolStripMenuItem tsiUpdates;
        internal ToolStripMenuItem tsiRegister;
        internal ToolStripMenuItem tsiAbout;
        internal ToolStripMenuItem tsiDemoGasPro;
        internal ToolStripMenuItem tsiDemoIQ;

        public MenuPanel() : base()
        {
            mnuMain = new MenuStrip();
            mnuMain.SuspendLayout();
            SuspendLayout();

            mnuFile = NewMenu("File");
            tsiNew = NewItem(mnuFile, "NewSetup", MenuButtonType.File_New);
            tsiOpen = NewItem(mnuFile, "OpenSetup", MenuButtonType.File_Open);
            tsiSave = NewItem(mnuFile, "Save", MenuButtonType.File_Save);
            mnuFile.DropDownItems.Add(new ToolStripSeparator());
            tsiClose = NewItem(mnuFile, "Exit", MenuButtonType.File_Close);

            mnuDevice = NewMenu("Device");
            tsiScan = NewItem(mnuDevice, "ScanForDevices", MenuButtonType.Device_Scan);
            tsiDisconnect = NewItem(mnuDevice, "Disconnect", MenuButtonType.Device_Disconnect);

            mnuTools = NewMenu("Tools");
            tsiSettings = NewItem(mnuTools, "Settings", MenuButtonType.Tools_Settings);
            tsiOutput = NewItem(mnuTools, "Output", MenuButtonType.Tools_Output);
            tsiDatabase = NewItem(mnuTools, "DatabaseManagement", MenuButtonType.Tools_Database);
            tsiReprogram = NewItem(mnuTools, "UpgradeFirmware", MenuButtonType.Tools_Reprogram);
            tsiFGAFleet = NewItem(mnuTools, "FGAFleet", MenuButtonType.Tools_FGAFleet);

            mnuView = NewMenu("View");
            tsiNoBorder = NewItem(mnuView, "NoBorder", MenuButtonType.View_NoBorder);
            tsiDisableTransitions = NewItem(mnuView, "DisableTransitions", MenuButtonType.View_DisableTransitions);
            tsiSidebarCollapse = NewItem(mnuView, "CollapseSidebar", MenuButtonType.View_SidebarCollapse);

            mnuHelp = NewMenu("Help");
            tsiManual = NewItem(mnuHelp, "Manual", MenuButtonType.Help_Manual);
            tsiFirstRun = NewItem(mnuHelp, "FirstRun", MenuButtonType.Help_FirstRun);
            mnuHelp.DropDownItems.Add(new ToolStripSeparator());
            tsiWebsite = NewItem(mnuHelp, "SupportWebsite", MenuButtonType.Help_Website);
            tsiEmail = NewItem(mnuHelp, "EmailSupport", MenuButtonType.Help_Email);
            tsiUpdates = NewItem(mnuHelp, "CheckForUpdates", MenuButtonType.Help_Updates);
            mnuHelp.DropDownItems.Add(new ToolStripSeparator());
            tsiRegister = NewItem(mnuHelp, "Register", MenuButtonType.Help_Register);
            tsiAbout = NewItem(mnuHelp, "About", MenuButtonType.Help_About);

            // The demo fleets are for developer licences only; InitDevMode shows the menu.
            mnuDemo = NewMenu("Demo");
            tsiDemoGasPro = NewItem(mnuDemo, "DemoGasPro", MenuButtonType.Demo_GasPro);
            tsiDemoIQ = NewItem(mnuDemo, "DemoIQ", MenuButtonType.Demo_IQ);
            mnuDemo.Visible = false;

            // Horizontal whatever the docking, and docked left so the panel sizes to the menus.
            // Setting Dock resets LayoutStyle (Left gives a vertical stack), so the style goes after.
            mnuMain.Dock = DockStyle.Left;
            mnuMain.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow;
            mnuMain.AutoSize = true;
            mnuMain.BackColor = Color.Transparent;
            mnuMain.GripStyle = ToolStripGripStyle.Hidden;
            mnuMain.Padding = new Padding(0);
            mnuMain.Renderer = new RenrirenRenderer();
            mnuMain.Name = "mnuMain";

            Controls.Add(mnuMain);
            Font = new Font("Segoe UI", 12.0f, GraphicsUnit.Pixel);
            Margin = new Padding(0);
            Name = "MenuPanel";
            mnuMain.ResumeLayout(false);
            mnuMain.PerformLayout();
            ResumeLayout(false);
            PerformLayout();
        }

        private ToolStripMenuItem NewMenu(string id)
        {
            ToolStripMenuItem mnu = new ToolStripMenuItem();
            mnu.Identifier = id;
            mnu.Text = id;
            mnu.MenuButtonType = MenuButtonType.None;
            mnuMain.Items.Add(mnu);
            return mnu;
        }

        private ToolStripMenuItem NewItem(ToolStripMenuItem menu, string id, MenuButtonType type)
        {
            ToolStripMenuItem tsi = new ToolStripMenuItem();
            tsi.Identifier = id;
            tsi.Text = id;
            tsi.MenuButtonType = type;
            tsi.Click += Item_Click;
            menu.DropDownItems.Add(tsi);
            return tsi;
        }

        private void Item_Click(object sender, EventArgs e)
        {
            MenuButtonType type = ((ToolStripMenuItem)sender).MenuButtonType;
            // The main window shows the output window on every click, so the mark goes on here;
            // SetOutput(false) takes it off when that window closes.
            if (type == MenuButtonType.Tools_Output)
            {
                SetOutput(true);
            }
            if (MenuItemSelected != null)
            {
                MenuItemSelected(this, new MenuItemSelectedEventArgs(type));
            }
        }

        /// <summary>
        /// Setups are stored configurations: new, open and save show only where they can be used.
        /// </summary>
        public void SetSetupsAvailable(bool b)
        {
            tsiNew.Visible = b;
            tsiOpen.Visible = b;
            tsiSave.Visible = b;
        }

        public void SetDisableTransitions(bool b)
        {
            tsiDisableTransitions.Checked = b;
        }

        public void SetSidebarCollapsed(bool b)
        {
            tsiSidebarCollapse.Checked = b;
        }

        /// <summary>
        /// True while the window draws its own frame instead of the system border.
        /// </summary>
        public void SetRenrirenBorder(bool b)
        {
            tsiNoBorder.Checked = b;
        }

        public void SetOutput(bool b)
        {
            tsiOutput.Checked = b;
        }

        /// <summary>
        /// Disconnect is offered only while a device is active.
        /// </summary>
        public void SetActiveDevice()
        {
            tsiDisconnect.Enabled = AppGlobalsModule.ActiveDevice != null;
        }

        /// <summary>
        /// Shows the developer menu for a developer licence and hides it for any other; run again
        /// after the licence key changes.
        /// </summary>
        public void InitDevMode()
        {
            mnuDemo.Visible = AppGlobalsModule.AppLicenseManager.Type == LicenseManager.LicenseType.Developer;
        }

        public string Identifier { get; set; }

        public string Prefix { get; set; }

        public string Suffix { get; set; }

        /// <summary>
        /// Loads the text of every menu and item. The theme is chosen after the menu is built, so
        /// the text colour is taken from it here too.
        /// </summary>
        public void LoadString()
        {
            foreach (ToolStripItem item in mnuMain.Items)
            {
                LoadItemString(item);
            }
        }

        private void LoadItemString(ToolStripItem item)
        {
            item.ForeColor = AppGlobalsModule.ActiveColourTheme.SecondaryText;
            if (item is ToolStripMenuItem)
            {
                ToolStripMenuItem tsi = (ToolStripMenuItem)item;
                tsi.LoadString();
                foreach (ToolStripItem child in tsi.DropDownItems)
                {
                    LoadItemString(child);
                }
            }
        }
    }
}
