/*
 * Lets the user pick a device's default or a custom display language, and pick the custom language
 * from a list read from a database access object chosen by device type. Init fills the drop-down
 * through InitLanguages, sets the two radio buttons from the device configuration, and selects the
 * device's language name. Only then does base Init hook the change events. ToDataStructure writes
 * back only the default or custom choice. The chosen language itself is read through
 * LanguageChanged and GetLanguage, which reuse the DBComms object made during Init, so Init must
 * run first. LoadConfig later reselects the drop-down from another device's language.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [DesignerGenerated()]
    public class confLanguage : ConfigSection
    {

        #region "Generated"

        /// <summary>
        /// Never assigned in this class, so the null check in Dispose is what keeps disposal from
        /// failing.
        /// </summary>
        private System.ComponentModel.IContainer components;

        // UserControl overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                // The finally block makes sure the base section is disposed even if disposing the
                // components throws.
                base.Dispose(disposing);
            }
        }

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.tlpConfig = new System.Windows.Forms.TableLayoutPanel();
            this.lblCustom = new Renriren.Controls.Label();
            this.lblLanguage = new Renriren.Controls.Label();
            this.radDefault = new Renriren.Controls.RadioButton();
            this.radCustom = new Renriren.Controls.RadioButton();
            this.lblRadCustom = new Renriren.Controls.Label();
            this.lblRadDefault = new Renriren.Controls.Label();
            this.cmbLanguage = new Renriren.Controls.ComboBox();
            this.tlpConfig.SuspendLayout();
            this.SuspendLayout();
            // 
            // tlpConfig
            // 
            this.tlpConfig.AutoSize = true;
            this.tlpConfig.ColumnCount = 3;
            this.tlpConfig.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0F));
            this.tlpConfig.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0F));
            this.tlpConfig.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0F));
            this.tlpConfig.Controls.Add(this.lblCustom, 0, 2);
            this.tlpConfig.Controls.Add(this.lblLanguage, 0, 0);
            this.tlpConfig.Controls.Add(this.radDefault, 1, 0);
            this.tlpConfig.Controls.Add(this.radCustom, 1, 1);
            this.tlpConfig.Controls.Add(this.lblRadCustom, 2, 1);
            this.tlpConfig.Controls.Add(this.lblRadDefault, 2, 0);
            this.tlpConfig.Controls.Add(this.cmbLanguage, 1, 2);
            this.tlpConfig.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.GraphicsUnit.Pixel);
            this.tlpConfig.Location = new System.Drawing.Point(170, 0);
            this.tlpConfig.Margin = new System.Windows.Forms.Padding(10, 0, 10, 0);
            this.tlpConfig.Name = "tlpConfig";
            this.tlpConfig.RowCount = 3;
            this.tlpConfig.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpConfig.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpConfig.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpConfig.Size = new System.Drawing.Size(350, 69);
            this.tlpConfig.TabIndex = 1;
            // 
            // lblCustom
            // 
            this.lblCustom.AutoSize = true;
            this.lblCustom.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblCustom.Identifier = "CustomLanguage";
            this.lblCustom.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblCustom.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblCustom.Location = new System.Drawing.Point(3, 40);
            this.lblCustom.Name = "lblCustom";
            this.lblCustom.OverrideColor = true;
            this.lblCustom.Prefix = null;
            this.lblCustom.Size = new System.Drawing.Size(194, 29);
            this.lblCustom.Suffix = ":";
            this.lblCustom.TabIndex = 5;
            this.lblCustom.Text = "Custom Language:";
            this.lblCustom.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblLanguage
            // 
            this.lblLanguage.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.lblLanguage.AutoSize = true;
            this.lblLanguage.Identifier = "ActiveLanguage";
            this.lblLanguage.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblLanguage.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblLanguage.Location = new System.Drawing.Point(103, 3);
            this.lblLanguage.Name = "lblLanguage";
            this.lblLanguage.OverrideColor = true;
            this.lblLanguage.Prefix = null;
            this.lblLanguage.Size = new System.Drawing.Size(94, 13);
            this.lblLanguage.Suffix = ":";
            this.lblLanguage.TabIndex = 0;
            this.lblLanguage.Text = "Active Language:";
            // 
            // radDefault
            // 
            this.radDefault.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.radDefault.AutoSize = true;
            this.radDefault.GroupName = "Language";
            this.radDefault.GroupNameLevel = Renriren.Controls.RadioButton.Level.Parent;
            this.radDefault.Identifier = null;
            this.radDefault.IsChanged = false;
            this.radDefault.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.radDefault.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.radDefault.Location = new System.Drawing.Point(203, 3);
            this.radDefault.Name = "radDefault";
            this.radDefault.PartnerLabel = null;
            this.radDefault.Prefix = null;
            this.radDefault.Size = new System.Drawing.Size(14, 14);
            this.radDefault.Suffix = null;
            this.radDefault.TabIndex = 1;
            this.radDefault.UseVisualStyleBackColor = true;
            // 
            // radCustom
            // 
            this.radCustom.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.radCustom.AutoSize = true;
            this.radCustom.GroupName = "Language";
            this.radCustom.GroupNameLevel = Renriren.Controls.RadioButton.Level.Parent;
            this.radCustom.Identifier = null;
            this.radCustom.IsChanged = false;
            this.radCustom.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.radCustom.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.radCustom.Location = new System.Drawing.Point(203, 23);
            this.radCustom.Name = "radCustom";
            this.radCustom.PartnerLabel = null;
            this.radCustom.Prefix = null;
            this.radCustom.Size = new System.Drawing.Size(14, 14);
            this.radCustom.Suffix = null;
            this.radCustom.TabIndex = 2;
            this.radCustom.UseVisualStyleBackColor = true;
            // 
            // lblRadCustom
            // 
            this.lblRadCustom.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblRadCustom.AutoSize = true;
            this.lblRadCustom.Identifier = "Custom";
            this.lblRadCustom.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblRadCustom.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblRadCustom.Location = new System.Drawing.Point(220, 23);
            this.lblRadCustom.Margin = new System.Windows.Forms.Padding(0, 0, 3, 0);
            this.lblRadCustom.Name = "lblRadCustom";
            this.lblRadCustom.OverrideColor = true;
            this.lblRadCustom.Prefix = null;
            this.lblRadCustom.Size = new System.Drawing.Size(83, 13);
            this.lblRadCustom.Suffix = null;
            this.lblRadCustom.TabIndex = 4;
            this.lblRadCustom.Text = "Custom (None)";
            // 
            // lblRadDefault
            // 
            this.lblRadDefault.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblRadDefault.AutoSize = true;
            this.lblRadDefault.Identifier = null;
            this.lblRadDefault.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblRadDefault.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblRadDefault.Location = new System.Drawing.Point(220, 3);
            this.lblRadDefault.Margin = new System.Windows.Forms.Padding(0, 0, 3, 0);
            this.lblRadDefault.Name = "lblRadDefault";
            this.lblRadDefault.OverrideColor = true;
            this.lblRadDefault.Prefix = null;
            this.lblRadDefault.Size = new System.Drawing.Size(45, 13);
            this.lblRadDefault.Suffix = null;
            this.lblRadDefault.TabIndex = 3;
            this.lblRadDefault.Text = "English";
            // 
            // cmbLanguage
            // 
            this.tlpConfig.SetColumnSpan(this.cmbLanguage, 2);
            this.cmbLanguage.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbLanguage.FormattingEnabled = true;
            this.cmbLanguage.IsChanged = false;
            this.cmbLanguage.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.cmbLanguage.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.cmbLanguage.Location = new System.Drawing.Point(203, 43);
            this.cmbLanguage.Name = "cmbLanguage";
            this.cmbLanguage.Size = new System.Drawing.Size(144, 23);
            this.cmbLanguage.TabIndex = 6;
            this.cmbLanguage.TextInputIsAllowed = false;
            // 
            // confLanguage
            // 
            this.Controls.Add(this.tlpConfig);
            this.Font = new System.Drawing.Font("Segoe UI", 14F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
            this.Identifier = "Language";
            this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.Size = new System.Drawing.Size(817, 101);
            this.tlpConfig.ResumeLayout(false);
            this.tlpConfig.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        internal System.Windows.Forms.TableLayoutPanel tlpConfig;
        internal Label lblLanguage;
        internal RadioButton radDefault;
        internal RadioButton radCustom;
        internal Label lblRadCustom;
        internal Label lblRadDefault;
        internal Label lblCustom;
        internal ComboBox cmbLanguage;
        #endregion

        /// <summary>
        /// Set only by InitLanguages and read again by GetLanguage, so it belongs to whichever
        /// device type Init last ran for.
        /// </summary>
        private Renriren.Device.GasDatabaseComms DBComms;

        /// <summary>
        /// Device is not read here; Init reads it, so Device must be assigned between construction
        /// and Init.
        /// </summary>
        public confLanguage() : base()
        {

            // This call is required by the Windows Form Designer.
            InitializeComponent();
        }

        /// <summary>
        /// Only counts as changed when an item is actually selected.
        /// </summary>
        public bool LanguageChanged
        {
            get
            {
                // For example, after the user picks an item, SelectedIndex is 0 or more and
                // IsChanged decides the result; after LoadConfig clears the selection,
                // SelectedIndex is -1 and the result is false whatever IsChanged holds.
                return cmbLanguage.SelectedIndex >= 0 && cmbLanguage.IsChanged;
            }
        }

        /// <summary>
        /// The device's stored selection decides the radio buttons: 0 means default and any value
        /// of 1 or more means custom. Device types not listed leave it at 0.
        /// </summary>
        public override void Init()
        {
            InitLanguages();
            int ActiveLanguage = 0;
            if (Device.Type == Renriren.Device.DeviceType.XgardIQ)
            {
                ActiveLanguage = ((Renriren.Device.IQ)Device).IQDisplay.IQDisplayConfiguration.SelectedLanguage;
            } else if (Device.Type == Renriren.Device.DeviceType.XgardIQDisplay)
            {
                ActiveLanguage = ((Renriren.Device.IQDisplay)Device).IQDisplayConfiguration.SelectedLanguage;
            }
            else if (Device.Type == Renriren.Device.DeviceType.T4 || Device.Type == Renriren.Device.DeviceType.GasPro)
            {
                ActiveLanguage = ((Renriren.Device.Harmony)Device).HarmonyConfiguration.SelectedLanguage;
            }else if (Device.Type == Renriren.Device.DeviceType.Tetra || Device.Type == Renriren.Device.DeviceType.Tetra3)
            {
                ActiveLanguage = ((Renriren.Device.TetraBase)Device).TetraConfiguration.SelectedLanguage;
            }
            // For example, a Tetra that stored 2 ends with radDefault unchecked and radCustom
            // checked, the same as a stored 1; a negative value would leave both unchecked.
            radDefault.Checked = ActiveLanguage == 0;
            radCustom.Checked = ActiveLanguage >= 1;
            // The checked button is marked unchanged so that loading the stored value does not
            // count as an edit.
            if (radDefault.Checked)
            {
                radDefault.IsChanged = false;
            }
            if (radCustom.Checked)
            {
                radCustom.IsChanged = false;
            }
            radDefault.AddPartnerLabel(lblRadDefault);
            radCustom.AddPartnerLabel(lblRadCustom);
            // Device.Language may be null, and then null is passed as the starting value.
            cmbLanguage.InitValue(Device.Language?.Name, null);
            // Base Init runs last so event hooks are attached after the initial values are set and
            // do not fire as edits.
            base.Init();
        }

        /// <summary>
        /// The language source depends on the device type; any other type leaves DBComms unset and
        /// the loop below fails.
        /// </summary>
        private void InitLanguages()
        {
            // Clearing first means a second Init rebuilds the list rather than adding duplicates.
            cmbLanguage.Items.Clear();            
            if(Device.Type == Renriren.Device.DeviceType.XgardIQ)
            {
                DBComms = new Renriren.Device.IQDatabaseComms(null, null);
            } else if(Device.Type == Renriren.Device.DeviceType.XgardIQDisplay)
            {
                DBComms = new Renriren.Device.IQDatabaseComms(null, null);
            }
            else if (Device.Type == Renriren.Device.DeviceType.GasPro)
            {
                DBComms = new Renriren.Device.HarmonyDatabaseComms(Renriren.Device.DeviceType.GasPro, null, null);
            }
            else if (Device.Type == Renriren.Device.DeviceType.T4)
            {
                DBComms = new Renriren.Device.HarmonyDatabaseComms(Renriren.Device.DeviceType.T4, null, null);
            }
            else if (Device.Type == Renriren.Device.DeviceType.Tetra)
            {
                DBComms = new Renriren.Device.TetraDatabaseComms(Renriren.Device.DeviceType.Tetra, null, null);
            }
            else if(Device.Type == Renriren.Device.DeviceType.Tetra3)
            {
                DBComms = new Renriren.Device.TetraDatabaseComms(Renriren.Device.DeviceType.Tetra3, null, null);
            }
            foreach (var l in DBComms.GetLanguages())
            {
                // The name becomes the item text, which LoadConfig matches against, and the ID
                // becomes the tag, which GetLanguage converts back to an int.
                cmbLanguage.AddItem(l.Name, l.ID);
            }
        }

        /// <summary>
        /// Returns a fresh lookup by ID from DBComms rather than the drop-down item, so the result
        /// carries whatever data the database object supplies.
        /// </summary>
        public Renriren.Device.Device.LanguageData GetLanguage()
        {
            ComboBox.ComboBoxItem cbi = (ComboBox.ComboBoxItem)cmbLanguage.SelectedItem;
            // The item tag holds the language ID added in InitLanguages; with nothing selected cbi
            // is null.
            return DBComms.GetLanguage(Convert.ToInt32(cbi.Tag));
        }

        /// <summary>
        /// Only default or custom is written back: IQ, IQ display and Harmony store 1 for custom,
        /// Tetra types store 2.
        /// </summary>
        public override void ToDataStructure()
        {
            // Devices are cast using the same type grouping as Init; a device of any other type is
            // left unchanged.
            if (Device.Type == Renriren.Device.DeviceType.XgardIQ)
            {
                ((Renriren.Device.IQ)Device).IQDisplay.IQDisplayConfiguration.SelectedLanguage = Convert.ToUInt16(radDefault.Checked ? 0 : 1);
            }
            else if (Device.Type == Renriren.Device.DeviceType.XgardIQDisplay)
            {
                ((Renriren.Device.IQDisplay)Device).IQDisplayConfiguration.SelectedLanguage = Convert.ToUInt16(radDefault.Checked ? 0 : 1);
            } else if (Device.Type == Renriren.Device.DeviceType.GasPro || Device.Type == Renriren.Device.DeviceType.T4)
            {
                ((Renriren.Device.Harmony)Device).HarmonyConfiguration.SelectedLanguage = Convert.ToInt16(radDefault.Checked ? 0 : 1);
            }else if (Device.Type == Renriren.Device.DeviceType.Tetra ||  Device.Type == Renriren.Device.DeviceType.Tetra3)
            {
                ((Renriren.Device.TetraBase)Device).TetraConfiguration.SelectedLanguage = Convert.ToInt16(radDefault.Checked ? 0 : 2);
            }
        }

        public override void LoadConfig(Renriren.Device.Device dev)
        {
            // The selection is cleared first, so a device without a language, or with a name that
            // matches no item, ends up with nothing selected.
            cmbLanguage.SelectedItem = null;
            if (dev.Language is object )
            {
                foreach (var l in cmbLanguage.Items)
                {
                    // A prefix match is used and the first matching item wins.
                    if (l.ToString().StartsWith(dev.Language.Name))
                    {
                        cmbLanguage.SelectedItem = l;
                        return;
                    }
                }
            }
        }     

        /// <summary>
        /// Nothing needs checking, because the radio buttons and the drop-down list, which does not
        /// accept typed text, only offer fixed choices.
        /// </summary>
        public override void ValidateData()
        {
        }
    }
}
