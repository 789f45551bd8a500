using System.Diagnostics;

namespace Renriren.Controls
{

	public partial class Label : System.Windows.Forms.Label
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
			components = new System.ComponentModel.Container();
		}
	}

}
