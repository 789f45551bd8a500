using System;

namespace Renriren.Device
{
	/// <summary>
	/// Defines a GasMan handheld monitor
	/// </summary>
	public class GasMan : Portable
    {
		#region "Properties"
		/// <summary>
		/// The setter is empty, so assigning Type has no effect and the type is fixed.
		/// </summary>
		public override DeviceType Type { get { return DeviceType.GasMan; } set { } }
		#endregion
		public GasMan() : base() { }
	}
}
