namespace Renriren.Device 
{
  public enum NotificationType
  {
    /// <summary>
    /// The three-digit numbers in the comments are the enum values, so entries must not be
    /// reordered.
    /// </summary>
    CalDue,       // (000) The instrument requires calibration
    CalNag,       // (001) The instrument requires calibration (more urgently than 'CalDue')
    BumpDue,      // (002) The instrument requires a bump test
    AlarmLatched, // (003) The instrument requires latched alarms to be cleard
    SensorChanged,// (004) The  sensor has been replaced (this should mean that the the instrument is auto cal and switch off)
    PellistorRestart, // (005) The instrument has restarted the pellistor (due to sub-zero conditions) and must be left on charge for 12 hours to warm up the sensor
    PositiveSafety,   // (006) Positive Safety Confirmation is necessary.
    SensorMissingOrInvalid, // (007) The sensor didn't back a valid response back to the device upon power up or detection stage
    LicenseInvalid, // (008) The license is not valid on the device and instrument. Attempt to upload a new one.
    LicenseExpiry,  // (009) The license will have expired upon next period of instrument use. Warn the user.
    LTWA,           // (010) Long Term Gas Exposure.
    STWA,           // (011) Short Term Gas Exposure.
    InFault,        // (012) Device is in a Fault State.
    InAlarm,        // (013) Device is in an Alarm or Warning State.
    InWarning,      // (014) Device is in a Warning State.
    BatteryLow,     // (015) Battery is Low recharge ASAP.
    Alarm1,         // (016) Device is in Alarm 1 State
    Alarm2,         // (017) Device is in Alarm 2 State
    Overrange,      // (018) Overrange
    FirmwareUpdate, // (019) FW Update
    SoftwareUpdate, // (020) SW Update
    /// <summary>
    /// MAX_VALUE is a count and range bound, not a notification. New entries go before it.
    /// </summary>
    Pump,           // (021) Pump fault
    Rental_Expired, // (022) The rental period of the instrument has ended
    Registration,   // (023) The software licence needs registering
    SIL3,           // (024) SIL3 notice
    CalibrationRequired, // (025) Calibration is required (handled on the calibration page)
    CalibrationOverdue,  // (026) Calibration is overdue (handled on the calibration page)
    MAX_VALUE,      // (027) 
  };
}
