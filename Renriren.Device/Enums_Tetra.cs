/*
 * Defines integer codes for TETRA and IR instruments: tones, calibration results, channel status,
 * event and fault identifiers, sensor types, two status sets and pump settings. The enums hold no
 * logic and none refers to another. Each member's integer is either written out in hex or follows
 * on from the member before it. Reordering or inserting an implicit member therefore shifts the
 * numbers of every member after it.
 */
namespace Renriren.Device
{
    #region TETRA/IR Specific Enums
    /// <summary>
    /// Members take implicit values in order, Silence being 0 and PowerDown 18, so inserting a
    /// member moves every later value up by one.
    /// </summary>
    public enum TetraToneType
    {
        Silence,
        Alarm1,
        Alarm2,
        Alarm3,
        Warble,
        Stair,
        TwoTone,
        Pulse,
        Conf,
        Alert,
        Fault,
        Button,
        DButton,
        Prompt,
        Positive,
        Nevative,
        Warning,
        PowerUp,
        PowerDown
    }
    /// <summary>
    /// Pass to Gain_High take 0 to 8 in declaration order; the explicitly valued members below sit
    /// around that run.
    /// </summary>
    public enum TetraCalibrationResult
    {
        Pass,
        Busy,
        Fail,
        Gain,
        Aborted,
        Warming,
        AZ_Span,
        Gain_Low,
        Gain_High,
        /// <summary>
        /// Set to -1 so it lies outside the run of results that starts at 0. The member after it
        /// has its own explicit value, so this one does not shift it.
        /// </summary>
        NOTTESTED = -1,
        /// <summary>
        /// Set explicitly to 9, straight after Gain_High (8); the two members below continue
        /// implicitly as 10 and 11.
        /// </summary>
        CS_TETRA_CAL_RESULT_COMPLETED_NO_RESULT = 9,
        CS_TETRA_CAL_RESULT_SIGMA_TEST_FAST_PASSED,
        CS_TETRA_CAL_RESULT_SIGMA_TEST_SLOW_PASSED,
    }
    /// <summary>
    /// Thirty-two members with implicit values from 0 (Sensor_Temp_High) to 31 (Error5).
    /// </summary>
    public enum TetraChannelStatus
    {
        Sensor_Temp_High,
        Sensor_Temp_Low,
        Rom_Error,
        Ram_Error,
        Config_CRC_Failed,
        VCC_Low,
        VCC_High,
        SW_Fault,
        Flash_Readback,
        Underrange,
        Overrange,
        Sensor_Warming,
        Cal_Gain_Low,
        Zero_Fail,
        Cal_Fail,
        Cal_Gain_Error,
        Cal_Gain_Warning,
        Cal_Gain_High,
        Ram_Config,
        Pellistor_Saver,
        Flash_Config,
        Flash_Default,
        Flash_Sensor_Cfg,
        Production_Data,
        Watchdog,
        Saver_Disabled,
        IR_Failure,
        IR_Obscured,
        IR_Underrange,
        Error3,
        Error4,
        Error5
    }

