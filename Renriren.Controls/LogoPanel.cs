/*
 * A header control that shows a company logo as a clickable image, swaps the logo by licensed
 * company and hover state, and raises RequestAbout when the image is clicked. InitializeComponent
 * builds a single-cell TableLayoutPanel that holds the PictureBox and wires its click and mouse
 * events. The Load handler then calls UpdateIcon once to set the starting logo, and MouseEnter and
 * MouseLeave call it again with the hover flag.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Diagnostics;


namespace Renriren.Controls
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class LogoPanel : Bar
        {
            private System.ComponentModel.IContainer components;

            [DebuggerNonUserCode]
            protected override void Dispose(bool disposing)
            {
                try
                {
                    // The container is only released on an explicit Dispose call, not from the
                    // finalizer path, and the finally block makes sure base disposal still runs if
                    // releasing it throws.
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

            [DebuggerStepThrough]
            private void InitializeComponent()
            {
                this.tlpLogo = new TableLayoutPanel();
                this.imgRenriren = new PictureBox();

                this.tlpLogo.SuspendLayout();
                ((System.ComponentModel.ISupportInitialize)this.imgRenriren).BeginInit();
                this.SuspendLayout();


                this.tlpLogo.BackColor = Color.Transparent;
                this.tlpLogo.ColumnCount = 1;
                this.tlpLogo.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50.0f));
                this.tlpLogo.Controls.Add(this.imgRenriren, 0, 0);
                this.tlpLogo.Dock = DockStyle.Fill;
                this.tlpLogo.Location = new Point(0, 0);
                this.tlpLogo.Margin = new Padding(0);
                this.tlpLogo.Name = "tlpLogo";
                this.tlpLogo.RowCount = 1;
                this.tlpLogo.RowStyles.Add(new RowStyle(SizeType.Percent, 50.0f));
                this.tlpLogo.Size = new Size(110, 30);
                this.tlpLogo.TabIndex = 1;


                this.imgRenriren.BackColor = Color.Transparent;
                this.imgRenriren.BackgroundImage = My_Project.Resources.meldetec;
                this.imgRenriren.BackgroundImageLayout = ImageLayout.Center;
                this.imgRenriren.Dock = DockStyle.Fill;
                this.imgRenriren.Image = null;
                this.imgRenriren.Location = new Point(0, 0);
                this.imgRenriren.Margin = new Padding(0);
                this.imgRenriren.Name = "imgRenriren";
                this.imgRenriren.Size = new Size(110, 30);
                this.imgRenriren.TabIndex = 0;
                this.imgRenriren.TabStop = false;
                this.imgRenriren.Click += new EventHandler(this.imgRenriren_Click);
                this.imgRenriren.MouseEnter += new EventHandler(this.imgRenriren_MouseEnter);
                this.imgRenriren.MouseLeave += new EventHandler(this.imgRenriren_MouseLeave);


                this.AutoScaleMode = AutoScaleMode.None;
                this.Controls.Add(this.tlpLogo);
                this.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
                this.Margin = new Padding(0);
                this.Name = nameof(LogoPanel);
                this.Size = new Size(110, 30);
                this.Load += new EventHandler(this.LogoPanel_Load);


                this.tlpLogo.ResumeLayout(false);
                ((System.ComponentModel.ISupportInitialize)this.imgRenriren).EndInit();
                this.ResumeLayout(false);
            }

            internal PictureBox imgRenriren;
            internal TableLayoutPanel tlpLogo;
        }
        public partial class LogoPanel
        {
            #region Construction

            public LogoPanel()
            {
                // This call is required by the Windows Form Designer.
                InitializeComponent();
            }

            #endregion

            #region Members

            public event EventHandler<EventArgs> RequestAbout;


            private void imgRenriren_Click(object sender, EventArgs e)
            {
                // The null check avoids a NullReferenceException when nothing has subscribed;
                // handlers receive null rather than EventArgs.Empty, so they must not read e.
                if (RequestAbout != null)
                {
                    RequestAbout(this, null);
                }
            }

            private void imgRenriren_MouseEnter(object sender, EventArgs e)
            {
                // The hand cursor marks the logo as clickable, and MouseLeave puts back the
                // default cursor so the hint only shows while hovering.
                Cursor = Cursors.Hand;

                UpdateIcon(true);
            }

            private void imgRenriren_MouseLeave(object sender, EventArgs e)
            {
                Cursor = Cursors.Default;

                UpdateIcon(false);
            }

            /// <summary>
            /// InitializeComponent always sets the meldetec image; this replaces it with the
            /// licensed company's logo before first display.
            /// </summary>
            private void LogoPanel_Load(object sender, EventArgs e)
            {
                UpdateIcon();
            }

            #endregion

            #region Methods

            /// <summary>
            /// Chooses the image from the licensed company; mouseOver only changes the result for
            /// Renriren, RenrirenService, Cynorel and RALRINOR, because Meldetec and RenrirenUSA
            /// get the same image either way, and any company without a case leaves the current
            /// image unchanged.
            /// </summary>
            private void UpdateIcon(bool mouseOver = false)
            {

                switch (AppGlobalsModule.AppLicenseManager.Company)
                {
                    case LicenseManager.CompanyType.Renriren:
                    case LicenseManager.CompanyType.RenrirenService:
                        imgRenriren.BackgroundImage = mouseOver ? My_Project.Resources.renriren_logo5_mo : My_Project.Resources.renriren_logo5;
                        break;
                    case LicenseManager.CompanyType.Cynorel:
                        imgRenriren.BackgroundImage = mouseOver ? My_Project.Resources.cynorel_mo : My_Project.Resources.cynorel;
                        break;
                    case LicenseManager.CompanyType.Meldetec:
                        imgRenriren.BackgroundImage = My_Project.Resources.meldetec;
                        break;
                    case LicenseManager.CompanyType.RenrirenUSA:
                        imgRenriren.BackgroundImage = My_Project.Resources.renriren_logo;
                        break;
                    case LicenseManager.CompanyType.RALRINOR:
                        // The theme is read on each call, so a theme change only shows up at the
                        // next hover or reload of the panel.
                        if (AppGlobalsModule.ActiveColourTheme.IsDark)
                        {
                            imgRenriren.BackgroundImage = mouseOver ? My_Project.Resources.ralrinor_dark_small_mo : My_Project.Resources.ralrinor_dark_small;
                        }
                        else
                        {
                            imgRenriren.BackgroundImage = mouseOver ? My_Project.Resources.ralrinor_small_mo : My_Project.Resources.ralrinor_small;
                        }
                        break;
                    // No image is assigned here, so this company keeps whatever BackgroundImage
                    // was last set, initially the meldetec image from InitializeComponent.
                    case LicenseManager.CompanyType.COMPANY_B:
                        break;
                }

            }

            #endregion
        }
}
