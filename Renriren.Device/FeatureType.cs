/*
 * Lists instrument features as implicitly numbered values from ChangeLanguage (0) to
 * HB_FEATURE_LOWBATTERY (45), plus two bound aliases.
 */
namespace Renriren.Device
{
    public enum FeatureType
    {
        ChangeLanguage,
        EventLogging,
        DataLogging,
        ZeroTrim,
        SpanAdjust,
        AOutZero,
        AOutCal,
        Ramp,
        AlarmRelay,
        FaultRelay,
        FieldZero,
        FieldZeroWBG,
        FieldCal,
        ProdZero,
        ProdZeroFast,
        ProdCal,
        ProdCalFast,
        InhibitAOut,
        SpeedyBump,
        SmartBump,
        FlashBump,
        AOutType,
        ButtonPush,
        PumpControl,
        VibrateControl,
        BatteryCal,
        PumpCal,
        PreviewTone,
        PellistorSaver,
        PositiveSafety,
        CrossCalSelection,
        ForceNVMSave,
        ChannelReinit,
        Mute,
        UILock,
        DualRangeCal,
        DualRangeMode,
        AuditLog,
        Bootloader,
        ClearPosSafety,
        IRLearn,
        DueReporting,
        ServiceReporting,
        BumpTest,
        ResetDevice,
        HB_FEATURE_LOWBATTERY,
        /// <summary>
        /// Minimum is an alias of ChangeLanguage, both 0, rather than a new member, and Maximum
        /// equals HB_FEATURE_LOWBATTERY (45). A loop from Minimum to Maximum inclusive therefore
        /// visits 46 features.
        /// </summary>
        Minimum = 0, //IO: ZeroTrim, EvtLog, DatLog, 4-20, AOutZero, AOutCal, Ramp, AlarmRelay(with global inhibit), FaultRelay
        // Mimimum T4: SpanAdjust,
        Maximum = HB_FEATURE_LOWBATTERY,
    }
}