    /// <summary>
    /// Values are written in hex and run without gaps from 0x00 to 0x37, then jump to 0xFE and
    /// 0xFF; every value fits in one byte.
    /// </summary>
    public enum TetraEventType
    {
        EVENT_TYPE_POWERUP = 0x00,
        EVENT_TYPE_SHUTDOWN = 0x01,
        EVENT_TYPE_CALSUCCESS = 0x02,
        EVENT_TYPE_CALFAIL = 0x03,
        EVENT_TYPE_CAL_TEST_SUCCESS = 0x04,
        EVENT_TYPE_CAL_TEST_FAIL = 0x05,
        EVENT_TYPE_ZEROSUCCESS = 0x06,
        EVENT_TYPE_ZEROFAIL = 0x07,
        EVENT_TYPE_FAULTSET = 0x08,
        EVENT_TYPE_FAULTACK = 0x09,
        EVENT_TYPE_FAULTCLR = 0x0A,
        EVENT_TYPE_INSTALM1 = 0x0B,
        EVENT_TYPE_INSTALM1CLR = 0x0C,
        EVENT_TYPE_INSTALM2 = 0x0D,
        EVENT_TYPE_INSTALM2CLR = 0x0E,
        EVENT_TYPE_STWAALM = 0x0F,
        EVENT_TYPE_STWAALMCLR = 0x10,
        EVENT_TYPE_LTWAALM = 0x11,
        /// <summary>
        /// The hex sequence carries on unbroken here even though the member prefixes change; the
        /// prefix has no bearing on the value.
        /// </summary>
        PELL_EVENT_PELL_OFF = 0x12,
        PELL_EVENT_PELL_ON = 0x13,
        PELL_EVENT_PELL_SAVER_DISABLED = 0x14,
        EVENT_TYPE_CONFIG_ERROR = 0x15,
        LOG_EVENT_TIMEDATE_SET = 0x16,
        EVENT_TYPE_AUTOZERO = 0x17,
        EVENT_TYPE_CAL_TEST = 0x18,
        EVENT_TYPE_PUMP_CAL = 0x19,
        EVENT_TYPE_ALM_UNLATCH = 0x1A,
        CHARGER_EVENT_ON_CHARGE = 0x1B,
        CHARGER_EVENT_OFF_CHARGE = 0x1C,
        EVENT_TYPE_MONITOR = 0x1D,
        LOG_EVENT_CONFIG = 0x1E,
        CHARGER_EVENT_CHARGER_PRESENT = 0x1F,
        CHARGER_EVENT_CHARGER_ABSENT = 0x20,
        EVENT_TYPE_EVENTCLEARED = 0x21,
        EVENT_TYPE_ZERO_GAIN_WARNING = 0x22,
        EVENT_TYPE_CAL_GAIN_ERROR = 0x23,
        EVENT_TYPE_EVENTUPLOADED = 0x24,
        EVENT_TYPE_ZERO_ABORTED = 0x25,
        EVENT_TYPE_ASSERT = 0x26,
        EVENT_TYPE_CAL_GAIN_LOW = 0x27,
        EVENT_TYPE_CAL_GAIN_HIGH = 0x28,
        EVENT_TYPE_ZERO_GAIN_LOW = 0x29,
        EVENT_TYPE_ZERO_GAIN_HIGH = 0x2A,
        EVENT_TYPE_ZERO_GAIN_ERROR = 0x2B,
        EVENT_TYPE_CAL_GAIN_PRE = 0x2C,
        EVENT_TYPE_CAL_GAIN_POST = 0x2D,
        EVENT_TYPE_CAL_READING = 0x2E,
        EVENT_TYPE_GASCLEARED = 0x2F,
        EVENT_TYPE_GASUPLOADED = 0x30,
        EVENT_TYPE_MENUZERO = 0x31,
        PEAKCLEARED = 0x32,
        EVENT_TYPE_OBSCURED = 0x33,
        MAXGASREADING = 0x34,
        EVENT_TYPE_TROUGH_SEEN = 0x35,
        EVENT_TYPE_PEAK_STWA = 0x36,
        LTWA = 0x37,
        /// <summary>
        /// BUSY and ENDEVENT sit at the top of the byte range, leaving 0x38 to 0xFD unassigned.
        /// </summary>
        BUSY = 0xFE,
        ENDEVENT = 0xFF
    }

    /// <summary>
    /// Explicit hex values run from 0x00 to 0x2D without gaps; the blank lines only group members
    /// and do not affect numbering.
    /// </summary>
    public enum TetraFaultId
    {
        FAULT_ID_RTC_ID = 0x00,
        FAULT_ID_BATTERY_OFF_LITH = 0x01,
        FAULT_ID_BATTERY_OFF_ALK = 0x02,
        FAULT_ID_SPI_FLASH = 0x03,
        FAULT_ID_MODULE1_NO_RESPONSE = 0x04,
        FAULT_ID_MODULE2_NO_RESPONSE = 0x05,
        FAULT_ID_MODULE3_NO_RESPONSE = 0x06,
        FAULT_ID_MODULE4_NO_RESPONSE = 0x07,
        FAULT_ID_CONFIG_INCONSISTENT = 0x08,
        FAULT_ID_MODULE_CHANGED = 0x09,
        FAULT_ID_LOGEVENT_ERROR = 0x0A,
        FAULT_ID_RTC_HW = 0x0B,
        FAULT_ID_NO_SENSORS = 0x0C,
        FAULT_ID_PUMP_OPEN_CIRCUIT = 0x0D,
        FAULT_ID_MODULE_AUTOZERO = 0x0E,

        FAULT_ID_MODULE1_ERR = 0x0F,
        FAULT_ID_MODULE2_ERR = 0x10,
        FAULT_ID_MODULE3_ERR = 0x11,
        FAULT_ID_MODULE4_ERR = 0x12,

        FAULT_ID_DTSLOST = 0x13,
        FAULT_ID_CALOVERDUE = 0x14,
        FAULT_ID_CAL_TEST_FAIL = 0x15,
        FAULT_ID_PUMPBLOCKED = 0x16,

        FAULT_ID_MODULE1_SENSOR = 0x17,
        FAULT_ID_MODULE2_SENSOR = 0x18,
        FAULT_ID_MODULE3_SENSOR = 0x19,
        FAULT_ID_MODULE4_SENSOR = 0x1A,
        FAULT_ID_BATTERY_LOW_LITH = 0x1B,
        FAULT_ID_BATTERY_LOW_ALK = 0x1C,

