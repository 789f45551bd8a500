using System;

namespace Renriren.Device
{
	/// <summary>
	/// Base class for any Sensor Detection Bay. A Bay can have one or more channels shared amongst one or more sensors.
	/// </summary>
	public abstract class Bay : DeviceDataObject
	{
		/// <summary>
		/// Index is set by the subclass and is the bay number sent to the device.
		/// </summary>
		public Bay(Device par) : base(par) { }

		public short Index { get; set; }
	}
}
