/*
 * Channel subclass bound to a parent device, adding no members of its own.
 */
using static Renriren.Device.DatabaseComms;

namespace Renriren.Device
{
	public class GasManChannel : Channel
	{
		public GasManChannel(Device dev): base(dev) { }
	}
}