        FAULT_ID_ZERO_FABORT_AUTO = 0x1D,
        FAULT_ID_ZERO_FABORT_MENU = 0x1E,

        FAULT_ID_AZ_ABORT_CH1 = 0x1F,

        FAULT_ID_MODULE1_TEMP = 0x20,
        FAULT_ID_MODULE2_TEMP = 0x21,
        FAULT_ID_MODULE3_TEMP = 0x22,
        FAULT_ID_MODULE4_TEMP = 0x23,
        FAULT_ID_MODULE1_CALCONFIG = 0x24,
        FAULT_ID_MODULE2_CALCONFIG = 0x25,
        FAULT_ID_MODULE3_CALCONFIG = 0x26,
        FAULT_ID_MODULE4_CALCONFIG = 0x27,

        FAULT_ID_MODULE1_NOTEST = 0x28,
        FAULT_ID_MODULE2_NOTEST = 0x29,
        FAULT_ID_MODULE3_NOTEST = 0x2A,
        FAULT_ID_MODULE4_NOTEST = 0x2B,
        FAULT_ID_LIFE_EXPIRED = 0x2C,
        FAULT_ID_LOGGAS_ERROR = 0x2D
    }

    /// <summary>
    /// Values are explicit, from 0x00 to 0x06.
    /// </summary>
    public enum TetraSensorType
    {
        None = 0x00,
        FlammableLEL = 0x01,  // Minimum Value
        Toxic = 0x02,
        Oxygen = 0x03,        // Maximum Value
        FlammableVol = 0x04,
        BiasedToxic = 0x05,
        DummyTest = 0x06,
    }

    /// <summary>
    /// Thirty-two members with explicit values 0x00 to 0x1F.
    /// </summary>
    public enum TetraStatus1
    {
        RTC_ID = 0x00,
        Lith_AutoOff = 0x01,
        Alk_AutoOff = 0x02,
        NVM = 0x03,
        Mod1_Response = 0x04,
        Mod2_Response = 0x05,
        Mod3_Response = 0x06,
        Mod4_Response = 0x07,
        Config = 0x08,
        Module_Change = 0x09,
        LogError = 0x0A,
        RIC_HW = 0x0B,
        No_Sensors = 0x0C,
        Pump_OpenCircuit = 0x0D,
        AutoZero_Fail = 0x0E,
        Mod1_Err = 0x0F,
        Mod2_Err = 0x10,
        Mod3_Err = 0x11,
        Mod4_Err = 0x12,
        DateTime_Lost = 0x13,
        Cal_Overdue = 0x14,
        Caltest_Fail = 0x15,
        Pump_Block = 0x16,
        Mod1_Sensor = 0x17,
        Mod2_Sensor = 0x18,
        Mod3_Sensor = 0x19,
        Mod4_Sensor = 0x1A,
        Lith_Warning = 0x1B,
        Alk_Warning = 0x1C,
        Azero_FAbort = 0x1D,
        Azero_Abort = 0x1E,
        Mod1_Temp = 0x1F,
    }  // Length of 4 bytes

    /// <summary>
    /// Numbering restarts at 0x00, so every member here has the same integer as a TetraStatus1
    /// member; for example, Mod2_Temp and RTC_ID are both 0. Only the enum type, not the number,
    /// tells them apart. Values run to 0x0C.
    /// </summary>
    public enum TetraStatus2
    {
        Mod2_Temp = 0x00,
        Mod3_Temp = 0x01,
        Mod4_Temp = 0x02,
        Mod1_CalConfig = 0x03,
        Mod2_CalConfig = 0x04,
        Mod3_CalConfig = 0x05,
        Mod4_CalConfig = 0x06,
        Mod1_NoTest = 0x07,
        Mod2_NoTest = 0x08,
        Mod3_NoTest = 0x09,
        Mod4_NoTest = 0x0A,
        Life_Expired = 0x0B,
        DataLogError = 0x0C,
    }

    public enum TetraPumpSetting
    {
        // We use arrays that this enum value will index into. If you add or change values, 
        // be sure to check code around arrays 'R8_PUMP' and 'appSettingsSoundTab[]'.
        None = 0,
        /// <summary>
        /// Follows None implicitly, so PumpedAlwaysOn is 1, NotConfigured 2 and PumpedOffDuringCal
        /// 3; an array indexed by this enum needs four slots, 0 to 3.
        /// </summary>
        PumpedAlwaysOn,
        NotConfigured,
        PumpedOffDuringCal
    }
    #endregion
}
