using System;
using System.IO;
using System.Collections.Generic;
using System.Windows.Forms;
using Renriren.Device;

namespace Renriren.Controls
{

    /// <summary>
    /// Initial wizard page for reprogrammning task.
    /// </summary>
    public partial class swpFirmwareSelectFile : ServiceWizardPage
    {
        public Reprogrammer Reprogrammer;

        /// <summary>
        /// Default constructor - required for Windows Forms designer.
        /// </summary>
        public swpFirmwareSelectFile() : base()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Constructor with reference to parent wizard.
        /// </summary>
        public swpFirmwareSelectFile(ServiceWizard wzd) : base(wzd)
        {
            InitializeComponent();
        }

        /// <summary>
        /// Initialise the UI controls.
        /// </summary>
        public override void Init()
        {
            base.Init();

            // Reset text fields.
            lblFileInfo.Text = "";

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
            chkMaintainConfig.Checked = true;

            // Check we are talking to the device directly. Passthrough devices are not yet supported:
            if (AppGlobalsModule.ActiveDevice is object && AppGlobalsModule.ActiveDevice.Parent is object)
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("FirmwarePassthroughFail"), "DEFAULT", MessageBoxButtons.OK, null, false, "");
                // Abort is set after the message so the wizard can stop once the user has been
                // told why.
                Abort = true;
            }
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
                // The setting is saved only for folders that exist, so a partly typed path never
                // overwrites the saved folder.
                AppGlobalsModule.AppSettings.FirmwareFolder = txtFolderPath.Text;
                InitFirmwareFiles();
            }
        }

        /// <summary>
        /// List all valid firmware files in the selected folder.
        /// </summary>
        private void InitFirmwareFiles()
        {


            // Get the most recent firmware file (based on version number) for selecting by default.
            ListViewExItem RecentItem = null;

            // Empty the current list.
            lvwFirmware.Items.Clear();

            // Scan for matching files.
            if (Directory.Exists(AppGlobalsModule.AppSettings.FirmwareFolder))
            {
                var firmwareFolder = new DirectoryInfo(AppGlobalsModule.AppSettings.FirmwareFolder);
                foreach (FileSystemInfo file in firmwareFolder.GetFileSystemInfos("*.cdil"))
                {
                    // Parse loads the file's details into the shared Reprogrammer, and FileDevice
                    // and FileVersion are read from it immediately. After the scan, the
                    // Reprogrammer holds whichever file was parsed last.
                    if (Reprogrammer.Parse(file.FullName, "") == Renriren.Device.Reprogrammer.ReprogResult.Okay)
                    {
                        // A file is listed if its device matches either the friendly type name or
                        // the identifier of the connected device.
                        if (Reprogrammer.FileDevice == AppGlobalsModule.GetFriendlyName(AppGlobalsModule.ActiveDevice.Type) || 
                            Reprogrammer.FileDevice == AppGlobalsModule.ActiveDevice.Identifier)
                        {
                            var newItem = new ListViewExItem(lvwFirmware, null, null);
                            newItem.AddSubItem(file.Name);
                            newItem.AddSubItem(Reprogrammer.FileDevice);
                            newItem.AddSubItem(Reprogrammer.FileVersion);
                            // The full path is kept in Tag so the click handler can parse this
                            // exact file later.
                            newItem.Tag = file.FullName;
                            lvwFirmware.AddItem(newItem);
                            // The newest file is chosen by comparing version numbers part by part.
                            // On equal versions, the first file found stays selected.
                            if (RecentItem is null || CompareVersions(Reprogrammer.FileVersion, RecentItem.SubItems[2].Text) > 0)
                                RecentItem = newItem;
                        }
                    }
                }
            }

            // Select most recent firmware file.
            lvwFirmware.SelectedItem = RecentItem;
            // SelectedItem is assigned before Populate so the newest file appears selected once
            // the list is drawn.
            lvwFirmware.Populate();

        }

        /// <summary>
        /// Selected firmware has changed.
        /// </summary>
        private void lvwFirmware_SelectedItemChanged(object sender, EventArgs e)
        {
            bool validFile = false;
            if (lvwFirmware.SelectedItem is null)
            {
                lblFileInfo.Text = "";
            }
            else
            {
                // Versions are compared part by part as numbers, so "1.10" counts as larger than
                // "1.9".
                if (CompareVersions(lvwFirmware.SelectedItem.SubItems[2].Text, AppGlobalsModule.ActiveDevice.Version) > 0)
                {
                    lblFileInfo.Text = AppGlobalsModule.LoadStr("FirmwareVersionNewer");
                    lblFileInfo.ForeColor = System.Drawing.Color.ForestGreen;
                }
                else if (CompareVersions(lvwFirmware.SelectedItem.SubItems[2].Text, AppGlobalsModule.ActiveDevice.Version) < 0)
                {
                    lblFileInfo.Text = AppGlobalsModule.LoadStr("FirmwareVersionOlder");
                    lblFileInfo.ForeColor = AppGlobalsModule.ActiveColourTheme.ErrorText;
                }
                else
                {
                    lblFileInfo.Text = AppGlobalsModule.LoadStr("FirmwareVersionSame");
                    lblFileInfo.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
                }
                // Older and same versions still enable the button; only having no selection blocks
                // it.
                validFile = true;
            }

            // Only enable next button when a valid firmware file is selected.
            btnReprogram.Enabled = validFile;
        }

        /// <summary>
        /// Check selection and move to next page.
        /// </summary>
        private void btnReprogram_Click(object sender, EventArgs e)
        {
            // The selected file is parsed again because the scan left the Reprogrammer holding the
            // last scanned file, not the chosen one. This relies on a selection existing, which
            // the button's enabled state enforces.
            if (Reprogrammer.Parse(Convert.ToString(lvwFirmware.SelectedItem.Tag), "") != Renriren.Device.Reprogrammer.ReprogResult.Okay)
            {
                InitFirmwareFiles();
                return;
            }
            Reprogrammer.ExtractFlag = chkMaintainConfig.Checked;
            OnNextPage();
        }

        /// <summary>
        /// Compare two version strings part by part, numerically where both parts are numbers.
        /// </summary>
        private static int CompareVersions(string a, string b)
        {
            string[] partsA = (a ?? "").Split('.');
            string[] partsB = (b ?? "").Split('.');
            for (int i = 0; i < Math.Min(partsA.Length, partsB.Length); i++)
            {
                int numA, numB;
                int result;
                if (int.TryParse(partsA[i], out numA) && int.TryParse(partsB[i], out numB))
                    result = numA.CompareTo(numB);
                else
                    result = string.CompareOrdinal(partsA[i], partsB[i]);
                if (result != 0)
                    return result;
            }
            return partsA.Length.CompareTo(partsB.Length);
        }
    }
}
