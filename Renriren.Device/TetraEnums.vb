' Defines the enumerations for a gas-sensing device: calibration outcomes, sensor kinds, pump
' settings, tones, and two sets of status conditions. They sit in one public module, so callers
' reach them directly under the namespace. The file has no methods or shared state.
Namespace Renriren.Device
Public Module TetraEnums

    ''' <summary>
    ''' Values 0 through 4 are implicit and follow declaration order. InWarmup alone is set to 255,
    ''' so converting a raw number to this enum must allow for the gap.
    ''' </summary>
    Public Enum TetraCalibrationResult
        None
        Busy
        Pass
        Fail
        CannotBePerformed
        InWarmup = 255
    End Enum

    Public Enum TetraSensorType
        None
        FlammableLEL
        Toxic
        Oxygen
        FlammableVol
    End Enum

    Public Enum TetraPumpSetting
        None
        PumpedAlwaysOn
        NotConfigured
        PumpedOffDuringCal
    End Enum

    ''' <summary>
    ''' Every tone has an explicit value, running from 0 to 18 with no gaps.
    ''' </summary>
    Public Enum TetraToneType
        Silence = 0
        Alarm1 = 1
        Alarm2 = 2
        Alarm3 = 3
        Warble = 4
        Stair = 5
        TwoTone = 6
        Pulse = 7
        Conf = 8
        Alert = 9
        Fault = 10
        Button = 11
        DButton = 12
        Prompt = 13
        Positive = 14
        Nevative = 15
        Warning = 16
        PowerUp = 17
        PowerDown = 18
    End Enum

    ''' <summary>
    ''' Values run contiguously from 0 to 31, and the per-module temperature entries carry on into
    ''' TetraStatus2.
    ''' </summary>
    Public Enum TetraStatus1
        RTC_ID = 0
        Lith_AutoOff = 1
        Alk_AutoOff = 2
        NVM = 3
        Mod1_Response = 4
        Mod2_Response = 5
        Mod3_Response = 6
        Mod4_Response = 7
        Config = 8
        Module_Change = 9
        LogError = 10
        RIC_HW = 11
        No_Sensors = 12
        Pump_OpenCircuit = 13
        AutoZero_Fail = 14
        Mod1_Err = 15
        Mod2_Err = 16
        Mod3_Err = 17
        Mod4_Err = 18
        DateTime_Lost = 19
        Cal_Overdue = 20
        Caltest_Fail = 21
        Pump_Block = 22
        Mod1_Sensor = 23
        Mod2_Sensor = 24
        Mod3_Sensor = 25
        Mod4_Sensor = 26
        Lith_Warning = 27
        Alk_Warning = 28
        Azero_FAbort = 29
        Azero_Abort = 30
        Mod1_Temp = 31
    End Enum

    ''' <summary>
    ''' Numbering restarts at 0 here, so the same integer names different conditions depending on
    ''' which status enum reads it.
    ''' </summary>
    Public Enum TetraStatus2
        Mod2_Temp = 0
        Mod3_Temp = 1
        Mod4_Temp = 2
        Mod1_CalConfig = 3
        Mod2_CalConfig = 4
        Mod3_CalConfig = 5
        Mod4_CalConfig = 6
        Mod1_NoTest = 7
        Mod2_NoTest = 8
        Mod3_NoTest = 9
        Mod4_NoTest = 10
        Life_Expired = 11
        DataLogError = 12
    End Enum

End Module
End Namespace
