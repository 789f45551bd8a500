namespace Renriren.Device
{
    /// <summary>
    /// Mode to operate TetraProtocol _readLog function
    /// </summary>
    public enum LOG_TYPE
    {
        /// <summary>
        /// Read the event log 
        /// </summary>
        EVENTLOG,
        /// <summary>
        /// Read the data log
        /// </summary>
        DATALOG
    }
}
