using System;
using System.IO;
using System.Windows.Forms;
using Renriren.Device;

namespace Renriren.Controls
{

    /// <summary>
    /// Recovery wizard page: choose the firmware file to write to a device that no longer
    /// answers. The device type and port come from the recovery type page before this one.
    /// </summary>
    public partial class swpFirmwareRevcoveryFile : ServiceWizardPage
    {
        public Reprogrammer Reprogrammer;

        /// <summary>
        /// Default constructor - required for Windows Forms designer.
        /// </summary>
        public swpFirmwareRevcoveryFile() : base()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Constructor with reference to parent wizard.
        /// </summary>
        public swpFirmwareRevcoveryFile(ServiceWizard wzd) : base(wzd)
        {
            InitializeComponent();
        }

        /// <summary>
        /// Initialise the UI controls.
        /// </summary>
        public override void Init()
        {
            base.Init();

            // Configure colums on firmware list.
            lvwFirmware.Columns.Clear();
            lvwFirmware.AddColumn(AppGlobalsModule.LoadStr("File"), 175);
            lvwFirmware.AddColumn(AppGlobalsModule.LoadStr("Type"), 100);
            lvwFirmware.AddColumn(AppGlobalsModule.LoadStr("Version"), 100);

            // Re-populate files, from previously saved setting.
            txtFolderPath.Text = AppGlobalsModule.AppSettings.FirmwareFolder;
            // The list is filled explicitly because assigning an unchanged folder path may not
            // raise TextChanged.
            InitFirmwareFiles();
        }

        /// <summary>
        /// Show dialog box to allow user to browse for firmware download folder.
        /// </summary>
        private void btnFolder_Click(object sender, EventArgs e)
        {
            if (dlgFolder.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                txtFolderPath.Text = dlgFolder.SelectedPath;
        }

        /// <summary>
        /// Folder has been updated. Repopulate file list.
        /// </summary>
        private void txtFolderPath_TextChanged(object sender, EventArgs e)
        {
            if (Directory.Exists(txtFolderPath.Text))
            {
                AppGlobalsModule.AppSettings.FirmwareFolder = txtFolderPath.Text;
                InitFirmwareFiles();
            }
        }

        /// <summary>
        /// List the firmware files in the selected folder that are made for the device type chosen
        /// on the recovery type page. Nothing can be read from the device, so every matching
        /// version is offered and the newest is selected.
        /// </summary>
        private void InitFirmwareFiles()
        {
            ListViewExItem RecentItem = null;

            lvwFirmware.Items.Clear();

            if (Directory.Exists(AppGlobalsModule.AppSettings.FirmwareFolder))
            {
                var firmwareFolder = new DirectoryInfo(AppGlobalsModule.AppSettings.FirmwareFolder);
                foreach (FileSystemInfo file in firmwareFolder.GetFileSystemInfos("*.cdil"))
                {
                    // Parse with the device identifier rejects files made for another device.
                    if (Reprogrammer.Parse(file.FullName, AppGlobalsModule.ActiveDevice.Identifier) == Reprogrammer.ReprogResult.Okay)
                    {
                        var newItem = new ListViewExItem(lvwFirmware, null, null);
                        newItem.AddSubItem(file.Name);
                        newItem.AddSubItem(Reprogrammer.FileDevice);
                        newItem.AddSubItem(Reprogrammer.FileVersion);
                        newItem.Tag = file.FullName;
                        lvwFirmware.AddItem(newItem);
                        // Newest by version string length, as on the firmware selection page.
                        if (RecentItem is null || Reprogrammer.FileVersion.Length > RecentItem.SubItems[2].Text.Length)
                            RecentItem = newItem;
                    }
                }
            }

            lvwFirmware.SelectedItem = RecentItem;
            lvwFirmware.Populate();
            btnNext.Enabled = RecentItem is object;
        }

        /// <summary>
        /// Only enable next button when a firmware file is selected.
        /// </summary>
        private void lvwFirmware_SelectedItemChanged(object sender, EventArgs e)
        {
            btnNext.Enabled = lvwFirmware.SelectedItem is object;
        }

        /// <summary>
        /// Load the chosen file into the Reprogrammer and move to the recovery page.
        /// </summary>
        private void btnNext_Click(object sender, EventArgs e)
        {
            // The scan left the Reprogrammer holding the last file parsed, so the chosen one is
            // parsed again. There is no configuration to keep on a device being recovered.
            Reprogrammer.Parse(Convert.ToString(lvwFirmware.SelectedItem.Tag), AppGlobalsModule.ActiveDevice.Identifier);
            Reprogrammer.ExtractFlag = false;
            OnNextPage();
        }
    }
}
