namespace Renriren.Device
{
    //
    // Summary:
    //     Setting as to which sort of AOut is connected, to be positioning in the logic
    //     tree. Not all options will be used, though more recent instruments will use this
    //     setting (Normally derived from product code)
    public enum AOutType
    {
        //
        // Summary:
        //     Voltage or Current comes from the instrument (isource) if AOut is relative
        //     to Zero.
        Source,
        //
        // Summary:
        //     Voltage or Current goes to the Instrument (esink) if AOutRelative to Span.
        Sink,
        //
        // Summary:
        //     Voltage or Current is unknown
        AutoDetect
    }
}
