using Renriren.Device;
using System;
using System.Diagnostics;
using System.Windows.Forms;

namespace Renriren.Controls {
    public partial class DeviceControl : SidebarObject {
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing) {
            try {
                if (disposing) {
                    if (TypeImage != null) {
                        TypeImage.Dispose();
                    }
                    if (TypeFont != null) {
                        TypeFont.Dispose();
                    }
                    if (components != null) {
                        components.Dispose();
                    }
                }
            } finally {
                base.Dispose(disposing);
            }
        }

        //Required by the Windows Form Designer

        private System.ComponentModel.IContainer components;

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent() {
            this.components = new System.ComponentModel.Container();
            this.mnuContext = new ContextMenuStrip(this.components);
            this.tsiType = new ToolStripMenuItem();
            this.tsiSerial = new ToolStripMenuItem();
            this.tsSep = new ToolStripSeparator();
            this.tsiMute = new ToolStripMenuItem();
            this.tsiConnect = new ToolStripMenuItem();
            this.tsiClose = new ToolStripMenuItem();
            this.mnuContext.SuspendLayout();
            this.SuspendLayout();
            //
            //mnuContext
            //
            this.mnuContext.Items.AddRange(new ToolStripItem[] {
                this.tsiType,
                this.tsiSerial,
                this.tsSep,
                this.tsiMute,
                this.tsiConnect,
                this.tsiClose
            });
            this.mnuContext.Name = "mnuContext";
            this.mnuContext.Size = new System.Drawing.Size(134, 120);
            //
            //tsiType
            //
            this.tsiType.Enabled = false;
            this.tsiType.Identifier = null;
            this.tsiType.LicenseAction = LicenseManager.LicenseAction.None;
            this.tsiType.LicenseType = LicenseManager.LicenseType.Standard;
            this.tsiType.MenuButtonType = MenuPanel.MenuButtonType.None;
            this.tsiType.Name = "tsiType";
            this.tsiType.Prefix = null;
            this.tsiType.Size = new System.Drawing.Size(133, 22);
            this.tsiType.Suffix = null;
            this.tsiType.Text = "[Type]";
            //
            //tsiSerial
            //
            this.tsiSerial.Enabled = false;
            this.tsiSerial.Identifier = null;
            this.tsiSerial.LicenseAction = LicenseManager.LicenseAction.None;
            this.tsiSerial.LicenseType = LicenseManager.LicenseType.Standard;
            this.tsiSerial.MenuButtonType = MenuPanel.MenuButtonType.None;
            this.tsiSerial.Name = "tsiSerial";
            this.tsiSerial.Prefix = null;
            this.tsiSerial.Size = new System.Drawing.Size(133, 22);
            this.tsiSerial.Suffix = null;
            this.tsiSerial.Text = "[Serial]";
            //
            //tsSep
            //
            this.tsSep.Name = "tsSep";
            this.tsSep.Size = new System.Drawing.Size(130, 6);
            //
            //tsiMute
            //
            this.tsiMute.Identifier = null;
            this.tsiMute.LicenseAction = LicenseManager.LicenseAction.None;
            this.tsiMute.LicenseType = LicenseManager.LicenseType.Standard;
            this.tsiMute.MenuButtonType = MenuPanel.MenuButtonType.None;
            this.tsiMute.Name = "tsiMute";
            this.tsiMute.Prefix = null;
            this.tsiMute.Size = new System.Drawing.Size(133, 22);
            this.tsiMute.Suffix = null;
            this.tsiMute.Text = "Mute";
            //
            //tsiConnect
            //
            this.tsiConnect.Identifier = null;
            this.tsiConnect.LicenseAction = LicenseManager.LicenseAction.None;
            this.tsiConnect.LicenseType = LicenseManager.LicenseType.Standard;
            this.tsiConnect.MenuButtonType = MenuPanel.MenuButtonType.None;
            this.tsiConnect.Name = "tsiConnect";
            this.tsiConnect.Prefix = null;
            this.tsiConnect.Size = new System.Drawing.Size(133, 22);
            this.tsiConnect.Suffix = null;
            this.tsiConnect.Text = "Disconnect";
            //
            //tsiClose
            //
            this.tsiClose.Identifier = null;
            this.tsiClose.LicenseAction = LicenseManager.LicenseAction.None;
            this.tsiClose.LicenseType = LicenseManager.LicenseType.Standard;
            this.tsiClose.MenuButtonType = MenuPanel.MenuButtonType.None;
            this.tsiClose.Name = "tsiClose";
            this.tsiClose.Prefix = null;
            this.tsiClose.Size = new System.Drawing.Size(133, 22);
            this.tsiClose.Suffix = null;
            this.tsiClose.Text = "Close";
            //
            //DeviceControl
            //
            this.AutoScaleMode = AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.Transparent;
            this.ContextMenuStrip = this.mnuContext;
            this.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.ForeColor = System.Drawing.Color.FromArgb(Convert.ToInt32(Convert.ToByte(0)), Convert.ToInt32(Convert.ToByte(82)), Convert.ToInt32(Convert.ToByte(155)));
            this.Name = "DeviceControl";
            this.Size = new System.Drawing.Size(200, 30);
            this.mnuContext.ResumeLayout(false);
            this.ResumeLayout(false);
            this.Click += this.DeviceControl_Click;
            this.MouseLeave += this.item_MouseLeave;
            this.MouseEnter += this.DeviceControl_MouseEnter;
            this.EnabledChanged += this.DeviceControl_EnabledChanged;
            this.MouseHover += this.DeviceControl_MouseHover;
            this.tsiMute.Click += this.tsiMute_Click;
            this.tsiConnect.Click += this.tsiConnect_Click;
            this.tsiClose.Click += this.tsiClose_Click;
        }

        internal ContextMenuStrip mnuContext;
        internal ToolStripMenuItem tsiType;
        internal ToolStripMenuItem tsiSerial;
        internal ToolStripSeparator tsSep;
        internal ToolStripMenuItem tsiMute;
        internal ToolStripMenuItem tsiConnect;
        internal ToolStripMenuItem tsiClose;
    }
}
