namespace Renriren.Device
{
    /// <summary>
    /// Any device that can be used on a lease station or connected to the PC using a cradle.
    /// This includes Tetra3/4 Clip/GasMan and Gas-Pro T12
    /// </summary>
    public abstract partial class Portable : Device
    {
		#region "Properties"
		/// <summary>
		/// Every portable pairs with the same charger type unless a subclass overrides this.
		/// </summary>
		public override DeviceType PairedChargerType { get { return DeviceType.Trio; } }
		#endregion
	}
}
