namespace Renriren.Device
{
    /// <summary>
    /// Demands certain behaviour from the modbus master on each of its locked slave reads and writes. 
    /// If use public then we will usually read public first then private given success. 
    /// If private we will always attempt to include pubic with our private request based on a map of what readily available.
    /// If private forced do not bother with public for an inital map of what is available. This forcing applies only to the first read request.
    /// Having performed the inital read the program will revert to either private or public.
    /// Take note that the ordering of this enumeration is important as it is cast as int throughout the program.
    /// The values correlate to '0,1,2,3'. The first number can be seen and masked as an integer where value '<2' is a valid state value.
    /// </summary>
    public enum ModbusMapMode
    {
        /// <summary>
        /// Code casts these values to int and treats a value below 2 (ModePublic, ModePrivate) as a
        /// settled state, so the order must stay fixed.
        /// </summary>
        ModePublic,
        ModePrivate,
        ModeForcePrivate,
        ModeResetToPublic
    }
}
