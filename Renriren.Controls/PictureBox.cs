/*
 * Provides a double-buffered PictureBox that moves Image assignments made on other threads onto
 * the control's UI thread.
 */
namespace Renriren.Controls
{
	public class PictureBox : System.Windows.Forms.PictureBox
	{
		private delegate void ImageInvoke(System.Drawing.Image value);

		#region Constructors
		public PictureBox() {
			this.DoubleBuffered = true;
		}
		#endregion

		#region Public Properties

		public new System.Drawing.Image Image {
			get {
				return base.Image;
			}
			set {
				// Invoke blocks until the UI thread runs SetImage, which re-enters this setter
				// where InvokeRequired is false.
				if (this.InvokeRequired) {
					this.Invoke(new ImageInvoke(this.SetImage), new object[] { value });
					return;
				}
				base.Image = value;
			}
		}

		#endregion

		#region Private Methods

		private void SetImage(System.Drawing.Image value) => this.Image = value;

		#endregion
	}
}
