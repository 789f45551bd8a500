using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public class pgRegister1 : WizardPage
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

        private System.ComponentModel.IContainer components;
        internal TableLayoutPanel tlpPage;
        internal CheckBox chkAgree;
        internal TextBox txtSLA;
        internal Panel pnlScroll;
        internal ScrollBar scrVertical;
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(pgRegister1));
            this.chkAgree = new CheckBox();
            this.tlpPage = new TableLayoutPanel();
            this.pnlScroll = new Panel();
            this.scrVertical = new ScrollBar();
            this.txtSLA = new TextBox();
            this.pnlPage.SuspendLayout();
            this.tlpPage.SuspendLayout();
            this.pnlScroll.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlPage
            // 
            this.pnlPage.Controls.Add(this.tlpPage);
            this.pnlPage.Size = new System.Drawing.Size(519, 409);
            this.pnlPage.Controls.SetChildIndex(this.tlpPage, 0);
            // 
            // chkAgree
            // 
            this.chkAgree.AutoSize = true;
            this.chkAgree.Identifier = "RegisterAgree";
            this.chkAgree.Location = new System.Drawing.Point(20, 336);
            this.chkAgree.Margin = new System.Windows.Forms.Padding(20);
            this.chkAgree.Name = "chkAgree";
            this.chkAgree.PartnerLabel = null;
            this.chkAgree.Prefix = null;
            this.chkAgree.Size = new System.Drawing.Size(257, 17);
            this.chkAgree.Suffix = null;
            this.chkAgree.TabIndex = 3;
            this.chkAgree.Text = "I accept the terms of the licensing agreement";
            this.chkAgree.UseVisualStyleBackColor = true;
            this.chkAgree.WordWrap = false;
            // 
            // tlpPage
            // 
            this.tlpPage.ColumnCount = 1;
            this.tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpPage.Controls.Add(this.pnlScroll, 0, 0);
            this.tlpPage.Controls.Add(this.chkAgree, 0, 1);
            this.tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpPage.Location = new System.Drawing.Point(0, 0);
            this.tlpPage.Name = "tlpPage";
            this.tlpPage.RowCount = 2;
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0f));
            this.tlpPage.Size = new System.Drawing.Size(519, 373);
            this.tlpPage.TabIndex = 4;
            // 
            // pnlScroll
            // 
            this.pnlScroll.BackColor = System.Drawing.Color.SteelBlue;
            this.pnlScroll.BackgroundStyle = Panel.PanelBackgroundStyle.Standard;
            this.pnlScroll.BorderBottom = false;
            this.pnlScroll.BorderLeft = false;
            this.pnlScroll.BorderRight = false;
            this.pnlScroll.BorderTop = false;
            this.pnlScroll.Controls.Add(this.scrVertical);
            this.pnlScroll.Controls.Add(this.txtSLA);
            this.pnlScroll.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlScroll.Location = new System.Drawing.Point(20, 20);
            this.pnlScroll.Margin = new System.Windows.Forms.Padding(20, 20, 20, 0);
            this.pnlScroll.Name = "pnlScroll";
            this.pnlScroll.Size = new System.Drawing.Size(479, 296);
            this.pnlScroll.TabIndex = 5;
            // 
            // scrVertical
            // 
            this.scrVertical.Control = this.txtSLA;
            this.scrVertical.Dock = System.Windows.Forms.DockStyle.Right;
            this.scrVertical.Location = new System.Drawing.Point(461, 0);
            this.scrVertical.Margin = new System.Windows.Forms.Padding(0);
            this.scrVertical.Name = "scrVertical";
            this.scrVertical.Orientation = ScrollBar.ScrollBarOrientation.Vertical;
            this.scrVertical.Size = new System.Drawing.Size(18, 296);
            this.scrVertical.TabIndex = 6;
            this.scrVertical.Value = 0;
            // 
            // txtSLA
            // 
            this.txtSLA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtSLA.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtSLA.Identifier = null;
            this.txtSLA.IsChanged = false;
            this.txtSLA.Location = new System.Drawing.Point(0, 0);
            this.txtSLA.Margin = new System.Windows.Forms.Padding(20);
            this.txtSLA.Multiline = true;
            this.txtSLA.Name = "txtSLA";
            this.txtSLA.Prefix = null;
            this.txtSLA.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtSLA.Size = new System.Drawing.Size(479, 296);
            this.txtSLA.Suffix = null;
            this.txtSLA.TabIndex = 4;
            this.txtSLA.Text = resources.GetString("txtSLA.Text");
            // 
            // pgRegister1
            // 
            this.Buttons = WizardButtons.NextOnly;
            this.Name = "pgRegister1";
            this.Size = new System.Drawing.Size(519, 409);
            this.pnlPage.ResumeLayout(false);
            this.pnlPage.PerformLayout();
            this.tlpPage.ResumeLayout(false);
            this.tlpPage.PerformLayout();
            this.pnlScroll.ResumeLayout(false);
            this.pnlScroll.PerformLayout();
            this.ResumeLayout(false);

            chkAgree.CheckedChanged += chkAgree_CheckedChanged;
            Load += pgRegister1_Load;
        }

        public pgRegister1()
        {
            InitializeComponent();
        }

        private void chkAgree_CheckedChanged(object sender, EventArgs e)
        {
            NextEnabled = chkAgree.Checked;
        }

        private void pgRegister1_Load(object sender, EventArgs e)
        {
            if (AppGlobalsModule.IsDesignMode())
                return;

            AppGlobals.InitStrings(this);
        }
    }
}
