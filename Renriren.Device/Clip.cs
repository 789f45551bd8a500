using static Renriren.Device.DatabaseComms;

namespace Renriren.Device
{
	/// <summary>
	/// The Clip connects over the air to a T3 and manages the data interchage with that T3 and all its channels
	/// </summary>
	public class Clip : Portable
	{
		/// <summary>
		/// Adds nothing beyond Portable; the device type is not overridden here.
		/// </summary>
		public Clip() : base() { }
	}
}
