namespace Renriren.Device
{
    /// <summary>
    /// Values a caller writes through SetProcessState to drive a feature's process.
    /// </summary>
    public static class Command
    {
        /// <summary>
        /// Process states: Zero starts the step at its zero point, Pass accepts the result, Fail
        /// abandons it, and Dismiss acknowledges a raised fault.
        /// </summary>
        public static class ProcessState
        {
            public const ushort Zero = 0;
            public const ushort Pass = 1;
            public const ushort Fail = 2;
            public const ushort Dismiss = 1;
        }
    }
}
