using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class dlgDatabaseManagement : Dialog
    {

        // Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components is object)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            tlpDatabase = new TableLayoutPanel();
            cmbType = new ComboBox();
            lvwRecords = new ListViewEx();
            txtName = new TextBox();
            btnRename = new Button();
            btnDelete = new Button();
            pnlDialog.SuspendLayout();
            tlpDatabase.SuspendLayout();
            SuspendLayout();
            // 
            // pnlDialog
            // 
            pnlDialog.BackColor = SystemColors.Window;
            pnlDialog.Controls.Add(tlpDatabase);
            pnlDialog.Size = new Size(600, 450);
            pnlDialog.Controls.SetChildIndex(tlpDatabase, 0);
            // 
            // tlpDatabase
            // 
            tlpDatabase.ColumnCount = 3;
            tlpDatabase.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
            tlpDatabase.ColumnStyles.Add(new ColumnStyle());
            tlpDatabase.ColumnStyles.Add(new ColumnStyle());
            tlpDatabase.Controls.Add(cmbType, 0, 0);
            tlpDatabase.Controls.Add(lvwRecords, 0, 1);
            tlpDatabase.Controls.Add(txtName, 0, 2);
            tlpDatabase.Controls.Add(btnRename, 1, 2);
            tlpDatabase.Controls.Add(btnDelete, 2, 2);
            tlpDatabase.Dock = DockStyle.Fill;
            tlpDatabase.Location = new Point(0, 29);
            tlpDatabase.Name = "tlpDatabase";
            tlpDatabase.Padding = new Padding(10);
            tlpDatabase.RowCount = 3;
            tlpDatabase.RowStyles.Add(new RowStyle());
            tlpDatabase.RowStyles.Add(new RowStyle(SizeType.Percent, 100.0f));
            tlpDatabase.RowStyles.Add(new RowStyle());
            tlpDatabase.Size = new Size(598, 419);
            tlpDatabase.TabIndex = 0;
            // 
            // cmbType
            // 
            cmbType.Anchor = AnchorStyles.Left;
            cmbType.DrawMode = DrawMode.OwnerDrawFixed;
            cmbType.DropDownStyle = ComboBoxStyle.DropDownList;
            cmbType.FormattingEnabled = true;
            cmbType.IsChanged = false;
            cmbType.LicenseAction = LicenseManager.LicenseAction.None;
            cmbType.LicenseType = LicenseManager.LicenseType.Standard;
            cmbType.Location = new Point(13, 13);
            cmbType.Name = "cmbType";
            cmbType.Size = new Size(200, 24);
            cmbType.TabIndex = 0;
            cmbType.TextInputIsAllowed = false;
            cmbType.SelectedIndexChanged += new EventHandler(cmbType_SelectedIndexChanged);
            // 
            // lvwRecords
            // 
            lvwRecords.AllowHeaderClick = false;
            lvwRecords.AllowSelection = true;
            lvwRecords.AutosizeColumns = false;
            lvwRecords.BlockSize = new Size(100, 40);
            lvwRecords.CheckBoxes = true;
            tlpDatabase.SetColumnSpan(lvwRecords, 3);
            lvwRecords.Dock = DockStyle.Fill;
            lvwRecords.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            lvwRecords.Location = new Point(13, 43);
            lvwRecords.Mode = ListViewEx.ListMode.ClassicList;
            lvwRecords.Name = "lvwRecords";
            lvwRecords.SelectedItem = null;
            lvwRecords.Size = new Size(572, 323);
            lvwRecords.TabIndex = 1;
            lvwRecords.UseColumns = true;
            lvwRecords.UseGroups = false;
            lvwRecords.SelectedItemChanged += new EventHandler<EventArgs>(lvwRecords_SelectedItemChanged);
            lvwRecords.ItemChecked += new EventHandler<EventArgs>(lvwRecords_ItemChecked);
            // 
            // txtName
            // 
            txtName.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            txtName.BorderStyle = BorderStyle.FixedSingle;
            txtName.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            txtName.Identifier = null;
            txtName.IsChanged = false;
            txtName.IsError = false;
            txtName.IsReadOnly = false;
            txtName.LicenseAction = LicenseManager.LicenseAction.None;
            txtName.LicenseType = LicenseManager.LicenseType.Standard;
            txtName.Location = new Point(13, 379);
            txtName.Name = "txtName";
            txtName.Prefix = null;
            txtName.Size = new Size(372, 23);
            txtName.Suffix = null;
            txtName.TabIndex = 2;
            txtName.TextChanged += new EventHandler(txtName_TextChanged);
            // 
            // btnRename
            // 
            btnRename.AutosizeWidthOnText = false;
            btnRename.BackColor = Color.Transparent;
            btnRename.DialogResult = System.Windows.Forms.DialogResult.None;
            btnRename.Enabled = false;
            btnRename.Flash = false;
            btnRename.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnRename.Identifier = "Rename";
            btnRename.Image = null;
            btnRename.LicenseAction = LicenseManager.LicenseAction.None;
            btnRename.LicenseType = LicenseManager.LicenseType.Standard;
            btnRename.Location = new Point(391, 374);
            btnRename.MenuStyle = false;
            btnRename.MinimumAutosizeWidth = 20;
            btnRename.Name = "btnRename";
            btnRename.PadAutosizeWidth = 5;
            btnRename.Prefix = null;
            btnRename.Selected = false;
            btnRename.Size = new Size(93, 34);
            btnRename.Suffix = null;
            btnRename.TabIndex = 3;
            btnRename.Text = "Rename";
            btnRename.TextAlign = ContentAlignment.MiddleCenter;
            btnRename.Click += new EventHandler(btnRename_Click);
            // 
            // btnDelete
            // 
            btnDelete.AutosizeWidthOnText = false;
            btnDelete.BackColor = Color.Transparent;
            btnDelete.DialogResult = System.Windows.Forms.DialogResult.None;
            btnDelete.Enabled = false;
            btnDelete.Flash = false;
            btnDelete.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnDelete.Identifier = "Delete";
            btnDelete.Image = null;
            btnDelete.LicenseAction = LicenseManager.LicenseAction.None;
            btnDelete.LicenseType = LicenseManager.LicenseType.Standard;
            btnDelete.Location = new Point(490, 374);
            btnDelete.MenuStyle = false;
            btnDelete.MinimumAutosizeWidth = 20;
            btnDelete.Name = "btnDelete";
            btnDelete.PadAutosizeWidth = 5;
            btnDelete.Prefix = null;
            btnDelete.Selected = false;
            btnDelete.Size = new Size(93, 34);
            btnDelete.Suffix = null;
            btnDelete.TabIndex = 4;
            btnDelete.Text = "Delete";
            btnDelete.TextAlign = ContentAlignment.MiddleCenter;
            btnDelete.Click += new EventHandler(btnDelete_Click);
            // 
            // dlgDatabaseManagement
            // 
            AutoScaleMode = AutoScaleMode.None;
            CancelButton = btnClose;
            ClientSize = new Size(600, 450);
            Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            HideCloseButton = false;
            Identifier = "DatabaseManagement";
            Name = "dlgDatabaseManagement";
            Text = "[Database Management]";
            pnlDialog.ResumeLayout(false);
            tlpDatabase.ResumeLayout(false);
            tlpDatabase.PerformLayout();
            ResumeLayout(false);
        }

        internal TableLayoutPanel tlpDatabase;
        internal ComboBox cmbType;
        internal ListViewEx lvwRecords;
        internal TextBox txtName;
        internal Button btnRename;
        internal Button btnDelete;
    }
}
