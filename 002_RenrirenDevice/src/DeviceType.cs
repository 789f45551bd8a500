namespace Renriren.Device
{
    /// <summary>
    /// Instrument models. Unknown is 0, so an unset field defaults to it; values are positional, so
    /// new models belong at the end.
    /// </summary>
    public enum DeviceType
    {
        Unknown,
        XgardIQ,
        IRmax,
        IREX,
        XgardIQSensor,
        XgardIQDisplay,
        IRmaxIModule,
        GasPro,
        Tetra,
        Tetra3,
        GasMan,
        Clip,
        GasmasterII,
        T4,
        GasMonitor,
        XgardBright,
        SprintEVO,
        SprintV,
        GasmasterIII,
        Vortex,
        Nimbus,
        CheckboxIMH,
        TriplePlusPlus,
        DetectivePlus,
        ITest,
        SprintPro,
        Trio
    }
}
