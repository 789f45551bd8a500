/*
 * Log categories numbered from FlueGas at 0; NotSet is -1, so an unset value differs from FlueGas.
 */
namespace Renriren.Device
{
    public enum LogType
    {
        NotSet = -1,
        FlueGas,
        Temperature,
        CO2RoomSafety,
        LetByTightness,
        WorkingPressure,
        OperatingPressure,
        CO2ApplianceSweepTest,
        AmbientAirMonitor,
        GasEscapeDetection
    }
}
