using System.Diagnostics;

namespace Renriren.Controls
{

	public partial class NumericUpDown : System.Windows.Forms.NumericUpDown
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
			((System.ComponentModel.ISupportInitialize) this).BeginInit();
			SuspendLayout();
			((System.ComponentModel.ISupportInitialize) this).EndInit();
			ResumeLayout(false);

			TextChanged += TextBox_TextChanged;
			LostFocus += NumericUpDown_LostFocus;
		}

		
	}

}
