/*
 * Provides the runtime behaviour of a bottom status bar. It paints in the active colour theme,
 * fills its two slogan labels from the licensed company when it loads, exposes the message label's
 * text, and lets the user resize the parent form by dragging the grip image. The grip's mouse
 * down, move and up handlers share the Sizing flag and ptForm, so a move only resizes between a
 * down and an up.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
namespace Renriren.Controls
{
	public partial class StatusStrip
	{
		/// <summary>
		/// Desktop location of the parent form, captured at mouse down; the new size is the cursor
		/// position minus this point.
		/// </summary>
		private Point ptForm;

		public StatusStrip()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Both accessors ignore the stored and the assigned value, so the colour always follows
		/// the theme's Standard.Bottom.
		/// </summary>
		public override Color BackColor
		{
			get
			{
				return AppGlobalsModule.ActiveColourTheme.Standard.Bottom;
			}

			set
			{
				base.BackColor = AppGlobalsModule.ActiveColourTheme.Standard.Bottom;
			}
		}

		private void StatusStrip_Load(object sender, EventArgs e)
		{
			BackColor = AppGlobalsModule.ActiveColourTheme.Standard.Bottom;
			lblSlogan1.ForeColor = AppGlobalsModule.ActiveColourTheme.SecondaryText;
			lblSlogan2.ForeColor = AppGlobalsModule.ActiveColourTheme.PrimaryText;

			// With no license manager the default slogans are shown; a company not listed in the
			// switch keeps the designer's bracketed text.
			if (AppGlobalsModule.AppLicenseManager == null)
			{
				lblSlogan1.Text = "Detecting Gas";
				lblSlogan2.Text = "Saving Lives";
				return;
			}

			switch (AppGlobalsModule.AppLicenseManager.Company)
			{
				case LicenseManager.CompanyType.Renriren:
				case LicenseManager.CompanyType.RenrirenService:
					lblSlogan1.Text = "Detecting Gas";
					lblSlogan2.Text = "Saving Lives";
					break;
				case LicenseManager.CompanyType.Cynorel:
					lblSlogan1.Text = "Cynorel";
					lblSlogan2.Text = "www.marine-partner.example/service";
					break;
				case LicenseManager.CompanyType.Meldetec:
					lblSlogan1.Text = "Meldetec";
					lblSlogan2.Text = "www.partner-b.example";
					break;
				case LicenseManager.CompanyType.RenrirenUSA:
					lblSlogan1.Text = "Renriren";
					lblSlogan2.Text = "www.distributor-us.example";
					break;
				case LicenseManager.CompanyType.RALRINOR:
					lblSlogan1.Text = "RALRINOR Analytical Instruments";
					lblSlogan2.Text = "The Analyser People";
					break;
			}
		}

		private void StatusStrip_Paint(object sender, PaintEventArgs e)
		{
			using (Pen p = new Pen(AppGlobalsModule.ActiveColourTheme.Border, 1f))
			{
				e.Graphics.DrawLine(p, new Point(0, 0), new Point(Width - 1, 0));
			}
		}

		public string Message
		{
			get
			{
				return lblMessage.Text;
			}

			set
			{
				lblMessage.Text = value;
			}
		}

		private bool Sizing { get; set; }

		private void pnlMain_MouseMove(object sender, MouseEventArgs e)
		{
			if (!Sizing) return;

			Point pt = Cursor.Position;
			// Example: with the form at (100,50) and the cursor at (900,650), the form becomes 800
			// by 600, so its corner follows the cursor.
			ParentForm.Width = pt.X - ptForm.X;
			ParentForm.Height = pt.Y - ptForm.Y;
			ParentForm.Refresh();
		}

		private void pnlMain_MouseDown(object sender, MouseEventArgs e)
		{
			Sizing = true;
			// The global flag stays set for the whole drag and is cleared in MouseUp, which then
			// refreshes the main form.
			AppGlobalsModule.GlobalResizing = true;
			ptForm = ParentForm.DesktopLocation;
		}

		private void pnlMain_MouseUp(object sender, MouseEventArgs e)
		{
			Sizing = false;
			AppGlobalsModule.GlobalResizing = false;
			AppGlobalsModule.MainForm?.Refresh();
		}

		private void imgGrip_MouseEnter(object sender, EventArgs e)
		{
			if (ParentForm.WindowState != FormWindowState.Maximized)
			{
				Cursor = Cursors.SizeNWSE;
			}
		}

		private void imgGrip_MouseLeave(object sender, EventArgs e)
		{
			Cursor = Cursors.Default;
		}
	}
}
