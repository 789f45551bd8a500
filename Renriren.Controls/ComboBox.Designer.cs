using System.Diagnostics;
using System.Windows.Forms;

namespace Renriren.Controls
{

	public partial class ComboBox : System.Windows.Forms.ComboBox
	{
		private System.ComponentModel.IContainer components;

		// Methods
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && (components != null))
				{
					components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			SuspendLayout();
            DrawMode = DrawMode.OwnerDrawFixed;
            DropDownStyle = ComboBoxStyle.DropDownList;
            ResumeLayout(false);
            MouseEnter += ComboBox_MouseEnter;
            MouseLeave += ComboBox_MouseLeave;
            DropDown += ComboBox_DropDown;
            DrawItem += ComboBox_DrawItem;
            MouseMove += ComboBox_MouseMove;
            DropDownClosed += ComboBox_DropDownClosed;
        }
    }

}
