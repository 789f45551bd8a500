using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;

using System.Windows.Forms;



namespace Renriren.Controls
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class dlgSaturate : Dialog
    {
        // Form overrides dispose to clean up the component list.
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
            btnGo = new Button();
            lvwThreads = new ListView();
            colType = new ColumnHeader();
            colSerial = new ColumnHeader();
            colIterations = new ColumnHeader();
            colFailures = new ColumnHeader();
            pnlDialog.SuspendLayout();
            SuspendLayout();
            // 
            // pnlDialog
            // 
            pnlDialog.Controls.Add(lvwThreads);
            pnlDialog.Controls.Add(btnGo);
            pnlDialog.Size = new Size(402, 295);
            pnlDialog.Controls.SetChildIndex(btnGo, 0);
            pnlDialog.Controls.SetChildIndex(lvwThreads, 0);
            // 
            // btnGo
            // 
            btnGo.AutosizeWidthOnText = false;
            btnGo.BackColor = Color.Transparent;
            btnGo.DialogResult = DialogResult.None;
            btnGo.Font = new Font("Segoe UI", 12f, GraphicsUnit.Pixel);
            btnGo.Identifier = null;
            btnGo.Image = null;
            btnGo.LicenseAction = LicenseManager.LicenseAction.None;
            btnGo.LicenseType = LicenseManager.LicenseType.Standard;
            btnGo.Location = new Point(144, 248);
            btnGo.MenuStyle = false;
            btnGo.MinimumAutosizeWidth = 20;
            btnGo.Name = "btnGo";
            btnGo.PadAutosizeWidth = 5;
            btnGo.Prefix = null;
            btnGo.Selected = false;
            btnGo.Size = new Size(104, 34);
            btnGo.Suffix = null;
            btnGo.TabIndex = 3;
            btnGo.Text = "Saturate!";
            btnGo.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // lvwThreads
            // 
            lvwThreads.Columns.AddRange(new ColumnHeader[] { colType, colSerial, colIterations, colFailures });
            lvwThreads.FullRowSelect = true;
            lvwThreads.Location = new Point(11, 36);
            lvwThreads.MultiSelect = false;
            lvwThreads.Name = "lvwThreads";
            lvwThreads.Size = new Size(378, 206);
            lvwThreads.TabIndex = 4;
            lvwThreads.UseCompatibleStateImageBehavior = false;
            lvwThreads.View = View.Details;
            // 
            // colType
            // 
            colType.Text = "Device Type";
            colType.Width = 75;
            // 
            // colSerial
            // 
            colSerial.Text = "Serial";
            colSerial.Width = 150;
            // 
            // colIterations
            // 
            colIterations.Text = "Iterations";
            colIterations.Width = 75;
            // 
            // colFailures
            // 
            colFailures.Text = "Failures";
            colFailures.Width = 70;
            // 
            // dlgSaturate
            // 
            AutoScaleMode = AutoScaleMode.None;
            ClientSize = new Size(402, 295);
            HideCloseButton = false;
            Name = "dlgSaturate";
            Text = "Saturate Comms";
            pnlDialog.ResumeLayout(false);
            ResumeLayout(false);
            btnGo.Click += btnGo_Click;
            lvwThreads.DoubleClick += lvwThreads_DoubleClick;
        }
        internal Button btnGo;
        internal ListView lvwThreads;
        internal ColumnHeader colType;
        internal ColumnHeader colSerial;
        internal ColumnHeader colIterations;
        internal ColumnHeader colFailures;
    }
}
